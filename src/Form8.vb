''' <summary>
''' Shows each teacher's subject in every slot on the grid that 教師表作成 builds, and colours cells from
''' Form1's per-teacher arrays. Form7 calls the same shared builder, so both windows find teacher t,
''' slot s in the same cell. The absence colour is set after the yellow clash colour, so an absent
''' slot shows pink even when two lessons meet there.
''' </summary>
Public Class Form8
    Private Sub Form8_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        教師表作成(DataGridView1)
        For i As Integer = 1 To Form1.num
            For j As Integer = 1 To 35
                Dim c As DataGridViewCell = DataGridView1.Rows(i + 1).Cells(j + 1)
                c.Value = Form1.cellteachersubject(j, i)
                If Form1.cellteacherpieces(j, i) > 1 Then
                    c.Style.BackColor = Color.Yellow   '同じコマに2つ以上の授業
                End If
                If Form1.cellteacherpiecescolor(j, i) = 3 Then
                    c.Style.ForeColor = Color.Red   '固定の授業
                End If
                If Form1.cellabsence(j, i) = "×" Then
                    c.Style.BackColor = Color.FromArgb(255, 172, 198)   '休み
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' 教師×コマの表: 行0 曜日、行1 時限、行2～59 教師1～58（列1 名前）、列2～36 月～金の35コマ。
    ''' 教師 t、コマ s は Rows(t + 1).Cells(s + 1)。Form7 も同じ形を使う。
    ''' </summary>
    Public Shared Sub 教師表作成(dgv As DataGridView)
        Dim table As New DataTable
        table.Columns.Add("ID")
        For i As Integer = 1 To 36
            table.Columns.Add(i.ToString)
        Next
        ' Adding j fills only the ID column, numbering the rows 1 to 60. With teacher t at row t +
        ' 1, this holds teachers up to 58, so Form1.num above 58 would index past the last row.
        For j As Integer = 1 To 60
            table.Rows.Add(j)
        Next
        dgv.DataSource = table
        dgv.RowHeadersVisible = False
        dgv.AllowUserToAddRows = False
        dgv.Columns(0).Width = 20
        dgv.Columns(1).Width = 60
        For i As Integer = 2 To 36
            dgv.Columns(i).Width = 42
        Next
        ' Step 7 gives columns 1, 8, 15, 22, 29 and 36, so a divider follows the names and each
        ' day's seventh slot.
        For i As Integer = 1 To 36 Step 7
            dgv.Columns(i).DividerWidth = 2
        Next
        For Each column As DataGridViewColumn In dgv.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        For i As Integer = 0 To 6
            For j As Integer = 0 To 4
                ' Day j, period i + 1 goes in column i + 2 + 7j. For example, Wednesday (j = 2)
                ' period 3 is column 18.
                dgv.Rows(1).Cells(i + 2 + j * 7).Value = (i + 1).ToString
            Next
        Next
        ' Each day name sits over that day's fourth slot, the middle of its seven columns.
        dgv.Rows(0).Cells(5).Value = "月"
        dgv.Rows(0).Cells(12).Value = "火"
        dgv.Rows(0).Cells(19).Value = "水"
        dgv.Rows(0).Cells(26).Value = "木"
        dgv.Rows(0).Cells(33).Value = "金"
        For i As Integer = 1 To Form1.num
            dgv.Rows(i + 1).Cells(1).Value = Form1.teachername(i)
        Next
    End Sub
End Class
