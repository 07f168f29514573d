' Shows a 30-row grid split into eight five-column blocks, each a narrow spacer column followed by
' four data cells, and fills it from Form3's text boxes when the form loads. The load handler
' builds a DataTable, sizes the grid and then calls Initialization1, which writes the two header
' rows, the subject column of each block and the "×" marks. Editing works by dragging:
' CellMouseDown records the start corner and a popup position, and CellMouseUp records the end
' corner, orders the corners and shows GroupBox1 unless the rectangle touches the header rows or
' the first two columns. Each caption button puts its text in TextBox15, and Copywork writes that
' text into every cell of the rectangle.
Partial Public Class Form5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Caption buttons: each click handler below copies the button's own text into TextBox15 and
    ''' passes it to Copywork, so the caption becomes the value written into the dragged rectangle.
    ''' </summary>
    Friend WithEvents Button19 As Button
    Friend WithEvents Button18 As Button
    Friend WithEvents Button17 As Button
    Friend WithEvents Button16 As Button
    Friend WithEvents Button15 As Button
    Friend WithEvents Button14 As Button
    Friend WithEvents Button13 As Button
    Friend WithEvents Button12 As Button
    Friend WithEvents Button11 As Button
    Friend WithEvents Button10 As Button
    Friend WithEvents Button9 As Button
    Friend WithEvents Button8 As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button1 As Button
    ''' <summary>
    ''' Bound to a DataTable with an ID column plus columns "1" to "41", giving grid columns 0 to
    ''' 41; block i owns columns 1+5(i-1) through 5+5(i-1), and column 41 is left over after block
    ''' 8.
    ''' </summary>
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Button116 As Button
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents Label1 As Label

    Sub Initialization1()
        For i As Integer = 1 To 8
            ' Row 0 is the block header: cell 2+5(i-1) takes the text of Form3's TextBox(108+i).
            ' For block 3 that is cell 12 from TextBox111.
            DataGridView1.Rows(0).Cells(2 + 5 * (i - 1)).Value = Form3.Controls("TextBox" + (108 + i).ToString).Text
        Next
        For i As Integer = 1 To 8
            ' A header of "×" marks the whole block as unused, so cell 4 of the block copies the
            ' "×" rather than reading TextBox(62+i).
            If Form3.Controls("TextBox" + (108 + i).ToString).Text = "×" Then
                DataGridView1.Rows(0).Cells(4 + 5 * (i - 1)).Value = "×"
            Else
                DataGridView1.Rows(0).Cells(4 + 5 * (i - 1)).Value = Form3.Controls("TextBox" + (62 + i).ToString).Text
            End If
        Next
        ' Blanks rows 2 to 29 from column 3 to 40 so values from an earlier fill do not survive;
        ' column 2 is not cleared here but is rewritten for rows 2 to 24 by the loop below.
        For ro As Integer = 2 To 29 'ro=row;行の意
            For co As Integer = 3 To 40 'co=column;列の意
                DataGridView1.Rows(ro).Cells(co).Value = " "
            Next
        Next
        For sname As Integer = 1 To 8
            ' Row 1 holds the column labels for each block's four data cells (subject, room and
            ' two staff slots); columns 0 and 1 are made read-only at the end of this method.
            DataGridView1.Rows(1).Cells(2 + (sname - 1) * 5).Value = "教科"
            DataGridView1.Rows(1).Cells(3 + (sname - 1) * 5).Value = "教室"
            DataGridView1.Rows(1).Cells(4 + (sname - 1) * 5).Value = "担当1"
            DataGridView1.Rows(1).Cells(5 + (sname - 1) * 5).Value = "担当2"
        Next

        For sname As Integer = 1 To 8
            ' Rows 2 to 24 take the subject of each block from Form3's TextBox126 to TextBox148
            ' (ko+125), so every block starts with the same subject list unless its header is "×".
            For ko As Integer = 1 To 23
                If Form3.Controls("TextBox" + (108 + sname).ToString).Text = "×" Then
                    ' In a crossed-out block, all four data cells of the row get "×", not just the
                    ' subject cell.
                    DataGridView1.Rows(1 + ko).Cells(2 + (sname - 1) * 5).Value = "×"
                    For i As Integer = 1 To 3
                        DataGridView1.Rows(1 + ko).Cells(i + 2 + (sname - 1) * 5).Value = "×"
                    Next
                Else
                    DataGridView1.Rows(1 + ko).Cells(2 + (sname - 1) * 5).Value = Form3.Controls("TextBox" + (ko + 125).ToString).Text
                End If
            Next
        Next

        For i As Integer = 1 To 8
            ' Rows after Form3.snum2 are crossed out in every block. With snum2 = 20, rows 21 to
            ' 29 get "×" in all four data cells of all eight blocks; with snum2 of 29 or more the
            ' loop does not run.
            Dim j As Integer = Form3.snum2 + 1
            Dim k As Integer
            For ro As Integer = j To 29
                DataGridView1.Rows(ro).Cells(2 + (i - 1) * 5).Value = "×"

                For k = 1 To 3
                    DataGridView1.Rows(ro).Cells(k + 2 + (i - 1) * 5).Value = "×"
                Next
            Next
        Next

        ' Fixing sizes and turning off sorting keeps each cell at the row and column index that
        ' the fill loops and the drag rectangle rely on.
        For i As Integer = 0 To 41
            DataGridView1.Columns(i).Resizable = DataGridViewTriState.False
        Next
        For i As Integer = 0 To 30
            DataGridView1.Rows(i).Resizable = DataGridViewTriState.False
        Next
        For Each Ob As DataGridViewColumn In DataGridView1.Columns
            Ob.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(1).ReadOnly = True
    End Sub
    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Form3 is shown and Gradework2 is called before Initialization1, which reads Form3's text
        ' boxes by name and its snum2 value.
        If Form3.Visible = False Then Form3.Show()
        Form3.Gradework2()
        ' The popup stays hidden until a valid drag ends in CellMouseUp.
        GroupBox1.Hide()
        ' Auto-sizing is turned off so the fixed widths and heights set below are not recalculated
        ' by the grid.
        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        DataGridView1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        dataTable.Columns.Add("ID")
        For i As Integer = 1 To 41
            dataTable.Columns.Add(i.ToString)
        Next
        For i As Integer = 1 To 30
            ' Rows.Add(i) puts i into the first column, so the ID column shows 1 to 30.
            dataTable.Rows.Add(i)
        Next
        DataGridView1.DataSource = dataTable
        DataGridView1.Columns(0).Width = 20
        DataGridView1.Rows(0).Height = 15
        For i As Integer = 1 To 8
            ' In block i the spacer column 1+5(i-1) is 10 wide and the four data columns after it
            ' are 42 wide; for block 2 that is column 6 at 10 and columns 7 to 10 at 42.
            DataGridView1.Columns(1 + (i - 1) * 5).Width = 10
            For j As Integer = 1 To 4
                DataGridView1.Columns(j + (i - 1) * 5 + 1).Width = 42
            Next
        Next
        ' Overrides the 10 set for the first spacer, which sits next to the ID column.
        DataGridView1.Columns(1).Width = 20
        DataGridView1.Columns(41).Width = 20
        For i As Integer = 1 To 8
            ' Thicker dividers follow each spacer column and each block's fourth data column (5,
            ' 10, …, 40), which outlines the blocks.
            DataGridView1.Columns(1 + 5 * (i - 1)).DividerWidth = 2
            DataGridView1.Columns(5 + 5 * (i - 1)).DividerWidth = 2
        Next
        DataGridView1.Rows(1).DividerHeight = 2
        ' Runs only after DataSource is set, because Initialization1 writes into cells of the
        ' bound rows.
        Initialization1()
        For i As Integer = 1 To 30
            DataGridView1.Rows(i).Height = 18
        Next
        DataGridView1.RowHeadersVisible = False
        AutoLoad()

    End Sub
    Private Sub DataGridView1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown

        ' The start corner; CellMouseUp swaps it with the end corner if the drag went up or left.
        co1 = e.ColumnIndex
        ro1 = e.RowIndex

        TextBox13.Text = co1
        TextBox14.Text = ro1
        ' Popup position from the cell under the pointer: gtop = 41 + 18·row and gleft = 43·column
        ' − 24. For row 5, column 12 that gives gtop 131 and gleft 492.
        gtop = 191 + 18 * ro1 - 150
        gleft = 76 + 43 * co1 - 100

        ' Select Case takes the first matching range, so a boundary column such as 6 or 11 gets
        ' the smaller shift. Column 12 falls in 11 To 16, so gleft becomes 492 − 72 = 420.
        Select Case co1
            Case 1 To 6
                gleft = gleft
            Case 6 To 11
                gleft = gleft - 36
            Case 11 To 16
                gleft = gleft - 72
            Case 15 To 21
                gleft = gleft - 108
            Case 21 To 26
                gleft = gleft - 144
            Case 26 To 31
                gleft = gleft - 180
            Case 31 To 36
                gleft = gleft - 216
            Case 36 To 41
                gleft = gleft - 248
        End Select
    End Sub

    Private Sub DataGridView1_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseUp

        co2 = e.ColumnIndex
        ro2 = e.RowIndex
        ' The corners are ordered, as in Form16, so that a drag up or left fills and copies the
        ' same rectangle as a drag down or right.
        Dim c As Integer
        If co1 > co2 Then
            c = co2
            co2 = co1
            co1 = c
        End If
        If ro1 > ro2 Then
            c = ro2
            ro2 = ro1
            ro1 = c
        End If
        ' cellkosu counts the cells the grid currently shows as selected, which can differ from
        ' the rectangle when Ctrl or Shift selections are used.
        cellkosu = DataGridView1.GetCellCount(DataGridViewElementStates.Selected)

        GroupBox1.Top = gtop
        GroupBox1.Left = gleft
        GroupBox1.Show()
        ' Any corner in row 0 or 1 or in column 0 or 1 cancels the edit. This covers the header
        ' rows, the ID column and the first spacer, and also index −1, which the grid reports for
        ' a click on a header.
        If co2 < 2 Then
            GroupBox1.Hide()
            DataGridView1.ClearSelection()
        End If
        If ro2 < 2 Then
            GroupBox1.Hide()
            DataGridView1.ClearSelection()
        End If

        If co1 < 2 Then
            GroupBox1.Hide()
            DataGridView1.ClearSelection()
        End If
        If ro1 < 2 Then
            GroupBox1.Hide()
            DataGridView1.ClearSelection()
        End If
    End Sub
    ''' <summary>
    ''' Writes the text typed in TextBox15 into the rectangle, with the same steps as Copywork.
    ''' </summary>
    Private Sub Button111_Click(sender As Object, e As EventArgs) Handles Button111.Click
        Dim i As Integer
        Dim j As Integer
        For i = ro1 To ro2
            For j = co1 To co2
                DataGridView1.Rows(i).Cells(j).Value = TextBox15.Text
            Next
        Next
        GroupBox1.Hide()

        DataGridView1.ClearSelection()
    End Sub
    ''' <summary>
    ''' Fills the inclusive rectangle ro1..ro2 by co1..co2 with TextBox15's text. A rectangle that
    ''' spans two blocks also writes into the spacer column between them; columns 4 to 8, for
    ''' example, include spacer 6.
    ''' </summary>
    Public Sub Copywork()
        Dim i As Integer
        Dim j As Integer
        ' The loops count upward from the top-left corner, which CellMouseUp puts in ro1, co1.
        For i = ro1 To ro2
            For j = co1 To co2
                DataGridView1.Rows(i).Cells(j).Value = TextBox15.Text
            Next
        Next
        ' The popup is hidden and the selection cleared, so the next edit needs a new drag.
        GroupBox1.Hide()

        DataGridView1.ClearSelection()
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Setting TextBox15 first matters because Copywork reads the value from it rather than
        ' taking a parameter.
        TextBox15.Text = Button1.Text
        Copywork()
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        TextBox15.Text = Button2.Text
        Copywork()
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        TextBox15.Text = Button3.Text
        Copywork()
    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        TextBox15.Text = Button4.Text
        Copywork()
    End Sub
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        TextBox15.Text = Button5.Text
        Copywork()
    End Sub
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        TextBox15.Text = Button6.Text
        Copywork()
    End Sub
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        TextBox15.Text = Button7.Text
        Copywork()
    End Sub
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        TextBox15.Text = Button8.Text
        Copywork()
    End Sub
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        TextBox15.Text = Button9.Text
        Copywork()
    End Sub
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        TextBox15.Text = Button10.Text
        Copywork()
    End Sub
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        TextBox15.Text = Button11.Text
        Copywork()
    End Sub
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        TextBox15.Text = Button12.Text
        Copywork()
    End Sub
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        TextBox15.Text = Button13.Text
        Copywork()
    End Sub
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        TextBox15.Text = Button14.Text
        Copywork()
    End Sub
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        TextBox15.Text = Button15.Text
        Copywork()
    End Sub
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        TextBox15.Text = Button16.Text
        Copywork()
    End Sub
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        TextBox15.Text = Button17.Text
        Copywork()
    End Sub
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        TextBox15.Text = Button18.Text
        Copywork()
    End Sub
    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        TextBox15.Text = Button19.Text
        Copywork()
    End Sub
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        TextBox15.Text = Button20.Text
        Copywork()
    End Sub
    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        TextBox15.Text = Button21.Text
        Copywork()
    End Sub
    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click
        TextBox15.Text = Button22.Text
        Copywork()
    End Sub
    Private Sub Button23_Click(sender As Object, e As EventArgs) Handles Button23.Click
        TextBox15.Text = Button23.Text
        Copywork()
    End Sub
    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        TextBox15.Text = Button24.Text
        Copywork()
    End Sub
    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click
        TextBox15.Text = Button25.Text
        Copywork()
    End Sub
    Private Sub Button26_Click(sender As Object, e As EventArgs) Handles Button26.Click
        TextBox15.Text = Button26.Text
        Copywork()
    End Sub
    Private Sub Button27_Click(sender As Object, e As EventArgs) Handles Button27.Click
        TextBox15.Text = Button27.Text
        Copywork()
    End Sub
    Private Sub Button28_Click(sender As Object, e As EventArgs) Handles Button28.Click
        TextBox15.Text = Button28.Text
        Copywork()
    End Sub
    Private Sub Button29_Click(sender As Object, e As EventArgs) Handles Button29.Click
        TextBox15.Text = Button29.Text
        Copywork()
    End Sub
    Private Sub Button30_Click(sender As Object, e As EventArgs) Handles Button30.Click
        TextBox15.Text = Button30.Text
        Copywork()
    End Sub
    Private Sub Button31_Click(sender As Object, e As EventArgs) Handles Button31.Click
        TextBox15.Text = Button31.Text
        Copywork()
    End Sub
    Private Sub Button32_Click(sender As Object, e As EventArgs) Handles Button32.Click
        TextBox15.Text = Button32.Text
        Copywork()
    End Sub
    Private Sub Button33_Click(sender As Object, e As EventArgs) Handles Button33.Click
        TextBox15.Text = Button33.Text
        Copywork()
    End Sub
    Private Sub Button34_Click(sender As Object, e As EventArgs) Handles Button34.Click
        TextBox15.Text = Button34.Text
        Copywork()
    End Sub
    Private Sub Button35_Click(sender As Object, e As EventArgs) Handles Button35.Click
        TextBox15.Text = Button35.Text
        Copywork()
    End Sub
    Private Sub Button36_Click(sender As Object, e As EventArgs) Handles Button36.Click
        TextBox15.Text = Button36.Text
        Copywork()
    End Sub
    Private Sub Button37_Click(sender As Object, e As EventArgs) Handles Button37.Click
        TextBox15.Text = Button37.Text
        Copywork()
    End Sub
    Private Sub Button38_Click(sender As Object, e As EventArgs) Handles Button38.Click
        TextBox15.Text = Button38.Text
        Copywork()
    End Sub
    Private Sub Button39_Click(sender As Object, e As EventArgs) Handles Button39.Click
        TextBox15.Text = Button39.Text
        Copywork()
    End Sub
    Private Sub Button40_Click(sender As Object, e As EventArgs) Handles Button40.Click
        TextBox15.Text = Button40.Text
        Copywork()
    End Sub
    Private Sub Button41_Click(sender As Object, e As EventArgs) Handles Button41.Click
        TextBox15.Text = Button41.Text
        Copywork()
    End Sub
    Private Sub Button42_Click(sender As Object, e As EventArgs) Handles Button42.Click
        TextBox15.Text = Button42.Text
        Copywork()
    End Sub
    Private Sub Button43_Click(sender As Object, e As EventArgs) Handles Button43.Click
        TextBox15.Text = Button43.Text
        Copywork()
    End Sub
    Private Sub Button44_Click(sender As Object, e As EventArgs) Handles Button44.Click
        TextBox15.Text = Button44.Text
        Copywork()
    End Sub
    Private Sub Button45_Click(sender As Object, e As EventArgs) Handles Button45.Click
        TextBox15.Text = Button45.Text
        Copywork()
    End Sub
    Private Sub Button46_Click(sender As Object, e As EventArgs) Handles Button46.Click
        TextBox15.Text = Button46.Text
        Copywork()
    End Sub
    Private Sub Button47_Click(sender As Object, e As EventArgs) Handles Button47.Click
        TextBox15.Text = Button47.Text
        Copywork()
    End Sub
    Private Sub Button48_Click(sender As Object, e As EventArgs) Handles Button48.Click
        TextBox15.Text = Button48.Text
        Copywork()
    End Sub
    Private Sub Button49_Click(sender As Object, e As EventArgs) Handles Button49.Click
        TextBox15.Text = Button49.Text
        Copywork()
    End Sub
    Private Sub Button50_Click(sender As Object, e As EventArgs) Handles Button50.Click
        TextBox15.Text = Button50.Text
        Copywork()
    End Sub
    Private Sub Button51_Click(sender As Object, e As EventArgs) Handles Button51.Click
        TextBox15.Text = Button51.Text
        Copywork()
    End Sub
    Private Sub Button52_Click(sender As Object, e As EventArgs) Handles Button52.Click
        TextBox15.Text = Button52.Text
        Copywork()
    End Sub
    Private Sub Button53_Click(sender As Object, e As EventArgs) Handles Button53.Click
        TextBox15.Text = Button53.Text
        Copywork()
    End Sub
    Private Sub Button54_Click(sender As Object, e As EventArgs) Handles Button54.Click
        ' As with every caption button, the corners come from the last completed drag; they stay
        ' in ro1, ro2, co1 and co2 after Copywork, so a later click without a new drag writes into
        ' the same rectangle.
        TextBox15.Text = Button54.Text
        Copywork()
    End Sub
End Class
