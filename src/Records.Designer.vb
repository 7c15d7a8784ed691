<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Records
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Records))
        Me.txtRec = New System.Windows.Forms.TextBox
        Me.butLoad = New System.Windows.Forms.Button
        Me.butOK = New System.Windows.Forms.Button
        Me.lblSort = New System.Windows.Forms.Label
        Me.butPlayer1 = New System.Windows.Forms.Button
        Me.butPlayer2 = New System.Windows.Forms.Button
        Me.butScore2 = New System.Windows.Forms.Button
        Me.butScore1 = New System.Windows.Forms.Button
        Me.butLetters = New System.Windows.Forms.Button
        Me.butLevel = New System.Windows.Forms.Button
        Me.butCancel = New System.Windows.Forms.Button
        Me.butDelete = New System.Windows.Forms.Button
        Me.butLanguage = New System.Windows.Forms.Button
        Me.butUnDelAll = New System.Windows.Forms.Button
        Me.butDelAll = New System.Windows.Forms.Button
        Me.butUndelete = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.butSugs = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtRec
        '
        Me.txtRec.BackColor = System.Drawing.Color.White
        Me.txtRec.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRec.Location = New System.Drawing.Point(12, 30)
        Me.txtRec.Multiline = True
        Me.txtRec.Name = "txtRec"
        Me.txtRec.ReadOnly = True
        Me.txtRec.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRec.Size = New System.Drawing.Size(728, 281)
        Me.txtRec.TabIndex = 0
        '
        'butLoad
        '
        Me.butLoad.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.butLoad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butLoad.Location = New System.Drawing.Point(533, 317)
        Me.butLoad.Name = "butLoad"
        Me.butLoad.Size = New System.Drawing.Size(207, 34)
        Me.butLoad.TabIndex = 1
        Me.butLoad.Text = "Load Records"
        Me.butLoad.UseVisualStyleBackColor = False
        '
        'butOK
        '
        Me.butOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.butOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butOK.Location = New System.Drawing.Point(533, 397)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(207, 34)
        Me.butOK.TabIndex = 2
        Me.butOK.Text = "Save / EXIT"
        Me.butOK.UseVisualStyleBackColor = False
        '
        'lblSort
        '
        Me.lblSort.AutoSize = True
        Me.lblSort.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSort.Location = New System.Drawing.Point(38, 326)
        Me.lblSort.Name = "lblSort"
        Me.lblSort.Size = New System.Drawing.Size(61, 16)
        Me.lblSort.TabIndex = 3
        Me.lblSort.Text = "Sort by:"
        '
        'butPlayer1
        '
        Me.butPlayer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.butPlayer1.Enabled = False
        Me.butPlayer1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butPlayer1.Location = New System.Drawing.Point(105, 317)
        Me.butPlayer1.Name = "butPlayer1"
        Me.butPlayer1.Size = New System.Drawing.Size(87, 34)
        Me.butPlayer1.TabIndex = 4
        Me.butPlayer1.Text = "Player 1"
        Me.butPlayer1.UseVisualStyleBackColor = False
        '
        'butPlayer2
        '
        Me.butPlayer2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.butPlayer2.Enabled = False
        Me.butPlayer2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butPlayer2.Location = New System.Drawing.Point(198, 317)
        Me.butPlayer2.Name = "butPlayer2"
        Me.butPlayer2.Size = New System.Drawing.Size(87, 34)
        Me.butPlayer2.TabIndex = 5
        Me.butPlayer2.Text = "Player 2"
        Me.butPlayer2.UseVisualStyleBackColor = False
        '
        'butScore2
        '
        Me.butScore2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.butScore2.Enabled = False
        Me.butScore2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butScore2.Location = New System.Drawing.Point(198, 357)
        Me.butScore2.Name = "butScore2"
        Me.butScore2.Size = New System.Drawing.Size(87, 34)
        Me.butScore2.TabIndex = 7
        Me.butScore2.Text = "Score 2"
        Me.butScore2.UseVisualStyleBackColor = False
        '
        'butScore1
        '
        Me.butScore1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.butScore1.Enabled = False
        Me.butScore1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butScore1.Location = New System.Drawing.Point(105, 357)
        Me.butScore1.Name = "butScore1"
        Me.butScore1.Size = New System.Drawing.Size(87, 34)
        Me.butScore1.TabIndex = 6
        Me.butScore1.Text = "Score 1"
        Me.butScore1.UseVisualStyleBackColor = False
        '
        'butLetters
        '
        Me.butLetters.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.butLetters.Enabled = False
        Me.butLetters.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butLetters.Location = New System.Drawing.Point(198, 397)
        Me.butLetters.Name = "butLetters"
        Me.butLetters.Size = New System.Drawing.Size(87, 34)
        Me.butLetters.TabIndex = 8
        Me.butLetters.Text = "Letters"
        Me.butLetters.UseVisualStyleBackColor = False
        '
        'butLevel
        '
        Me.butLevel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.butLevel.Enabled = False
        Me.butLevel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butLevel.Location = New System.Drawing.Point(105, 397)
        Me.butLevel.Name = "butLevel"
        Me.butLevel.Size = New System.Drawing.Size(87, 34)
        Me.butLevel.TabIndex = 9
        Me.butLevel.Text = "Level"
        Me.butLevel.UseVisualStyleBackColor = False
        '
        'butCancel
        '
        Me.butCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.butCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butCancel.Location = New System.Drawing.Point(533, 357)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(207, 34)
        Me.butCancel.TabIndex = 12
        Me.butCancel.Text = "Cancel / EXIT"
        Me.butCancel.UseVisualStyleBackColor = False
        '
        'butDelete
        '
        Me.butDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.butDelete.Enabled = False
        Me.butDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butDelete.Location = New System.Drawing.Point(291, 317)
        Me.butDelete.Name = "butDelete"
        Me.butDelete.Size = New System.Drawing.Size(115, 34)
        Me.butDelete.TabIndex = 11
        Me.butDelete.Text = "Delete 1"
        Me.butDelete.UseVisualStyleBackColor = False
        '
        'butLanguage
        '
        Me.butLanguage.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.butLanguage.Enabled = False
        Me.butLanguage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butLanguage.Location = New System.Drawing.Point(12, 397)
        Me.butLanguage.Name = "butLanguage"
        Me.butLanguage.Size = New System.Drawing.Size(87, 34)
        Me.butLanguage.TabIndex = 13
        Me.butLanguage.Text = "Language"
        Me.butLanguage.UseVisualStyleBackColor = False
        '
        'butUnDelAll
        '
        Me.butUnDelAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.butUnDelAll.Enabled = False
        Me.butUnDelAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butUnDelAll.Location = New System.Drawing.Point(291, 397)
        Me.butUnDelAll.Name = "butUnDelAll"
        Me.butUnDelAll.Size = New System.Drawing.Size(236, 34)
        Me.butUnDelAll.TabIndex = 20
        Me.butUnDelAll.Text = "Undelete All"
        Me.butUnDelAll.UseVisualStyleBackColor = False
        '
        'butDelAll
        '
        Me.butDelAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.butDelAll.Enabled = False
        Me.butDelAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butDelAll.Location = New System.Drawing.Point(291, 357)
        Me.butDelAll.Name = "butDelAll"
        Me.butDelAll.Size = New System.Drawing.Size(236, 34)
        Me.butDelAll.TabIndex = 19
        Me.butDelAll.Text = "Delete All"
        Me.butDelAll.UseVisualStyleBackColor = False
        '
        'butUndelete
        '
        Me.butUndelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.butUndelete.Enabled = False
        Me.butUndelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butUndelete.Location = New System.Drawing.Point(412, 317)
        Me.butUndelete.Name = "butUndelete"
        Me.butUndelete.Size = New System.Drawing.Size(115, 34)
        Me.butUndelete.TabIndex = 21
        Me.butUndelete.Text = "Undelete 1"
        Me.butUndelete.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(703, 16)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Layout: [Deleted] [Record #] [Player 1] [Score 1] [Player 2] [Score 2] [Level] [L" & _
            "etters] [Language] [Suggestions] [Date]"
        '
        'butSugs
        '
        Me.butSugs.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.butSugs.Enabled = False
        Me.butSugs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butSugs.Location = New System.Drawing.Point(12, 357)
        Me.butSugs.Name = "butSugs"
        Me.butSugs.Size = New System.Drawing.Size(87, 34)
        Me.butSugs.TabIndex = 23
        Me.butSugs.Text = "Suggest"
        Me.butSugs.UseVisualStyleBackColor = False
        '
        'Records
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(752, 443)
        Me.Controls.Add(Me.butSugs)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.butUndelete)
        Me.Controls.Add(Me.butUnDelAll)
        Me.Controls.Add(Me.butDelAll)
        Me.Controls.Add(Me.butLanguage)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butDelete)
        Me.Controls.Add(Me.butLevel)
        Me.Controls.Add(Me.butLetters)
        Me.Controls.Add(Me.butScore2)
        Me.Controls.Add(Me.butScore1)
        Me.Controls.Add(Me.butPlayer2)
        Me.Controls.Add(Me.butPlayer1)
        Me.Controls.Add(Me.lblSort)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.butLoad)
        Me.Controls.Add(Me.txtRec)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(768, 479)
        Me.MinimumSize = New System.Drawing.Size(768, 479)
        Me.Name = "Records"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Records"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtRec As System.Windows.Forms.TextBox
    Friend WithEvents butLoad As System.Windows.Forms.Button
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents lblSort As System.Windows.Forms.Label
    Friend WithEvents butPlayer1 As System.Windows.Forms.Button
    Friend WithEvents butPlayer2 As System.Windows.Forms.Button
    Friend WithEvents butScore2 As System.Windows.Forms.Button
    Friend WithEvents butScore1 As System.Windows.Forms.Button
    Friend WithEvents butLetters As System.Windows.Forms.Button
    Friend WithEvents butLevel As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents butDelete As System.Windows.Forms.Button
    Friend WithEvents butLanguage As System.Windows.Forms.Button
    Friend WithEvents butUnDelAll As System.Windows.Forms.Button
    Friend WithEvents butDelAll As System.Windows.Forms.Button
    Friend WithEvents butUndelete As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents butSugs As System.Windows.Forms.Button
End Class
