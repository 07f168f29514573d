''' <summary>
''' Lists each teacher from 1 to Form1.num with Form1's hours, rank and absence-count arrays in a
''' read-only grid, one row per teacher.
''' </summary>
Public Class Form9
    Private Sub Form9_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim table As New DataTable
        table.Columns.Add("教師")
        table.Columns.Add("時数")
        table.Columns.Add("順位")
        table.Columns.Add("休み")
        For i As Integer = 1 To Form1.num
            table.Rows.Add(Form1.teachername(i), Form1.teacherhours(i), Form1.teacherhoursnum(i), Form1.cellabsencenum(i))
        Next
        DataGridView1.DataSource = table
        DataGridView1.ReadOnly = True
    End Sub
End Class
