' Builds, checks and displays a school timetable of 35 slots by 24 classes, held in parallel
' arrays indexed (slot, class). Classes 1–8, 9–16 and 17–24 take their subjects, places and two
' teachers from grade1, grade2 and grade3. DataGridView1 shows class j in row j+1 and slot i in
' column i+1. InputSurvey validates every subject, FirstProcess fills place and teachers from the
' grade tables, and the count, colouring and automatic routines then read those filled arrays,
' which is why the buttons call them in that order. cellcolor 3 marks a fixed cell set by
' SubjectFixed, and the remaining handlers open, raise or minimise the helper forms.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For each class and slot, searches the 28 rows of that class's grade table (the class index
    ''' minus 8 or 16 for grades 2 and 3) for the cell's subject and copies columns 2–4 into place,
    ''' teacher 1 and teacher 2. The first matching row wins. A subject with no match leaves those
    ''' three arrays unchanged.
    ''' </summary>
    Sub FirstProcess()
        For j = 1 To 8
            For i = 1 To 35
                For ii = 1 To 28
                    ' "×" is tested before any table row, so on the first pass a no-lesson cell
                    ' gets "×" in place and both teachers and the search stops; Hyouji relies on
                    ' "×" meaning no teacher.
                    If cellsubject(i, j) = "×" Then
                        cellplace(i, j) = "×"
                        cellteach1(i, j) = "×"
                        cellteach2(i, j) = "×"
                        Exit For
                    End If
                    If cellsubject(i, j) = grade1(j, ii, 1) Then
                        cellplace(i, j) = grade1(j, ii, 2)
                        cellteach1(i, j) = grade1(j, ii, 3)
                        cellteach2(i, j) = grade1(j, ii, 4)
                        Exit For
                    End If
                Next
            Next
        Next
        For j = 9 To 16
            For i = 1 To 35
                For ii = 1 To 28
                    If cellsubject(i, j) = "×" Then
                        cellplace(i, j) = "×"
                        cellteach1(i, j) = "×"
                        cellteach2(i, j) = "×"
                        Exit For
                    End If
                    If cellsubject(i, j) = grade2(j - 8, ii, 1) Then
                        cellplace(i, j) = grade2(j - 8, ii, 2)
                        cellteach1(i, j) = grade2(j - 8, ii, 3)
                        cellteach2(i, j) = grade2(j - 8, ii, 4)
                        Exit For
                    End If
                Next
            Next
        Next
        For j = 17 To 24
            For i = 1 To 35
                For ii = 1 To 28
                    If cellsubject(i, j) = "×" Then
                        cellplace(i, j) = "×"
                        cellteach1(i, j) = "×"
                        cellteach2(i, j) = "×"
                        Exit For
                    End If
                    If cellsubject(i, j) = grade3(j - 16, ii, 1) Then
                        cellplace(i, j) = grade3(j - 16, ii, 2)
                        cellteach1(i, j) = grade3(j - 16, ii, 3)
                        cellteach2(i, j) = grade3(j - 16, ii, 4)
                        Exit For
                    End If
                Next
            Next
        Next
    End Sub
    ''' <summary>
    ''' Swaps slots i and ii of class j across all six parallel arrays, so a moved lesson keeps its
    ''' place, teachers, value and fixed mark together; leaving one array out would split a lesson
    ''' between two slots. i = ii leaves the cell unchanged.
    ''' </summary>
    Sub Changetwo(i As Integer, j As Integer, ii As Integer)
        Dim ss As String = cellsubject(i, j)
        Dim vv As String = cellvalue(i, j)
        Dim tt1 As String = cellteach1(i, j)
        Dim tt2 As String = cellteach2(i, j)
        Dim pp As String = cellplace(i, j)
        Dim cc As Integer = cellcolor(i, j)
        cellsubject(i, j) = cellsubject(ii, j)
        cellvalue(i, j) = cellvalue(ii, j)
        cellteach1(i, j) = cellteach1(ii, j)
        cellteach2(i, j) = cellteach2(ii, j)
        cellplace(i, j) = cellplace(ii, j)
        cellcolor(i, j) = cellcolor(ii, j)
        cellsubject(ii, j) = ss
        cellvalue(ii, j) = vv
        cellteach1(ii, j) = tt1
        cellteach2(ii, j) = tt2
        cellplace(ii, j) = pp
        cellcolor(ii, j) = cc

    End Sub
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        InputSurvey()
    End Sub
    ''' <summary>
    ''' For every slot and teacher, totals that teacher's load over all 24 classes in quarter units,
    ''' then divides by 4. Being both teachers of a cell adds 2 in each loop, 4 in all. Being only
    ''' one of them adds 4, or 1 for a "体" lesson. Example: teach1 of a maths cell with another
    ''' teach2, plus teach1 of "体" in class 3, gives (4 + 1) / 4 = 1.25.
    ''' </summary>
    Sub TeacherPiecesHours()
        For i = 1 To 35
            For j = 1 To Form3.num
                cellteacherpieces(i, j) = 0
                For ii = 1 To 24
                    If cellteach1(i, ii) = teachername(j) Then
                        If cellteach2(i, ii) = teachername(j) Then
                            cellteacherpieces(i, j) = cellteacherpieces(i, j) + 2
                            ' Only this both-teachers case copies a fixed cell's mark into
                            ' cellteacherpiecescolor.
                            If cellcolor(i, ii) = 3 Then
                                cellteacherpiecescolor(i, j) = 3
                            End If
                        Else
                            If cellsubject(i, ii) = "体" Then
                                ' In classes 7 and 23 a "体" lesson counts 2 quarters instead of 1.
                                If ii = 7 Or ii = 23 Then
                                    cellteacherpieces(i, j) = cellteacherpieces(i, j) + 2
                                Else
                                    cellteacherpieces(i, j) = cellteacherpieces(i, j) + 1
                                End If
                            Else
                                cellteacherpieces(i, j) = cellteacherpieces(i, j) + 4
                            End If
                        End If
                    End If
                Next
                ' Second pass adds the cells where the teacher is teach2, with the same weights,
                ' so a teacher in both places gets 2 from each pass.
                For ii = 1 To 24
                    If cellteach2(i, ii) = teachername(j) Then
                        If cellteach1(i, ii) = teachername(j) Then
                            cellteacherpieces(i, j) = cellteacherpieces(i, j) + 2
                        Else
                            If cellsubject(i, ii) = "体" Then
                                If ii = 7 Or ii = 23 Then
                                    cellteacherpieces(i, j) = cellteacherpieces(i, j) + 2
                                Else
                                    cellteacherpieces(i, j) = cellteacherpieces(i, j) + 1
                                End If
                            Else
                                cellteacherpieces(i, j) = cellteacherpieces(i, j) + 4
                            End If

                        End If
                    End If
                Next
                ' Converts quarter units back to lessons, e.g. 6 quarters become 1.5.
                cellteacherpieces(i, j) = cellteacherpieces(i, j) / 4
            Next
        Next

    End Sub
    ''' <summary>
    ''' Applies the same quarter weighting as TeacherPiecesHours, summed over the whole week per
    ''' teacher. It then stores each teacher's rank by load in teacherhoursnum.
    ''' </summary>
    Sub TeacherHoursProcess()
        For i = 1 To num
            teacherhours(i) = 0
            For j = 1 To 24
                For ii = 1 To 35
                    If teachername(i) = cellteach1(ii, j) Then
                        If teachername(i) = cellteach2(ii, j) Then
                            teacherhours(i) = teacherhours(i) + 2
                        Else
                            If cellsubject(ii, j) = "体" Then
                                If j = 7 Or j = 23 Then
                                    teacherhours(i) = teacherhours(i) + 2
                                Else
                                    teacherhours(i) = teacherhours(i) + 1
                                End If
                            Else
                                teacherhours(i) = teacherhours(i) + 4
                            End If
                        End If
                    End If
                Next
            Next
        Next
        ' Adds the teach2 side; a teacher named in both places of one cell ends with 2 + 2 = 4
        ' quarters, one lesson.
        For i = 1 To num
            For j = 1 To 24
                For ii = 1 To 35
                    If teachername(i) = cellteach2(ii, j) Then
                        If teachername(i) = cellteach1(ii, j) Then
                            teacherhours(i) = teacherhours(i) + 2
                        Else
                            If cellsubject(ii, j) = "体" Then
                                If j = 7 Or j = 23 Then
                                    teacherhours(i) = teacherhours(i) + 2
                                Else
                                    teacherhours(i) = teacherhours(i) + 1
                                End If
                            Else
                                teacherhours(i) = teacherhours(i) + 4
                            End If
                        End If
                    End If
                Next
            Next
        Next
        For i = 1 To num
            teacherhours(i) = teacherhours(i) / 4
        Next

        ' Dense ranking with the highest load first: distinct totals are sorted descending and a
        ' teacher's rank is the position of its total plus one. Tied teachers therefore share a
        ' rank. Example: totals 20, 18, 20 give ranks 1, 2, 1. The whole teacherhours array is
        ' ranked, so entries outside 1..num also join the distinct list.
        Dim sortlist As List(Of Integer) = teacherhours.Distinct.OrderByDescending(Function(x) x).ToList()
        ' Select keeps element order, so teachers(i) is the rank of teacherhours(i).
        Dim teachers() As Integer = teacherhours.Select(Function(x) sortlist.IndexOf(x) + 1).ToArray()

        For i = 1 To num
            teacherhoursnum(i) = teachers(i)
        Next

    End Sub

    ''' <summary>
    ''' Full run: closes any open Form4–6, shows Form15 on top while working, then validates and
    ''' fills the grid. Only when misscheck1 is still True does it continue to the automatic step
    ''' and the load counts.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        If Form4.Visible = True Then
            Form4.Close()
        End If
        If Form5.Visible = True Then
            Form5.Close()
        End If
        If Form6.Visible = True Then
            Form6.Close()
        End If
        Form15.Show()
        Form15.TopMost = True
        ' InputSurvey must come first: it resets misscheck1, and FirstProcess needs valid subjects
        ' to fill teachers.
        InputSurvey()
        FirstProcess()
        入力処理()
        ' When InputSurvey found errors, misscheck1 is False; Form15 is hidden rather than closed
        ' and every grid background is reset to empty.
        If misscheck1 = False Then
            Form15.Hide()
            For i = 1 To 24
                For ii = 1 To 35
                    Dim c As DataGridViewCell

                    'セルを直接指定している
                    c = DataGridView1.Rows(i + 1).Cells(ii + 1)
                    c.Style.BackColor = Color.Empty
                Next
            Next
        Else
            ' These Close calls run unconditionally here, unlike the Visible checks at the start.
            Form4.Close()
            Form5.Close()
            Form6.Close()
            Me.TopMost = False
            自動4()
            ' Both counters read cellteach1/cellteach2, so they run only after FirstProcess has
            ' filled them.
            TeacherHoursProcess()
            TeacherPiecesHours()
            重複教師教科処理()
            TeacherSubject()
            Form15.Close()
        End If
    End Sub
    ''' <summary>
    ''' Redraws the grid from cellsubject and colours conflicts. All backgrounds are cleared first.
    ''' Teacher clashes between classes in the same slot are marked yellow, then repeated subjects
    ''' within one class's seven-slot block are marked cyan. Cyan is applied last, so a cell meeting
    ''' both rules ends up cyan.
    ''' </summary>
    Sub Hyouji()
        For i = 1 To 24
            For ii = 1 To 35

                Dim c As DataGridViewCell

                'セルを直接指定している
                c = DataGridView1.Rows(i + 1).Cells(ii + 1)
                c.Style.BackColor = Color.Empty

            Next
        Next
        For i = 1 To 24
            For ii = 1 To 35
                Dim c As DataGridViewCell
                ' The grid is the transpose of the arrays: row i + 1 is class i, column ii + 1 is
                ' slot ii.
                DataGridView1.Rows(i + 1).Cells(ii + 1).Value = cellsubject(ii, i)
                ' Each pair of classes is compared once, since iii starts above i, and both cells
                ' of a clash are coloured.
                For iii = i + 1 To 24
                    ' Yellow marks a teacher of this class who appears as either teacher of a
                    ' later class in the same slot. The pair is skipped when this class's cell is
                    ' fixed, and "×" (no lesson) is no teacher.
                    If cellteach1(ii, i) <> "×" And (cellteach1(ii, i) = cellteach1(ii, iii) Or cellteach1(ii, i) = cellteach2(ii, iii)) Or cellteach2(ii, i) <> "×" And (cellteach2(ii, i) = cellteach1(ii, iii) Or cellteach2(ii, i) = cellteach2(ii, iii)) Then
                        If cellcolor(ii, i) <> 3 Then
                            c = DataGridView1.Rows(i + 1).Cells(ii + 1)
                            c.Style.BackColor = Color.Yellow
                            c = DataGridView1.Rows(iii + 1).Cells(ii + 1)
                            c.Style.BackColor = Color.Yellow
                        End If
                    End If
                Next
            Next
        Next
        ' ii picks one of five blocks of seven slots (1–7, 8–14, … 29–35). Within a block, every
        ' pair of slots of class iii is compared. Example: ii = 2 gives iv = 15 and v = 20,
        ' pairing up to slot 21.
        For ii = 0 To 4
            For iii = 1 To 24
                Dim iv As Integer
                Dim v As Integer
                iv = 1 + ii * 7
                v = 6 + ii * 7
                For iiii = iv To v
                    For iiiii = iiii + 1 To 7 + ii * 7
                        ' Only the earlier slot's fixed mark is checked. A later fixed slot with
                        ' the same subject is still coloured, and two "×" cells also match.
                        If cellsubject(iiii, iii) = cellsubject(iiiii, iii) And cellcolor(iiii, iii) <> 3 Then
                            Dim c As DataGridViewCell

                            'セルを直接指定している
                            c = DataGridView1.Rows(iii + 1).Cells(iiii + 1)
                            c.Style.BackColor = Color.Cyan
                            c = DataGridView1.Rows(iii + 1).Cells(iiiii + 1)
                            c.Style.BackColor = Color.Cyan
                        End If

                    Next
                Next
            Next
        Next
    End Sub
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        CSVtext()
    End Sub
    ''' <summary>
    ''' Fixes every cell whose subject equals Form2.TextBox1.Text by showing red text and setting
    ''' cellcolor to 3. Hyouji and TeacherPiecesHours read that 3 as the fixed mark.
    ''' </summary>
    Sub SubjectFixed()
        For i = 1 To 25

            For ii = 1 To 35

                Dim c As DataGridViewCell
                If cellsubject(ii, i) = Form2.TextBox1.Text Then
                    c = DataGridView1.Rows(i + 1).Cells(ii + 1)
                    c.Style.ForeColor = Color.Red
                    cellcolor(ii, i) = 3
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Undoes SubjectFixed for the same text with black text and cellcolor 0, so those cells take
    ''' part in clash colouring again.
    ''' </summary>
    Sub SubjectCancel()
        For i = 1 To 25

            For ii = 1 To 35
                Dim c As DataGridViewCell

                If cellsubject(ii, i) = Form2.TextBox1.Text Then
                    c = DataGridView1.Rows(i + 1).Cells(ii + 1)
                    c.Style.ForeColor = Color.Black
                    cellcolor(ii, i) = 0
                End If
            Next
        Next
    End Sub


    ''' <summary>
    ''' Setting TopMost to True and then False brings Form4 to the front without leaving it pinned
    ''' above other windows; the buttons below use the same pattern.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Form4.Show()
        Form4.TopMost = True
        Form4.WindowState = FormWindowState.Normal
        Form4.TopMost = False
    End Sub

    ''' <summary>
    ''' On first show, Form3 opens centred. If it is already open, it is restored, raised and moved
    ''' to (20, 20).
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        If Form3.Visible = False Then
            Form3.StartPosition = FormStartPosition.CenterScreen
            Form3.Show()

        Else
            Form3.WindowState = FormWindowState.Normal
            Form3.TopMost = True
            Form3.Top = 20
            Form3.Left = 20
            Form3.TopMost = False

            '←フォームが最小化されていた場合元々大きさに戻る
        End If
    End Sub
    ''' <summary>
    ''' Form7 is raised only when newly shown or restored from minimised; TopMost is cleared
    ''' afterwards in every case.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        If Form7.Visible = False Then
            Form7.Show()
            Form7.TopMost = True
        Else
            If Form7.WindowState = FormWindowState.Minimized Then
                Form7.WindowState = FormWindowState.Normal
                Form7.TopMost = True
            End If
        End If
        Form7.TopMost = False
    End Sub

    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        Form8.Show()
        Form8.TopMost = True
        Form8.WindowState = FormWindowState.Normal
        Form8.TopMost = False
    End Sub

    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        Form5.Show()
        Form5.TopMost = True
        Form5.WindowState = FormWindowState.Normal
        Form5.TopMost = False
    End Sub

    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        Form6.Show()
        Form6.TopMost = True
        Form6.WindowState = FormWindowState.Normal
        Form6.TopMost = False
    End Sub
    ''' <summary>
    ''' Validates the grid. It clears all backgrounds, then looks up each cell's subject in the 28
    ''' rows of its class's grade table. Each matching cell counts one; a cell unmatched after the
    ''' last row is painted yellow.
    ''' </summary>
    Sub InputSurvey()
        ' Assumed valid until a mismatch is found; only the failure branch at the end lowers it.
        misscheck1 = True
        For j = 1 To 24
            For i = 1 To 35
                Dim c As DataGridViewCell

                'セルを直接指定している
                c = DataGridView1.Rows(j + 1).Cells(i + 1)
                c.Style.BackColor = Color.Empty
            Next
        Next
        Dim misssu As Integer = 0
        For j = 1 To 8
            For i = 1 To 35
                For ii = 1 To 28
                    ' On the last row the cell is either counted or painted yellow. Earlier rows
                    ' only count and stop on a match, so each cell adds at most 1.
                    If ii = 28 Then
                        If cellsubject(i, j) <> grade1(j, ii, 1) Then
                            Dim c As DataGridViewCell

                            '色設定(黄色の背景色に設定)
                            'セルを直接指定している
                            c = DataGridView1.Rows(j + 1).Cells(i + 1)
                            c.Style.BackColor = Color.Yellow

                        Else
                            misssu = misssu + 1
                            Exit For
                        End If
                    End If
                    ' Unlike FirstProcess, "×" gets no special case here: it counts only if "×" is
                    ' a subject row in the grade table.
                    If cellsubject(i, j) = grade1(j, ii, 1) Then
                        misssu = misssu + 1
                        Exit For

                    End If
                Next
            Next
        Next
        For j = 9 To 16
            For i = 1 To 35
                For ii = 1 To 28
                    If ii = 28 Then
                        If cellsubject(i, j) <> grade2(j - 8, ii, 1) Then
                            Dim c As DataGridViewCell

                            '色設定(黄色の背景色に設定)
                            'セルを直接指定している
                            c = DataGridView1.Rows(j + 1).Cells(i + 1)
                            c.Style.BackColor = Color.Yellow

                        Else
                            misssu = misssu + 1
                            Exit For
                        End If
                    End If
                    If cellsubject(i, j) = grade2(j - 8, ii, 1) Then
                        misssu = misssu + 1
                        Exit For

                    End If
                Next
            Next
        Next
        For j = 17 To 24
            For i = 1 To 35
                For ii = 1 To 28
                    If ii = 28 Then
                        If cellsubject(i, j) <> grade3(j - 16, ii, 1) Then
                            Dim c As DataGridViewCell

                            '色設定(黄色の背景色に設定)
                            'セルを直接指定している
                            c = DataGridView1.Rows(j + 1).Cells(i + 1)
                            c.Style.BackColor = Color.Yellow
                        Else
                            misssu = misssu + 1
                            Exit For
                        End If
                    End If
                    If cellsubject(i, j) = grade3(j - 16, ii, 1) Then
                        misssu = misssu + 1
                        Exit For

                    End If
                Next
            Next
        Next

        ' 840 = 24 classes × 35 slots, and each cell adds at most 1, so any shortfall means at
        ' least one yellow cell. On success misscheck1 stays True and Button27 is shown.
        If misssu <> 840 Then
            MessageBox.Show("入力ミスがあります")
            misscheck = False
            misscheck1 = False
        Else
            misscheck = True
            Button27.Show()
        End If
    End Sub

    ''' <summary>
    ''' Runs the same first three steps as Button10 without the automatic part; FirstProcess runs
    ''' even when the survey reported errors.
    ''' </summary>
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        InputSurvey()
        FirstProcess()
        入力処理()
    End Sub

    ''' <summary>
    ''' Hovering the main form minimises helper forms and clears their TopMost. Form3–6 are
    ''' minimised only when their yobiok is True; Form7 and Form10–12 always are.
    ''' </summary>
    Private Sub Form1_MouseHover(sender As Object, e As EventArgs) Handles Me.MouseHover
        If Form3.yobiok = True Then
            Form3.WindowState = FormWindowState.Minimized
            Form3.TopMost = False
        End If
        If Form4.yobiok = True Then
            Form4.WindowState = FormWindowState.Minimized
            Form4.TopMost = False
        End If
        If Form5.yobiok = True Then
            Form5.WindowState = FormWindowState.Minimized
            Form5.TopMost = False
        End If
        If Form6.yobiok = True Then
            Form6.WindowState = FormWindowState.Minimized
            Form6.TopMost = False
        End If
        Form7.WindowState = FormWindowState.Minimized
        Form7.TopMost = False
        Form10.WindowState = FormWindowState.Minimized
        Form10.TopMost = False
        Form11.WindowState = FormWindowState.Minimized
        Form11.TopMost = False
        Form12.WindowState = FormWindowState.Minimized
        Form12.TopMost = False
    End Sub
    ''' <summary>
    ''' Does the same as Form1_MouseHover, fired as the pointer moves over grid cells.
    ''' </summary>
    Private Sub DataGridView1_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseMove
        If Form3.yobiok = True Then
            Form3.WindowState = FormWindowState.Minimized
            Form3.TopMost = False
        End If
        If Form4.yobiok = True Then
            Form4.WindowState = FormWindowState.Minimized
            Form4.TopMost = False
        End If
        If Form5.yobiok = True Then
            Form5.WindowState = FormWindowState.Minimized
            Form5.TopMost = False
        End If
        If Form6.yobiok = True Then
            Form6.WindowState = FormWindowState.Minimized
            Form6.TopMost = False
        End If
        Form7.WindowState = FormWindowState.Minimized
        Form7.TopMost = False
        Form10.WindowState = FormWindowState.Minimized
        Form10.TopMost = False
        Form11.WindowState = FormWindowState.Minimized
        Form11.TopMost = False
        Form12.WindowState = FormWindowState.Minimized
        Form12.TopMost = False
    End Sub

    ''' <summary>
    ''' Moving over the form's own surface hides GroupBox1 and drops the grid selection.
    ''' </summary>
    Private Sub Form1_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        GroupBox1.Hide()
        DataGridView1.ClearSelection()
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Form10.Show()
        Form10.TopMost = True
        Form10.WindowState = FormWindowState.Normal
        Form10.TopMost = False
    End Sub
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Form11.Show()
        Form11.TopMost = True
        Form11.WindowState = FormWindowState.Normal
        Form11.TopMost = False
    End Sub
    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        Form12.Show()
        Form12.TopMost = True
        Form12.WindowState = FormWindowState.Normal
        Form12.TopMost = False
    End Sub
    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click
        Form9.Show()
        Form9.TopMost = True
        Form9.WindowState = FormWindowState.Normal
        Form9.TopMost = False
    End Sub


    ''' <summary>
    ''' Validates, runs 入力処理 and 重複確認Form1, and shows the completion message whether or not the
    ''' survey found errors.
    ''' </summary>
    Private Sub Button23_Click(sender As Object, e As EventArgs) Handles Button23.Click
        InputSurvey()
        入力処理()
        重複確認Form1()
        MessageBox.Show("重複確認が終了しました。")
    End Sub
End Class
