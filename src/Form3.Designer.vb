<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form3
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TextBox1～TextBox201: 列ごとに見出しを付けて縦に並べる（Form3.Controls("TextBoxN") で読まれる）
        '
        Dim firsts() As Integer = {1, 126, 149, 24, 44, 63, 82, 101, 172, 178, 190}
        Dim lasts() As Integer = {23, 148, 171, 43, 62, 81, 100, 125, 177, 189, 201}
        Dim titles() As String = {"1年教科", "2年教科", "3年教科", "集計教科", "教師1", "教師2", "教師3", "クラス名", "連続可教科", "変換前", "変換後"}
        For c As Integer = 0 To 10
            Dim title As New System.Windows.Forms.Label()
            title.Location = New System.Drawing.Point(12 + 76 * c, 8)
            title.Size = New System.Drawing.Size(72, 12)
            title.Text = titles(c)
            Me.Controls.Add(title)
            For n As Integer = firsts(c) To lasts(c)
                Dim box As New System.Windows.Forms.TextBox()
                box.Location = New System.Drawing.Point(12 + 76 * c, 24 + 22 * (n - firsts(c)))
                box.Name = "TextBox" & n.ToString
                box.Size = New System.Drawing.Size(72, 19)
                Me.Controls.Add(box)
            Next
        Next
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(772, 590)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(76, 23)
        Me.Button1.Text = "保存"
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(860, 622)
        Me.Controls.Add(Me.Button1)
        Me.Name = "Form3"
        Me.Text = "初期設定（教科・教師・クラス名）"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button1 As Button
End Class
