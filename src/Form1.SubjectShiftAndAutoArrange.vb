' Works on a timetable held in shared arrays indexed by column 1 to 35 (five groups of seven) and
' row 1 to 24, chiefly cellvalue, cellcolor, cellteach1, cellteach2 and cellsubject, and mirrors
' them into DataGridView1 one row and one column further on. 自動4 drives an iterative repair: it
' calls the duplicate routines again and again, reads phtd and phsd after each 重複数 call, and
' compares string snapshots of cellvalue to notice when the grid stops changing, then falls back
' to random shifts such as 教科重複ずれ処理. 重複教師教科処理 colours clashing cells, and the button handlers open
' other forms, rerun the recalculation chain, restore a buffered block or launch a workbook. In
' 教科重複ずれ処理, cells marked "×", cells equal to any bcontd(1) to bcontd(6) and cells whose cellcolor
' is 3 are left out of both the duplicate search and the moves.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks for a value that appears twice in one row within one seven-column group and tries to
    ''' exchange one copy with a cell of another group in that row. A random order of the five
    ''' groups is built first. For a duplicate pair, the groups are tried in that order for one
    ''' whose row lacks the value. The first column there that passes the mark, colour and absence
    ''' tests is handed to Changetwo.
    ''' </summary>
    Public Sub 教科重複ずれ処理()

        Dim i As Integer, j As Integer, k As Integer, l As Integer, m As Integer
        Dim iz As Integer, jz As Integer
        ' jrand(1) to jrand(5) hold a shuffled order of the group numbers 1 to 5; element 0 is
        ' unused.
        Dim jrand(5) As Integer, count As Integer
        Dim bz As Integer, hir As Integer
        Dim name3 As Integer
        Dim de As Integer

        '教師と教科を入れ替える

        For j = 1 To 5
            ' Clearing jrand matters because the duplicate test below scans all five slots,
            ' including ones not filled yet; a 0 can never match a draw, since draws are 1 to 5.
            jrand(j) = 0
        Next

        count = 0
        For j = 1 To 5
' Rejection sampling: each slot draws until it gets a number not already in jrand. For example,
' with jrand(1) = 3 and jrand(2) = 1, drawing 3 or 1 for slot 3 sets count to 1 and jumps back
' here. The last slot may need many draws, as only one of five values is left.
dde:
            count = 0
            ' Rnd returns a value from 0 up to but not including 1, so this yields a whole number
            ' from 1 to 5.
            hir = Int(Rnd() * 5) + 1
            For j1 = 1 To 5
                If hir = jrand(j1) Then
                    count = 1
                End If
            Next

            If count = 0 Then
                jrand(j) = hir
            End If
            If count <> 0 Then
                GoTo dde
            End If
        Next


        iz = 0
        ' bz = 7 means no target block has been picked for this duplicate yet, because real
        ' blocks are 1 to 5.
        bz = 7
        ' k walks the 24 rows; j, i and jlp then pick two columns of the same seven-column group
        ' in that row.
        For k = 1 To 24

            ' iz becomes 1 after an exchange; these checks at each loop level unwind the nested
            ' loops.
            If iz = 1 Then
                Exit Sub
            End If

            For j = 1 To 5

                If iz = 1 Then
                    Exit For
                End If

                For i = 1 To 7

                    If iz = 1 Then
                        Exit For
                    End If

                    ' Starting jlp at i + 1 visits each pair of columns once, so the i <> jlp test
                    ' always holds.
                    For jlp = i + 1 To 7
                        ' Because the two values must be equal, checking the excluded bcontd marks
                        ' on the jlp cell alone excludes them for both cells; the colour and "×"
                        ' tests are made on both.
                        If cellvalue((j - 1) * 7 + i, k) = cellvalue((j - 1) * 7 + jlp, k) And
                            i <> jlp And
                            cellvalue((j - 1) * 7 + jlp, k) <> bcontd(4) And
                            cellvalue((j - 1) * 7 + i, k) <> "×" And
                            cellcolor((j - 1) * 7 + i, k) <> 3 And
                            cellcolor((j - 1) * 7 + jlp, k) <> 3 And
                            cellvalue((j - 1) * 7 + jlp, k) <> "×" And
                            cellvalue((j - 1) * 7 + jlp, k) <> bcontd(3) And
                            cellvalue((j - 1) * 7 + jlp, k) <> bcontd(2) And
                            cellvalue((j - 1) * 7 + jlp, k) <> bcontd(1) And
                            cellvalue((j - 1) * 7 + jlp, k) <> bcontd(5) And
                            cellvalue((j - 1) * 7 + jlp, k) <> bcontd(6) Then

                            '同じ科目で異なる教師
                            '同じ種類で異なる科目

                            bz = 7
                            ' Groups are tried in the shuffled jrand order, so the receiving group
                            ' varies between calls. count is how many cells of the candidate
                            ' group's row already hold the value, and the first group where it
                            ' stays 0 becomes bz.
                            For l = 1 To 5
                                count = 0
                                For m = 1 To 7
                                    If cellvalue((j - 1) * 7 + i, k) = cellvalue((jrand(l) - 1) * 7 + m, k) And
                                   j <> jrand(l) Then
                                        count = count + 1
                                    End If
                                Next
                                If count = 0 Then
                                    bz = jrand(l)

                                    Exit For
                                End If
                            Next

                            ' name3 becomes the 1-based position in teachername of the moving
                            ' cell's first teacher, or stays 0 when no name in 1 to num matches;
                            ' it then serves as the second index of cellabsence.
                            name3 = 0
                            For jz = 1 To num
                                If cellteach1((j - 1) * 7 + i, k) = teachername(jz) Then
                                    name3 = jz
                                    Exit For
                                End If
                            Next

                            If bz < 7 Then

                                ' Each column m of the target group is tried in turn; de is found
                                ' the same way as name3, for the teacher of the candidate cell.
                                For m = 1 To 7
                                    de = 0
                                    For jz = 1 To num
                                        If cellteach1((bz - 1) * 7 + m, k) = teachername(jz) Then
                                            de = jz
                                            Exit For
                                        End If
                                    Next

                                    ' The swap needs both teachers to be free in the other cell's
                                    ' slot. cellabsence is checked for the target's teacher (de) at
                                    ' the moving cell's slot and for the moving cell's teacher
                                    ' (name3) at the target's slot.
                                    If cellvalue((bz - 1) * 7 + m, k) <> "×" And
                                        cellvalue((bz - 1) * 7 + m, k) <> bcontd(4) And
                                        cellvalue((bz - 1) * 7 + m, k) <> bcontd(1) And
                                        cellvalue((bz - 1) * 7 + m, k) <> bcontd(2) And
                                        cellvalue((bz - 1) * 7 + m, k) <> bcontd(3) And
                                        cellvalue((bz - 1) * 7 + m, k) <> "集" And
                                        cellvalue((bz - 1) * 7 + m, k) <> bcontd(5) And
                                        cellvalue((bz - 1) * 7 + m, k) <> bcontd(6) And
                                        cellcolor((bz - 1) * 7 + m, k) <> 3 And
                                        cellabsence((j - 1) * 7 + i, de) <> "×" And
                                        cellabsence((bz - 1) * 7 + m, name3) <> "×" Then

                                        ' Both cells lie in row k; Changetwo receives the two
                                        ' column numbers and that row.
                                        Call Changetwo((j - 1) * 7 + i, k, (bz - 1) * 7 + m)
                                        ' This Exit For leaves only the m loop; iz = 1 makes the
                                        ' i, j and k loops stop at their next check.
                                        iz = 1
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Next

                Next

            Next

        Next

    End Sub

    ''' <summary>
    ''' Runs 教師休処理, 教室重複逆処理 and 教室重複処理 once, then loops for up to 3750 passes. Each pass applies
    ''' several batches of teacher or subject duplicate routines, chosen by which of phtd and phsd
    ''' is larger and in a random forward or reverse order. It re-counts with 重複数 after each batch
    ''' and leaves as soon as phtd + phsd drops to 0.8 or less. Stalls found by comparing snapshots
    ''' trigger the shift routines, and several counters cap how long it keeps trying. At the end
    ''' cellsubject and the red marking are copied into DataGridView1.
    ''' </summary>
    Public Sub 自動4()

        Dim i As Integer, j As Integer, k As Integer, l As Integer
        Dim kz As Integer, iz As Integer, jz As Integer, jZi As Integer
        Dim top1 As String, top2 As String, top3 As String, top4 As String
        Dim C3 As Integer, top8 As String
        Dim sameCount As Integer


        教師休処理()
        教室重複逆処理()
        教室重複処理()

        ' k counts passes, i counts stall escalations (the loop ends on the 19th), l counts
        ' escalations since the last shift call and C3 counts detected stalls; kz and sameCount
        ' keep their Integer default of 0 until used below.
        k = 0
        l = 0
        i = 0
        C3 = 0
        ' j keeps the lowest phtd + phsd seen so far, so it starts above any sum.
        j = Integer.MaxValue

        Do While k < 3750
            教師休処理()
            ' top1 joins all 840 cellvalue entries, 35 columns by 24 rows, into one string so that
            ' a later snapshot can be compared with a single equality test.
            top1 = ""
            For iz = 1 To 24
                For jz = 1 To 35
                    top1 = top1 & cellvalue(jz, iz)
                Next
            Next

            k = k + 1


            重複数()

            ' 重複数 has just refreshed phtd and phsd; both at or below 0 means there is nothing left
            ' to repair.
            If phtd <= 0 And phsd <= 0 Then
                Exit Do
            End If

            ' jz is reused as a repeat count: with jz = 2 the chosen routine runs four times,
            ' followed by one call of its opposite. Ties between phtd and phsd go to the subject
            ' side.
            jz = 2
            If phtd > phsd Then
                If Rnd(1) > 0.5 Then
                    For jZi = 1 To jz
                        教師重複処理()
                        教師重複処理()
                    Next
                    教師重複逆処理()
                Else
                    For jZi = 1 To jz
                        教師重複逆処理()
                        教師重複逆処理()
                    Next
                    教師重複処理()
                End If
            Else
                If Rnd(1) > 0.5 Then
                    For jZi = 1 To jz
                        教科重複処理()
                        教科重複処理()
                    Next
                    教科重複逆処理()
                Else
                    For jZi = 1 To jz
                        教科重複逆処理()
                        教科重複逆処理()
                    Next
                    教科重複処理()
                End If

            End If

            重複数()

            ' The same sum test follows every re-count in the pass, so the loop stops right after
            ' whichever batch first brings phtd + phsd to 0.8 or less.
            If phtd + phsd <= 0.8 Then
                Exit Do
            End If

            top2 = ""
            For iz = 1 To 24
                For jz = 1 To 35
                    top2 = top2 & cellvalue(jz, iz)
                Next
            Next

            ' An unchanged grid after a batch counts as a stall. C3 is not cleared between passes,
            ' so stalls from different checkpoints and passes add up.
            If top1 = top2 Then
                C3 = C3 + 1

                ' Escalation needs four stalls, since C3 starts at 0 and must exceed 3; C3 is then
                ' cleared and i counted.
                If C3 > 3 Then

                    C3 = 0
                    i = i + 1
                    If i > 18 Then
                        Exit Do
                    End If

                    Call 重複数()

                    ' Shift routines run only when at least one count is small. When phtd is 0 the
                    ' subject shift runs, otherwise the teacher shift; the other half of the
                    ' random choice mirrors this on phsd.
                    If phtd <= 2 Or phsd <= 3 Then
                        If Rnd() < 0.5 Then
                            If phtd = 0 Then

                                Call 教科重複ずれ処理()
                            Else
                                Call 教師重複ずれ処理()
                            End If
                        Else
                            If phsd = 0 Then
                                Call 教師重複ずれ処理()
                            Else

                                Call 教科重複ずれ処理()
                            End If
                        End If

                        ' Clearing l gives later escalations a fresh budget before the l limits
                        ' end the loop.
                        l = 0
                    End If

                    Call 重複数()

                    ' After an escalation one side is run twice, in a random direction, to disturb
                    ' the grid again.
                    If phtd > phsd Then
                        If Rnd(1) > 0.5 Then

                            Call 教師重複処理()

                            Call 教師重複処理()

                        Else

                            Call 教師重複逆処理()

                            Call 教師重複逆処理()
                        End If

                    Else

                        If Rnd(1) > 0.5 Then


                            Call 教科重複処理()

                            Call 教科重複処理()


                        Else


                            Call 教科重複逆処理()

                            Call 教科重複逆処理()

                        End If

                    End If


                    Call 重複数()
                    If phtd + phsd <= 0.8 Then
                        Exit Do
                    End If
                    ' Six escalations without a shift in between end the loop.
                    l = l + 1
                    If l >= 6 Then
                        Exit Do
                    End If
                    top2 = ""
                    For iz = 1 To 24
                        For jz = 1 To 35
                            top2 = top2 & cellvalue(jz, iz)
                        Next
                    Next
                    ' From the fourth such escalation on, a grid still identical to the pass's
                    ' first snapshot gets the three start-up routines rerun as a stronger reset.
                    If l >= 4 And top1 = top2 Then
                        教師休処理()
                        教室重複逆処理()
                        教室重複処理()

                        Call 重複数()
                    End If

                End If

            End If


            If phtd + phsd <= 0.8 Then
                Exit Do
            End If

            ' This batch mixes both sides: the side with the larger count goes first, and one
            ' random choice sets forward or reverse for both calls.
            If phtd > phsd Then
                If Rnd(1) > 0.5 Then

                    Call 教師重複処理()
                    Call 教科重複処理()
                Else
                    Call 教師重複逆処理()

                    Call 教科重複逆処理()
                End If
            Else
                If Rnd(1) > 0.5 Then

                    Call 教科重複処理()
                    Call 教師重複処理()
                Else

                    Call 教科重複逆処理()
                    Call 教師重複逆処理()
                End If
            End If


            Call 重複数()

            If phtd + phsd <= 0.8 Then
                Exit Do
            End If

            top3 = ""
            For iz = 1 To 24
                For jz = 1 To 35
                    top3 = top3 & cellvalue(jz, iz)
                Next
            Next

            ' Comparing with every earlier snapshot of this pass also catches cycles, where a
            ' batch undoes an earlier one and the grid returns to a previous state.
            If top1 = top3 Or top2 = top3 Then
                C3 = C3 + 1

                If C3 > 3 Then

                    C3 = 0
                    i = i + 1
                    If i > 18 Then
                        Exit Do
                    End If

                    Call 重複数()
                    ' At this checkpoint the shift gate is the sum phtd + phsd <= 4 instead of the
                    ' separate limits used at the other three.
                    If phtd + phsd <= 4 Then
                        If Rnd() < 0.5 Then
                            If phtd = 0 Then

                                Call 教科重複ずれ処理()
                            Else

                                Call 教師重複ずれ処理()
                            End If
                        Else
                            If phsd = 0 Then

                                Call 教師重複ずれ処理()
                            Else

                                Call 教科重複ずれ処理()
                            End If
                        End If
                        l = 0
                    End If

                    Call 重複数()

                    If phtd > phsd Then
                        If Rnd(1) > 0.5 Then

                            Call 教師重複処理()
                            Call 教師重複処理()

                        Else

                            Call 教師重複逆処理()

                            Call 教師重複逆処理()

                        End If

                    Else

                        If Rnd(1) > 0.5 Then


                            Call 教科重複処理()

                            Call 教科重複処理()


                        Else


                            Call 教科重複逆処理()

                            Call 教科重複逆処理()


                        End If

                    End If


                    Call 重複数()

                    top3 = ""
                    For iz = 1 To 24
                        For jz = 1 To 35
                            top3 = top3 & cellvalue(jz, iz)
                        Next
                    Next

                    If phtd + phsd <= 0.8 Then
                        Exit Do
                    End If
                    l = l + 1
                    If l >= 6 Then
                        Exit Do
                    End If

                    ' Since l reaching 6 has already left the loop, this reset runs only when l is
                    ' exactly 5.
                    If l > 4 Then
                        If top1 = top3 Or top2 = top3 Then
                            教師休処理()
                            教室重複逆処理()

                            教室重複処理()

                            Call 重複数()
                        End If
                    End If

                End If

            End If


            If phtd + phsd <= 0.8 Then
                Exit Do
            End If

            If phtd > phsd Then
                If Rnd(1) > 0.5 Then

                    Call 教師重複処理()

                    Call 教科重複処理()

                Else

                    Call 教師重複逆処理()
                    Call 教科重複逆処理()
                End If

            Else
                If Rnd(1) > 0.5 Then

                    Call 教科重複処理()

                    Call 教師重複処理()
                Else

                    Call 教科重複逆処理()

                    Call 教師重複逆処理()
                End If

            End If

            Call 重複数()
            If phtd + phsd <= 0.8 Then
                Exit Do
            End If

            top4 = ""
            For iz = 1 To 24
                For jz = 1 To 35
                    top4 = top4 & cellvalue(jz, iz)
                Next
            Next

            If top1 = top4 Or top2 = top4 Or top3 = top4 Then
                C3 = C3 + 1

                If C3 > 3 Then

                    C3 = 0
                    i = i + 1
                    If i > 18 Then
                        Exit Do
                    End If
                    Call 重複数()
                    ' At this checkpoint and the next, shift calls come in threes, alternating
                    ' subject and teacher, so more cells can move than at the first two
                    ' checkpoints.
                    If phtd <= 2 Or phsd <= 3 Then
                        If Rnd() < 0.5 Then
                            If phtd = 0 Then

                                Call 教科重複ずれ処理()

                                Call 教師重複ずれ処理()
                                Call 教科重複ずれ処理()
                            Else

                                Call 教師重複ずれ処理()
                                Call 教科重複ずれ処理()
                                Call 教師重複ずれ処理()
                            End If
                        Else
                            If phsd = 0 Then

                                Call 教師重複ずれ処理()
                                Call 教科重複ずれ処理()
                                Call 教師重複ずれ処理()
                            Else

                                Call 教科重複ずれ処理()
                                Call 教師重複ずれ処理()
                                Call 教科重複ずれ処理()
                            End If
                        End If
                        l = 0
                    End If

                    Call 重複数()

                    If phtd > phsd Then
                        If Rnd(1) > 0.5 Then

                            Call 教師重複処理()

                            Call 教師重複処理()

                        Else

                            Call 教師重複逆処理()

                            Call 教師重複逆処理()

                        End If

                    Else

                        If Rnd(1) > 0.5 Then


                            Call 教科重複処理()

                            Call 教科重複処理()


                        Else


                            Call 教科重複逆処理()


                            Call 教科重複逆処理()

                        End If

                    End If


                    Call 重複数()

                    top4 = ""
                    For iz = 1 To 24
                        For jz = 1 To 35
                            top4 = top4 & cellvalue(jz, iz)
                        Next
                    Next

                    If phtd + phsd <= 0.8 Then
                        Exit Do
                    End If
                    l = l + 1
                    ' Here and at the last checkpoint the limit is 7 escalations rather than 6.
                    If l >= 7 Then
                        Exit Do
                    End If
                    If l >= 4 Then
                        If top1 = top4 Or top2 = top4 Or top3 = top4 Then
                            教師休処理()
                            教室重複逆処理()
                            教室重複処理()

                            Call 重複数()
                        End If
                    End If

                End If

            End If


            If phtd + phsd <= 0.8 Then
                Exit Do
            End If


            If phtd > phsd Then
                If Rnd(1) > 0.5 Then

                    Call 教師重複処理()

                    Call 教科重複処理()
                Else

                    Call 教師重複逆処理()
                    Call 教科重複逆処理()
                End If
            Else

                If Rnd(1) > 0.5 Then
                    Call 教科重複処理()


                    Call 教師重複処理()
                Else
                    Call 教科重複逆処理()
                    Call 教師重複逆処理()
                End If
            End If


            Call 重複数()

            If phtd + phsd <= 0.8 Then
                Exit Do
            End If

            top8 = ""
            For iz = 1 To 24
                For jz = 1 To 35
                    top8 = top8 & cellvalue(jz, iz)
                Next
            Next

            If top1 = top8 Or top2 = top8 Or top3 = top8 Or top4 = top8 Then
                C3 = C3 + 1

                If C3 > 3 Then

                    C3 = 0
                    i = i + 1
                    If i > 18 Then
                        Exit Do
                    End If
                    Call 重複数()
                    If phtd <= 2 Or phsd <= 3 Then
                        If Rnd() < 0.5 Then
                            If phtd = 0 Then
                                Call 教科重複ずれ処理()
                                Call 教師重複ずれ処理()
                                Call 教科重複ずれ処理()

                            Else

                                Call 教師重複ずれ処理()
                                Call 教科重複ずれ処理()
                                Call 教師重複ずれ処理()
                            End If
                        Else

                            If phsd = 0 Then

                                Call 教師重複ずれ処理()
                                Call 教科重複ずれ処理()
                                Call 教師重複ずれ処理()
                            Else

                                Call 教科重複ずれ処理()
                                Call 教師重複ずれ処理()
                                Call 教科重複ずれ処理()
                            End If
                        End If

                        l = 0
                    End If


                    Call 重複数()

                    If phtd > phsd Then
                        If Rnd(1) > 0.5 Then

                            Call 教師重複処理()

                            Call 教師重複処理()

                        Else

                            Call 教師重複逆処理()

                            Call 教師重複逆処理()

                        End If

                    Else

                        If Rnd(1) > 0.5 Then


                            Call 教科重複処理()

                            Call 教科重複処理()


                        Else


                            Call 教科重複逆処理()

                            Call 教科重複逆処理()

                        End If

                    End If


                    Call 重複数()


                    top8 = ""
                    For iz = 1 To 24
                        For jz = 1 To 35
                            top8 = top8 & cellvalue(jz, iz)
                        Next
                    Next

                    If phtd + phsd <= 0.8 Then
                        Exit Do
                    End If
                    l = l + 1
                    If l >= 7 Then
                        Exit Do
                    End If
                    ' At the last checkpoint the reset already starts from the third escalation.
                    If l >= 3 Then
                        If top1 = top8 Or top2 = top8 Or top3 = top8 Or top4 = top8 Then

                            教師休処理()
                            教室重複逆処理()
                            教室重複処理()

                            Call 重複数()
                        End If
                    End If
                End If
            End If

            If phtd + phsd <= 0.8 Then
                Exit Do
            End If


            If phtd > phsd Then
                If Rnd(1) > 0.5 Then

                    Call 教師重複処理()

                    Call 教科重複処理()
                Else

                    Call 教師重複逆処理()
                    Call 教科重複逆処理()
                End If
            Else

                If Rnd(1) > 0.5 Then
                    Call 教科重複処理()


                    Call 教師重複処理()
                Else
                    Call 教科重複逆処理()
                    Call 教師重複逆処理()
                End If
            End If


            Call 重複数()

            If phtd + phsd <= 0.8 Then
                Exit Do
            End If

            ' A new lowest sum clears sameCount. Example: sums 10, 8, 8, 9, 7 over five passes
            ' leave j at 10, 8, 8, 8 and 7.
            If phsd + phtd < j Then
                j = phsd + phtd
                sameCount = 0
            End If

            ' This holds when the pass ties or sets the lowest sum. kz is never cleared, so the
            ' sixth such pass in the whole run ends the loop; in the example above passes 1, 2, 3
            ' and 5 count, giving kz = 4.
            If phsd + phtd <= j Then

                kz = kz + 1
                If kz >= 6 Then
                    Exit Do
                End If
                top8 = ""
                For iz = 1 To 24
                    For jz = 1 To 35
                        top8 = top8 & cellvalue(jz, iz)
                    Next
                Next
                sameCount = sameCount + 1
            End If


            If sameCount > 5 Then
                Exit Do
            End If

        Loop


        ' i and j are reused here. Array row i and column j go to grid row i + 1 and column j + 1,
        ' and the grid shows cellsubject, not cellvalue; cellcolor 3 becomes red text and anything
        ' else black.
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

    End Sub

    ''' <summary>
    ''' Minimizes this form and brings up Form14 and Form8.
    ''' </summary>
    Private Sub Button27_Click(sender As Object, e As EventArgs) Handles Button27.Click

        Me.WindowState = FormWindowState.Minimized

        Form14.Show()
        Form8.Show()
        If Form14.WindowState = FormWindowState.Minimized Then
            Form14.WindowState = FormWindowState.Normal
            ' TopMost is set here and cleared right after, which lifts Form14 above other windows
            ' without leaving it pinned on top.
            Form14.TopMost = True
        End If
        Form14.TopMost = False

    End Sub

    Public Sub 再計算処理()

        InputSurvey()
        FirstProcess()
        入力処理()
        TeacherHoursProcess()
        TeacherPiecesHours()
        TeacherSubject()


        Form4.Close()
        Form5.Close()
        Form6.Close()
    End Sub

    Private Sub Button29_Click(sender As Object, e As EventArgs) Handles Button29.Click

        再計算処理()

    End Sub

    ''' <summary>
    ''' Colours clashes in three passes: yellow for a teacher appearing in two rows of one column,
    ''' cyan for a value repeated within one row of a seven-column group, and yellow for cells whose
    ''' column has a cellteacherpieces count above 1 for their teacher. No cell is reset first, so
    ''' colouring from earlier calls stays.
    ''' </summary>
    Public Sub 重複教師教科処理()

        Dim C1 As Integer, B4 As Integer
        For C4 = 1 To 24
            For C3 = 1 To 35

                ' Only rows after C4 are compared, so each pair of rows is checked once;
                ' cellteach1 of the earlier row is matched against both teacher fields of the
                ' later row, and a cellcolor of 3 in the earlier row suppresses colouring both.
                For C2 = C4 + 1 To 23

                    If cellteach1(C3, C4) = cellteach1(C3, C2) Or cellteach1(C3, C4) = cellteach2(C3, C2) Then
                        If cellcolor(C3, C4) <> 3 Then
                            DataGridView1.Rows(C4 + 1).Cells(C3 + 1).Style.BackColor = Color.Yellow
                            DataGridView1.Rows(C2 + 1).Cells(C3 + 1).Style.BackColor = Color.Yellow
                        End If

                    End If
                Next
            Next
        Next

        For C1 = 1 To 5
            For B4 = 1 To 24
                ' kr covers a group's first six columns and iz its last six, with kr <> iz
                ' excluding a cell compared with itself; pairs visited in both orders only
                ' recolour the same cells.
                For kr = (C1 - 1) * (7) + 1 To (C1 - 1) * (7) + 6
                    For iz = (C1 - 1) * 7 + 2 To (C1 - 1) * (7) + 7
                        If cellvalue(kr, B4) = cellvalue(iz, B4) And kr <> iz And cellvalue(kr, B4) <> "×" Then
                            If cellvalue(kr, B4) <> bcontd(1) And cellvalue(kr, B4) <> bcontd(2) And cellvalue(kr, B4) <> bcontd(3) And cellvalue(kr, B4) <> bcontd(4) And cellvalue(kr, B4) <> bcontd(5) And cellvalue(kr, B4) <> bcontd(6) Then
                                DataGridView1.Rows(B4 + 1).Cells(kr + 1).Style.BackColor = Color.Cyan
                                DataGridView1.Rows(B4 + 1).Cells(iz + 1).Style.BackColor = Color.Cyan
                            End If

                        End If
                    Next

                Next
            Next
        Next


        ' A cell matched here turns yellow even if the second pass made it cyan.
        For C1 = 1 To num
            For B4 = 1 To 35
                If cellteacherpieces(B4, C1) > 1 Then

                    For kr = 1 To 24

                        If cellteach1(B4, kr) = teachername(C1) Then
                            DataGridView1.Rows(kr + 1).Cells(B4 + 1).Style.BackColor = Color.Yellow
                        End If

                        If cellteach2(B4, kr) = teachername(C1) Then
                            DataGridView1.Rows(kr + 1).Cells(B4 + 1).Style.BackColor = Color.Yellow
                        End If
                    Next
                End If
            Next
        Next
    End Sub

    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        VB変換用()
    End Sub

    Public Sub VB変換用()
        ' The relative path is resolved against the process's current working directory, which
        ' need not be the folder of the executable.
        Dim filePath As String = System.IO.Path.GetFullPath(".\VB変換用.xlsm")
        If System.IO.File.Exists(filePath) Then
            Dim psi As New System.Diagnostics.ProcessStartInfo(filePath)
            ' UseShellExecute lets the shell open the workbook with the application associated
            ' with .xlsm files; without it Process.Start would try to run the file as a program.
            psi.UseShellExecute = True
            System.Diagnostics.Process.Start(psi)
        Else
            MessageBox.Show("ファイルが見つかりません: " & filePath)
        End If

    End Sub

    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        ' Unchecking does nothing here; the check runs only when the box becomes checked.
        If CheckBox2.Checked = True Then
            重複確認Form1()
        End If

    End Sub


    ''' <summary>
    ''' Restores a saved block from temp1 (values) and temp2 (colours) over grid rows ro1 to ro2 and
    ''' columns co1 to co2. The buffers use grid coordinates, while cellsubject and cellcolor are
    ''' one lower in both indices, matching the +1 offset used when filling the grid.
    ''' </summary>
    Private Sub Button26_Click(sender As Object, e As EventArgs) Handles Button26.Click
        If tempok = True Then
            For i = ro1 To ro2
                For j = co1 To co2
                    DataGridView1.Rows(i).Cells(j).Value = temp1(j, i)
                    cellsubject(j - 1, i - 1) = temp1(j, i)
                    If temp2(j, i) = 3 Then
                        DataGridView1.Rows(i).Cells(j).Style.ForeColor = Color.Red
                        cellcolor(j - 1, i - 1) = temp2(j, i)
                    Else
                        DataGridView1.Rows(i).Cells(j).Style.ForeColor = Color.Black
                        cellcolor(j - 1, i - 1) = temp2(j, i)
                    End If
                Next
            Next
            ' Clearing tempok makes a further click do nothing until tempok is set True again.
            tempok = False
            InputSurvey()
            入力処理()

            重複確認Form1()

            Button26.Hide()

        End If

    End Sub

    Private Sub Button28_Click(sender As Object, e As EventArgs) Handles Button28.Click
        Form23.Show()
        ' BringToFront alone does not restore a minimized window, so Form23 is set back to Normal
        ' first.
        If Form23.WindowState = FormWindowState.Minimized Then
            Form23.WindowState = FormWindowState.Normal
        End If
        Form23.BringToFront()

    End Sub
End Class
