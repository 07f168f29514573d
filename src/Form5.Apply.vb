' Copies a grade table from DataGridView1 into Form1.grade2 once a blank check passes, then sets
' yobiok and turns Form1's GroupBox2 light blue when Form1's two other flags are also set.
Partial Public Class Form5
    Inherits System.Windows.Forms.Form

    Public yobiok As Boolean
    Private dataTable = New DataTable
    Private co1, ro1, co2, ro2 As Integer
    Private gtop, gleft, cellkosu As Integer
    Private tco, tro As Integer
    Private tempcopy(42, 30) As Object

    Private Sub Button116_Click(sender As Object, e As EventArgs) Handles Button116.Click
        Dim ans As Boolean
        ' Nothing is copied while 空白確認 reports blanks.
        ans = 空白確認()
        If ans = False Then
            MessageBox.Show("空白があります。", "確認")
            Exit Sub
        End If
        For s = 1 To 4
            For k = 1 To 28
                ' Data rows 2–29 map to k 1–28, and each of the eight groups spans four columns
                ' with a one-column gap, at column s + 1 + 5×(group−1); for example, group 3 with
                ' s = 2 reads column 13.
                Form1.grade2(1, k, s) = CStr(DataGridView1.Rows(k + 1).Cells(s + 1).Value)
                Form1.grade2(2, k, s) = CStr(DataGridView1.Rows(k + 1).Cells(s + 6).Value)
                Form1.grade2(3, k, s) = CStr(DataGridView1.Rows(k + 1).Cells(s + 11).Value)
                Form1.grade2(4, k, s) = CStr(DataGridView1.Rows(k + 1).Cells(s + 16).Value)
                Form1.grade2(5, k, s) = CStr(DataGridView1.Rows(k + 1).Cells(s + 21).Value)
                Form1.grade2(6, k, s) = CStr(DataGridView1.Rows(k + 1).Cells(s + 26).Value)
                Form1.grade2(7, k, s) = CStr(DataGridView1.Rows(k + 1).Cells(s + 31).Value)
                Form1.grade2(8, k, s) = CStr(DataGridView1.Rows(k + 1).Cells(s + 36).Value)
            Next
        Next
        yobiok = True
        ' If any flag is False, the colour is left as it was.
        If yobiok = True And Form1.yobiokf4 = True And Form1.yobiokf6 = True Then
            Form1.GroupBox2.BackColor = Color.LightBlue
        End If
        ' Only the in-memory array changes; nothing is written to storage.
        MessageBox.Show("データをgrade2配列に反映しました。" & Environment.NewLine _
            & "データは保存していません。")
    End Sub

End Class
