<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Instruct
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Instruct))
        Me.txtInstruct = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtInstruct
        '
        Me.txtInstruct.BackColor = System.Drawing.Color.White
        Me.txtInstruct.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInstruct.ForeColor = System.Drawing.Color.Green
        Me.txtInstruct.Location = New System.Drawing.Point(12, 12)
        Me.txtInstruct.Multiline = True
        Me.txtInstruct.Name = "txtInstruct"
        Me.txtInstruct.ReadOnly = True
        Me.txtInstruct.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInstruct.Size = New System.Drawing.Size(507, 376)
        Me.txtInstruct.TabIndex = 0
        Me.txtInstruct.TabStop = False
        '
        'Instruct
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(531, 400)
        Me.Controls.Add(Me.txtInstruct)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(547, 436)
        Me.MinimumSize = New System.Drawing.Size(547, 436)
        Me.Name = "Instruct"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Instructions"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtInstruct As System.Windows.Forms.TextBox
End Class
