<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form32
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'Form32
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(260, 40)
        Me.Name = "Form32"
        Me.Text = "継続中"
        Me.ResumeLayout(False)

    End Sub

End Class
