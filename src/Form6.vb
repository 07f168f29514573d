' Builds a 30-row grid of eight five-column blocks from Form3's text boxes, then lets the user
' stamp one text value over a dragged rectangle of cells. On load the form binds DataGridView1 to
' dataTable, sets the sizes and calls Initialization1, which copies Form3 values into the grid and
' marks unavailable cells with "×". A drag stores its corners in the shared fields co1, ro1, co2
' and ro2 and shows GroupBox1 near the cell where the drag started. Button111 or any caption
' button then writes TextBox15's text into every cell of that rectangle. Mouse-down must come
' before mouse-up, because gtop, gleft and the first corner are set only on mouse-down.
Partial Public Class Form6
    Inherits System.Windows.Forms.Form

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
    ''' Bound to dataTable at load. Column 0 holds the row ID. Block x (1 to 8) spans columns 5x-4
    ''' to 5x: a narrow spacer followed by four 42-wide data columns. Column 41 sits past the last
    ''' block.
    ''' </summary>
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Button116 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox16 As TextBox

    ''' <summary>
    ''' Fills the bound grid from Form3, so dataTable's rows and columns must already be in place.
    ''' Each step below works block by block with the column offset 5*(x-1); for block 3 that offset
    ''' is 10, so its data columns are 12 to 15.
    ''' </summary>
    Public Sub Initialization1()
        For x = 1 To 8
            ' Row 0 gets block x's heading from TextBox(116+x) in the block's first data column;
            ' for x = 1, TextBox117 goes into column 2.
            DataGridView1.Rows(0).Cells(2 + 5 * (x - 1)).Value = Form3.Controls("TextBox" & 116 + x).Text
        Next


        For a = 1 To 8

            ' A block whose Form3 heading is "×" also shows "×" in its third data column.
            ' Otherwise that cell takes TextBox(81+a), for example TextBox84 into column 14 for
            ' block 3.
            If Form3.Controls("TextBox" & 116 + a).Text = "×" Then
                DataGridView1.Rows(0).Cells(4 + 5 * (a - 1)).Value = "×"
            Else
                DataGridView1.Rows(0).Cells(4 + 5 * (a - 1)).Value = Form3.Controls("TextBox" & 81 + a).Text
            End If
        Next


        ' Blanks rows 2 to 29 in columns 3 to 40 with a single space before the later steps
        ' overwrite parts of them; column 2 and column 41 are not touched here.
        For x = 2 To 29
            For y = 3 To 40
                DataGridView1.Rows(x).Cells(y).Value = " "
            Next
        Next


        For x = 1 To 8
            ' Row 1 holds the same four headings over data columns 2 to 5 of each block.
            DataGridView1.Rows(1).Cells(2 + (x - 1) * 5).Value = "教科"
            DataGridView1.Rows(1).Cells(3 + (x - 1) * 5).Value = "教室"
            DataGridView1.Rows(1).Cells(4 + (x - 1) * 5).Value = "担当1"
            DataGridView1.Rows(1).Cells(5 + (x - 1) * 5).Value = "担当2"
        Next


        For x = 1 To 8


            ' Rows 2 to 24 carry 23 entries per block. A block headed "×" is filled with "×"
            ' across all four data columns. Otherwise its first data column copies TextBox(148+a),
            ' so every open block shows the same 23 values, TextBox149 in row 2 through TextBox171
            ' in row 24.
            For a = 1 To 23

                If Form3.Controls("TextBox" & 116 + x).Text = "×" Then
                    DataGridView1.Rows(1 + a).Cells(2 + (x - 1) * 5).Value = "×"
                    For y = 1 To 3
                        DataGridView1.Rows(1 + a).Cells(y + 2 + (x - 1) * 5).Value = "×"
                    Next
                Else

                    DataGridView1.Rows(1 + a).Cells(2 + (x - 1) * 5).Value = Form3.Controls("TextBox" & 148 + a).Text


                End If

            Next
        Next


        For x = 1 To 8

            ' Rows snum3 + 1 through 29 are crossed out in all blocks, overwriting what the
            ' previous loop wrote. With snum3 = 10, rows 11 to 29 become "×" while rows 2 to 10
            ' keep their values. When snum3 is 29 or more the loop does not run.
            For y = Form3.snum3 + 1 To 29
                DataGridView1.Rows(y).Cells(2 + (x - 1) * 5).Value = "×"
                For z = 1 To 3
                    DataGridView1.Rows(y).Cells(z + 2 + (x - 1) * 5).Value = "×"
                Next
            Next
        Next


        '変更不可にする
        For y = 0 To 41
            ' Indexes 0 to 41 cover every column of the 42-column table.
            DataGridView1.Columns(y).Resizable = DataGridViewTriState.False
        Next
        For x = 0 To 30
            DataGridView1.Rows(x).Resizable = DataGridViewTriState.False
        Next

        ' With sorting off, rows stay in their bound order, so the row indexes this form uses
        ' always point at the same rows.
        For Each column As DataGridViewColumn In DataGridView1.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' Columns 0 (ID) and 1 (the first block's spacer) cannot be edited by typing; CellMouseUp
        ' separately refuses drags that touch these columns.
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(1).ReadOnly = True
    End Sub

    ''' <summary>
    ''' Handles this form's Load event. After Form3 is prepared, dataTable must be bound before any
    ''' grid row or column is indexed. Initialization1 then writes the content, and AutoLoad runs
    ''' last on the filled grid.
    ''' </summary>
    Private Sub Form4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not Form3.Visible Then
            Form3.Show()

        End If
        ' Form3 is shown and Gradework3 runs before Initialization1 reads Form3's text boxes and
        ' snum3.
        Form3.Gradework3()
        ' The fill popup stays hidden until a drag ends in CellMouseUp.
        GroupBox1.Hide()
        ' With auto-sizing off, the fixed widths and heights set below are kept.
        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        DataGridView1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

        ' An ID column plus columns named 1 to 41 gives 42 grid columns. Rows.Add(x) puts x in ID,
        ' which numbers the 30 rows 1 to 30.
        dataTable.Columns.Add("ID")

        For x = 1 To 41
            dataTable.Columns.Add(x.ToString())
        Next

        For x = 1 To 30
            dataTable.Rows.Add(x)
        Next

        DataGridView1.DataSource = dataTable

        DataGridView1.Columns(0).Width = 20
        DataGridView1.Rows(0).Height = 15
        ' Each block gets a 10-pixel spacer followed by four 42-pixel data columns; block 2, for
        ' example, uses widths 10, 42, 42, 42, 42 on columns 6 to 10.
        For x = 1 To 8
            DataGridView1.Columns(1 + (x - 1) * 5).Width = 10
            For y = 1 To 4
                DataGridView1.Columns(y + 1 + (x - 1) * 5).Width = 42
            Next
        Next

        ' Column 1, the first block's spacer, is widened to 20 after the loop set it to 10. Column
        ' 41, past the last block, is also set to 20.
        DataGridView1.Columns(1).Width = 20
        DataGridView1.Columns(41).Width = 20

        ' A 2-pixel divider after each block's spacer and after its last data column outlines the
        ' block. Row 1's divider sets the heading row apart.
        For x = 1 To 8
            DataGridView1.Columns(1 + 5 * (x - 1)).DividerWidth = 2
            DataGridView1.Columns(5 + 5 * (x - 1)).DividerWidth = 2
        Next
        DataGridView1.Rows(1).DividerHeight = 2

        Call Initialization1()
        ' Rows 1 to 30 are set to 18 after filling, while row 0 keeps 15. The same 18 is the row
        ' step in the gtop formula in CellMouseDown.
        For x = 1 To 30
            DataGridView1.Rows(x).Height = 18
        Next
        DataGridView1.RowHeadersVisible = False
        Call AutoLoad()
    End Sub

    ''' <summary>
    ''' Records the drag's starting cell in co1 and ro1, shows it in TextBox13 and TextBox14, and
    ''' works out where CellMouseUp will place GroupBox1. Before the correction below, gtop = 41 +
    ''' 18 * row and gleft = 43 * column - 24.
    ''' </summary>
    Private Sub DataGridView1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        co1 = e.ColumnIndex
        ro1 = e.RowIndex
        TextBox13.Text = co1
        TextBox14.Text = ro1
        gtop = 191 + 18 * ro1 - 150
        gleft = 76 + 43 * co1 - 100

        '横幅を訂正

        Select Case co1
            ' Select Case takes the first matching range, so a boundary column goes to the earlier
            ' case: column 6 gets no shift and column 11 gets -36. For example, a press on column
            ' 12, row 3 gives gtop 95 and gleft 492, and Case 11 To 16 lowers gleft to 420.
            ' Columns 0 and -1 match no case and keep the raw value.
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

    ''' <summary>
    ''' Completes the drag. It stores the end cell, orders the corners, counts the selected cells
    ''' into cellkosu, and shows GroupBox1 unless the rectangle reaches into columns 0–1 or rows
    ''' 0–1.
    ''' </summary>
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

        cellkosu = DataGridView1.GetCellCount(DataGridViewElementStates.Selected)

        ' The popup goes beside the mouse-down cell even when the corners were just swapped,
        ' because gtop and gleft are not recomputed here.
        GroupBox1.Top = gtop
        GroupBox1.Left = gleft

        GroupBox1.Show()

        ' Any corner in columns 0–1 or rows 0–1 cancels the fill: the popup is hidden and the
        ' selection cleared, so a drag from row 0 down to row 5 shows nothing. These checks leave
        ' co1, co2, ro1 and ro2 unchanged.
        If co2 < 2 Then
            GroupBox1.Hide()
            Me.DataGridView1.ClearSelection()
        End If

        If ro2 < 2 Then
            GroupBox1.Hide()
            Me.DataGridView1.ClearSelection()
        End If

        If co1 < 2 Then
            GroupBox1.Hide()
            Me.DataGridView1.ClearSelection()
        End If
        If ro1 < 2 Then
            GroupBox1.Hide()
            Me.DataGridView1.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Writes the text typed in TextBox15 into every cell from (ro1, co1) to (ro2, co2), the same
    ''' as Copywork does. The corners have already been ordered by CellMouseUp; if ro1 were above
    ''' ro2, the loops would run zero times.
    ''' </summary>
    Private Sub Button111_Click(sender As Object, e As EventArgs) Handles Button111.Click
        For x = ro1 To ro2
            For y = co1 To co2
                DataGridView1.Rows(x).Cells(y).Value = TextBox15.Text
            Next
        Next
        GroupBox1.Hide()
        Me.DataGridView1.ClearSelection()
    End Sub
    ''' <summary>
    ''' Shared by the caption buttons: fills the rectangle with TextBox15's current text, then
    ''' closes the popup. A drag of 2 rows by 3 columns writes 6 cells.
    ''' </summary>
    Public Sub Copywork()
        ' The rectangle comes from the cells under mouse-down and mouse-up, not from the grid's
        ' selection, whichever way the drag went.
        For x = ro1 To ro2
            For y = co1 To co2
                DataGridView1.Rows(x).Cells(y).Value = TextBox15.Text
            Next
        Next
        GroupBox1.Hide()
        Me.DataGridView1.ClearSelection()
    End Sub
    ''' <summary>
    ''' Every ButtonN_Click handler from here to the end follows this pattern. The button's caption
    ''' becomes TextBox15's text, which stays there for a later Button111 click, and Copywork stamps
    ''' it over the rectangle.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        TextBox15.Text = Button1.Text
        Call Copywork()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        TextBox15.Text = Button2.Text
        Call Copywork()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        TextBox15.Text = Button3.Text
        Call Copywork()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        TextBox15.Text = Button4.Text
        Call Copywork()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        TextBox15.Text = Button5.Text
        Call Copywork()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        TextBox15.Text = Button6.Text
        Call Copywork()
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        TextBox15.Text = Button7.Text
        Call Copywork()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        TextBox15.Text = Button8.Text
        Call Copywork()
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        TextBox15.Text = Button9.Text
        Call Copywork()
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        TextBox15.Text = Button10.Text
        Call Copywork()
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        TextBox15.Text = Button11.Text
        Call Copywork()
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        TextBox15.Text = Button12.Text
        Call Copywork()
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        TextBox15.Text = Button13.Text
        Call Copywork()
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        TextBox15.Text = Button14.Text
        Call Copywork()
    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        TextBox15.Text = Button15.Text
        Call Copywork()
    End Sub

    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        TextBox15.Text = Button16.Text
        Call Copywork()
    End Sub

    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        TextBox15.Text = Button17.Text
        Call Copywork()
    End Sub

    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        TextBox15.Text = Button18.Text
        Call Copywork()
    End Sub

    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        TextBox15.Text = Button19.Text
        Call Copywork()
    End Sub

    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        TextBox15.Text = Button20.Text
        Call Copywork()
    End Sub

    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        TextBox15.Text = Button21.Text
        Call Copywork()
    End Sub

    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click
        TextBox15.Text = Button22.Text
        Call Copywork()
    End Sub

    Private Sub Button23_Click(sender As Object, e As EventArgs) Handles Button23.Click
        TextBox15.Text = Button23.Text
        Call Copywork()
    End Sub

    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        TextBox15.Text = Button24.Text
        Call Copywork()
    End Sub

    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click
        TextBox15.Text = Button25.Text
        Call Copywork()
    End Sub

    Private Sub Button26_Click(sender As Object, e As EventArgs) Handles Button26.Click
        TextBox15.Text = Button26.Text
        Call Copywork()
    End Sub

    Private Sub Button27_Click(sender As Object, e As EventArgs) Handles Button27.Click
        TextBox15.Text = Button27.Text
        Call Copywork()
    End Sub

    Private Sub Button28_Click(sender As Object, e As EventArgs) Handles Button28.Click
        TextBox15.Text = Button28.Text
        Call Copywork()
    End Sub

    Private Sub Button29_Click(sender As Object, e As EventArgs) Handles Button29.Click
        TextBox15.Text = Button29.Text
        Call Copywork()
    End Sub

    Private Sub Button30_Click(sender As Object, e As EventArgs) Handles Button30.Click
        TextBox15.Text = Button30.Text
        Call Copywork()
    End Sub

    Private Sub Button31_Click(sender As Object, e As EventArgs) Handles Button31.Click
        TextBox15.Text = Button31.Text
        Call Copywork()
    End Sub

    Private Sub Button32_Click(sender As Object, e As EventArgs) Handles Button32.Click
        TextBox15.Text = Button32.Text
        Call Copywork()
    End Sub

    Private Sub Button33_Click(sender As Object, e As EventArgs) Handles Button33.Click
        TextBox15.Text = Button33.Text
        Call Copywork()
    End Sub

    Private Sub Button34_Click(sender As Object, e As EventArgs) Handles Button34.Click
        TextBox15.Text = Button34.Text
        Call Copywork()
    End Sub

    Private Sub Button35_Click(sender As Object, e As EventArgs) Handles Button35.Click
        TextBox15.Text = Button35.Text
        Call Copywork()
    End Sub

    Private Sub Button36_Click(sender As Object, e As EventArgs) Handles Button36.Click
        TextBox15.Text = Button36.Text
        Call Copywork()
    End Sub

    Private Sub Button37_Click(sender As Object, e As EventArgs) Handles Button37.Click
        TextBox15.Text = Button37.Text
        Call Copywork()
    End Sub

    Private Sub Button38_Click(sender As Object, e As EventArgs) Handles Button38.Click
        TextBox15.Text = Button38.Text
        Call Copywork()
    End Sub

    Private Sub Button39_Click(sender As Object, e As EventArgs) Handles Button39.Click
        TextBox15.Text = Button39.Text
        Call Copywork()
    End Sub

    Private Sub Button40_Click(sender As Object, e As EventArgs) Handles Button40.Click
        TextBox15.Text = Button40.Text
        Call Copywork()
    End Sub

    Private Sub Button41_Click(sender As Object, e As EventArgs) Handles Button41.Click
        TextBox15.Text = Button41.Text
        Call Copywork()
    End Sub

    Private Sub Button42_Click(sender As Object, e As EventArgs) Handles Button42.Click
        TextBox15.Text = Button42.Text
        Call Copywork()
    End Sub

    Private Sub Button43_Click(sender As Object, e As EventArgs) Handles Button43.Click
        TextBox15.Text = Button43.Text
        Call Copywork()
    End Sub

    Private Sub Button44_Click(sender As Object, e As EventArgs) Handles Button44.Click
        TextBox15.Text = Button44.Text
        Call Copywork()
    End Sub

    Private Sub Button45_Click(sender As Object, e As EventArgs) Handles Button45.Click
        TextBox15.Text = Button45.Text
        Call Copywork()
    End Sub

    Private Sub Button46_Click(sender As Object, e As EventArgs) Handles Button46.Click
        TextBox15.Text = Button46.Text
        Call Copywork()
    End Sub

    Private Sub Button47_Click(sender As Object, e As EventArgs) Handles Button47.Click
        TextBox15.Text = Button47.Text
        Call Copywork()
    End Sub

    Private Sub Button48_Click(sender As Object, e As EventArgs) Handles Button48.Click
        TextBox15.Text = Button48.Text
        Call Copywork()
    End Sub

    Private Sub Button49_Click(sender As Object, e As EventArgs) Handles Button49.Click
        TextBox15.Text = Button49.Text
        Call Copywork()
    End Sub

    Private Sub Button50_Click(sender As Object, e As EventArgs) Handles Button50.Click
        TextBox15.Text = Button50.Text
        Call Copywork()
    End Sub

    Private Sub Button51_Click(sender As Object, e As EventArgs) Handles Button51.Click
        TextBox15.Text = Button51.Text
        Call Copywork()
    End Sub

    Private Sub Button52_Click(sender As Object, e As EventArgs) Handles Button52.Click
        TextBox15.Text = Button52.Text
        Call Copywork()
    End Sub

    Private Sub Button53_Click(sender As Object, e As EventArgs) Handles Button53.Click
        TextBox15.Text = Button53.Text
        Call Copywork()
    End Sub

    ''' <summary>
    ''' As in the other caption handlers, TextBox15 must be set before Copywork runs, because
    ''' Copywork reads its text at that moment.
    ''' </summary>
    Private Sub Button54_Click(sender As Object, e As EventArgs) Handles Button54.Click
        TextBox15.Text = Button54.Text
        Call Copywork()
    End Sub

End Class
