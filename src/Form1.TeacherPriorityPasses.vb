' Adjusts a timetable of 35 columns by 24 rows of slots held in shared arrays such as cellteach1,
' cellteach2, cellvalue, cellcolor and cellabsence. Button41_Click checks two input boxes and runs
' the input steps; only when misscheck1 is True does it go on to count and rank each teacher's
' slots and call the routines that use that ranking. 教師個人合計 fills teachersumrank with teacher
' names ordered by slot count, and both 教師優先重複解消 routines read it, so it must run before them.
' Those routines pass slot pairs to Changetwo, then copy cellsubject back into DataGridView1 and
' call 重複数. The KeyPress handlers keep three boxes digit-only.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A failed range check only shows a message and changes nothing; otherwise Form15 is shown
    ''' topmost while the work runs and is hidden or closed on both ways out.
    ''' </summary>
    Private Sub Button41_Click(sender As Object, e As EventArgs) Handles Button41.Click
        ' num is the upper bound for TextBox4. TextBox3 is capped at 35 because there are 35
        ' slots. Val gives 0 for an empty box, so an empty box gets the range message.
        If Val(TextBox4.Text) > num Or Val(TextBox4.Text) < 1 Then
            MessageBox.Show("入力値は1以上、" & num & "以下にしてください。")
        ElseIf Val(TextBox3.Text) > 35 Or Val(TextBox3.Text) < 1 Then
            MessageBox.Show("入力値は1以上、35以下にしてください。")
        Else
            ' Form4, Form5 and Form6 are closed here only when visible, but they are closed again
            ' without a check once the input steps succeed.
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
            InputSurvey()
            FirstProcess()
            入力処理()
            ' When misscheck1 is False after the input steps, the slot cells of the grid (rows
            ' 2–25, cells 2–36) lose their background colour and no ranking or adjustment runs.
            If misscheck1 = False Then
                Form15.Hide()
                For i = 1 To 24
                    For j = 1 To 35
                        DataGridView1.Rows(i + 1).Cells(j + 1).Style.BackColor = Color.Empty
                    Next
                Next
                Exit Sub
            End If
            Form4.Close()
            Form5.Close()
            Form6.Close()
            ' The main form stops being topmost before the long steps, while Form15 stays topmost
            ' until it is closed at the end.
            Me.TopMost = False
            教師個人合計()
            教師優先重複解消2()
            TeacherHoursProcess()
            TeacherPiecesHours()
            重複教師教科処理()
            TeacherSubject()
            Form15.Close()
        End If
    End Sub

    ''' <summary>
    ''' Rows 1–24 of teachersumdata copy cellteach1 and rows 25–48 copy cellteach2, transposed so
    ''' the first index is the row; a teacher named "×" gets a count of 0.
    ''' </summary>
    Public Sub 教師個人合計()

        For j = 1 To 35
            For k = 1 To 24
                teachersumdata(k, j) = cellteach1(j, k)
                teachersumdata(k + 24, j) = cellteach2(j, k)
            Next
        Next

        Dim sum As Integer
        Dim zf As Integer
        ' Each count scans all 48 by 35 entries, so a name in both cellteach1 and cellteach2 of
        ' one slot is counted twice.
        For i = 1 To 57
            sum = 0
            If teachername(i) <> "×" Then
                For j = 1 To 35
                    For k = 1 To 48
                        If teachername(i) = teachersumdata(k, j) Then
                            sum = sum + 1
                        End If
                    Next
                Next
                teacherweeksum(i) = sum
            Else
                teacherweeksum(i) = 0
            End If
        Next

        ' Ranks are descending: the largest count gets 1 and ties share a rank, e.g. counts 12, 9,
        ' 9, 4 give 1, 2, 2, 4.
        teacherranksort = GetRanks(teacherweeksum)

        ' teacherrankpart holds how many of the 57 teachers share each teacher's rank; 1 means no
        ' tie.
        For j = 1 To 57
            zf = 0
            For i = 1 To 57
                If teacherranksort(j) = teacherranksort(i) Then
                    zf = zf + 1
                End If
            Next
            teacherrankpart(j) = zf
        Next

        ' Ties are split by index: a tied teacher gets its rank minus 1 plus the number of tied
        ' teachers from its own index onward. With rank 2 shared by teachers 3 and 5, teacher 3
        ' gets 1 + 2 = 3 and teacher 5 gets 1 + 1 = 2, so the later index comes first.
        For j = 1 To 57
            sum = 0
            If teacherrankpart(j) = 1 Then
                teacherrankplus(j) = teacherranksort(j)
            Else
                sum = teacherranksort(j) - 1
                For i = j To 57
                    If teacherranksort(i) = teacherranksort(j) Then
                        sum = sum + 1
                        teacherrankplus(j) = sum
                    End If
                Next
            End If
        Next

        ' teachersumrank(i) receives the name whose split rank is i, listing names from most slots
        ' to fewest; a position that no split rank reaches keeps its previous value.
        For i = 1 To 57
            For j = 1 To 57
                If i = teacherrankplus(j) Then
                    teachersumrank(i) = teachername(j)
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Each element's rank is 1 plus the number of elements strictly larger, or strictly smaller
    ''' when isAsc is True, so equal values share a rank and the next rank skips, e.g. {5, 8, 8, 3}
    ''' gives {3, 1, 1, 4}. Every index from the lower to the upper bound takes part, including
    ''' index 0.
    ''' </summary>
    Public Function GetRanks(arr As Integer(), Optional isAsc As Boolean = False)
        Dim items As Integer
        Dim i As Integer

        ' results has the same upper bound as arr.
        Dim results(arr.GetUpperBound(0)) As Integer
        For items = LBound(arr) To UBound(arr)
            Dim rank As Integer = 1
            For i = LBound(arr) To UBound(arr)
                If isAsc = True Then
                    If arr(i) < arr(items) Then
                        rank = rank + 1
                    End If
                Else
                    If arr(i) > arr(items) Then
                        rank = rank + 1
                    End If
                End If
            Next
            results(items) = rank
        Next items
        Return results
    End Function

    ''' <summary>
    ''' Two phases: slots of teachers marked in cellabsence are moved out of those columns, then
    ''' repeats of a ranked teacher within one column are broken up, keeping a move only while the
    ''' 簡易重複数 total grows by at most num1. TextBox2 gives how many ranked teachers are handled and
    ''' TextBox5 gives num1; Integer.Parse throws a FormatException if either box is empty.
    ''' </summary>
    Public Sub 教師優先重複解消()

        Dim kaisu As Integer
        kaisu = Integer.Parse(TextBox2.Text)

        Dim num1 As Integer
        num1 = Integer.Parse(TextBox5.Text)

        ' The absence pass is repeated 24 times so each pass works on the slots the previous pass
        ' left.
        For a = 1 To 24
            For i = 1 To 57
                For j = 1 To 35
                    If teachername(i) <> "×" Then
                        If cellabsence(j, i) = "×" Then
                            For k = 1 To 24
                                ' Cells with cellcolor 3 are never moved; they are the ones drawn
                                ' red at the end.
                                If cellteach1(j, k) = teachername(i) And cellcolor(j, k) <> 3 Then
                                    For f = 1 To 35
                                        ' The target is the first other column f in the same row
                                        ' whose value differs, whose cell is not colour 3, where
                                        ' teacher i has no "×" mark, and whose value is not "×",
                                        ' "集" or any of bcontd(1) to bcontd(6); only that first f
                                        ' is handed to Changetwo.
                                        If cellvalue(j, k) <> cellvalue(f, k) And cellcolor(f, k) <> 3 And cellabsence(f, i) <> "×" And j <> f And cellvalue(f, k) <> "×" And cellvalue(f, k) <> "集" And cellvalue(f, k) <> bcontd(1) And cellvalue(f, k) <> bcontd(2) And cellvalue(f, k) <> bcontd(3) And cellvalue(f, k) <> bcontd(4) And cellvalue(f, k) <> bcontd(5) And cellvalue(f, k) <> bcontd(6) Then

                                            Changetwo(j, k, f)

                                            Exit For

                                        End If
                                    Next
                                End If
                            Next
                        End If
                    End If
                Next
            Next
        Next

        簡易重複数()
        Dim hdpu As Integer
        ' hdpu is the baseline total of phtd and phsd as 簡易重複数 leaves them after the absence pass.
        hdpu = phtd + phsd
        Dim hdpu2 As Integer

        Dim num2, num3, erasenumber As Integer

        Dim erasenumber2() As Integer
        ReDim erasenumber2(35)
        Dim random As Integer

        Dim check11, check12, check13 As Integer
        ' Ranked teachers are visited from position kaisu down to 1, so the teacher with the most
        ' slots is handled last.
        For x = kaisu To 1 Step -1
            For y = 1 To 35
                check11 = 0
                For yy = 1 To 24
                    If cellteach1(y, yy) = teachersumrank(x) Then
                        check11 = 1
                        For yyy = yy + 1 To 24
                            ' yyy is a later row of column y holding the same teacher as row yy,
                            ' and it qualifies only when its cell passes the same value and colour
                            ' rules as in the absence pass.
                            If cellteach1(y, yyy) = teachersumrank(x) And check11 = 1 And cellvalue(y, yyy) <> bcontd(1) And cellvalue(y, yyy) <> bcontd(2) And cellvalue(y, yyy) <> bcontd(3) And cellvalue(y, yyy) <> bcontd(4) And cellvalue(y, yyy) <> bcontd(5) And cellvalue(y, yyy) <> bcontd(6) And cellvalue(y, yyy) <> "集" And cellvalue(y, yyy) <> "×" And cellcolor(y, yyy) <> 3 Then
                                ' With CheckBox3 checked the candidate columns come in random
                                ' order, otherwise in order; either way only the first 34 entries
                                ' are tried, so column 35 is never a candidate.
                                If CheckBox3.Checked = True Then
                                    For zzz = 1 To 35
                                        erasenumber2(zzz) = 0
                                    Next
                                    erasenumber = 1
                                    Do
                                        check12 = 0
                                        ' Int(Rnd() * 34) + 1 lies in 1–34; draws already taken
                                        ' are rejected until all 34 values are placed, giving a
                                        ' shuffle of 1 to 34.
                                        random = Int(Rnd() * 34) + 1
                                        For zz = 1 To 34
                                            If random = erasenumber2(zz) Then
                                                check12 = check12 + 1
                                            End If
                                        Next
                                        If check12 = 0 Then
                                            erasenumber2(erasenumber) = random
                                        End If
                                        If check12 = 0 Then
                                            erasenumber = erasenumber + 1
                                        End If
                                        If erasenumber > 34 Then
                                            Exit Do
                                        End If
                                    Loop
                                Else
                                    For zzz = 1 To 35
                                        erasenumber2(zzz) = zzz
                                    Next
                                End If
                                ' The loop does not stop after an accepted call, so later
                                ' candidates are tried against the changed column.
                                For bc = 1 To 34
                                    ' Columns form blocks of seven: (y − 1) \ 7 gives the block,
                                    ' e.g. column 9 is block 1 (columns 8–14) and column 30 is
                                    ' block 4 (columns 29–35).
                                    num2 = (y - 1) \ 7
                                    num3 = (erasenumber2(bc) - 1) \ 7
                                    check13 = 0
                                    ' check13 counts how often the teacher already appears
                                    ' anywhere in the candidate column, in cellteach1 or
                                    ' cellteach2.
                                    For zzz = 1 To 24
                                        If cellteach1(erasenumber2(bc), zzz) = teachersumrank(x) And erasenumber2(bc) <> y Then
                                            check13 = check13 + 1
                                        End If
                                        If cellteach2(erasenumber2(bc), zzz) = teachersumrank(x) And erasenumber2(bc) <> y Then
                                            check13 = check13 + 1
                                        End If
                                    Next
                                    ' It also counts clashes of the two values with the first six
                                    ' columns of the other block in row yyy, e.g. for y = 9 and
                                    ' candidate 30, cellvalue(9, yyy) is compared with columns
                                    ' 29–34 and cellvalue(30, yyy) with columns 8–13.
                                    For wwww = 1 To 6
                                        If (cellvalue(y, yyy) = cellvalue(num3 * 7 + wwww, yyy) And y <> num3 * 7 + wwww) Then
                                            check13 = check13 + 1
                                        End If
                                        If (cellvalue(erasenumber2(bc), yyy) = cellvalue(num2 * 7 + wwww, yyy) And erasenumber2(bc) <> num2 * 7 + wwww) Then
                                            check13 = check13 + 1
                                        End If
                                    Next
                                    If check13 = 0 Then
                                        ' The candidate cell must not be colour 3, "×" or a bcontd
                                        ' value; "集" is not tested on this side.
                                        If cellcolor(erasenumber2(bc), yyy) <> 3 And cellvalue(erasenumber2(bc), yyy) <> "×" And erasenumber2(bc) <> y And cellvalue(erasenumber2(bc), yyy) <> bcontd(1) And cellvalue(erasenumber2(bc), yyy) <> bcontd(2) And cellvalue(erasenumber2(bc), yyy) <> bcontd(3) And cellvalue(erasenumber2(bc), yyy) <> bcontd(4) And cellvalue(erasenumber2(bc), yyy) <> bcontd(5) And cellvalue(erasenumber2(bc), yyy) <> bcontd(6) Then
                                            Changetwo(y, yyy, erasenumber2(bc))
                                            簡易重複数()
                                            ' Worked example: with baseline hdpu 40 and num1 2, a
                                            ' new total of 43 rises by 3 and leads to the reversed
                                            ' call, while 42 is kept and becomes the new baseline.
                                            hdpu2 = phtd + phsd
                                            ' When the total rose by more than num1, Changetwo is
                                            ' called again with the two slots reversed. Otherwise
                                            ' the new total becomes the baseline.
                                            If hdpu2 - hdpu > num1 Then
                                                Changetwo(erasenumber2(bc), yyy, y)
                                            Else
                                                hdpu = hdpu2
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            Next
        Next

        ' Grid row i + 1 and cell j + 1 show slot (j, i), so grid rows 0–1 and cells 0–1 are not
        ' written; colour-3 slots are drawn red and all others black.
        For i = 1 To 24
            For j = 1 To 35
                DataGridView1.Rows(i + 1).Cells(j + 1).Value = cellsubject(j, i)
                If cellcolor(j, i) = 3 Then
                    DataGridView1.Rows(i + 1).Cells(j + 1).Style.ForeColor = Color.Red
                Else
                    DataGridView1.Rows(i + 1).Cells(j + 1).Style.ForeColor = Color.Black
                End If
            Next
        Next

        重複数()

    End Sub

    ''' <summary>
    ''' The same absence pass as 教師優先重複解消 but over teachers 1 to num, followed by a randomised
    ''' repeat pass with no duplicate-total check, so every Changetwo call made there stays.
    ''' </summary>
    Public Sub 教師優先重複解消3()

        Dim kaisu As Integer
        kaisu = Integer.Parse(TextBox2.Text)

        For a = 1 To 24
            For i = 1 To num
                For j = 1 To 35
                    If teachername(i) <> "×" Then
                        If cellabsence(j, i) = "×" Then
                            For k = 1 To 24
                                If cellteach1(j, k) = teachername(i) And cellcolor(j, k) <> 3 Then
                                    For f = 1 To 35
                                        If cellvalue(j, k) <> cellvalue(f, k) And cellcolor(f, k) <> 3 And cellabsence(f, i) <> "×" And j <> f And cellvalue(f, k) <> "×" And cellvalue(f, k) <> "集" And cellvalue(f, k) <> bcontd(1) And cellvalue(f, k) <> bcontd(2) And cellvalue(f, k) <> bcontd(3) And cellvalue(f, k) <> bcontd(4) And cellvalue(f, k) <> bcontd(5) And cellvalue(f, k) <> bcontd(6) Then

                                            Changetwo(j, k, f)

                                            Exit For

                                        End If
                                    Next
                                End If
                            Next
                        End If
                    End If
                Next
            Next
        Next

        ' erasenumber2 holds the blocks already drawn and rnd3 the in-block positions already
        ' drawn for one source cell.
        Dim check11, n, rnd01, nnn, bm, tes, rnd02, erasenumber, erasenumber2(5), rnd3(6) As Integer

        ' Ranked teachers are visited from position 1 upward here, so the teacher with the most
        ' slots goes first.
        For tfl = 1 To kaisu
            For ck1 = 1 To 5
                For ck2 = 1 To 7
                    check11 = 0
                    For ck3 = 1 To 24
                        ' Column (ck1 − 1) * 7 + ck2 walks all 35 columns block by block, e.g. ck1
                        ' = 3 and ck2 = 4 give column 18.
                        If cellteach1((ck1 - 1) * 7 + ck2, ck3) = teachersumrank(tfl) Then
                            check11 = 1
                            For ck4 = ck3 + 1 To 24
                                If cellteach1((ck1 - 1) * 7 + ck2, ck4) = teachersumrank(tfl) And check11 = 1 And cellvalue((ck1 - 1) * 7 + ck2, ck4) <> bcontd(1) And cellvalue((ck1 - 1) * 7 + ck2, ck4) <> bcontd(2) And cellvalue((ck1 - 1) * 7 + ck2, ck4) <> bcontd(3) And cellvalue((ck1 - 1) * 7 + ck2, ck4) <> bcontd(4) And cellvalue((ck1 - 1) * 7 + ck2, ck4) <> bcontd(5) And cellvalue((ck1 - 1) * 7 + ck2, ck4) <> bcontd(6) And cellvalue((ck1 - 1) * 7 + ck2, ck4) <> "集" And cellvalue((ck1 - 1) * 7 + ck2, ck4) <> "×" And cellcolor((ck1 - 1) * 7 + ck2, ck4) <> 3 Then
                                    bm = 0
                                    For zzz = 1 To 5
                                        erasenumber2(zzz) = 0
                                    Next
                                    For zzz = 1 To 5
                                        erasenumber = 0
                                        Do
                                            tes = 0
                                            ' CInt rounds, so CInt(Rnd() * 4) + 1 gives a block
                                            ' 1–5 with blocks 1 and 5 drawn about half as often;
                                            ' after 11 draws that all repeat, the last draw is
                                            ' kept anyway, so a block can be picked twice.
                                            rnd01 = CInt(Rnd() * 4) + 1
                                            For zz = 1 To 5
                                                If rnd01 = erasenumber2(zz) Then
                                                    tes = tes + 1
                                                End If
                                            Next
                                            erasenumber = erasenumber + 1
                                        Loop Until tes = 0 Or erasenumber > 10
                                        erasenumber2(zzz) = rnd01
                                        For wzeh = 1 To 6
                                            rnd3(wzeh) = 0
                                        Next
                                        For lol = 1 To 6
                                            n = 0
                                            erasenumber = 0
                                            Do
                                                tes = 0
                                                ' CInt(Rnd() * 5) + 1 gives a position 1–6 by the
                                                ' same rounding, so the seventh column of a block is
                                                ' never a target.
                                                rnd02 = CInt(Rnd() * 5) + 1
                                                For ii = 1 To 6
                                                    If rnd02 = rnd3(ii) Then
                                                        tes = tes + 1
                                                    End If
                                                Next
                                                erasenumber = erasenumber + 1
                                            Loop Until tes = 0 Or erasenumber > 10
                                            rnd3(lol) = rnd02
                                            For hoh = 1 To 24
                                                ' n counts the teacher's appearances in the target
                                                ' column in cellteach1 and cellteach2; only a column
                                                ' with none is used.
                                                If teachersumrank(tfl) = cellteach1((erasenumber2(zzz) - 1) * 7 + rnd3(lol), hoh) Then
                                                    n = n + 1
                                                End If
                                                If teachersumrank(tfl) = cellteach2((erasenumber2(zzz) - 1) * 7 + rnd3(lol), hoh) Then
                                                    n = n + 1
                                                End If
                                            Next
                                            If n = 0 Then '教師重複なし
                                                If cellcolor((erasenumber2(zzz) - 1) * 7 + rnd3(lol), ck4) <> 3 And cellvalue((erasenumber2(zzz) - 1) * 7 + rnd3(lol), ck4) <> "×" And cellvalue((erasenumber2(zzz) - 1) * 7 + rnd3(lol), ck4) <> bcontd(1) And cellvalue((erasenumber2(zzz) - 1) * 7 + rnd3(lol), ck4) <> bcontd(2) And cellvalue((erasenumber2(zzz) - 1) * 7 + rnd3(lol), ck4) <> bcontd(3) And cellvalue((erasenumber2(zzz) - 1) * 7 + rnd3(lol), ck4) <> bcontd(4) And cellvalue((erasenumber2(zzz) - 1) * 7 + rnd3(lol), ck4) <> bcontd(5) And cellvalue((erasenumber2(zzz) - 1) * 7 + rnd3(lol), ck4) <> bcontd(6) Then
                                                    ' nnn counts row-ck4 matches of the source value
                                                    ' within the target block and of the target value
                                                    ' within the source block. When the target block is
                                                    ' the source's own block, the second loop meets the
                                                    ' target cell itself, so nnn is at least 1 and no
                                                    ' move happens inside one block.
                                                    nnn = 0
                                                    For bi = 1 To 7
                                                        If cellvalue((erasenumber2(zzz) - 1) * 7 + bi, ck4) = cellvalue((ck1 - 1) * 7 + ck2, ck4) Then
                                                            nnn = nnn + 1
                                                        End If
                                                    Next
                                                    For bi = 1 To 7
                                                        If cellvalue((erasenumber2(zzz) - 1) * 7 + rnd3(lol), ck4) = cellvalue((ck1 - 1) * 7 + bi, ck4) Then
                                                            nnn = nnn + 1
                                                        End If
                                                    Next
                                                    If nnn = 0 Then
                                                        ' After a move, bm ends both the position and block
                                                        ' loops, and the search goes on with the next row
                                                        ' ck4.
                                                        Changetwo((ck1 - 1) * 7 + ck2, ck4, (erasenumber2(zzz) - 1) * 7 + rnd3(lol))
                                                        bm = 1
                                                        Exit For
                                                    End If
                                                End If
                                            End If
                                        Next
                                        If bm = 1 Then
                                            Exit For
                                        End If
                                    Next
                                End If
                            Next

                        End If
                    Next
                Next
            Next
        Next

        For i = 1 To 24
            For j = 1 To 35
                DataGridView1.Rows(i + 1).Cells(j + 1).Value = cellsubject(j, i)
                If cellcolor(j, i) = 3 Then
                    DataGridView1.Rows(i + 1).Cells(j + 1).Style.ForeColor = Color.Red
                Else
                    DataGridView1.Rows(i + 1).Cells(j + 1).Style.ForeColor = Color.Black
                End If
            Next
        Next

        重複数()

    End Sub

    ''' <summary>
    ''' Typed keys other than 0–9 and Backspace are discarded by setting Handled; TextBox4 and
    ''' TextBox3 below follow the same rule.
    ''' </summary>
    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        If (e.KeyChar < "0"c OrElse
            "9"c < e.KeyChar) AndAlso
            e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        If (e.KeyChar < "0"c OrElse
            "9"c < e.KeyChar) AndAlso
            e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        If (e.KeyChar < "0"c OrElse
            "9"c < e.KeyChar) AndAlso
            e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub
End Class
