<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Menu1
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Menu1))
    Me.butOK = New System.Windows.Forms.Button
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.radLevel5 = New System.Windows.Forms.RadioButton
    Me.radLevel4 = New System.Windows.Forms.RadioButton
    Me.radLevel3 = New System.Windows.Forms.RadioButton
    Me.radLevel2 = New System.Windows.Forms.RadioButton
    Me.lblLevel = New System.Windows.Forms.Label
    Me.radLevel1 = New System.Windows.Forms.RadioButton
    Me.rad2Player = New System.Windows.Forms.RadioButton
    Me.butCancel = New System.Windows.Forms.Button
    Me.GroupBox2 = New System.Windows.Forms.GroupBox
    Me.rad200 = New System.Windows.Forms.RadioButton
    Me.rad100 = New System.Windows.Forms.RadioButton
    Me.GroupBox3 = New System.Windows.Forms.GroupBox
    Me.radChinese = New System.Windows.Forms.RadioButton
    Me.radFrench = New System.Windows.Forms.RadioButton
    Me.radGerman = New System.Windows.Forms.RadioButton
    Me.RadSpanish = New System.Windows.Forms.RadioButton
    Me.radEnglish = New System.Windows.Forms.RadioButton
    Me.GroupBox4 = New System.Windows.Forms.GroupBox
    Me.radSugNo = New System.Windows.Forms.RadioButton
    Me.radSugYes = New System.Windows.Forms.RadioButton
    Me.GroupBox1.SuspendLayout()
    Me.GroupBox2.SuspendLayout()
    Me.GroupBox3.SuspendLayout()
    Me.GroupBox4.SuspendLayout()
    Me.SuspendLayout()
    '
    'butOK
    '
    Me.butOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.butOK.Location = New System.Drawing.Point(296, 310)
    Me.butOK.Name = "butOK"
    Me.butOK.Size = New System.Drawing.Size(115, 33)
    Me.butOK.TabIndex = 3
    Me.butOK.Text = "OK"
    Me.butOK.UseVisualStyleBackColor = True
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.radLevel5)
    Me.GroupBox1.Controls.Add(Me.radLevel4)
    Me.GroupBox1.Controls.Add(Me.radLevel3)
    Me.GroupBox1.Controls.Add(Me.radLevel2)
    Me.GroupBox1.Controls.Add(Me.lblLevel)
    Me.GroupBox1.Controls.Add(Me.radLevel1)
    Me.GroupBox1.Controls.Add(Me.rad2Player)
    Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(259, 234)
    Me.GroupBox1.TabIndex = 2
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Level"
    '
    'radLevel5
    '
    Me.radLevel5.AutoSize = True
    Me.radLevel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.radLevel5.Location = New System.Drawing.Point(6, 184)
    Me.radLevel5.Name = "radLevel5"
    Me.radLevel5.Size = New System.Drawing.Size(250, 20)
    Me.radLevel5.TabIndex = 8
    Me.radLevel5.Text = "Computer vs. Computer (Level 5)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
    Me.radLevel5.UseVisualStyleBackColor = True
    '
    'radLevel4
    '
    Me.radLevel4.AutoSize = True
    Me.radLevel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.radLevel4.Location = New System.Drawing.Point(25, 158)
    Me.radLevel4.Name = "radLevel4"
    Me.radLevel4.Size = New System.Drawing.Size(76, 20)
    Me.radLevel4.TabIndex = 7
    Me.radLevel4.Text = "Level 4" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
    Me.radLevel4.UseVisualStyleBackColor = True
    '
    'radLevel3
    '
    Me.radLevel3.AutoSize = True
    Me.radLevel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.radLevel3.Location = New System.Drawing.Point(25, 132)
    Me.radLevel3.Name = "radLevel3"
    Me.radLevel3.Size = New System.Drawing.Size(76, 20)
    Me.radLevel3.TabIndex = 6
    Me.radLevel3.Text = "Level 3"
    Me.radLevel3.UseVisualStyleBackColor = True
    '
    'radLevel2
    '
    Me.radLevel2.AutoSize = True
    Me.radLevel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.radLevel2.Location = New System.Drawing.Point(25, 106)
    Me.radLevel2.Name = "radLevel2"
    Me.radLevel2.Size = New System.Drawing.Size(76, 20)
    Me.radLevel2.TabIndex = 5
    Me.radLevel2.Text = "Level 2"
    Me.radLevel2.UseVisualStyleBackColor = True
    '
    'lblLevel
    '
    Me.lblLevel.AutoSize = True
    Me.lblLevel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblLevel.Location = New System.Drawing.Point(22, 52)
    Me.lblLevel.Name = "lblLevel"
    Me.lblLevel.Size = New System.Drawing.Size(150, 16)
    Me.lblLevel.TabIndex = 4
    Me.lblLevel.Text = "Human vs. Computer"
    '
    'radLevel1
    '
    Me.radLevel1.AutoSize = True
    Me.radLevel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.radLevel1.Location = New System.Drawing.Point(25, 80)
    Me.radLevel1.Name = "radLevel1"
    Me.radLevel1.Size = New System.Drawing.Size(76, 20)
    Me.radLevel1.TabIndex = 3
    Me.radLevel1.Text = "Level 1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
    Me.radLevel1.UseVisualStyleBackColor = True
    '
    'rad2Player
    '
    Me.rad2Player.AutoSize = True
    Me.rad2Player.Checked = True
    Me.rad2Player.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.rad2Player.Location = New System.Drawing.Point(6, 19)
    Me.rad2Player.Name = "rad2Player"
    Me.rad2Player.Size = New System.Drawing.Size(214, 20)
    Me.rad2Player.TabIndex = 2
    Me.rad2Player.TabStop = True
    Me.rad2Player.Text = "Human vs. Human (Level 0)"
    Me.rad2Player.UseVisualStyleBackColor = True
    '
    'butCancel
    '
    Me.butCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.butCancel.Location = New System.Drawing.Point(175, 310)
    Me.butCancel.Name = "butCancel"
    Me.butCancel.Size = New System.Drawing.Size(115, 33)
    Me.butCancel.TabIndex = 4
    Me.butCancel.Text = "Cancel"
    Me.butCancel.UseVisualStyleBackColor = True
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.rad200)
    Me.GroupBox2.Controls.Add(Me.rad100)
    Me.GroupBox2.Location = New System.Drawing.Point(277, 170)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(133, 76)
    Me.GroupBox2.TabIndex = 5
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "Number of Letters"
    '
    'rad200
    '
    Me.rad200.AutoSize = True
    Me.rad200.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.rad200.Location = New System.Drawing.Point(6, 45)
    Me.rad200.Name = "rad200"
    Me.rad200.Size = New System.Drawing.Size(101, 20)
    Me.rad200.TabIndex = 9
    Me.rad200.Text = "200 Letters" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
    Me.rad200.UseVisualStyleBackColor = True
    '
    'rad100
    '
    Me.rad100.AutoSize = True
    Me.rad100.Checked = True
    Me.rad100.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.rad100.Location = New System.Drawing.Point(6, 19)
    Me.rad100.Name = "rad100"
    Me.rad100.Size = New System.Drawing.Size(101, 20)
    Me.rad100.TabIndex = 8
    Me.rad100.TabStop = True
    Me.rad100.Text = "100 Letters" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
    Me.rad100.UseVisualStyleBackColor = True
    '
    'GroupBox3
    '
    Me.GroupBox3.Controls.Add(Me.radChinese)
    Me.GroupBox3.Controls.Add(Me.radFrench)
    Me.GroupBox3.Controls.Add(Me.radGerman)
    Me.GroupBox3.Controls.Add(Me.RadSpanish)
    Me.GroupBox3.Controls.Add(Me.radEnglish)
    Me.GroupBox3.Location = New System.Drawing.Point(277, 12)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(133, 152)
    Me.GroupBox3.TabIndex = 9
    Me.GroupBox3.TabStop = False
    Me.GroupBox3.Text = "Language"
    '
    'radChinese
    '
    Me.radChinese.AutoSize = True
    Me.radChinese.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.radChinese.Location = New System.Drawing.Point(6, 123)
    Me.radChinese.Name = "radChinese"
    Me.radChinese.Size = New System.Drawing.Size(82, 20)
    Me.radChinese.TabIndex = 8
    Me.radChinese.Text = "Chinese"
    Me.radChinese.UseVisualStyleBackColor = True
    '
    'radFrench
    '
    Me.radFrench.AutoSize = True
    Me.radFrench.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.radFrench.Location = New System.Drawing.Point(6, 97)
    Me.radFrench.Name = "radFrench"
    Me.radFrench.Size = New System.Drawing.Size(73, 20)
    Me.radFrench.TabIndex = 7
    Me.radFrench.Text = "French"
    Me.radFrench.UseVisualStyleBackColor = True
    '
    'radGerman
    '
    Me.radGerman.AutoSize = True
    Me.radGerman.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.radGerman.Location = New System.Drawing.Point(6, 71)
    Me.radGerman.Name = "radGerman"
    Me.radGerman.Size = New System.Drawing.Size(80, 20)
    Me.radGerman.TabIndex = 6
    Me.radGerman.Text = "German"
    Me.radGerman.UseVisualStyleBackColor = True
    '
    'RadSpanish
    '
    Me.RadSpanish.AutoSize = True
    Me.RadSpanish.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.RadSpanish.Location = New System.Drawing.Point(6, 45)
    Me.RadSpanish.Name = "RadSpanish"
    Me.RadSpanish.Size = New System.Drawing.Size(82, 20)
    Me.RadSpanish.TabIndex = 5
    Me.RadSpanish.Text = "Spanish"
    Me.RadSpanish.UseVisualStyleBackColor = True
    '
    'radEnglish
    '
    Me.radEnglish.AutoSize = True
    Me.radEnglish.Checked = True
    Me.radEnglish.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.radEnglish.Location = New System.Drawing.Point(6, 19)
    Me.radEnglish.Name = "radEnglish"
    Me.radEnglish.Size = New System.Drawing.Size(77, 20)
    Me.radEnglish.TabIndex = 3
    Me.radEnglish.TabStop = True
    Me.radEnglish.Text = "English"
    Me.radEnglish.UseVisualStyleBackColor = True
    '
    'GroupBox4
    '
    Me.GroupBox4.Controls.Add(Me.radSugNo)
    Me.GroupBox4.Controls.Add(Me.radSugYes)
    Me.GroupBox4.Location = New System.Drawing.Point(12, 252)
    Me.GroupBox4.Name = "GroupBox4"
    Me.GroupBox4.Size = New System.Drawing.Size(398, 52)
    Me.GroupBox4.TabIndex = 10
    Me.GroupBox4.TabStop = False
    Me.GroupBox4.Text = "Suggestions"
    '
    'radSugNo
    '
    Me.radSugNo.AutoSize = True
    Me.radSugNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.radSugNo.Location = New System.Drawing.Point(160, 19)
    Me.radSugNo.Name = "radSugNo"
    Me.radSugNo.Size = New System.Drawing.Size(188, 20)
    Me.radSugNo.TabIndex = 9
    Me.radSugNo.Text = "Don't Give Suggestions"
    Me.radSugNo.UseVisualStyleBackColor = True
    '
    'radSugYes
    '
    Me.radSugYes.AutoSize = True
    Me.radSugYes.Checked = True
    Me.radSugYes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.radSugYes.Location = New System.Drawing.Point(6, 19)
    Me.radSugYes.Name = "radSugYes"
    Me.radSugYes.Size = New System.Drawing.Size(148, 20)
    Me.radSugYes.TabIndex = 8
    Me.radSugYes.TabStop = True
    Me.radSugYes.Text = "Give Suggestions"
    Me.radSugYes.UseVisualStyleBackColor = True
    '
    'Menu1
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(423, 358)
    Me.Controls.Add(Me.GroupBox4)
    Me.Controls.Add(Me.GroupBox3)
    Me.Controls.Add(Me.GroupBox2)
    Me.Controls.Add(Me.butCancel)
    Me.Controls.Add(Me.butOK)
    Me.Controls.Add(Me.GroupBox1)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximumSize = New System.Drawing.Size(439, 394)
    Me.MinimumSize = New System.Drawing.Size(439, 394)
    Me.Name = "Menu1"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Start Menu"
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox3.PerformLayout()
    Me.GroupBox4.ResumeLayout(False)
    Me.GroupBox4.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents butOK As System.Windows.Forms.Button
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents radLevel4 As System.Windows.Forms.RadioButton
  Friend WithEvents radLevel3 As System.Windows.Forms.RadioButton
  Friend WithEvents radLevel2 As System.Windows.Forms.RadioButton
  Friend WithEvents lblLevel As System.Windows.Forms.Label
  Friend WithEvents radLevel1 As System.Windows.Forms.RadioButton
  Friend WithEvents rad2Player As System.Windows.Forms.RadioButton
  Friend WithEvents butCancel As System.Windows.Forms.Button
  Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
  Friend WithEvents rad200 As System.Windows.Forms.RadioButton
  Friend WithEvents rad100 As System.Windows.Forms.RadioButton
  Friend WithEvents radLevel5 As System.Windows.Forms.RadioButton
  Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
  Friend WithEvents radChinese As System.Windows.Forms.RadioButton
  Friend WithEvents radFrench As System.Windows.Forms.RadioButton
  Friend WithEvents radGerman As System.Windows.Forms.RadioButton
  Friend WithEvents RadSpanish As System.Windows.Forms.RadioButton
  Friend WithEvents radEnglish As System.Windows.Forms.RadioButton
  Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
  Friend WithEvents radSugNo As System.Windows.Forms.RadioButton
  Friend WithEvents radSugYes As System.Windows.Forms.RadioButton
End Class
