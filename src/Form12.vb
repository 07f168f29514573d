''' <summary>
''' Opens a weekly timetable grid whose columns are a name column and 35 slots (five days of seven
''' periods), and whose rows are two headers plus 24 classes in three groups of eight. Everything
''' happens in the Load handler, with the DataTable bound first so the grid has its columns and rows
''' before they are sized and filled. Slot text comes from Form1.cellteach2.
''' </summary>
Public Class Form12
    Private dataTable = New DataTable
    Private Sub Form12_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        DataGridView1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        dataTable.Columns.Add("ID")
        For i = 1 To 36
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

        ' Class names 1-8, 9-16 and 17-24 start at rows 2, 10 and 18, so each group sits between
        ' the row dividers set above.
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
                ' Row i+1 holds class i and column j+1 holds slot j, and cellteach2 is indexed
                ' slot first, so cellteach2(15, 1), period 1 of the third day, lands at row 2,
                ' column 16.
                DataGridView1.Rows(i + 1).Cells(j + 1).Value = Form1.cellteach2(j, i)
            Next
        Next
        ' This locks the ID and class-name columns against editing.
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(1).ReadOnly = True

        TopMost = False
    End Sub

End Class
