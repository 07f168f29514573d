Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves teacher clashes within each slot by moving one clashing lesson of a class to
    ''' another slot of the same class. Four passes compare the first and second teacher columns in
    ''' every pairing: 1 against 2, 2 against 1, 1 against 1, and 2 against 2.
    ''' </summary>
    Public Sub 教師重複逆処理()

        ' i is the clash day and purp the clash period. x and j are class columns from 1 to 24,
        ' and total counts how often the clash subject already appears on a candidate day.
        Dim i, purp, x, total, j As Integer
        ' teachnum and teachnum2 hold positions in teachername, from 1 to num, and serve as the
        ' teacher column of cellabsence. bigin is only the lookup counter.
        Dim teachnum, bigin As Integer
        ' say is the candidate target day, from 1 to 5, for the lesson being moved.
        Dim say As Integer
        ' purp2 is the target period. k walks the seven periods of the clash day, y walks every
        ' class column in the teacher scans, and total2 must still be 0 when k reaches 1 for a
        ' move to happen.
        Dim purp2, k, y, teachnum2, total2 As Integer
        ' Set to 1 once a lesson has been moved for the current column x. It is cleared for each
        ' x, so each x leads to at most one Changetwo per slot.
        Dim turn As Integer = 0

        '逆処理

        For i = 5 To 1 Step -1
            ' All loops run backwards, from day 5, period 7 and column 24 down to 1. The slot
            ' index is (day - 1) * 7 + period, so it runs from 1 to 35; for example, day 3, period
            ' 4 gives 14 + 4 = 18.
            For purp = 7 To 1 Step -1
                ' Every x is checked against every other column j, so a pair of classes can come
                ' up twice, once in each role. The second time needs the teacher test for that
                ' order to hold on the arrays as they are by then.
                For x = 24 To 1 Step -1
                    ' turn is cleared before the j scan, so a new x may trigger a move even if an
                    ' earlier x in the same slot already did.
                    turn = 0
                    ' Only the clash slot of column j is tested here. The target is picked later
                    ' from the five days and seven periods of the same column j.
                    For j = 24 To 1 Step -1
                        ' Class x keeps its lesson, and class j holds the lesson to move. Lessons
                        ' of bcontd(1) to bcontd(6), "集" or "×", or with colour 3, are never
                        ' picked.
                        If cellteach1((i - 1) * 7 + purp, x) = cellteach2((i - 1) * 7 + purp, j) _
                        And x <> j _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(4) _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(1) _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(2) _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(3) _
                        And cellvalue((i - 1) * 7 + purp, j) <> "集" _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(5) _
                        And cellvalue((i - 1) * 7 + purp, j) <> "×" _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(6) _
                        And cellcolor((i - 1) * 7 + purp, j) <> 3 Then

                            ' Each day is tried as the target day, including the clash day i
                            ' itself.
                            For say = 5 To 1 Step -1
                                ' total restarts at 0 for every target day, so a subject found on
                                ' one day does not block the others. With clash day 2 and the
                                ' subject on day 4 only, say 4 is skipped and days 5, 3, 2 and 1
                                ' are tried.
                                total = 0
                                ' Counts how often class j already has the clashing subject on day
                                ' say. Because say <> i is required, day i always counts 0, so the
                                ' other periods of the clash day stay candidates.
                                For purp2 = 7 To 1 Step -1
                                    ' The clash cell's subject is compared with each of the seven
                                    ' cells of class j on day say. For i = 2, purp = 3 and say =
                                    ' 4, slot 10 is compared with slots 22 to 28.
                                    If cellvalue((i - 1) * 7 + purp, j) = cellvalue((say - 1) * 7 + purp2, j) _
                                    And say <> i Then
                                        ' Any count above 0 rejects the whole day; the exact
                                        ' number is not used.
                                        total = total + 1
                                    End If
                                Next

                                ' Only a day without that subject is used, so the moved lesson
                                ' does not repeat its subject on the target day.
                                If total = 0 Then

                                    '移動先２つ

                                    For purp2 = 7 To 1 Step -1
                                        ' After a move, the target periods of every remaining day
                                        ' are skipped at once, although the j and say loops keep
                                        ' running.
                                        If turn = 1 Then Exit For
                                        ' If the first teacher's name is not in teachername,
                                        ' teachnum stays 0 and column 0 of cellabsence is read.
                                        teachnum = 0
                                        ' The lookup runs from index 1 and the first match wins,
                                        ' so a name listed twice maps to the lower index. With num
                                        ' = 0 the body never runs. Both lookups read only the
                                        ' clash cell, so they give the same result for every purp2
                                        ' and say.
                                        For bigin = 1 To num
                                            If cellteach1((i - 1) * 7 + purp, j) = teachername(bigin) Then
                                                teachnum = bigin
                                                Exit For
                                            End If
                                        Next

                                        ' teachnum2 is cleared first, so a failed lookup cannot
                                        ' keep an index left from an earlier cell.
                                        teachnum2 = 0
                                        For bigin = 1 To num
                                            If cellteach2((i - 1) * 7 + purp, j) = teachername(bigin) Then
                                                teachnum2 = bigin
                                                Exit For
                                            End If
                                        Next

                                        ' The target cell must hold a different subject and must
                                        ' not be colour 3, "×", "集" or bcontd(1) to bcontd(6). The
                                        ' first teacher must not be absent in either the target
                                        ' slot or the clash slot, nor the second teacher in the
                                        ' target slot.
                                        If cellvalue((i - 1) * 7 + purp, j) <> cellvalue((say - 1) * 7 + purp2, j) _
                                        And cellcolor((say - 1) * 7 + purp2, j) <> 3 _
                                        And cellabsence((say - 1) * 7 + purp2, teachnum) <> "×" _
                                        And cellabsence((say - 1) * 7 + purp2, teachnum2) <> "×" _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> "×" _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> "集" _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(2) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(1) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(3) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(4) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(5) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(6) _
                                        And cellabsence((i - 1) * 7 + purp, teachnum) <> "×" Then
                                            ' total2 counts reasons against the move, and any
                                            ' nonzero count blocks it.
                                            total2 = 0
                                            ' Adds 1 for each period k of day i where class j
                                            ' already has the target's subject, since that lesson
                                            ' would land on day i. A target on day i itself only
                                            ' changes places within the day.
                                            For k = 7 To 1 Step -1
                                                ' Example: with the clash on day 2 and a target on
                                                ' day 4, period 3 holding subject S, any S in slots
                                                ' 8 to 14 of class j raises total2 and drops the
                                                ' move.
                                                If cellvalue((say - 1) * 7 + purp2, j) = cellvalue((i - 1) * 7 + k, j) And say <> i Then total2 = total2 + 1
                                                ' Adds 1 for each class, column j included, whose
                                                ' first teacher in the clash slot is the target's
                                                ' first teacher.
                                                For y = 1 To 24
                                                    ' The three teacher scans do not depend on k, so
                                                    ' each adds the same amount once per k, seven times
                                                    ' in all. Only whether total2 is zero matters, so
                                                    ' the repetition does not change the outcome.
                                                    If cellteach1((i - 1) * 7 + purp, y) = cellteach1((say - 1) * 7 + purp2, j) Then total2 = total2 + 1
                                                Next
                                                ' Same check, comparing the second teachers in the
                                                ' clash slot with the target's second teacher.
                                                For y = 1 To 24
                                                    ' The target's second teacher must not appear as
                                                    ' second teacher of any class in the clash slot,
                                                    ' with class x and class j both included.
                                                    If cellteach2((i - 1) * 7 + purp, y) = cellteach2((say - 1) * 7 + purp2, j) Then total2 = total2 + 1

                                                Next
                                                ' Same check, comparing the first teachers in the
                                                ' clash slot with the target's second teacher.
                                                For y = 1 To 24
                                                    ' A target whose second teacher is first teacher
                                                    ' anywhere in the clash slot is also rejected. This
                                                    ' includes the first teacher of the lesson being
                                                    ' moved.
                                                    If cellteach1((i - 1) * 7 + purp, y) = cellteach2((say - 1) * 7 + purp2, j) Then total2 = total2 + 1
                                                Next

                                                ' The move is decided only at k = 1, after all seven
                                                ' periods of day i and every teacher scan have added
                                                ' to total2. Example: a single match at k = 6 leaves
                                                ' total2 at 1 or more, the test at k = 1 fails, and
                                                ' the next purp2 is tried.
                                                If k = 1 And total2 = 0 And cellcolor((say - 1) * 7 + purp2, j) <> 3 Then
                                                    ' Changetwo receives the clash slot, the class
                                                    ' column and the target slot, all for the same class
                                                    ' j.
                                                    Call Changetwo((i - 1) * 7 + purp, j, (say - 1) * 7 + purp2)
                                                    ' Setting turn stops further moves for this x. The
                                                    ' purp2 loop ends at its turn test, and for later
                                                    ' say and j values the purp2 loop exits before any
                                                    ' lookup.
                                                    turn = 1
                                                    ' Only the k loop is left here. Control goes back to
                                                    ' the purp2 loop, whose turn test then ends it.
                                                    Exit For
                                                End If

                                            Next

                                        End If
                                    Next
                                End If
                            Next

                        End If

                    Next
                Next
            Next
        Next

        ' Second pass: the second teacher of class x against the first teacher of class j.
        ' Everything else matches the first pass.
        turn = 0
        ' Pass 2 starts again from day 5, period 7. It reads the same arrays after every Changetwo
        ' call of pass 1.
        For i = 5 To 1 Step -1
            For purp = 7 To 1 Step -1
                For x = 24 To 1 Step -1
                    turn = 0
                    For j = 24 To 1 Step -1
                        ' Class x's second teacher must equal class j's first teacher. Example: if
                        ' class 10 has teachers (A, B) and class 3 has (B, C) in the slot, then x
                        ' = 10, j = 3 matches on B, and class 3's lesson is the one tried for a
                        ' move.
                        If cellteach2((i - 1) * 7 + purp, x) = cellteach1((i - 1) * 7 + purp, j) _
                        And x <> j _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(4) _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(1) _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(2) _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(3) _
                        And cellvalue((i - 1) * 7 + purp, j) <> "集" _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(5) _
                        And cellvalue((i - 1) * 7 + purp, j) <> "×" _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(6) _
                        And cellcolor((i - 1) * 7 + purp, j) <> 3 Then

                            ' Only days with a zero count of the clash subject go on to the target
                            ' search, and day i always counts zero.
                            For say = 5 To 1 Step -1
                                total = 0
                                For purp2 = 7 To 1 Step -1
                                    ' Example: i = 5 and purp = 7 give clash slot 35, and say = 1
                                    ' compares it with slots 1 to 7 of class j.
                                    If cellvalue((i - 1) * 7 + purp, j) = cellvalue((say - 1) * 7 + purp2, j) _
                                    And say <> i Then
                                        total = total + 1
                                    End If
                                Next

                                ' A day that holds the clash subject is skipped as a whole; none
                                ' of its periods is tried.
                                If total = 0 Then

                                    '移動先２つ

                                    For purp2 = 7 To 1 Step -1
                                        ' After a move for this x, every later purp2 leaves here
                                        ' at once.
                                        If turn = 1 Then Exit For
                                        ' In this pass the matched teacher is class j's first
                                        ' teacher. teachnum is its index, so the clash-slot
                                        ' absence test covers the matched teacher.
                                        teachnum = 0
                                        For bigin = 1 To num
                                            If cellteach1((i - 1) * 7 + purp, j) = teachername(bigin) Then
                                                teachnum = bigin
                                                Exit For
                                            End If
                                        Next

                                        ' teachnum2 is class j's second teacher. Its absence is
                                        ' tested only at the target slot.
                                        teachnum2 = 0
                                        For bigin = 1 To num
                                            If cellteach2((i - 1) * 7 + purp, j) = teachername(bigin) Then
                                                teachnum2 = bigin
                                                Exit For
                                            End If
                                        Next

                                        ' Visual Basic's And does not short-circuit, so every
                                        ' array read in this chain runs even when an earlier part
                                        ' is already false.
                                        If cellvalue((i - 1) * 7 + purp, j) <> cellvalue((say - 1) * 7 + purp2, j) _
                                        And cellcolor((say - 1) * 7 + purp2, j) <> 3 _
                                        And cellabsence((say - 1) * 7 + purp2, teachnum) <> "×" _
                                        And cellabsence((say - 1) * 7 + purp2, teachnum2) <> "×" _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> "×" _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> "集" _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(2) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(1) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(3) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(4) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(5) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(6) _
                                        And cellabsence((i - 1) * 7 + purp, teachnum) <> "×" Then
                                            ' total2 is reset once per target cell, before the
                                            ' seven k steps, so counts from one purp2 do not carry
                                            ' into the next.
                                            total2 = 0
                                            ' k runs from 7 down to 1 so that the check at k = 1
                                            ' comes after the whole day has been counted.
                                            For k = 7 To 1 Step -1
                                                ' Example: i = 1, say = 3 and purp2 = 5 compare the
                                                ' subject in slot 19 with slots 1 to 7 of class j.
                                                If cellvalue((say - 1) * 7 + purp2, j) = cellvalue((i - 1) * 7 + k, j) And say <> i Then total2 = total2 + 1
                                                For y = 1 To 24
                                                    ' y covers column j too, so a target whose first
                                                    ' teacher is the first teacher of the moved lesson
                                                    ' is always rejected here.
                                                    If cellteach1((i - 1) * 7 + purp, y) = cellteach1((say - 1) * 7 + purp2, j) Then total2 = total2 + 1
                                                Next
                                                For y = 1 To 24
                                                    ' The target's second teacher is checked against the
                                                    ' second teachers of all 24 classes at the clash
                                                    ' time.
                                                    If cellteach2((i - 1) * 7 + purp, y) = cellteach2((say - 1) * 7 + purp2, j) Then total2 = total2 + 1

                                                Next
                                                For y = 1 To 24
                                                    ' This mixed scan checks the first teachers at the
                                                    ' clash time against the target's second teacher.
                                                    If cellteach1((i - 1) * 7 + purp, y) = cellteach2((say - 1) * 7 + purp2, j) Then total2 = total2 + 1
                                                Next

                                                ' Reaching 0 here means day i lacks the target
                                                ' subject, or the target lies on day i, and none of
                                                ' the three 24-column scans matched.
                                                If k = 1 And total2 = 0 And cellcolor((say - 1) * 7 + purp2, j) <> 3 Then
                                                    ' Example: i = 4, purp = 2, say = 1 and purp2 = 6
                                                    ' pass the slots 23 and 6, with column j between
                                                    ' them.
                                                    Call Changetwo((i - 1) * 7 + purp, j, (say - 1) * 7 + purp2)
                                                    ' Marks that this x has moved a lesson, which ends
                                                    ' the purp2 loop on its next round.
                                                    turn = 1
                                                    ' Leaves only the k loop, as in pass 1.
                                                    Exit For
                                                End If
                                            Next

                                        End If
                                    Next
                                End If
                            Next

                        End If

                    Next
                Next
            Next
        Next


        ' Third pass: the first teacher of class x against the first teacher of class j.
        turn = 0
        ' Pass 3 compares first teachers on both sides, so its test is symmetric in x and j.
        For i = 5 To 1 Step -1
            For purp = 7 To 1 Step -1
                For x = 24 To 1 Step -1
                    turn = 0
                    For j = 24 To 1 Step -1
                        ' Example: if classes 12 and 7 both show first teacher A, class 7's lesson
                        ' is tried when x = 12. If both still show A when x = 7 and j = 12 come
                        ' up, class 12's lesson is tried in turn.
                        If cellteach1((i - 1) * 7 + purp, x) = cellteach1((i - 1) * 7 + purp, j) _
                        And x <> j _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(4) _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(1) _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(2) _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(3) _
                        And cellvalue((i - 1) * 7 + purp, j) <> "集" _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(5) _
                        And cellvalue((i - 1) * 7 + purp, j) <> "×" _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(6) _
                        And cellcolor((i - 1) * 7 + purp, j) <> 3 Then

                            ' Target days run from 5 down to 1, so later days in the week are
                            ' tried before earlier ones.
                            For say = 5 To 1 Step -1
                                total = 0
                                For purp2 = 7 To 1 Step -1
                                    If cellvalue((i - 1) * 7 + purp, j) = cellvalue((say - 1) * 7 + purp2, j) _
                                    And say <> i Then
                                        total = total + 1
                                    End If
                                Next

                                ' Only a day without class j's clash subject goes on; the clash
                                ' day always does.
                                If total = 0 Then

                                    '移動先２つ

                                    For purp2 = 7 To 1 Step -1
                                        ' Once a move is made for this x, all remaining target
                                        ' periods are skipped.
                                        If turn = 1 Then Exit For
                                        ' Here teachnum is the index of the matched first teacher,
                                        ' whose absence is tested at both slots.
                                        teachnum = 0
                                        For bigin = 1 To num
                                            If cellteach1((i - 1) * 7 + purp, j) = teachername(bigin) Then
                                                teachnum = bigin
                                                Exit For
                                            End If
                                        Next

                                        teachnum2 = 0
                                        For bigin = 1 To num
                                            If cellteach2((i - 1) * 7 + purp, j) = teachername(bigin) Then
                                                teachnum2 = bigin
                                                Exit For
                                            End If
                                        Next

                                        ' A target passes only with a different subject, no colour
                                        ' 3, none of the fixed marks, and no "×" absence for the
                                        ' teachers at the listed slots.
                                        If cellvalue((i - 1) * 7 + purp, j) <> cellvalue((say - 1) * 7 + purp2, j) _
                                        And cellcolor((say - 1) * 7 + purp2, j) <> 3 _
                                        And cellabsence((say - 1) * 7 + purp2, teachnum) <> "×" _
                                        And cellabsence((say - 1) * 7 + purp2, teachnum2) <> "×" _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> "×" _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> "集" _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(2) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(1) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(3) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(4) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(5) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(6) _
                                        And cellabsence((i - 1) * 7 + purp, teachnum) <> "×" Then
                                            ' Counting restarts for each target cell that passed
                                            ' the condition above.
                                            total2 = 0
                                            For k = 7 To 1 Step -1
                                                ' Repeats the day-i subject count against the target
                                                ' cell's subject, for every k except when say equals
                                                ' i.
                                                If cellvalue((say - 1) * 7 + purp2, j) = cellvalue((i - 1) * 7 + k, j) And say <> i Then total2 = total2 + 1
                                                For y = 1 To 24
                                                    ' Because y covers column j, a target taught first
                                                    ' by the matched teacher A is rejected, so the move
                                                    ' cannot recreate the same clash at the target.
                                                    If cellteach1((i - 1) * 7 + purp, y) = cellteach1((say - 1) * 7 + purp2, j) Then total2 = total2 + 1
                                                Next
                                                For y = 1 To 24
                                                    If cellteach2((i - 1) * 7 + purp, y) = cellteach2((say - 1) * 7 + purp2, j) Then total2 = total2 + 1

                                                Next
                                                For y = 1 To 24
                                                    If cellteach1((i - 1) * 7 + purp, y) = cellteach2((say - 1) * 7 + purp2, j) Then total2 = total2 + 1
                                                Next

                                                ' Periods run downward, so k = 1 is the final step,
                                                ' where the complete total2 is judged.
                                                If k = 1 And total2 = 0 And cellcolor((say - 1) * 7 + purp2, j) <> 3 Then
                                                    ' The move stays within column j: the lesson at the
                                                    ' clash slot and the target slot are both class j's.
                                                    Call Changetwo((i - 1) * 7 + purp, j, (say - 1) * 7 + purp2)
                                                    turn = 1
                                                    Exit For
                                                End If
                                            Next

                                        End If
                                    Next
                                End If
                            Next

                        End If

                    Next
                Next
            Next
        Next


        ' Fourth pass: the second teacher of class x against the second teacher of class j.
        turn = 0
        ' Pass 4 runs last and compares second teachers on both sides, so its test is also
        ' symmetric in x and j.
        For i = 5 To 1 Step -1
            For purp = 7 To 1 Step -1
                For x = 24 To 1 Step -1
                    turn = 0
                    For j = 24 To 1 Step -1
                        ' Example: if classes 20 and 4 share second teacher B in the slot, x = 20
                        ' and j = 4 make class 4's lesson the candidate.
                        If cellteach2((i - 1) * 7 + purp, x) = cellteach2((i - 1) * 7 + purp, j) _
                        And x <> j _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(4) _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(1) _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(2) _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(3) _
                        And cellvalue((i - 1) * 7 + purp, j) <> "集" _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(5) _
                        And cellvalue((i - 1) * 7 + purp, j) <> "×" _
                        And cellvalue((i - 1) * 7 + purp, j) <> bcontd(6) _
                        And cellcolor((i - 1) * 7 + purp, j) <> 3 Then

                            For say = 5 To 1 Step -1
                                total = 0
                                For purp2 = 7 To 1 Step -1
                                    If cellvalue((i - 1) * 7 + purp, j) = cellvalue((say - 1) * 7 + purp2, j) _
                                    And say <> i Then
                                        total = total + 1
                                    End If
                                Next

                                If total = 0 Then

                                    '移動先２つ

                                    For purp2 = 7 To 1 Step -1
                                        If turn = 1 Then Exit For
                                        teachnum = 0
                                        For bigin = 1 To num
                                            ' teachnum is class j's first teacher, which in this
                                            ' pass is not the matched one.
                                            If cellteach1((i - 1) * 7 + purp, j) = teachername(bigin) Then
                                                teachnum = bigin
                                                Exit For
                                            End If
                                        Next

                                        ' In this pass the matched teacher is class j's second
                                        ' teacher. Its absence is tested only at the target slot,
                                        ' while the clash-slot test uses teachnum.
                                        teachnum2 = 0
                                        For bigin = 1 To num
                                            If cellteach2((i - 1) * 7 + purp, j) = teachername(bigin) Then
                                                teachnum2 = bigin
                                                Exit For
                                            End If
                                        Next

                                        ' The target must pass the same subject, colour, mark and
                                        ' absence tests as in the earlier passes before any
                                        ' counting starts.
                                        If cellvalue((i - 1) * 7 + purp, j) <> cellvalue((say - 1) * 7 + purp2, j) _
                                        And cellcolor((say - 1) * 7 + purp2, j) <> 3 _
                                        And cellabsence((say - 1) * 7 + purp2, teachnum) <> "×" _
                                        And cellabsence((say - 1) * 7 + purp2, teachnum2) <> "×" _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> "×" _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> "集" _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(2) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(1) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(3) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(4) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(5) _
                                        And cellvalue((say - 1) * 7 + purp2, j) <> bcontd(6) _
                                        And cellabsence((i - 1) * 7 + purp, teachnum) <> "×" Then
                                            ' total2 gathers the subject count of day i and the
                                            ' three teacher scans over all seven k steps.
                                            total2 = 0
                                            For k = 7 To 1 Step -1
                                                ' Example: clash day 3 and target day 5 compare the
                                                ' target's subject with slots 15 to 21 of class j.
                                                If cellvalue((say - 1) * 7 + purp2, j) = cellvalue((i - 1) * 7 + k, j) And say <> i Then total2 = total2 + 1
                                                For y = 1 To 24
                                                    If cellteach1((i - 1) * 7 + purp, y) = cellteach1((say - 1) * 7 + purp2, j) Then total2 = total2 + 1
                                                Next
                                                For y = 1 To 24
                                                    ' Because y covers column j, a target with second
                                                    ' teacher B is rejected, since B is class j's second
                                                    ' teacher at the clash slot.
                                                    If cellteach2((i - 1) * 7 + purp, y) = cellteach2((say - 1) * 7 + purp2, j) Then total2 = total2 + 1

                                                Next
                                                For y = 1 To 24
                                                    If cellteach1((i - 1) * 7 + purp, y) = cellteach2((say - 1) * 7 + purp2, j) Then total2 = total2 + 1
                                                Next

                                                ' A move happens only if every step from k = 7 down
                                                ' to k = 1 added nothing to total2.
                                                If k = 1 And total2 = 0 And cellcolor((say - 1) * 7 + purp2, j) <> 3 Then
                                                    ' Changetwo is called at most once per x in this
                                                    ' pass, as in the other three.
                                                    Call Changetwo((i - 1) * 7 + purp, j, (say - 1) * 7 + purp2)
                                                    ' turn stays 1 until the next x, blocking further
                                                    ' moves for the current one.
                                                    turn = 1
                                                    ' Leaves the k loop. The purp2 loop then stops at
                                                    ' its turn test, and the j loop goes on without
                                                    ' further moves for this x.
                                                    Exit For
                                                End If
                                            Next

                                        End If
                                    Next
                                End If
                            Next

                        End If

                    Next
                Next
            Next
        Next


    End Sub

End Class
