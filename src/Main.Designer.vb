Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewTSI = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitTSI = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpTSMI = New System.Windows.Forms.ToolStripMenuItem
        Me.InstructionsTSMI = New System.Windows.Forms.ToolStripMenuItem
        Me.TwoLetterTSMI = New System.Windows.Forms.ToolStripMenuItem
        Me.LettersTSMI = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.butTakeBack = New System.Windows.Forms.Button
        Me.butExchange = New System.Windows.Forms.Button
        Me.butShuffle = New System.Windows.Forms.Button
        Me.butPass = New System.Windows.Forms.Button
        Me.butPlay = New System.Windows.Forms.Button
        Me.butPlus8 = New System.Windows.Forms.Button
        Me.butPlus2 = New System.Windows.Forms.Button
        Me.butMinus8 = New System.Windows.Forms.Button
        Me.butMinus2 = New System.Windows.Forms.Button
        Me.txtPlayer2 = New System.Windows.Forms.TextBox
        Me.txtPlayer1 = New System.Windows.Forms.TextBox
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlBoard = New System.Windows.Forms.Panel
        Me.pnlRack = New System.Windows.Forms.Panel
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileMenu1 = New System.Windows.Forms.ToolStripMenuItem
        Me.StartTSMI = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveExitTSMI = New System.Windows.Forms.ToolStripMenuItem
        Me.RedrawToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TSuggestions = New System.Windows.Forms.ToolStripMenuItem
        Me.TFind = New System.Windows.Forms.ToolStripMenuItem
        Me.TSug1 = New System.Windows.Forms.ToolStripMenuItem
        Me.TSug2 = New System.Windows.Forms.ToolStripMenuItem
        Me.TSug3 = New System.Windows.Forms.ToolStripMenuItem
        Me.TSug4 = New System.Windows.Forms.ToolStripMenuItem
        Me.TSug5 = New System.Windows.Forms.ToolStripMenuItem
        Me.TSug6 = New System.Windows.Forms.ToolStripMenuItem
        Me.TSug7 = New System.Windows.Forms.ToolStripMenuItem
        Me.TSug8 = New System.Windows.Forms.ToolStripMenuItem
        Me.TSug9 = New System.Windows.Forms.ToolStripMenuItem
        Me.TSug10 = New System.Windows.Forms.ToolStripMenuItem
        Me.RecordsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpTSMI1 = New System.Windows.Forms.ToolStripMenuItem
        Me.InstructionsTSMI1 = New System.Windows.Forms.ToolStripMenuItem
        Me.TwoLetterTSMI1 = New System.Windows.Forms.ToolStripMenuItem
        Me.LettersTSMI1 = New System.Windows.Forms.ToolStripMenuItem
        Me.timeStart = New System.Windows.Forms.Timer(Me.components)
        Me.TimerRack = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewTSI, Me.ExitTSI})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'NewTSI
        '
        Me.NewTSI.Name = "NewTSI"
        Me.NewTSI.Size = New System.Drawing.Size(98, 22)
        Me.NewTSI.Text = "Start"
        '
        'ExitTSI
        '
        Me.ExitTSI.Name = "ExitTSI"
        Me.ExitTSI.Size = New System.Drawing.Size(98, 22)
        Me.ExitTSI.Text = "Exit"
        '
        'HelpTSMI
        '
        Me.HelpTSMI.Name = "HelpTSMI"
        Me.HelpTSMI.Size = New System.Drawing.Size(44, 20)
        Me.HelpTSMI.Text = "Help"
        '
        'InstructionsTSMI
        '
        Me.InstructionsTSMI.Name = "InstructionsTSMI"
        Me.InstructionsTSMI.Size = New System.Drawing.Size(190, 22)
        Me.InstructionsTSMI.Text = "Instructions"
        '
        'TwoLetterTSMI
        '
        Me.TwoLetterTSMI.Name = "TwoLetterTSMI"
        Me.TwoLetterTSMI.Size = New System.Drawing.Size(190, 22)
        Me.TwoLetterTSMI.Text = "2 - Letter Words"
        '
        'LettersTSMI
        '
        Me.LettersTSMI.Name = "LettersTSMI"
        Me.LettersTSMI.Size = New System.Drawing.Size(190, 22)
        Me.LettersTSMI.Text = "Letters Not Yet Played"
        '
        'Timer1
        '
        Me.Timer1.Interval = 200
        '
        'butTakeBack
        '
        Me.butTakeBack.Enabled = False
        Me.butTakeBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butTakeBack.Location = New System.Drawing.Point(314, 502)
        Me.butTakeBack.Name = "butTakeBack"
        Me.butTakeBack.Size = New System.Drawing.Size(40, 22)
        Me.butTakeBack.TabIndex = 151
        Me.butTakeBack.TabStop = False
        Me.butTakeBack.Text = "Back"
        Me.butTakeBack.UseVisualStyleBackColor = True
        '
        'butExchange
        '
        Me.butExchange.Enabled = False
        Me.butExchange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butExchange.Location = New System.Drawing.Point(431, 502)
        Me.butExchange.Name = "butExchange"
        Me.butExchange.Size = New System.Drawing.Size(40, 22)
        Me.butExchange.TabIndex = 152
        Me.butExchange.TabStop = False
        Me.butExchange.Text = "Exch"
        Me.butExchange.UseVisualStyleBackColor = True
        '
        'butShuffle
        '
        Me.butShuffle.Enabled = False
        Me.butShuffle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butShuffle.Location = New System.Drawing.Point(257, 502)
        Me.butShuffle.Name = "butShuffle"
        Me.butShuffle.Size = New System.Drawing.Size(40, 22)
        Me.butShuffle.TabIndex = 153
        Me.butShuffle.TabStop = False
        Me.butShuffle.Text = "Shuff"
        Me.butShuffle.UseVisualStyleBackColor = True
        '
        'butPass
        '
        Me.butPass.Enabled = False
        Me.butPass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butPass.Location = New System.Drawing.Point(489, 502)
        Me.butPass.Name = "butPass"
        Me.butPass.Size = New System.Drawing.Size(40, 22)
        Me.butPass.TabIndex = 154
        Me.butPass.TabStop = False
        Me.butPass.Text = "Pass"
        Me.butPass.UseVisualStyleBackColor = True
        '
        'butPlay
        '
        Me.butPlay.Enabled = False
        Me.butPlay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butPlay.Location = New System.Drawing.Point(372, 502)
        Me.butPlay.Name = "butPlay"
        Me.butPlay.Size = New System.Drawing.Size(40, 22)
        Me.butPlay.TabIndex = 155
        Me.butPlay.TabStop = False
        Me.butPlay.Text = "Play"
        Me.butPlay.UseVisualStyleBackColor = True
        '
        'butPlus8
        '
        Me.butPlus8.Enabled = False
        Me.butPlus8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butPlus8.Location = New System.Drawing.Point(224, 502)
        Me.butPlus8.Name = "butPlus8"
        Me.butPlus8.Size = New System.Drawing.Size(27, 22)
        Me.butPlus8.TabIndex = 156
        Me.butPlus8.TabStop = False
        Me.butPlus8.Text = "<<"
        Me.butPlus8.UseVisualStyleBackColor = True
        '
        'butPlus2
        '
        Me.butPlus2.Enabled = False
        Me.butPlus2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butPlus2.Location = New System.Drawing.Point(224, 474)
        Me.butPlus2.Name = "butPlus2"
        Me.butPlus2.Size = New System.Drawing.Size(27, 22)
        Me.butPlus2.TabIndex = 157
        Me.butPlus2.TabStop = False
        Me.butPlus2.Text = "<"
        Me.butPlus2.UseVisualStyleBackColor = True
        '
        'butMinus8
        '
        Me.butMinus8.Enabled = False
        Me.butMinus8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butMinus8.Location = New System.Drawing.Point(535, 502)
        Me.butMinus8.Name = "butMinus8"
        Me.butMinus8.Size = New System.Drawing.Size(27, 22)
        Me.butMinus8.TabIndex = 158
        Me.butMinus8.TabStop = False
        Me.butMinus8.Text = ">>"
        Me.butMinus8.UseVisualStyleBackColor = True
        '
        'butMinus2
        '
        Me.butMinus2.Enabled = False
        Me.butMinus2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butMinus2.Location = New System.Drawing.Point(535, 474)
        Me.butMinus2.Name = "butMinus2"
        Me.butMinus2.Size = New System.Drawing.Size(27, 22)
        Me.butMinus2.TabIndex = 159
        Me.butMinus2.TabStop = False
        Me.butMinus2.Text = ">"
        Me.butMinus2.UseVisualStyleBackColor = True
        '
        'txtPlayer2
        '
        Me.txtPlayer2.BackColor = System.Drawing.Color.White
        Me.txtPlayer2.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPlayer2.Location = New System.Drawing.Point(573, 464)
        Me.txtPlayer2.Multiline = True
        Me.txtPlayer2.Name = "txtPlayer2"
        Me.txtPlayer2.ReadOnly = True
        Me.txtPlayer2.Size = New System.Drawing.Size(200, 51)
        Me.txtPlayer2.TabIndex = 161
        Me.txtPlayer2.TabStop = False
        '
        'txtPlayer1
        '
        Me.txtPlayer1.BackColor = System.Drawing.Color.White
        Me.txtPlayer1.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPlayer1.Location = New System.Drawing.Point(12, 464)
        Me.txtPlayer1.Multiline = True
        Me.txtPlayer1.Name = "txtPlayer1"
        Me.txtPlayer1.ReadOnly = True
        Me.txtPlayer1.Size = New System.Drawing.Size(200, 51)
        Me.txtPlayer1.TabIndex = 160
        Me.txtPlayer1.TabStop = False
        '
        'Timer2
        '
        Me.Timer2.Interval = 300
        '
        'pnlBoard
        '
        Me.pnlBoard.BackColor = System.Drawing.Color.White
        Me.pnlBoard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBoard.Location = New System.Drawing.Point(12, 28)
        Me.pnlBoard.Name = "pnlBoard"
        Me.pnlBoard.Size = New System.Drawing.Size(760, 425)
        Me.pnlBoard.TabIndex = 162
        '
        'pnlRack
        '
        Me.pnlRack.BackColor = System.Drawing.Color.White
        Me.pnlRack.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlRack.Location = New System.Drawing.Point(257, 460)
        Me.pnlRack.Name = "pnlRack"
        Me.pnlRack.Size = New System.Drawing.Size(272, 36)
        Me.pnlRack.TabIndex = 163
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu1, Me.RedrawToolStripMenuItem, Me.TSuggestions, Me.RecordsToolStripMenuItem, Me.HelpTSMI1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(784, 24)
        Me.MenuStrip1.TabIndex = 164
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileMenu1
        '
        Me.FileMenu1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StartTSMI, Me.SaveExitTSMI})
        Me.FileMenu1.Name = "FileMenu1"
        Me.FileMenu1.Size = New System.Drawing.Size(37, 20)
        Me.FileMenu1.Text = "File"
        '
        'StartTSMI
        '
        Me.StartTSMI.Name = "StartTSMI"
        Me.StartTSMI.Size = New System.Drawing.Size(152, 22)
        Me.StartTSMI.Text = "Start"
        '
        'SaveExitTSMI
        '
        Me.SaveExitTSMI.Name = "SaveExitTSMI"
        Me.SaveExitTSMI.Size = New System.Drawing.Size(152, 22)
        Me.SaveExitTSMI.Text = "Save / Exit"
        '
        'RedrawToolStripMenuItem
        '
        Me.RedrawToolStripMenuItem.Name = "RedrawToolStripMenuItem"
        Me.RedrawToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.RedrawToolStripMenuItem.Text = "Redraw"
        '
        'TSuggestions
        '
        Me.TSuggestions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TFind, Me.TSug1, Me.TSug2, Me.TSug3, Me.TSug4, Me.TSug5, Me.TSug6, Me.TSug7, Me.TSug8, Me.TSug9, Me.TSug10})
        Me.TSuggestions.Name = "TSuggestions"
        Me.TSuggestions.Size = New System.Drawing.Size(83, 20)
        Me.TSuggestions.Text = "Suggestions"
        '
        'TFind
        '
        Me.TFind.Enabled = False
        Me.TFind.Name = "TFind"
        Me.TFind.Size = New System.Drawing.Size(145, 22)
        Me.TFind.Text = "Find"
        '
        'TSug1
        '
        Me.TSug1.Enabled = False
        Me.TSug1.Name = "TSug1"
        Me.TSug1.Size = New System.Drawing.Size(145, 22)
        Me.TSug1.Text = "Suggestion1"
        '
        'TSug2
        '
        Me.TSug2.Enabled = False
        Me.TSug2.Name = "TSug2"
        Me.TSug2.Size = New System.Drawing.Size(145, 22)
        Me.TSug2.Text = "Suggestion2"
        '
        'TSug3
        '
        Me.TSug3.Enabled = False
        Me.TSug3.Name = "TSug3"
        Me.TSug3.Size = New System.Drawing.Size(145, 22)
        Me.TSug3.Text = "Suggestion3"
        '
        'TSug4
        '
        Me.TSug4.Enabled = False
        Me.TSug4.Name = "TSug4"
        Me.TSug4.Size = New System.Drawing.Size(145, 22)
        Me.TSug4.Text = "Suggestion4"
        '
        'TSug5
        '
        Me.TSug5.Enabled = False
        Me.TSug5.Name = "TSug5"
        Me.TSug5.Size = New System.Drawing.Size(145, 22)
        Me.TSug5.Text = "Suggestion5"
        '
        'TSug6
        '
        Me.TSug6.Enabled = False
        Me.TSug6.Name = "TSug6"
        Me.TSug6.Size = New System.Drawing.Size(145, 22)
        Me.TSug6.Text = "Suggestion6"
        '
        'TSug7
        '
        Me.TSug7.Enabled = False
        Me.TSug7.Name = "TSug7"
        Me.TSug7.Size = New System.Drawing.Size(145, 22)
        Me.TSug7.Text = "Suggestion7"
        '
        'TSug8
        '
        Me.TSug8.Enabled = False
        Me.TSug8.Name = "TSug8"
        Me.TSug8.Size = New System.Drawing.Size(145, 22)
        Me.TSug8.Text = "Suggestion8"
        '
        'TSug9
        '
        Me.TSug9.Enabled = False
        Me.TSug9.Name = "TSug9"
        Me.TSug9.Size = New System.Drawing.Size(145, 22)
        Me.TSug9.Text = "Suggestion9"
        '
        'TSug10
        '
        Me.TSug10.Enabled = False
        Me.TSug10.Name = "TSug10"
        Me.TSug10.Size = New System.Drawing.Size(145, 22)
        Me.TSug10.Text = "Suggestion10"
        '
        'RecordsToolStripMenuItem
        '
        Me.RecordsToolStripMenuItem.Name = "RecordsToolStripMenuItem"
        Me.RecordsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.RecordsToolStripMenuItem.Text = "Records"
        '
        'HelpTSMI1
        '
        Me.HelpTSMI1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InstructionsTSMI1, Me.TwoLetterTSMI1, Me.LettersTSMI1})
        Me.HelpTSMI1.Name = "HelpTSMI1"
        Me.HelpTSMI1.Size = New System.Drawing.Size(44, 20)
        Me.HelpTSMI1.Text = "Help"
        '
        'InstructionsTSMI1
        '
        Me.InstructionsTSMI1.Name = "InstructionsTSMI1"
        Me.InstructionsTSMI1.Size = New System.Drawing.Size(190, 22)
        Me.InstructionsTSMI1.Text = "Instructions"
        '
        'TwoLetterTSMI1
        '
        Me.TwoLetterTSMI1.Name = "TwoLetterTSMI1"
        Me.TwoLetterTSMI1.Size = New System.Drawing.Size(190, 22)
        Me.TwoLetterTSMI1.Text = "2 - Letter Words"
        '
        'LettersTSMI1
        '
        Me.LettersTSMI1.Name = "LettersTSMI1"
        Me.LettersTSMI1.Size = New System.Drawing.Size(190, 22)
        Me.LettersTSMI1.Text = "Letters Not Yet Played"
        '
        'TimerRack
        '
        Me.TimerRack.Interval = 300
        '
        'Main
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(784, 527)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.pnlRack)
        Me.Controls.Add(Me.pnlBoard)
        Me.Controls.Add(Me.txtPlayer2)
        Me.Controls.Add(Me.txtPlayer1)
        Me.Controls.Add(Me.butMinus2)
        Me.Controls.Add(Me.butMinus8)
        Me.Controls.Add(Me.butPlus2)
        Me.Controls.Add(Me.butPlus8)
        Me.Controls.Add(Me.butPlay)
        Me.Controls.Add(Me.butPass)
        Me.Controls.Add(Me.butShuffle)
        Me.Controls.Add(Me.butExchange)
        Me.Controls.Add(Me.butTakeBack)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(800, 563)
        Me.MinimumSize = New System.Drawing.Size(800, 563)
        Me.Name = "Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Wheel of Words 2.0"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitTSI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents NewTSI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents butTakeBack As System.Windows.Forms.Button
    Friend WithEvents butExchange As System.Windows.Forms.Button
    Friend WithEvents butShuffle As System.Windows.Forms.Button
    Friend WithEvents butPass As System.Windows.Forms.Button
    Friend WithEvents butPlay As System.Windows.Forms.Button
    Friend WithEvents butPlus8 As System.Windows.Forms.Button
    Friend WithEvents butPlus2 As System.Windows.Forms.Button

End Class
