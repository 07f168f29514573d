' Copies the edited grid into Form1's shared grade3 array when Button116 is clicked, after a blank
' check, then sets yobiok and colors Form1's GroupBox2 once Form1's yobiokf5 and yobiokf4 flags
' are also set.
Partial Public Class Form6
    Inherits System.Windows.Forms.Form

    Public yobiok As Boolean
    Private dataTable = New DataTable
    Private co1, ro1, co2, ro2 As Integer
    Private gtop, gleft, cellkosu As Integer
    Private tco, tro As Integer
    Private tempcopy(42, 30) As Object

    Private Sub Button116_Click(sender As Object, e As EventArgs) Handles Button116.Click
        ' If the blank check fails, nothing is copied and grade3 keeps its earlier values.
        Dim shishoku_checkOk As Boolean = 空白確認()
        If shishoku_checkOk = False Then
            MessageBox.Show("空白があります。", "確認")
            Exit Sub
        End If
        'grade3配列にデータを反映
        For j As Integer = 1 To 5 - 1
            For i As Integer = 1 To 29 - 1
                Form1.grade3(1, i, j) = DataGridView1.Rows(i + 1).Cells(j + 1).Value
                Form1.grade3(2, i, j) = DataGridView1.Rows(i + 1).Cells(j + 6).Value
                Form1.grade3(3, i, j) = DataGridView1.Rows(i + 1).Cells(j + 11).Value
                Form1.grade3(4, i, j) = DataGridView1.Rows(i + 1).Cells(j + 16).Value
                Form1.grade3(5, i, j) = DataGridView1.Rows(i + 1).Cells(j + 21).Value
                Form1.grade3(6, i, j) = DataGridView1.Rows(i + 1).Cells(j + 26).Value
                Form1.grade3(7, i, j) = DataGridView1.Rows(i + 1).Cells(j + 31).Value
                Form1.grade3(8, i, j) = DataGridView1.Rows(i + 1).Cells(j + 36).Value
            Next i
        Next j

        yobiok = True
        ' All three flags must be True before the group box turns light blue.
        If yobiok = True And Form1.yobiokf5 = True And Form1.yobiokf4 = True Then
            Form1.GroupBox2.BackColor = Color.LightBlue
        End If
        ' Only grade3 in memory changes here; nothing is written to storage.
        MessageBox.Show("データをgrade3配列に反映しました。" & Environment.NewLine & "データは保存していません。")
    End Sub
End Class
