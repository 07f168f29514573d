''' <summary>
''' Shows the twenty subjects of Form1.kyouka in a four-by-five grid; clicking a cell copies its
''' subject into TextBox1, and the buttons hand that subject to Form1 to place into the selected
''' range, or fix or release its pieces.
''' </summary>
Public Class Form2
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '教科(Form1.kyouka 1～20)を4行5列に並べる
        For c As Integer = 0 To 4
            DataGridView1.Columns.Add("c" & c.ToString, "")
            DataGridView1.Columns(c).Width = 60
        Next
        DataGridView1.Rows.Add(4)
        For i As Integer = 1 To 20
            ' Integer division and Mod fill the grid row by row: i = 7 lands in row 1, column 1,
            ' and i = 20 in row 3, column 4.
            DataGridView1.Rows((i - 1) \ 5).Cells((i - 1) Mod 5).Value = Form1.kyouka(i)
        Next
    End Sub

    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If e.RowIndex >= 0 And e.ColumnIndex >= 0 Then
            TextBox1.Text = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        End If
    End Sub

    '選択した範囲にこの教科を入れる
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Form1.ro1 < 2 Or Form1.co1 < 2 Then Exit Sub   '見出しにかかる範囲や、まだ選んでいない時は入れない
        Form1.TextBox1.Text = TextBox1.Text
        Form1.Copywork()
    End Sub

    'この教科のコマを全て固定（赤）にする
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Form1.SubjectFixed()
    End Sub

    'この教科のコマの固定を全て解除する
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Form1.SubjectCancel()
    End Sub
End Class
