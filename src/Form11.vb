''' <summary>
''' Shows a weekly grid when the form opens, with one row per class (24 in three groups of eight)
''' and one column per slot (five days by seven periods), plus a name column and two header rows.
''' The DataTable must be bound before widths, dividers and values are set, since the grid builds
''' its columns and rows from it. Slot text is read from Form1.cellteach1.
''' </summary>
Public Class Form11
    Private dataTable = New DataTable
    Private Sub Form11_Load(sender As Object, e As EventArgs) Handles MyBase.Load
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
        ' Rows 1, 9, 17 and 25 get thick lower edges, closing off the header and each eight-class
        ' block (rows 2-9, 10-17 and 18-25).
        DataGridView1.Rows(1).DividerHeight = 2
        DataGridView1.Rows(9).DividerHeight = 2
        DataGridView1.Rows(17).DividerHeight = 2
        DataGridView1.Rows(25).DividerHeight = 2
        DataGridView1.RowHeadersVisible = False

        Dim num As String() = New String() {"1", "2", "3", "4", "5", "6", "7"}
        For i = 0 To 6
            For j = 0 To 4
                ' Period numbers fill row 1: column i+2+7j is period i+1 of day j, so i=6, j=4
                ' writes "7" into column 36, the last one.
                DataGridView1.Rows(1).Cells(i + 2 + j * 7).Value = num(i)
            Next
        Next

        ' Monday to Friday labels sit over each day block's middle column, 2+3+7j, giving 5, 12,
        ' 19, 26 and 33.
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
                DataGridView1.Rows(i + 1).Cells(j + 1).Value = Form1.cellteach1(j, i)
            Next
        Next
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(1).ReadOnly = True

        TopMost = False
    End Sub
End Class
