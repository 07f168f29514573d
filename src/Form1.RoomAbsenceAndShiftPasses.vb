' Runs rearrangement passes over a grid of 35 rows by 24 columns held in shared arrays (cellvalue,
' cellplace, cellcolor, cellteach1, cellteach2, cellabsence), with the rows grouped into five
' blocks of seven. Two passes look for a row where two columns share a cellplace and try target
' rows in forward or reverse order. One pass moves cells away from rows where their teacher is
' marked absent, and one moves one cell of a teacher repeated within a row. Every move is made by
' calling Changetwo with a source row, a column and a target row. 重複数 then scores the remaining
' clashes into phtd and phsd. Most checks leave out cells whose value is one of bcontd(1) to
' bcontd(6), "集" or "×", or whose cellcolor is 3.
Option Explicit On
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For each row of each block and each column l, this looks for another column i of the same
    ''' row with the same cellplace and tries to move cell (row, i) to a row of some block lc. bl is
    ''' reset only when l advances, so at most one move is made for each (k, n, l) triple.
    ''' </summary>
    Public Sub 教室重複処理()
        Dim k, n, lc, l, m, l2, mxp, bl, cp, cp2 As Integer
        bl = 0
        ' Rows are addressed as (k - 1) * 7 + n, so block k = 2 and position n = 3 give row 10.
        For k = 1 To 5
            For n = 1 To 7
                For l = 1 To 24
                    bl = 0
                    For i = 1 To 24
                        ' Only a movable cell i is treated as the one to move; column l only has
                        ' to share its place, so l itself may hold a fixed value.
                        If cellplace((k - 1) * 7 + n, l) = cellplace((k - 1) * 7 + n, i) And l <> i And cellvalue((k - 1) * 7 + n, i) <> bcontd(4) And cellvalue((k - 1) * 7 + n, i) <> bcontd(1) And cellvalue((k - 1) * 7 + n, i) <> bcontd(2) And cellvalue((k - 1) * 7 + n, i) <> bcontd(3) And cellvalue((k - 1) * 7 + n, i) <> "集" And cellvalue((k - 1) * 7 + n, i) <> bcontd(5) And cellvalue((k - 1) * 7 + n, i) <> "×" And cellvalue((k - 1) * 7 + n, i) <> bcontd(6) And cellcolor((k - 1) * 7 + n, i) <> 3 Then
                            'チェックは1日
                            For lc = 1 To 5
                                '同じ時間は空いているか
                                cp = 0
                                ' cp counts rows of block lc that already hold the source value in
                                ' column i.
                                For m = 1 To 7
                                    If cellvalue((k - 1) * 7 + n, i) = cellvalue((lc - 1) * 7 + m, i) Then
                                        ' The source's own block never adds to cp, so it always
                                        ' passes this test.
                                        If lc <> k Then
                                            cp = cp + 1
                                        Else
                                        End If
                                    End If
                                Next

                                If cp = 0 Then
                                    'ここまでコマが2つだけという前提
                                    For m = 1 To 7
                                        ' After a move, bl = 1 also stops the m loop of every
                                        ' later lc, because this check runs first in each m pass.
                                        If bl = 1 Then Exit For
                                        Dim i2 As Integer
                                        i2 = 0

                                        ' If the target teacher is not found in teachername, i2
                                        ' stays 0 and cellabsence is read at index 0.
                                        For i3 = 1 To num
                                            If cellteach1((lc - 1) * 7 + m, i) = teachername(i3) Then
                                                i2 = i3
                                                Exit For
                                            End If
                                        Next
                                        ' The target must hold a different, movable value in
                                        ' column i, and its teacher must not be marked "×" at the
                                        ' source row.
                                        If cellvalue((k - 1) * 7 + n, i) <> cellvalue((lc - 1) * 7 + m, i) And cellcolor((lc - 1) * 7 + m, i) <> 3 And cellabsence((k - 1) * 7 + n, i2) <> "×" And cellvalue((lc - 1) * 7 + m, i) <> "×" And cellvalue((lc - 1) * 7 + m, i) <> "集" And cellvalue((lc - 1) * 7 + m, i) <> bcontd(2) And cellvalue((lc - 1) * 7 + m, i) <> bcontd(1) And cellvalue((lc - 1) * 7 + m, i) <> bcontd(3) And cellvalue((lc - 1) * 7 + m, i) <> bcontd(4) And cellvalue((lc - 1) * 7 + m, i) <> bcontd(5) And cellvalue((lc - 1) * 7 + m, i) <> bcontd(6) Then
                                            ' Only whether cp2 stays 0 matters, not its size. It
                                            ' is not reset between l2 passes, and the move is
                                            ' decided at l2 = 7, once all seven rows are counted.
                                            cp2 = 0
                                            For l2 = 1 To 7
                                                ' When lc differs from k, a block-k row holding the
                                                ' target value in column i counts against the move.
                                                If lc <> k Then
                                                    '同日
                                                    If cellvalue((lc - 1) * 7 + m, i) = cellvalue((k - 1) * 7 + l2, i) Then
                                                        cp2 = cp2 + 1
                                                    End If
                                                Else
                                                    ' When lc equals k, each l2 other than m adds one,
                                                    ' so cp2 is at least 6 by l2 = 7 and no move is made
                                                    ' inside the source block.
                                                    If m <> l2 Then
                                                        cp2 = cp2 + 1
                                                    Else
                                                    End If
                                                End If

                                                ' Both mxp loops test the same thing: whether the
                                                ' target's place in column i appears anywhere in the
                                                ' source row. That includes the repeated place
                                                ' itself, because columns l and i both hold it.
                                                For mxp = 1 To 24

                                                    If cellplace((k - 1) * 7 + n, mxp) = cellplace((lc - 1) * 7 + m, i) Then
                                                        cp2 = cp2 + 1
                                                    End If
                                                Next

                                                For mxp = 1 To 24
                                                    If cellplace((k - 1) * 7 + n, mxp) = cellplace((lc - 1) * 7 + m, i) Then
                                                        cp2 = cp2 + 1
                                                    End If
                                                Next
                                                ' Changetwo gets the source row, column i and the
                                                ' target row; Exit For then leaves l2, and bl ends
                                                ' the m loop on its next pass.
                                                If l2 = 7 And cp2 = 0 And cellcolor(((lc - 1) * 7 + m), i) <> 3 Then
                                                    Changetwo(((k - 1) * 7) + n, i, ((lc - 1) * 7) + m)
                                                    bl = 1
                                                    Exit For
                                                Else
                                                End If
                                            Next
                                        End If
                                    Next

                                Else
                                End If
                            Next
                        Else
                        End If
                    Next

                Next
            Next
        Next
    End Sub
    ''' <summary>
    ''' Does the same as 教室重複処理 with k, n, l, i, lc and the target m loop all running downward, so
    ''' the last qualifying candidate is tried first. The tests, the cp2 rules and the limit of one
    ''' move for each l are unchanged.
    ''' </summary>
    Public Sub 教室重複逆処理()
        Dim k, n, lc, l, m, l2, mxp, bl, cp, cp2 As Integer
        bl = 0
        For k = 5 To 1 Step -1
            For n = 7 To 1 Step -1
                For l = 24 To 1 Step -1
                    bl = 0
                    For i = 24 To 1 Step -1
                        If cellplace((k - 1) * 7 + n, l) = cellplace((k - 1) * 7 + n, i) And l <> i And cellvalue((k - 1) * 7 + n, i) <> bcontd(4) And cellvalue((k - 1) * 7 + n, i) <> bcontd(1) And cellvalue((k - 1) * 7 + n, i) <> bcontd(2) And cellvalue((k - 1) * 7 + n, i) <> bcontd(3) And cellvalue((k - 1) * 7 + n, i) <> bcontd(5) And cellvalue((k - 1) * 7 + n, i) <> "集" And cellvalue((k - 1) * 7 + n, i) <> "×" And cellvalue((k - 1) * 7 + n, i) <> bcontd(6) And cellcolor((k - 1) * 7 + n, i) <> 3 Then
                            'チェックは1日
                            For lc = 5 To 1 Step -1
                                '同じ時間は空いているか
                                cp = 0
                                For m = 1 To 7
                                    If cellvalue((k - 1) * 7 + n, i) = cellvalue((lc - 1) * 7 + m, i) Then
                                        If lc <> k Then
                                            cp = cp + 1
                                        Else
                                        End If
                                    End If
                                Next

                                If cp = 0 Then
                                    'ここまでコマが2つだけという前提
                                    For m = 7 To 1 Step -1
                                        If bl = 1 Then Exit For
                                        Dim i2 As Integer
                                        i2 = 0

                                        For i3 = 1 To num
                                            If cellteach1((lc - 1) * 7 + m, i) = teachername(i3) Then
                                                i2 = i3
                                                Exit For
                                            End If
                                        Next
                                        If cellvalue((k - 1) * 7 + n, i) <> cellvalue((lc - 1) * 7 + m, i) And cellcolor((lc - 1) * 7 + m, i) <> 3 And cellabsence((k - 1) * 7 + n, i2) <> "×" And cellvalue((lc - 1) * 7 + m, i) <> "×" And cellvalue((lc - 1) * 7 + m, i) <> "集" And cellvalue((lc - 1) * 7 + m, i) <> bcontd(2) And cellvalue((lc - 1) * 7 + m, i) <> bcontd(1) And cellvalue((lc - 1) * 7 + m, i) <> bcontd(3) And cellvalue((lc - 1) * 7 + m, i) <> bcontd(4) And cellvalue((lc - 1) * 7 + m, i) <> bcontd(5) And cellvalue((lc - 1) * 7 + m, i) <> bcontd(6) Then
                                            ' As in the forward pass, any count here blocks the
                                            ' move, because the decision comes only at l2 = 7.
                                            cp2 = 0
                                            For l2 = 1 To 7
                                                If lc <> k Then
                                                    '同日
                                                    If cellvalue((lc - 1) * 7 + m, i) = cellvalue((k - 1) * 7 + l2, i) Then
                                                        cp2 = cp2 + 1
                                                    End If
                                                Else
                                                    If m <> l2 Then
                                                        cp2 = cp2 + 1
                                                    Else
                                                    End If
                                                End If

                                                For mxp = 1 To 24
                                                    If cellplace((k - 1) * 7 + n, mxp) = cellplace((lc - 1) * 7 + m, i) Then
                                                        cp2 = cp2 + 1
                                                    End If
                                                Next

                                                For mxp = 1 To 24
                                                    If cellplace((k - 1) * 7 + n, mxp) = cellplace((lc - 1) * 7 + m, i) Then
                                                        cp2 = cp2 + 1
                                                    End If
                                                Next
                                                ' The move is taken from the highest-numbered block
                                                ' and row that qualify, since lc and m count down.
                                                If l2 = 7 And cp2 = 0 And cellcolor(((lc - 1) * 7 + m), i) <> 3 Then
                                                    Changetwo(((k - 1) * 7) + n, i, ((lc - 1) * 7) + m)
                                                    bl = 1
                                                    Exit For
                                                Else
                                                End If
                                            Next
                                        End If
                                    Next
                                Else
                                End If
                            Next
                        Else
                        End If
                    Next
                Next
            Next
        Next
    End Sub
    ''' <summary>
    ''' For each teacher and each row where cellabsence marks that teacher "×", every cell of that
    ''' row taught by the teacher (cellteach1) whose color is not 3 is moved to another row in the
    ''' same column.
    ''' </summary>
    Public Sub 教師休処理()
        Dim k, n, l As Integer
        For i = 1 To num
            For k = 1 To 35
                ' A teacher entry named "×" is skipped entirely.
                If teachername(i) <> "×" Then
                    If cellabsence(k, i) = "×" Then
                        For n = 1 To 24
                            If cellteach1(k, n) = teachername(i) And cellcolor(k, n) <> 3 Then
                                For l = 1 To 35
                                    ' Targets are scanned from row 1 to 35 across all blocks. The
                                    ' target needs a different, movable value, and teacher i must
                                    ' not be marked absent there; no other teacher's absence is
                                    ' checked.
                                    If cellvalue(k, n) <> cellvalue(l, n) And cellcolor(l, n) <> 3 And cellabsence(l, i) <> "×" And k <> l And cellvalue(l, n) <> "×" And cellvalue(l, n) <> bcontd(4) And cellvalue(l, n) <> bcontd(1) And cellvalue(l, n) <> bcontd(3) And cellvalue(l, n) <> bcontd(2) And cellvalue(l, n) <> "集" And cellvalue(l, n) <> bcontd(5) And cellvalue(l, n) <> bcontd(6) Then
                                        Changetwo(k, n, l)
                                        ' Only the first qualifying row is used; the n loop then
                                        ' goes on and re-reads cellteach1(k, n) for later columns,
                                        ' which may already reflect earlier moves.
                                        Exit For
                                    Else
                                    End If
                                Next
                            Else

                            End If
                        Next
                    Else
                    End If
                Else
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Scores clashes from scratch: phtd for teachers repeated within a row and phsd for values
    ''' repeated within a block's column. Both totals are cleared first, so repeated calls do not
    ''' add up.
    ''' </summary>
    Public Sub 重複数()
        Dim i, j, k, l, ips, m As Integer

        '教諭重複数
        phtd = 0
        phsd = 0

        ' The first two loops compare one cell's second teacher with another cell's first teacher.
        ' They skip only bcontd(4), "×", "集" and "行", not cellcolor 3 or the other bcontd values.
        For j = 1 To 35
            For k = 1 To 24
                For i = k + 1 To 24
                    If cellteach2(j, k) = cellteach1(j, i) And cellvalue(j, i) <> bcontd(4) And cellvalue(j, i) <> "×" And cellvalue(j, i) <> "集" And cellvalue(j, i) <> "行" And cellvalue(j, k) <> bcontd(4) And cellvalue(j, k) <> "×" And cellvalue(j, k) <> "集" And cellvalue(j, k) <> "行" Then
                        phtd = phtd + 0.4
                        ' Because of Exit For, each column k adds at most 0.4 per loop, however
                        ' many later columns match it.
                        Exit For
                    Else
                    End If
                Next
            Next
        Next
        For j = 1 To 35
            For k = 1 To 24
                For i = k + 1 To 24
                    If cellteach1(j, k) = cellteach2(j, i) And cellvalue(j, i) <> bcontd(4) And cellvalue(j, i) <> "×" And cellvalue(j, i) <> "集" And cellvalue(j, i) <> "行" And cellvalue(j, k) <> bcontd(4) And cellvalue(j, k) <> "×" And cellvalue(j, k) <> "集" And cellvalue(j, k) <> "行" Then
                        phtd = phtd + 0.4
                        Exit For
                    Else

                    End If
                Next
            Next
        Next
        ' The full clash test: the same first teacher in two columns of one row, with both cells
        ' movable, not "行" and not color 3.
        For j = 1 To 35
            For k = 1 To 24
                For i = k + 1 To 24
                    If cellteach1(j, k) = cellteach1(j, i) And cellvalue(j, k) <> "×" And cellvalue(j, k) <> bcontd(4) And cellvalue(j, k) <> bcontd(1) And cellvalue(j, k) <> bcontd(2) And cellvalue(j, k) <> bcontd(3) And cellvalue(j, k) <> "集" And cellvalue(j, k) <> bcontd(5) And cellvalue(j, k) <> bcontd(6) And cellcolor(j, k) <> 3 And cellcolor(j, i) <> 3 And cellvalue(j, i) <> "×" And cellvalue(j, i) <> bcontd(4) And cellvalue(j, i) <> bcontd(1) And cellvalue(j, i) <> bcontd(2) And cellvalue(j, i) <> bcontd(3) And cellvalue(j, i) <> "集" And cellvalue(j, i) <> bcontd(5) And cellvalue(j, i) <> bcontd(6) And cellvalue(j, k) <> "行" And cellvalue(j, i) <> "行" Then
                        phtd = phtd + 1
                        ' A teacher found in n columns of a row adds n - 1. With columns 2, 5 and
                        ' 9, k = 2 stops at 5 and k = 5 stops at 9, giving 2.
                        Exit For
                    Else
                    End If
                Next
            Next
        Next
        '学級重複数
        For k = 1 To 24
            ' For each column, every pair of rows inside one block is compared, and pairs across
            ' blocks are not.
            For j = 1 To 5
                For i = 1 To 7
                    For l = i + 1 To 7
                        ' Only the first row's value is tested against the excluded list, which is
                        ' enough because the two values are equal. Both colors are tested.
                        If cellvalue(((j - 1) * 7) + i, k) = cellvalue(((j - 1) * 7) + l, k) And i <> l And cellvalue(((j - 1) * 7) + i, k) <> bcontd(4) And cellcolor(((j - 1) * 7) + i, k) <> 3 And cellcolor(((j - 1) * 7) + l, k) <> 3 And cellvalue(((j - 1) * 7) + i, k) <> "×" And cellvalue(((j - 1) * 7) + i, k) <> bcontd(3) And cellvalue(((j - 1) * 7) + i, k) <> bcontd(2) And cellvalue(((j - 1) * 7) + i, k) <> bcontd(1) And cellvalue(((j - 1) * 7) + i, k) <> bcontd(5) And cellvalue(((j - 1) * 7) + i, k) <> bcontd(6) And cellvalue(((j - 1) * 7) + i, k) <> "集" And cellvalue(((j - 1) * 7) + i, k) <> "行" Then
                            ' There is no Exit For here, so every matching pair counts: three
                            ' equal rows in a block give pairs (1,2), (1,3) and (2,3), adding 3.
                            phsd = phsd + 1
                        Else
                        End If
                    Next
                Next
            Next
        Next

        ' For each "体" cell, each other column of the same row not holding "体" adds 1 for each of
        ' the four first/second teacher pairings that match, so one column can add up to 4.
        For i = 1 To 24
            For m = 1 To 35
                If cellvalue(m, i) = "体" Then

                    For ips = 1 To 24
                        If cellteach1(m, ips) = cellteach1(m, i) And ips <> i And cellvalue(m, ips) <> "体" Then phtd = phtd + 1
                        If cellteach1(m, ips) = cellteach2(m, i) And ips <> i And cellvalue(m, ips) <> "体" Then phtd = phtd + 1
                        If cellteach2(m, ips) = cellteach2(m, i) And ips <> i And cellvalue(m, ips) <> "体" Then phtd = phtd + 1
                        If cellteach2(m, ips) = cellteach1(m, i) And ips <> i And cellvalue(m, ips) <> "体" Then phtd = phtd + 1
                    Next
                Else

                End If

            Next
        Next
    End Sub
    ''' <summary>
    ''' Finds the first row k with two movable cells i &lt; m sharing a first teacher and moves cell
    ''' (k, m) to a row of block jip. That target row is chosen so that its teacher holds the fewest
    ''' cells in the whole grid.
    ''' </summary>
    Public Sub 教師重複ずれ処理()
        Dim i, k, l, m, ilr, ip, mxp, rip, jip, jip2, tno, lc As Integer
        Dim kuc, ks, ys, z, bl As Integer
        Dim rb As Double

        '教師２重

        '教諭重複
        bl = 0
        For k = 1 To 35
            ' bl is set right after the single move, so the method makes at most one Changetwo
            ' call per call.
            If bl = 1 Then
                Exit Sub
            Else
            End If
            For i = 1 To 24
                If bl = 1 Then
                    Exit For
                End If
                For m = i + 1 To 24
                    If cellteach1(k, i) = cellteach1(k, m) And cellvalue(k, i) <> "×" And cellvalue(k, m) <> "×" And cellvalue(k, i) <> bcontd(4) And cellvalue(k, i) <> bcontd(1) And cellvalue(k, i) <> bcontd(2) And cellvalue(k, i) <> bcontd(3) And cellvalue(k, i) <> "集" And cellvalue(k, i) <> bcontd(5) And cellvalue(k, i) <> bcontd(6) And cellcolor(k, i) <> 3 And cellvalue(k, m) <> "×" And cellvalue(k, m) <> bcontd(4) And cellvalue(k, m) <> bcontd(1) And cellvalue(k, m) <> bcontd(2) And cellvalue(k, m) <> bcontd(3) And cellvalue(k, m) <> "集" And cellvalue(k, m) <> bcontd(5) And cellvalue(k, m) <> bcontd(6) And cellcolor(k, m) <> 3 And i <> m Then
                        'チェックは1日
                        tno = 0
                        ' tno stays 0 if the teacher is not in teachername.
                        For l = 1 To num
                            If cellteach1(k, i) = teachername(l) Then
                                tno = l
                                Exit For
                            End If
                        Next
                        ' This branch clears checkjikan, stores the whole grid as one string of
                        ' every cell value in checkjikan(0), and leaves chjk unchanged.
                        If chjk = 0 Then
                            ' (k + 6) \ 7 is the block holding row k: row 7 gives 13 \ 7 = 1 and
                            ' row 8 gives 14 \ 7 = 2.
                            jip = (((k) + 6) \ 7)
                            For jip2 = 0 To 10
                                checkjikan(jip2) = ""
                            Next

                            For rip = 1 To 35

                                For mxp = 1 To 24
                                    checkjikan(0) = checkjikan(0) + cellvalue(rip, mxp)
                                Next
                            Next

                        Else
                            ' Otherwise the current grid string goes into slot chjk and chjk
                            ' advances, so successive calls fill slots 1, 2 and so on.
                            For rip = 1 To 35
                                For mxp = 1 To 24
                                    checkjikan(chjk) = checkjikan(chjk) + cellvalue(rip, mxp)
                                Next
                            Next
                            chjk = chjk + 1


                            For jip2 = 0 To 10
                                ' checkjikan(0) always matches itself, so a nonempty first
                                ' snapshot adds at least one to chjkk per call. chjkk is never
                                ' lowered here, so once it passes 4 the block is chosen at random.
                                If checkjikan(0) = checkjikan(jip2) And checkjikan(0) <> "" Then

                                    chjkk = chjkk + 1
                                    If chjkk > 4 Then
                                        ' Rnd() * 4 lies in [0, 4), and Math.Round rounds half to
                                        ' even, so rb is 1 to 5. For example, 0.6 gives 2.4, then
                                        ' 2, then 3. Blocks 1 and 5 get half as wide a range as
                                        ' the others.
                                        rb = Math.Round(Rnd() * 4, 0) + 1
                                        Select Case rb
                                            Case 1
                                                jip = 1
                                            Case 2
                                                jip = 2
                                            Case 3
                                                jip = 3
                                            Case 4
                                                jip = 4
                                            Case 5
                                                jip = 5
                                        End Select
                                    Else
                                        jip = (((k) + 6) \ 7)
                                    End If
                                Else
                                End If
                            Next
                        End If
                        kuc = 35
                        ' The fallback lc = 6 * jip is the sixth row of block jip (jip = 3 gives
                        ' 18, inside rows 15–21). It is used when no row of the block qualifies.
                        lc = 6 * jip
                        For ys = 7 * (jip - 1) + 1 To 7 * jip

                            ks = 0
                            z = 0
                            ' z is the index of the teacher in the candidate cell, and stays 0 if
                            ' that teacher is not found.
                            For l = 1 To num
                                If cellteach1(ys, m) = teachername(l) Then
                                    z = l
                                    Exit For
                                End If
                            Next
                            ' A candidate row must hold a movable cell in column m, must differ
                            ' from k, and must have neither teacher tno nor teacher z marked
                            ' absent.
                            If cellvalue(ys, m) <> "×" And cellvalue(ys, m) <> bcontd(4) And cellvalue(ys, m) <> bcontd(1) And cellvalue(ys, m) <> bcontd(2) And cellvalue(ys, m) <> bcontd(3) And cellvalue(ys, m) <> "集" And cellvalue(ys, m) <> bcontd(5) And cellvalue(ys, m) <> bcontd(6) And cellcolor(ys, m) <> 3 And cellabsence(ys, tno) <> "×" And k <> ys And cellabsence(ys, z) <> "×" Then
                                ' ks counts every cell in the grid whose first teacher is the
                                ' candidate cell's teacher.
                                For ilr = 1 To 35
                                    For ip = 1 To 24
                                        If cellteach1(ilr, ip) = cellteach1(ys, m) Then
                                            ks = ks + 1
                                        End If
                                    Next
                                Next
                                ' kuc starts at 35, so the candidate with the lowest count wins,
                                ' and >= gives a tie to the later row. A teacher with more than 35
                                ' cells (for example ks = 40) is never picked, which leaves the
                                ' fallback row.
                                If kuc >= ks Then
                                    kuc = ks
                                    lc = ys
                                Else
                                End If
                            Else
                            End If
                        Next

                        ' The later column m of the pair is the one moved; bl then unwinds the m,
                        ' i and k loops.
                        Changetwo(k, m, lc)
                        bl = 1
                        Exit For
                    Else
                    End If
                Next
            Next

        Next
    End Sub
    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click
        ' A visible Form16 is closed before Show, so the button reopens it rather than only
        ' activating the open window; BringToFront then raises it above other windows.
        If Form16.Visible = True Then
            Form16.Close()
        End If
        Form16.Show()
        Form16.BringToFront()
    End Sub

End Class
