Partial Class Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents butMinus8 As System.Windows.Forms.Button
    Friend WithEvents butMinus2 As System.Windows.Forms.Button
    Friend WithEvents txtPlayer2 As System.Windows.Forms.TextBox
    Friend WithEvents txtPlayer1 As System.Windows.Forms.TextBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents InstructionsTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TwoLetterTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LettersTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlBoard As System.Windows.Forms.Panel
    Friend WithEvents pnlRack As System.Windows.Forms.Panel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenu1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveExitTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpTSMI1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstructionsTSMI1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TwoLetterTSMI1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LettersTSMI1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedrawToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSuggestions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSug1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSug2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSug3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSug4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSug5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSug6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSug7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSug8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSug9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSug10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecordsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents timeStart As System.Windows.Forms.Timer
    Friend WithEvents TimerRack As System.Windows.Forms.Timer

End Class
