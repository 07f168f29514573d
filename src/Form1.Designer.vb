Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Button41 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents CheckBox3 As CheckBox
End Class
