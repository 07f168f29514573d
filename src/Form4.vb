' Shows a timetable grid of eight four-column blocks and lets the user fill rectangles of it. On
' load, the form builds a 42-column, 30-row DataTable and binds it to DataGridView1. It then sizes
' and outlines the blocks, and Initialization1 copies text and "×" markers from Form3's controls
' into the grid before AutoLoad runs. A drag in the grid stores its corners in co1/ro1 at
' mouse-down and co2/ro2 at mouse-up. Mouse-up orders the corners and shows GroupBox1 beside the
' starting cell, unless the rectangle reaches row or column 0 or 1. Button111 writes TextBox15's
' text into every cell of that rectangle, and each of Button1 to Button52 writes its own caption
' the same way through Copywork.
Partial Public Class Form4
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents TextBox12 As TextBox
    ''' <summary>
    ''' TextBox13 and TextBox14 show the column and row index of the last mouse-down cell.
    ''' </summary>
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents Button104 As Button
    Friend WithEvents Button105 As Button
    Friend WithEvents Button106 As Button
    Friend WithEvents Button107 As Button
    Friend WithEvents Button108 As Button
    Friend WithEvents Button109 As Button
    Friend WithEvents Button110 As Button
    ''' <summary>
    ''' GroupBox1 is the floating panel that mouse-up moves to gtop/gleft and shows; every fill
    ''' hides it again.
    ''' </summary>
    Friend WithEvents GroupBox1 As GroupBox
    ''' <summary>
    ''' Button111 fills the rectangle with whatever is typed in TextBox15.
    ''' </summary>
    Friend WithEvents Button111 As Button
    ''' <summary>
    ''' TextBox15 holds the fill value for both Button111 and Copywork; the caption buttons
    ''' overwrite it before filling.
    ''' </summary>
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents Button112 As Button
    Friend WithEvents Button113 As Button
    Friend WithEvents Button114 As Button
    Friend WithEvents Button115 As Button
    Friend WithEvents Button116 As Button
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents Label1 As Label

    ''' <summary>
    ''' Fills the bound grid from Form3 and locks its layout. It needs the 30 rows and 42 columns
    ''' added in Form4_Load, since it indexes row 29 and column 41 directly. Block i (1 to 8) spans
    ''' columns 2+5*(i-1) to 5+5*(i-1), so block 3 is columns 12 to 15. Form3's TextBox(100+i)
    ''' decides whether a block is closed with "×".
    ''' </summary>
    Public Sub Initialization1()
        '科目設定の時に表示されている時間割データをもってくる（担当2の情報あり）
        For num = 1 To 8
            ' Row 0 gets Form3.TextBox101 to TextBox108 in each block's first column; for example,
            ' num=2 writes TextBox102 into column 7.
            DataGridView1.Rows(0).Cells(2 + 5 * (num - 1)).Value = Form3.Controls("TextBox" + (100 + num).ToString()).Text
        Next
        For num = 1 To 8
            If Form3.Controls("TextBox" + (100 + num).ToString()).Text = "×" Then
                DataGridView1.Rows(0).Cells(4 + 5 * (num - 1)).Value = "×"
            Else
                ' An open block takes Form3's TextBox(43+num) in its third column, so block 1
                ' reads TextBox44 and block 8 reads TextBox51.
                DataGridView1.Rows(0).Cells(4 + 5 * (num - 1)).Value = Form3.Controls("TextBox" + (43 + num).ToString()).Text
            End If
        Next
        '1時間目を空白に
        '空白にしないとDataGridview1の表示ができない
        For grn = 2 To 29
            ' Columns 3 to 40 cover every block column except column 2; the first column of each
            ' block is written again by the loops below.
            For gcn2 = 3 To 40
                DataGridView1.Rows(grn).Cells(gcn2).Value = " "
            Next
        Next

        '表の設定
        For i = 1 To 8
            ' Row 1 becomes the header row; the separator column 1+5*(i-1) before each block is
            ' left as is.
            DataGridView1.Rows(1).Cells(2 + (i - 1) * 5).Value = "教科"
            DataGridView1.Rows(1).Cells(3 + (i - 1) * 5).Value = "教室"
            DataGridView1.Rows(1).Cells(4 + (i - 1) * 5).Value = "担当1"
            DataGridView1.Rows(1).Cells(5 + (i - 1) * 5).Value = "担当2"
        Next

        For i = 1 To 8
            For n = 1 To 23
                ' Rows 2 to 24 (n = 1 to 23): a closed block gets "×" in all four columns. An open
                ' block gets Form3's TextBox n only in its first column, so the same 23 values
                ' repeat in every open block and the other three columns keep the blank set above.
                If Form3.Controls("TextBox" + (100 + i).ToString()).Text = "×" Then
                    DataGridView1.Rows(1 + n).Cells(2 + (i - 1) * 5).Value = "×"
                    For j = 1 To 3
                        DataGridView1.Rows(1 + n).Cells(j + 2 + (i - 1) * 5).Value = "×"
                    Next
                Else
                    DataGridView1.Rows(1 + n).Cells(2 + (i - 1) * 5).Value = Form3.Controls("TextBox" + (n).ToString()).Text
                End If

            Next
        Next

        For i = 1 To 8
            ' Rows after Form3.snum1 down to row 29 are closed in every block, regardless of the
            ' marks above. With snum1 = 20, rows 21 to 29 get "×"; with snum1 at 29 or more the
            ' loop runs zero times.
            For n = (Form3.snum1 + 1) To 29
                DataGridView1.Rows(n).Cells(2 + (i - 1) * 5).Value = "×"
                For j = 1 To 3
                    DataGridView1.Rows(n).Cells(j + 2 + (i - 1) * 5).Value = "×"
                Next

            Next
        Next

        '行列の大きさを変えられなくする
        For cn = 0 To 41 Step 1
            ' Indices 0 to 41 are every column of the table built in Form4_Load.
            DataGridView1.Columns(cn).Resizable = DataGridViewTriState.False
        Next
        For rn = 0 To 30 Step 1
            DataGridView1.Rows(rn).Resizable = DataGridViewTriState.False
        Next
        '列の並び替えを不可能にする
        For Each column As DataGridViewColumn In DataGridView1.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next column

        ' Only the ID column and the first separator are read-only; the separator columns 6, 11
        ' and so on can still be edited.
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(1).ReadOnly = True
    End Sub

    ''' <summary>
    ''' The order matters: the DataTable must be bound before widths, dividers and Initialization1
    ''' touch Columns and Rows, and AutoLoad comes only after the grid is built and filled.
    ''' </summary>
    Private Sub Form4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '非表示の長方形を非表示
        GroupBox1.Hide()
        '表示されていない時パネーを表示
        If Form3.Visible = False Then
            ' Every value Initialization1 copies comes from Form3's controls, and Gradework1 runs
            ' on Form3 before that copy.
            Form3.Show()
        End If
        ' Gradework1 is called on every load, not only when Form3 had to be shown.
        Form3.Gradework1()
        '行と列の幅や高さの自動調整を無効にする
        Me.DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        Me.DataGridView1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

        '表全体の設定
        dataTable.Columns.Add("ID")
        ' "ID" plus columns "1" to "41" gives 42 columns, indices 0 to 41, and Rows.Add(i) puts 1
        ' to 30 in each row's ID cell.
        For i = 1 To 41
            dataTable.Columns.Add(i.ToString)
        Next
        For i As Integer = 1 To 30
            dataTable.Rows.Add(i)
        Next
        DataGridView1.DataSource = dataTable
        '列幅を設定
        DataGridView1.Columns(0).Width = 20
        '行幅を設定
        DataGridView1.Rows(0).Height = 15
        For lp1 = 1 To 8
            ' Column 1+5*(lp1-1) is a 10-pixel separator before each block, and the block's four
            ' columns are 42 wide.
            DataGridView1.Columns(1 + (lp1 - 1) * 5).Width = 10
            For lp2 = 1 To 4
                DataGridView1.Columns(lp2 + 1 + (lp1 - 1) * 5).Width = 42
            Next
        Next
        ' Column 1 is widened again to 20 after the loop set it to 10; column 41, after the last
        ' block, is also 20.
        DataGridView1.Columns(1).Width = 20
        DataGridView1.Columns(41).Width = 20

        '線の太さを変える
        For n20 = 1 To 8

            ' Thick dividers on the right edge of each separator and of each block's last column
            ' box the four columns; for example, n20=2 thickens columns 6 and 10.
            DataGridView1.Columns(1 + 5 * (n20 - 1)).DividerWidth = 2
            DataGridView1.Columns(5 + 5 * (n20 - 1)).DividerWidth = 2
        Next
        ' The thick divider under row 1 separates the header row from the rows below.
        DataGridView1.Rows(1).DividerHeight = 2

        '初期設定
        Initialization1()

        '行幅を設定
        For cc = 1 To 30 Step 1
            ' Row 0 keeps the height 15 set earlier, so this loop starts at row 1.
            DataGridView1.Rows(cc).Height = 18
        Next

        '行数の非表示
        DataGridView1.RowHeadersVisible = False

        'ファイルから読み込む
        AutoLoad()

        Me.TopMost = False

    End Sub
    '矩形選択する際おす
    Private Sub DataGridView1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        '列番号
        co1 = e.ColumnIndex
        '行番号
        ro1 = e.RowIndex
        ' Setting Text to an Integer relies on implicit conversion of the index to a string.
        TextBox13.Text = co1
        TextBox14.Text = ro1
        '座標の決定
        gtop = 191 + 18 * ro1 - 150
        ' This works out to gtop = 41 + 18*row, matching the 18-pixel rows, and gleft = 43*col -
        ' 24; for example, row 3 gives gtop 95.
        gleft = 76 + 43 * co1 - 100

        ' Select Case takes the first matching range, so shared bounds go to the earlier case: 6
        ' is in the first, 11 in the second, 16 and 21 in the third, and 26, 31 and 36 in the case
        ' before the one that lists them. Column 12 gives 43*12-24 = 492, minus 72 = 420. Column 0
        ' matches no case and keeps its unadjusted value.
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
        ' cellkosu counts the selected cells in the whole grid, not the ordered rectangle.
        cellkosu = DataGridView1.GetCellCount(DataGridViewElementStates.Selected)
        ' The panel is placed from the mouse-down cell, not from the top-left corner after
        ' ordering.
        GroupBox1.Top = gtop
        GroupBox1.Left = gleft
        GroupBox1.Show()

        ' A rectangle touching row 0, header row 1, the ID column or column 1 is rejected: the
        ' panel is hidden right after being shown and the selection is cleared. After ordering,
        ' co1 and ro1 are the smaller values, so the checks on co1 and ro1 catch every such case.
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

    Private Sub Button111_Click(sender As Object, e As EventArgs) Handles Button111.Click
        ' This fills the rectangle from the mouse-down cell to the mouse-up cell, whichever way the
        ' drag went. Cells already marked "×" are overwritten like any other cell.
        For n10 = ro1 To ro2
            For n11 = co1 To co2
                DataGridView1.Rows(n10).Cells(n11).Value = TextBox15.Text
            Next
        Next
        ' Hiding the panel and clearing the selection ends the fill, so the panel only reappears
        ' on the next mouse-up.
        GroupBox1.Hide()
        DataGridView1.ClearSelection()

    End Sub
    ''' <summary>
    ''' Shared fill for the caption buttons, with the same loop as Button111. The bounds stay as the
    ''' last mouse-up left them, so a second button press without a new drag refills the same
    ''' rectangle with the new caption.
    ''' </summary>
    Sub Copywork()
        For n10 = ro1 To ro2
            For n11 = co1 To co2
                DataGridView1.Rows(n10).Cells(n11).Value = TextBox15.Text
            Next
        Next
        GroupBox1.Hide()
        DataGridView1.ClearSelection()
    End Sub

    ''' <summary>
    ''' Copywork reads only TextBox15, so the caption is copied there first; any text typed in
    ''' TextBox15 is replaced.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click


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

    ''' <summary>
    ''' Button52, like every caption button from Button1 on, needs its own handler in this two-line
    ''' shape: set TextBox15 to the caption, then call Copywork.
    ''' </summary>
    Private Sub Button52_Click(sender As Object, e As EventArgs) Handles Button52.Click
        TextBox15.Text = Button52.Text
        Copywork()
    End Sub

End Class
