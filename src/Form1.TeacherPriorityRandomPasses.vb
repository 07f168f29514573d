' Rearranges a 35-column by 24-row timetable held in form-level arrays so that a teacher's entries
' stop clashing, using three alternative routines that share one shape. Each routine first moves
' teachers' entries out of columns whose cellabsence mark for that teacher is "×". It then runs
' randomized passes that take a second entry of the same teacher within one column and try to swap
' it into another column. Finally it copies cellsubject back into DataGridView1. Columns form five
' blocks of seven, every move is a Changetwo call, and 簡易重複数 and 重複数 refresh the counts read here,
' so the arrays must be filled before any routine runs.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the absence pass, then TextBox3 rounds of search. A trial swap is kept only while the
    ''' score phtd + phsd, recomputed by 簡易重複数 after each trial, stays within TextBox6 of the
    ''' running value. Teachers come from teachersumrank in reverse, from index TextBox4 down to 1,
    ''' and the grid is redrawn after every round.
    ''' </summary>
    Sub 教師優先重複解消2()
        Dim t, tu, tb, tb1, tb0, tt, cmr, hh, hu, tr, tn, ns, sru, x, t7, t8, t9, t3, t6, i As Integer
        ' random(1..34) holds the order in which candidate columns are tried; index 0 is unused.
        Dim random(35) As Integer
        ' Integer.Parse throws if a box is empty or not a whole number, and this happens before
        ' any cell is changed.
        t3 = Integer.Parse(TextBox3.Text)
        tn = Integer.Parse(TextBox4.Text)
        tr = Integer.Parse(TextBox6.Text)
        Dim ty As Integer = 1
        ' Repeats the absence pass 24 times. A swap can bring another teacher's entry into a
        ' column that teacher is marked "×" for, and a later pass over teachername can then move
        ' it out again.
        Do
            t6 = num
            For u = 1 To t6
                i = 1
                Do
                    If teachername(u) <> "×" Then
                        ' Only columns whose cellabsence entry for teacher u is "×" are scanned,
                        ' and only rows where that teacher is in cellteach1 and the cell is not
                        ' colour 3 are moved.
                        If cellabsence(i, u) = "×" Then
                            For j = 1 To 24
                                If cellteach1(i, j) = teachername(u) And cellcolor(i, j) <> 3 Then
                                    For k = 1 To 35
                                        ' Target column k must hold a different value in the same
                                        ' row, be open for teacher u, and hold no "×", "集", bcontd
                                        ' or colour-3 cell. The first such k, scanning from 1,
                                        ' takes the swap; if none fits, the entry stays.
                                        If cellvalue(i, j) <> cellvalue(k, j) And cellcolor(k, j) <> 3 And cellabsence(k, u) <> "×" And i <> k And cellvalue(k, j) <> "×" And cellvalue(k, j) <> "集" And cellvalue(k, j) <> bcontd(1) And cellvalue(k, j) <> bcontd(2) And cellvalue(k, j) <> bcontd(3) And cellvalue(k, j) <> bcontd(4) And cellvalue(k, j) <> bcontd(5) And cellvalue(k, j) <> bcontd(6) Then
                                            Call Changetwo(i, j, k)
                                            ' One swap per row is enough, because the entry has
                                            ' left column i.
                                            Exit For
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    End If
                    i = i + 1
                Loop Until i = 36
            Next
            ty = ty + 1
        Loop Until ty = 25
        For t5 = 1 To t3
            簡易重複数()
            ' cmr starts from the counts 簡易重複数 leaves in phtd and phsd, and then tracks the score
            ' after each kept swap.
            cmr = CInt(phtd + phsd)
            ' With TextBox4 = 3, teachersumrank(3) is handled first, then (2), then (1).
            For s = tn To 1 Step -1
                tt = 1
                Do
                    tu = 0
                    tb = 1
                    Do
                        ' tb is a row where teacher s appears in cellteach1; every later row tb1
                        ' with the same teacher is a second entry in that column and a candidate
                        ' to move. tb keeps advancing, so with the teacher in rows 2, 5 and 9, the
                        ' row 9 entry is tried once for tb = 2 and again for tb = 5.
                        If cellteach1(tt, tb) = teachersumrank(s) Then
                            tu = 1
                            tb0 = tb + 1
                            For tb1 = tb0 To 24
                                ' The entry to move must not be fixed: not colour 3, not "×", not
                                ' "集", and not one of bcontd(1) to bcontd(6).
                                If cellteach1(tt, tb1) = teachersumrank(s) And tu = 1 And cellvalue(tt, tb1) <> bcontd(1) And cellvalue(tt, tb1) <> bcontd(2) And cellvalue(tt, tb1) <> bcontd(3) And cellvalue(tt, tb1) <> bcontd(4) And cellvalue(tt, tb1) <> bcontd(5) And cellvalue(tt, tb1) <> bcontd(6) And cellvalue(tt, tb1) <> "集" And cellvalue(tt, tb1) <> "×" And cellcolor(tt, tb1) <> 3 Then
                                    ' When CheckBox3 is ticked, candidate columns are tried in a
                                    ' fresh random order for each entry; otherwise they are tried
                                    ' in order.
                                    If CheckBox3.Checked = True Then
                                        t9 = 1
                                        Do
                                            ' Slots are cleared first so values from the previous
                                            ' entry's shuffle do not count as already placed.
                                            random(t9) = 0
                                            t9 = t9 + 1
                                        Loop Until t9 = 36
                                        t8 = 1
                                        Do
                                            t7 = 0
                                            ' Int(Rnd() * 34) + 1 gives 1 to 34. A draw already
                                            ' placed is rejected and redrawn, so random(1..34)
                                            ' ends as a shuffle of 1 to 34.
                                            hh = (Int(Rnd() * 34)) + 1
                                            For t9 = 1 To 34
                                                If hh = random(t9) Then
                                                    t7 = t7 + 1
                                                End If
                                            Next
                                            If t7 = 0 Then
                                                random(t8) = hh
                                            End If
                                            If t7 = 0 Then
                                                t8 = t8 + 1
                                            End If
                                        Loop Until t8 > 34
                                    Else
                                        x = 1
                                        Do
                                            random(x) = x
                                            x = x + 1
                                        Loop Until x = 36
                                    End If
                                    ' Only random(1) to random(34) are tried, so column 35 is not
                                    ' a candidate here.
                                    x = 1
                                    Do
                                        ' hu and sru are zero-based block numbers of the source
                                        ' and candidate columns: column 9 gives (9 - 1) \ 7 = 1,
                                        ' the block of columns 8 to 14.
                                        hu = (tt - 1) \ 7
                                        sru = (random(x) - 1) \ 7
                                        hh = 0
                                        ' hh counts reasons to reject. Each row where the
                                        ' candidate column already has teacher s in cellteach1 or
                                        ' cellteach2 adds one.
                                        For ns = 1 To 24
                                            If cellteach1(random(x), ns) = teachersumrank(s) And random(x) <> tt Then
                                                hh = hh + 1
                                            End If
                                            If cellteach2(random(x), ns) = teachersumrank(s) And random(x) <> tt Then
                                                hh = hh + 1
                                            End If
                                        Next
                                        ' Also rejects the candidate if the moved value already
                                        ' sits in the same row of another column of the
                                        ' candidate's block, or the candidate's value sits in the
                                        ' same row of another column of the source block. Only the
                                        ' first six columns of each block are compared.
                                        For x0 = 1 To 6
                                            If cellvalue(tt, tb1) = cellvalue(sru * 7 + x0, tb1) And tt <> sru * 7 + x0 Then
                                                hh = hh + 1
                                            End If
                                            If cellvalue(random(x), tb1) = cellvalue(hu * 7 + x0, tb1) And random(x) <> hu * 7 + x0 Then
                                                hh = hh + 1
                                            End If
                                        Next
                                        If hh = 0 Then
                                            ' The receiving cell must not be fixed either, and
                                            ' must be in a different column.
                                            If cellcolor(random(x), tb1) <> 3 And cellvalue(random(x), tb1) <> "×" And random(x) <> tt And cellvalue(random(x), tb1) <> bcontd(1) And cellvalue(random(x), tb1) <> bcontd(2) And cellvalue(random(x), tb1) <> bcontd(3) And cellvalue(random(x), tb1) <> bcontd(4) And cellvalue(random(x), tb1) <> bcontd(5) And cellvalue(random(x), tb1) <> bcontd(6) Then
                                                Call Changetwo(tt, tb1, random(x))
                                                簡易重複数()
                                                t = CInt(phtd + phsd)
                                                ' Keeps the trial swap unless the sum rose from cmr
                                                ' by more than tr, and a fall is always kept. With
                                                ' cmr = 50 and tr = 2, t = 53 is undone, while t =
                                                ' 52 or t = 47 is kept and becomes the new cmr.
                                                If t - cmr > tr Then
                                                    Call Changetwo(random(x), tb1, tt)
                                                Else
                                                    cmr = t
                                                End If
                                            End If
                                        End If
                                        ' The candidate loop goes on after a kept swap, so the
                                        ' same cell can be swapped again with a later candidate in
                                        ' this pass.
                                        x = x + 1
                                    Loop Until x = 35
                                End If
                            Next
                        End If
                        tb = tb + 1
                    Loop Until tb = 25
                    tt = tt + 1
                Loop Until tt = 36
            Next
            重複数()

            ' Writes cellsubject back so that row r of column c lands in grid row r + 1, cell c +
            ' 1; the first two grid rows and columns are not written. Colour-3 cells show in red
            ' and all others in black.
            For r = 1 To 24
                For c = 1 To 35
                    DataGridView1.Rows(r + 1).Cells(c + 1).Value = cellsubject(c, r)
                    If cellcolor(c, r) = 3 Then
                        DataGridView1.Rows(r + 1).Cells(c + 1).Style.ForeColor = Color.Red
                    Else
                        DataGridView1.Rows(r + 1).Cells(c + 1).Style.ForeColor = Color.Black
                    End If
                Next
            Next
        Next
    End Sub
    ''' <summary>
    ''' Runs the absence pass, then TextBox3 rounds. In each round, every second entry of a teacher
    ''' in a column is swapped into a randomly chosen column of another block as soon as local
    ''' checks pass, with no score test. Teachers run from teachersumrank(1) up to
    ''' teachersumrank(TextBox4).
    ''' </summary>
    Sub 教師優先重複解消21()
        Dim x, x9, x8, hu, sru, hh, t7, t8, t9, tn, t6, i, vb, vc, x0, y, cnt As Integer
        ' random(1..5) is the order blocks are tried in, and random2(1..6) the order of positions
        ' within a block; index 0 of each is unused.
        Dim random(5) As Integer
        Dim random2(6) As Integer
        Dim ka As Integer = Integer.Parse(TextBox3.Text)
        Dim kai As Integer
        tn = Integer.Parse(TextBox4.Text)
        Dim ty As Integer = 1
        ' Same absence pass as in the first routine, repeated 24 times for the same reason.
        Do
            t6 = num
            For u = 1 To t6
                i = 1
                Do
                    If teachername(u) <> "×" Then
                        If cellabsence(i, u) = "×" Then
                            For j = 1 To 24
                                If cellteach1(i, j) = teachername(u) And cellcolor(i, j) <> 3 Then
                                    For k = 1 To 35
                                        If cellvalue(i, j) <> cellvalue(k, j) And cellcolor(k, j) <> 3 And cellabsence(k, u) <> "×" And i <> k And cellvalue(k, j) <> "×" And cellvalue(k, j) <> "集" And cellvalue(k, j) <> bcontd(1) And cellvalue(k, j) <> bcontd(2) And cellvalue(k, j) <> bcontd(3) And cellvalue(k, j) <> bcontd(4) And cellvalue(k, j) <> bcontd(5) And cellvalue(k, j) <> bcontd(6) Then
                                            Call Changetwo(i, j, k)
                                            Exit For
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    End If
                    i = i + 1
                Loop Until i = 36
            Next
            ty = ty + 1
        Loop Until ty = 25
        For kai = 1 To ka
            For j0 = 1 To tn
                For n = 1 To 5
                    ' Column (n - 1) * 7 + va is position va of block n, so n = 2 with va = 3 is
                    ' column 10.
                    For va = 1 To 7
                        x = 0
                        vb = 1
                        Do
                            If cellteach1((n - 1) * 7 + va, vb) = teachersumrank(j0) Then
                                x = 1
                                vc = vb + 1
                                For vd = vc To 24
                                    If cellteach1((n - 1) * 7 + va, vd) = teachersumrank(j0) And x = 1 And cellvalue((n - 1) * 7 + va, vd) <> bcontd(1) And cellvalue((n - 1) * 7 + va, vd) <> bcontd(2) And cellvalue((n - 1) * 7 + va, vd) <> bcontd(3) And cellvalue((n - 1) * 7 + va, vd) <> bcontd(4) And cellvalue((n - 1) * 7 + va, vd) <> bcontd(5) And cellvalue((n - 1) * 7 + va, vd) <> bcontd(6) And cellvalue((n - 1) * 7 + va, vd) <> "集" And cellvalue((n - 1) * 7 + va, vd) <> "×" And cellcolor((n - 1) * 7 + va, vd) <> 3 Then
                                        ' x8 flags that this entry has been swapped, so the block
                                        ' loop can stop.
                                        x8 = 0
                                        t9 = 1
                                        Do
                                            random(t9) = 0
                                            t9 = t9 + 1
                                        Loop Until t9 = 6
                                        t8 = 1
                                        Do
                                            t7 = 0
                                            Do
                                                x9 = 0
                                                ' CInt rounds, so CInt(Rnd() * 4) + 1 gives 1 to 5,
                                                ' with 1 and 5 about half as likely as the rest; for
                                                ' example, Rnd() = 0.6 gives CInt(2.4) + 1 = 3.
                                                hh = CInt(Rnd() * 4) + 1
                                                x0 = 1
                                                Do
                                                    If hh = random(x0) Then
                                                        x9 = x9 + 1
                                                    End If
                                                    x0 = x0 + 1
                                                Loop Until x0 = 6
                                                ' The redraw gives up after 11 tries and keeps a
                                                ' repeat. In that case, one block can be tried twice
                                                ' and another not at all for this entry.
                                                t7 = t7 + 1
                                            Loop Until x9 = 0 Or t7 > 10
                                            random(t8) = hh
                                            t9 = 1
                                            Do
                                                random2(t9) = 0
                                                t9 = t9 + 1
                                            Loop Until t9 = 7
                                            y = 1
                                            Do
                                                hu = 0
                                                t7 = 0
                                                Do
                                                    sru = 0
                                                    ' CInt(Rnd() * 5) + 1 gives positions 1 to 6, so the
                                                    ' seventh column of a block is never a candidate in
                                                    ' this routine.
                                                    hh = CInt(Rnd() * 5) + 1
                                                    x0 = 1
                                                    Do
                                                        If hh = random2(x0) Then
                                                            sru = sru + 1
                                                        End If
                                                        x0 = x0 + 1
                                                    Loop Until x0 = 7
                                                    t7 = t7 + 1
                                                Loop Until sru = 0 Or t7 > 10
                                                random2(y) = hh
                                                x0 = 1
                                                Do
                                                    ' hu counts rows where the candidate column already
                                                    ' holds teacher j0 in either teacher slot; any hit
                                                    ' skips this candidate.
                                                    If teachersumrank(j0) = cellteach1((random(t8) - 1) * 7 + random2(y), x0) Then
                                                        hu = hu + 1
                                                    End If
                                                    If teachersumrank(j0) = cellteach2((random(t8) - 1) * 7 + random2(y), x0) Then
                                                        hu = hu + 1
                                                    End If
                                                    x0 = x0 + 1
                                                Loop Until x0 = 25
                                                If hu = 0 Then
                                                    If cellcolor((random(t8) - 1) * 7 + random2(y), vd) <> 3 And cellvalue((random(t8) - 1) * 7 + random2(y), vd) <> "×" And cellvalue((random(t8) - 1) * 7 + random2(y), vd) <> bcontd(1) And cellvalue((random(t8) - 1) * 7 + random2(y), vd) <> bcontd(2) And cellvalue((random(t8) - 1) * 7 + random2(y), vd) <> bcontd(3) And cellvalue((random(t8) - 1) * 7 + random2(y), vd) <> bcontd(4) And cellvalue((random(t8) - 1) * 7 + random2(y), vd) <> bcontd(5) And cellvalue((random(t8) - 1) * 7 + random2(y), vd) <> bcontd(6) Then
                                                        ' cnt counts same-row clashes: columns of the
                                                        ' candidate block holding the source value, plus
                                                        ' columns of the source block holding the candidate
                                                        ' value. All seven columns are compared with no
                                                        ' self-exclusion. So a candidate in the source's own
                                                        ' block counts the source cell itself, and only
                                                        ' other blocks can receive the swap.
                                                        cnt = 0
                                                        x0 = 1
                                                        Do
                                                            If cellvalue((random(t8) - 1) * 7 + x0, vd) = cellvalue((n - 1) * 7 + va, vd) Then
                                                                cnt = cnt + 1
                                                            End If
                                                            x0 = x0 + 1
                                                        Loop Until x0 = 8
                                                        x0 = 1
                                                        Do
                                                            If cellvalue((random(t8) - 1) * 7 + random2(y), vd) = cellvalue((n - 1) * 7 + x0, vd) Then
                                                                cnt = cnt + 1
                                                            End If
                                                            x0 = x0 + 1
                                                        Loop Until x0 = 8
                                                        If cnt = 0 Then
                                                            ' The swap is kept at once; nothing here measures
                                                            ' whether the overall count improved.
                                                            Call Changetwo((n - 1) * 7 + va, vd, (random(t8) - 1) * 7 + random2(y))
                                                            x8 = 1
                                                            Exit Do
                                                        End If
                                                    End If
                                                End If
                                                y = y + 1
                                            Loop Until y > 6
                                            If x8 = 1 Then
                                                ' A swap leaves the y loop at once, and this leaves
                                                ' the block loop, so the remaining blocks are not
                                                ' tried.
                                                Exit Do
                                            End If
                                            t8 = t8 + 1
                                        Loop Until t8 > 5
                                    End If
                                Next
                            End If
                            vb = vb + 1
                        Loop Until vb = 25

                    Next
                Next
            Next
            重複数()
            ' Redraws the grid after each round, with the same cell mapping and red colouring as
            ' the first routine.
            For r = 1 To 24
                For c = 1 To 35
                    DataGridView1.Rows(r + 1).Cells(c + 1).Value = cellsubject(c, r)
                    If cellcolor(c, r) = 3 Then
                        DataGridView1.Rows(r + 1).Cells(c + 1).Style.ForeColor = Color.Red
                    Else
                        DataGridView1.Rows(r + 1).Cells(c + 1).Style.ForeColor = Color.Black
                    End If
                Next
            Next
        Next
    End Sub
    ''' <summary>
    ''' Runs the absence pass, then TextBox2 passes, where pass ia handles only teachersumrank(ia),
    ''' so the pass count also sets how many ranked teachers are treated. Swaps follow the same
    ''' local checks as the routine above. The difference is that random orders are drawn without a
    ''' retry cap, and the grid is redrawn and 重複数 called only once, after all passes.
    ''' </summary>
    Sub 教師優先重複解消31()
        Dim x, x9, x8, hu, sru, t6, i, t7, t8, t9, hr, y, cnt As Integer
        Dim random(5) As Integer
        Dim random2(6) As Integer
        ' The pass count comes from TextBox2 here, not TextBox3.
        Dim ka As Integer = Integer.Parse(TextBox2.Text)
        Dim ty As Integer = 1
        Do
            t6 = num
            For u = 1 To t6
                i = 1
                Do
                    If teachername(u) <> "×" Then
                        If cellabsence(i, u) = "×" Then
                            For j = 1 To 24
                                If cellteach1(i, j) = teachername(u) And cellcolor(i, j) <> 3 Then
                                    For k = 1 To 35
                                        If cellvalue(i, j) <> cellvalue(k, j) And cellcolor(k, j) <> 3 And cellabsence(k, u) <> "×" And i <> k And cellvalue(k, j) <> "×" And cellvalue(k, j) <> "集" And cellvalue(k, j) <> bcontd(1) And cellvalue(k, j) <> bcontd(2) And cellvalue(k, j) <> bcontd(3) And cellvalue(k, j) <> bcontd(4) And cellvalue(k, j) <> bcontd(5) And cellvalue(k, j) <> bcontd(6) Then
                                            Call Changetwo(i, j, k)
                                            Exit For
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    End If
                    i = i + 1
                Loop Until i = 36
            Next
            ty = ty + 1
        Loop Until ty = 25
        For ia = 1 To ka
            For hh = 1 To 5
                For ho = 1 To 7
                    x = 0
                    hu = 1
                    Do
                        ' hu is a row holding teacher ia in this column, and ns scans the rows
                        ' after it for second entries of the same teacher.
                        If cellteach1((hh - 1) * 7 + ho, hu) = teachersumrank(ia) Then
                            x = 1
                            sru = hu + 1
                            For ns = sru To 24
                                If cellteach1((hh - 1) * 7 + ho, ns) = teachersumrank(ia) And x = 1 And cellvalue((hh - 1) * 7 + ho, ns) <> bcontd(1) And cellvalue((hh - 1) * 7 + ho, ns) <> bcontd(2) And cellvalue((hh - 1) * 7 + ho, ns) <> bcontd(3) And cellvalue((hh - 1) * 7 + ho, ns) <> bcontd(4) And cellvalue((hh - 1) * 7 + ho, ns) <> bcontd(5) And cellvalue((hh - 1) * 7 + ho, ns) <> bcontd(6) And cellvalue((hh - 1) * 7 + ho, ns) <> "集" And cellvalue((hh - 1) * 7 + ho, ns) <> "×" And cellcolor((hh - 1) * 7 + ho, ns) <> 3 Then
                                    x8 = 0
                                    t9 = 1
                                    Do
                                        random(t9) = 0
                                        t9 = t9 + 1
                                    Loop Until t9 = 6
                                    t8 = 1
                                    ' A block number is kept only if new. Otherwise the loop draws
                                    ' again without advancing t8, so random(1..5) becomes an order
                                    ' of all five blocks, each tried once.
                                    Do
                                        t7 = 0
                                        hr = CInt(Rnd() * 4) + 1
                                        t9 = 1
                                        Do
                                            If hr = random(t9) Then
                                                t7 = t7 + 1
                                            End If
                                            t9 = t9 + 1
                                        Loop Until t9 = 6
                                        If t7 = 0 Then
                                            random(t8) = hr
                                        End If
                                        If t7 = 0 Then
                                            t9 = 1
                                            Do
                                                random2(t9) = 0
                                                t9 = t9 + 1
                                            Loop Until t9 = 7
                                            y = 1
                                            Do
                                                x9 = 0
                                                t7 = 0
                                                ' Same rule for positions 1 to 6 in random2. y
                                                ' advances only after a new position has been
                                                ' tested, so a block is finished once all six
                                                ' positions have been tried.
                                                hr = CInt(Rnd() * 5) + 1
                                                t9 = 1
                                                Do
                                                    If hr = random2(t9) Then
                                                        t7 = t7 + 1
                                                    End If
                                                    t9 = t9 + 1
                                                Loop Until t9 = 7
                                                If t7 = 0 Then
                                                    random2(y) = hr
                                                End If
                                                If t7 = 0 Then
                                                    t9 = 1
                                                    Do
                                                        If teachersumrank(ia) = cellteach1((random(t8) - 1) * 7 + random2(y), t9) Then
                                                            x9 = x9 + 1
                                                        End If
                                                        If teachersumrank(ia) = cellteach2((random(t8) - 1) * 7 + random2(y), t9) Then
                                                            x9 = x9 + 1
                                                        End If
                                                        t9 = t9 + 1
                                                    Loop Until t9 = 25
                                                    ' x9 counts rows of the candidate column that
                                                    ' already hold teacher ia; any hit skips it.
                                                    If x9 = 0 Then
                                                        If cellcolor((random(t8) - 1) * 7 + random2(y), ns) <> 3 And cellvalue((random(t8) - 1) * 7 + random2(y), ns) <> "×" And cellvalue((random(t8) - 1) * 7 + random2(y), ns) <> bcontd(1) And cellvalue((random(t8) - 1) * 7 + random2(y), ns) <> bcontd(2) And cellvalue((random(t8) - 1) * 7 + random2(y), ns) <> bcontd(3) And cellvalue((random(t8) - 1) * 7 + random2(y), ns) <> bcontd(4) And cellvalue((random(t8) - 1) * 7 + random2(y), ns) <> bcontd(5) And cellvalue((random(t8) - 1) * 7 + random2(y), ns) <> bcontd(6) Then
                                                            ' Same clash count as in the routine above. A
                                                            ' candidate in the source's own block matches the
                                                            ' source cell itself, so it is not taken.
                                                            cnt = 0
                                                            t9 = 1
                                                            Do
                                                                If cellvalue((random(t8) - 1) * 7 + t9, ns) = cellvalue((hh - 1) * 7 + ho, ns) Then
                                                                    cnt = cnt + 1
                                                                End If
                                                                t9 = t9 + 1
                                                            Loop Until t9 = 8
                                                            t9 = 1
                                                            Do
                                                                If cellvalue((random(t8) - 1) * 7 + random2(y), ns) = cellvalue((hh - 1) * 7 + t9, ns) Then
                                                                    cnt = cnt + 1
                                                                End If
                                                                t9 = t9 + 1
                                                            Loop Until t9 = 8
                                                            If cnt = 0 Then
                                                                Call Changetwo((hh - 1) * 7 + ho, ns, (random(t8) - 1) * 7 + random2(y))
                                                                x8 = 1
                                                                ' Exit Do leaves the position loop, and the x8 test
                                                                ' below then leaves the block loop, ending the
                                                                ' search for this entry.
                                                                Exit Do
                                                            End If
                                                        End If
                                                    End If
                                                    y = y + 1
                                                End If
                                            Loop Until y > 6
                                            If x8 = 1 Then
                                                Exit Do
                                            End If
                                            t8 = t8 + 1
                                        End If
                                    Loop Until t8 > 5
                                End If
                            Next
                        End If
                        hu = hu + 1
                    Loop Until hu = 25
                Next
            Next
        Next
        ' The grid is refreshed once after all passes, before 重複数 runs.
        For r = 1 To 24
            For c = 1 To 35
                DataGridView1.Rows(r + 1).Cells(c + 1).Value = cellsubject(c, r)
                If cellcolor(c, r) = 3 Then
                    DataGridView1.Rows(r + 1).Cells(c + 1).Style.ForeColor = Color.Red
                Else
                    DataGridView1.Rows(r + 1).Cells(c + 1).Style.ForeColor = Color.Black
                End If
            Next
        Next
        重複数()
    End Sub

End Class
