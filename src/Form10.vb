''' <summary>
''' Fills a weekly timetable grid on load: 35 slot columns (five days of seven periods) beside a
''' name column, and 24 class rows in three groups of eight under two header rows. The DataTable is
''' bound before any sizing or filling, because the grid's columns and rows only exist after
''' binding. Names come from Form1.classname, and slot text comes from Form1.cellplace.
''' </summary>
Public Class Form10
    Private dataTable = New DataTable
    Private Sub Form10_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        DataGridView1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        dataTable.Columns.Add("ID")
        For i = 1 To 36
            ' Names "1" to "36" equal each column's index, since "ID" is index 0, and the name
            ' lookup in the alignment loop relies on this.
            dataTable.Columns.Add(i.ToString())
        Next
        For j = 1 To 26
            dataTable.Rows.Add(j)
        Next
        DataGridView1.DataSource = dataTable
        DataGridView1.Columns(0).Width = 20
        DataGridView1.Rows(0).Height = 15
        For i = 1 To 36
            DataGridView1.Columns(i).Width = 42
        Next
        For i = 1 To 26
            DataGridView1.Rows(i).Height = 18
        Next
        For i = 1 To 36 Step 7
            ' Indexes 1, 8, 15, 22, 29 and 36 put a thick line after the name column and after
            ' each day's seven periods.
            DataGridView1.Columns(i).DividerWidth = 2
        Next
        DataGridView1.Rows(1).DividerHeight = 2
        DataGridView1.Rows(9).DividerHeight = 2
        DataGridView1.Rows(17).DividerHeight = 2
        DataGridView1.Rows(25).DividerHeight = 2
        DataGridView1.RowHeadersVisible = False

        Dim num As String() = New String() {"1", "2", "3", "4", "5", "6", "7"}
        For i = 0 To 6
            For j = 0 To 4
                DataGridView1.Rows(1).Cells(i + 2 + j * 7).Value = num(i)
            Next
        Next

        DataGridView1.Rows(0).Cells(5).Value = "月"
        DataGridView1.Rows(0).Cells(12).Value = "火"
        DataGridView1.Rows(0).Cells(19).Value = "水"
        DataGridView1.Rows(0).Cells(26).Value = "木"
        DataGridView1.Rows(0).Cells(33).Value = "金"

        For i = 1 To 8
            DataGridView1.Rows(i + 1).Cells(1).Value = Form1.classname(i)
        Next
        For i = 1 To 8
            DataGridView1.Rows(i + 9).Cells(1).Value = Form1.classname(i + 8)
        Next
        For i = 1 To 8
            DataGridView1.Rows(i + 17).Cells(1).Value = Form1.classname(i + 16)
        Next

        For i = 1 To 36
            DataGridView1.Columns(i.ToString).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        For i = 0 To 36
            DataGridView1.Columns(i).Resizable = DataGridViewTriState.False
        Next
        For i = 0 To 26
            DataGridView1.Rows(i).Resizable = DataGridViewTriState.False
        Next
        For Each column As DataGridViewColumn In DataGridView1.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        For i = 1 To 24
            For j = 1 To 35
                ' Class i goes to row i+1 and slot j goes to column j+1, so cellplace(8, 3), the
                ' first period of the second day, shows at row 4, column 9.
                DataGridView1.Rows(i + 1).Cells(j + 1).Value = Form1.cellplace(j, i)
            Next
        Next
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(1).ReadOnly = True

        TopMost = False
    End Sub
End Class
