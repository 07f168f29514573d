''' <summary>
''' Shows each teacher's absence marks on the teacher-by-slot grid and lets a click turn them on or
''' off. Load fills the grid from Form1.cellabsence. Each click first changes that array and then
''' redraws only the clicked cell, so Form8 sees the same marks.
''' </summary>
Public Class Form7
    Private Sub Form7_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Form8.教師表作成(DataGridView1)
        DataGridView1.ReadOnly = True
        For i As Integer = 1 To Form1.num
            For j As Integer = 1 To 35
                DataGridView1.Rows(i + 1).Cells(j + 1).Value = Form1.cellabsence(j, i)
            Next
        Next
    End Sub

    '教師のコマをクリックすると休み（×）を付ける、もう一度で外す
    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Dim i As Integer = e.RowIndex - 1   '教師
        Dim j As Integer = e.ColumnIndex - 1   'コマ
        ' Row 0, row 1, the name column and a header click (RowIndex -1) all fall outside 1 to num
        ' and 1 to 35. For example, row 3, column 5 is teacher 2, slot 4.
        If i < 1 Or i > Form1.num Or j < 1 Or j > 35 Then
            Exit Sub
        End If
        If Form1.cellabsence(j, i) = "×" Then
            Form1.cellabsence(j, i) = ""
        Else
            Form1.cellabsence(j, i) = "×"
        End If
        DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Form1.cellabsence(j, i)
    End Sub
End Class
