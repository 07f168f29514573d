' Rearranges a timetable grid held in shared arrays by swapping lessons to clear conflicts. Rows
' come in blocks of seven, row (d - 1) * 7 + p being period p of block d, and columns run 1 to 24.
' cellvalue holds the subject, cellteach1 and cellteach2 hold two teacher slots, cellcolor 3 marks
' a cell that is never moved, and cellabsence marks with × the rows where a teacher, found by
' index in teachername, is unavailable. 教科重複2処理 moves a subject that repeats within a block, and
' 教師重複処理 moves a lesson whose teacher appears twice in one row. Both search for a target row with
' near-identical tests, pass the source row, column and target row to Changetwo, and use a Bre1
' flag to allow one swap per scan unit, so later checks read the grid as already changed.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Scans each of the 24 columns for a value that occurs in two periods of one block, and tries
    ''' to move the copy at period j4 to another block of the same column that lacks it. Target
    ''' blocks are tried from 5 down to 1 and periods from 1 to 7. The first candidate that passes
    ''' every test is swapped, so the result depends on this order.
    ''' </summary>
    Public Sub 教科重複2処理()
        Dim i2 As Integer
        Dim i3 As Integer
        Dim i6 As Integer
        Dim i7 As Integer
        Dim i9 As Integer
        Dim i10 As Integer
        Dim j3 As Integer
        Dim j4 As Integer
        Dim j5 As Integer
        Dim La1 As Integer
        ' Set to 1 after a swap. The target loops check it, so no further target is tried until it
        ' is reset for the next source block.
        Dim Bre1 As Integer = 0


        ' The outer scan is column j3, then source block i2 from 3 down to 1. Blocks 4 and 5 are
        ' never sources here, only targets.
        For j3 = 1 To 24
            For i2 = 3 To 1 Step -1
                ' Reset for each column and source block, so each such pair allows at most one
                ' swap, even if more duplicate pairs are found after it.
                Bre1 = 0
                For i3 = 1 To 7
                    For j4 = 1 To 7
                        ' Matches two distinct periods of the same block and column with equal
                        ' values, where neither is cellcolor 3 and the value is not ×. Example: if
                        ' periods 2 and 5 of block 1 hold the same subject, the loops visit (i3,
                        ' j4) = (2, 5) and (5, 2), so each copy gets a turn as the mover.
                        If cellvalue((i2 - 1) * 7 + i3, j3) = cellvalue((i2 - 1) * 7 + j4, j3) _
                            And cellcolor((i2 - 1) * 7 + i3, j3) <> 3 _
                            And cellvalue((i2 - 1) * 7 + i3, j3) <> "×" _
                            And cellcolor((i2 - 1) * 7 + j4, j3) <> 3 _
                            And i3 <> j4 Then
                            '二重チェック


                            For i6 = 5 To 1 Step -1
                                '重複している教科がある
                                'ループで同じ教科ないかチェック
                                La1 = 0
                                ' La1 counts how often the moving value already appears in block
                                ' i6 of this column. For i6 = i2, the i2 <> i6 term fails every
                                ' time, so La1 stays 0 and the source block passes the gate. The
                                ' eligibility test below then rejects that block through its own
                                ' i2 <> i6 term.
                                For i7 = 1 To 7
                                    If cellvalue((i2 - 1) * 7 + j4, j3) = cellvalue((i6 - 1) * 7 + i7, j3) _
                                       And i2 <> i6 Then
                                        La1 = La1 + 1
                                    End If
                                Next

                                ' Only a block without the subject is a target, so the move does
                                ' not create a new duplicate there.
                                If La1 = 0 Then
                                    '交換しても同じ己がなければ交換

                                    For i7 = 1 To 7
                                        ' Stops trying further targets after a swap has been made
                                        ' for this day.
                                        If Bre1 = 1 Then Exit For
                                        '欠席していないか調べる
                                        Dim absenumber1 As Integer = 0
                                        ' Looks up the index of the moving lesson's first teacher
                                        ' in teachername(1 to num). It stays 0 when the name is
                                        ' not found, and cellabsence is then read at column 0.
                                        For i9 = 1 To num
                                            If cellteach1((i2 - 1) * 7 + j4, j3) = teachername(i9) Then
                                                absenumber1 = i9
                                                Exit For
                                            End If
                                        Next
                                        ' The same lookup for the candidate target's first
                                        ' teacher, which the last term of the test below needs in
                                        ' order to check that teacher at the source row.
                                        Dim absenumber2 As Integer = 0
                                        For i9 = 1 To num
                                            If cellteach1((i6 - 1) * 7 + i7, j3) = teachername(i9) Then
                                                absenumber2 = i9
                                                Exit For
                                            End If
                                        Next

                                        ' A target must hold a different value, lie in another
                                        ' block, not be cellcolor 3, and not be × or any of
                                        ' bcontd(1) to bcontd(6). Neither first teacher may be
                                        ' marked × in cellabsence at the row it would move to.
                                        ' Both lookups above run before this test because it reads
                                        ' both indices.
                                        If cellvalue((i6 - 1) * 7 + i7, j3) <> cellvalue((i2 - 1) * 7 + j4, j3) _
                                            And i2 <> i6 _
                                            And cellcolor((i6 - 1) * 7 + i7, j3) <> 3 _
                                            And cellabsence((i6 - 1) * 7 + i7, absenumber1) <> "×" _
                                            And cellvalue((i6 - 1) * 7 + i7, j3) <> "×" _
                                            And cellvalue((i6 - 1) * 7 + i7, j3) <> bcontd(3) _
                                            And cellvalue((i6 - 1) * 7 + i7, j3) <> bcontd(2) _
                                            And cellvalue((i6 - 1) * 7 + i7, j3) <> bcontd(1) _
                                            And cellvalue((i6 - 1) * 7 + i7, j3) <> bcontd(4) _
                                            And cellvalue((i6 - 1) * 7 + i7, j3) <> bcontd(5) _
                                            And cellvalue((i6 - 1) * 7 + i7, j3) <> bcontd(6) _
                                            And cellabsence((i2 - 1) * 7 + j4, absenumber2) <> "×" Then
                                            ' Koma sums every conflict found for this target. Any
                                            ' nonzero total blocks the swap, so the counts matter
                                            ' only as zero or not zero.
                                            Dim Koma As Integer = 0
                                            '7-3時3
                                            For j5 = 1 To 24
                                                ' Counts columns where the moving lesson's teacher
                                                ' is already slot 1 in the target row. Such a
                                                ' teacher would be double-booked after the move.
                                                If cellteach1((i6 - 1) * 7 + i7, j5) = cellteach1((i2 - 1) * 7 + j4, j3) Then
                                                    ' Any hit, even in the target's own column j3,
                                                    ' raises Koma. This includes the case where both
                                                    ' lessons share a first teacher.
                                                    Koma = Koma + 1
                                                End If
                                            Next

                                            '教科重複
                                            For i10 = 1 To 7
                                                ' Counts periods of the target block in this column
                                                ' that hold the moving value. This is the same
                                                ' condition the La1 gate already required to be
                                                ' absent for this block.
                                                If cellvalue((i6 - 1) * 7 + i10, j3) = cellvalue((i2 - 1) * 7 + j4, j3) Then
                                                    ' An increase here blocks the swap in the same way
                                                    ' as a teacher clash.
                                                    Koma = Koma + 1
                                                End If

                                                '7-3時3へ
                                                '教師重複
                                                'cellteach交換後ヲ判断シ
                                                For j5 = 1 To 24
                                                    ' These teacher checks look along the row of period
                                                    ' j4 on the source day, where the target lesson
                                                    ' goes. They cover both teacher slots and the
                                                    ' slot-1 against slot-2 crossing.
                                                    If cellteach1((i2 - 1) * 7 + j4, j5) = cellteach1((i6 - 1) * 7 + i7, j3) Then
                                                        ' Target slot 1 against source-row slot 1.
                                                        Koma = Koma + 1
                                                    End If
                                                    ' Slot 2 of the target against slot 2 in each column
                                                    ' of the source row.
                                                    If cellteach2((i2 - 1) * 7 + j4, j5) = cellteach2((i6 - 1) * 7 + i7, j3) Then
                                                        ' Each matching column adds one.
                                                        Koma = Koma + 1
                                                    End If
                                                    ' The crossing case: the target's second teacher
                                                    ' sits in slot 1 of some column in the source row.
                                                    If cellteach1((i2 - 1) * 7 + j4, j5) = cellteach2((i6 - 1) * 7 + i7, j3) Then
                                                        Koma = Koma + 1
                                                    End If
                                                Next
                                                ' This check sits inside the i10 loop, so it first
                                                ' runs after one period has been counted. The
                                                ' teacher counts repeat identically on each pass, so
                                                ' a target either swaps on the first pass or never.
                                                ' Example: a single teacher clash gives Koma = 1
                                                ' after the first pass and 7 after the seventh, so
                                                ' no swap occurs.
                                                If Koma = 0 And cellcolor((i6 - 1) * 7 + i7, j3) <> 3 Then
                                                    ' Passes the source row, its column and the target
                                                    ' row. The target lies in the same column j3.
                                                    Call Changetwo((i2 - 1) * 7 + j4, j3, (i6 - 1) * 7 + i7)
                                                    ' Marks the swap and leaves the i10 loop. The i7
                                                    ' loop stops at its next Bre1 check, and the
                                                    ' remaining blocks i6 skip their targets until Bre1
                                                    ' is reset.
                                                    Bre1 = 1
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

    ''' <summary>
    ''' Runs three passes over every row (block i2, period j2) and every pair of columns j3 and i3
    ''' in that row, each pass looking for a teacher name repeated in the row. The passes compare
    ''' slot 1 of j3 with slot 2 of i3, then slot 2 with slot 1, then slot 1 with slot 1. In every
    ''' pass the lesson at column i3 is moved to another row of the same column, using the same
    ''' target search. Swaps made in one pass are seen by the later passes, since all passes read
    ''' the shared arrays.
    ''' </summary>
    Public Sub 教師重複処理()
        Dim i2 As Integer
        Dim j2 As Integer
        Dim i3 As Integer
        Dim i4 As Integer
        Dim i5 As Integer
        Dim j3 As Integer
        Dim i6 As Integer
        Dim i7 As Integer
        Dim j6 As Integer
        Dim La1 As Integer
        ' Set after a swap to stop the target search. It is reset for each column j3.
        Dim Bre1 As Integer = 0

        ' Pass 1 runs over source row (i2 - 1) * 7 + j2 for blocks 1 to 5 and periods 1 to 7, with
        ' j3 as the column whose teacher is compared.
        For i2 = 1 To 5
            For j2 = 1 To 7
                For j3 = 1 To 24
                    ' Reset for each j3, so each source row and j3 allow one swap, even across
                    ' different values of i3.
                    Bre1 = 0
                    For i3 = 1 To 24
                        ' Trigger: slot 1 of column j3 equals slot 2 of column i3 in the same row,
                        ' and the lesson at i3 is movable, meaning it is not any bcontd value, 集
                        ' or ×, and not cellcolor 3. Example: if a teacher is slot 1 at column 4
                        ' and slot 2 at column 9, then j3 = 4, i3 = 9 and the lesson at column 9
                        ' is the one moved.
                        If cellteach1((i2 - 1) * 7 + j2, j3) = cellteach2((i2 - 1) * 7 + j2, i3) _
                        And j3 <> i3 _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> bcontd(4) _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> bcontd(1) _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> bcontd(2) _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> bcontd(3) _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> "集" _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> bcontd(5) _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> "×" _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> bcontd(6) _
                        And cellcolor((i2 - 1) * 7 + j2, i3) <> 3 Then
                            '二重チェック

                            'cellvalueは教科名です。
                            '同じ教科が同じ日にないかチェック


                            For i4 = 1 To 5
                                '重複している教科がある
                                'ループで同じ教科ないかチェック
                                La1 = 0
                                ' La1 counts cells of block i4 in column i3 that already hold the
                                ' moving subject. It stays 0 for i4 = i2.
                                For i6 = 1 To 7
                                    If cellvalue((i2 - 1) * 7 + j2, i3) = cellvalue((i4 - 1) * 7 + i6, i3) _
                                       And i4 <> i2 Then
                                        La1 = La1 + 1
                                    End If
                                Next

                                ' A block that already holds the subject in this column is
                                ' skipped, which keeps one copy per block.
                                If La1 = 0 Then
                                    'コマ移動
                                    For i6 = 1 To 7
                                        ' Stops the period loop once a swap has been made for this
                                        ' j3.
                                        If Bre1 = 1 Then Exit For
                                        '欠席していないか調べる
                                        Dim absenumber1 As Integer = 0
                                        ' absenumber1 is the index of the moving lesson's first
                                        ' teacher, or 0 if that teacher is not listed. The target
                                        ' row's cellabsence is read at this index.
                                        For i5 = 1 To num
                                            If cellteach1((i2 - 1) * 7 + j2, i3) = teachername(i5) Then
                                                absenumber1 = i5  '調べている教師
                                                Exit For
                                            End If
                                        Next
                                        Dim absenumber2 As Integer = 0
                                        ' absenumber2 is the index of the target's first teacher,
                                        ' used to check availability at the source row.
                                        For i5 = 1 To num
                                            If cellteach1((i4 - 1) * 7 + i6, i3) = teachername(i5) Then
                                                absenumber2 = i5 '交換先の教師
                                                Exit For
                                            End If
                                        Next

                                        '交換先の教師はいるか
                                        '交換元が空白ではないか
                                        '交換元は教科ではないか
                                        '交換元は空白ではないか
                                        '交換元は事務ではないか
                                        '交換元は会議ではないか
                                        '交換元は校内研修ではないか
                                        '交換元は在校内外研修ではないか
                                        '授業中でないか
                                        If cellvalue((i2 - 1) * 7 + j2, i3) <> cellvalue((i4 - 1) * 7 + i6, i3) _
                                            And cellcolor((i4 - 1) * 7 + i6, i3) <> 3 _
                                            And cellabsence((i4 - 1) * 7 + i6, absenumber1) <> "×" _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> "×" _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> "集" _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> bcontd(2) _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> bcontd(1) _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> bcontd(3) _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> bcontd(4) _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> bcontd(5) _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> bcontd(6) _
                                            And cellabsence((i2 - 1) * 7 + j2, absenumber2) <> "×" Then
                                            ' A fresh conflict count for this target. Only a zero
                                            ' total allows the swap.
                                            Dim Koma As Integer = 0

                                            ' The moving lesson's first teacher already teaches
                                            ' in the target row.
                                            For j6 = 1 To 24
                                                ' Counts columns in the target row where the moving
                                                ' lesson's slot-1 teacher already teaches, so that
                                                ' the move would not double-book that teacher.
                                                If cellteach1((i4 - 1) * 7 + i6, j6) = cellteach1((i2 - 1) * 7 + j2, i3) Then
                                                    Koma = Koma + 1
                                                End If
                                            Next

                                            '交換先の教科が最初の教科と同じか
                                            For i7 = 1 To 7
                                                ' The target lesson's subject already occurs on the
                                                ' source day in column i3, so moving it there would
                                                ' create a duplicate subject. A target on the source
                                                ' day only changes places within it.
                                                If cellvalue((i4 - 1) * 7 + i6, i3) = cellvalue((i2 - 1) * 7 + i7, i3) And i4 <> i2 Then
                                                    Koma = Koma + 1
                                                End If

                                                '交換先の教科が移動後の他の教諭と重ならないか
                                                '交換先の教師が交換元の曜日にいるか
                                                For j6 = 1 To 24
                                                    ' The target's slot-1 teacher already appears in
                                                    ' slot 1 somewhere in the source row. This loop runs
                                                    ' once per i7, so each match adds 7 by the end, and
                                                    ' only zero versus nonzero matters.
                                                    If cellteach1((i2 - 1) * 7 + j2, j6) = cellteach1((i4 - 1) * 7 + i6, i3) Then
                                                        Koma = Koma + 1
                                                    End If
                                                Next

                                                '交換先の教科が移動後の他の教諭と重ならないか
                                                '交換先の教師が交換元の曜日にいるか
                                                For j6 = 1 To 24
                                                    ' Slot 2 of the target against slot 2 across the
                                                    ' source row.
                                                    If cellteach2((i2 - 1) * 7 + j2, j6) = cellteach2((i4 - 1) * 7 + i6, i3) Then
                                                        Koma = Koma + 1
                                                    End If
                                                    ' Target slot 2 against source-row slot 1.
                                                    If cellteach1((i2 - 1) * 7 + j2, j6) = cellteach2((i4 - 1) * 7 + i6, i3) Then
                                                        Koma = Koma + 1
                                                    End If
                                                Next

                                                ' Swap only once all seven periods are counted, with
                                                ' no conflict, and the target does not have cellcolor
                                                ' 3.
                                                If i7 = 7 And Koma = 0 And cellcolor((i4 - 1) * 7 + i6, i3) <> 3 Then
                                                    '交換条件がそろっている

                                                    Call Changetwo((i2 - 1) * 7 + j2, i3, (i4 - 1) * 7 + i6)
                                                    ' Ends the i7 loop. The i6 loop exits at its Bre1
                                                    ' check, and the other blocks i4 do no work until
                                                    ' the next j3.
                                                    Bre1 = 1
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

        ' Clears the flag before pass 2. The j3 loop also resets it.
        Bre1 = 0

        ' Pass 2 uses the same loops and target search as pass 1; only the trigger differs.
        For i2 = 1 To 5
            For j2 = 1 To 7
                For j3 = 1 To 24
                    Bre1 = 0
                    For i3 = 1 To 24
                        ' Trigger: slot 2 of column j3 equals slot 1 of column i3, the mirror of
                        ' pass 1. Example: a teacher in slot 2 at column 3 and slot 1 at column 7
                        ' causes the lesson at column 7 to be moved.
                        If cellteach2((i2 - 1) * 7 + j2, j3) = cellteach1((i2 - 1) * 7 + j2, i3) _
                        And j3 <> i3 _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> bcontd(4) _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> bcontd(1) _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> bcontd(2) _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> bcontd(3) _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> "集" _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> bcontd(5) _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> "×" _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> bcontd(6) _
                        And cellcolor((i2 - 1) * 7 + j2, i3) <> 3 Then
                            '二重チェック

                            'cellvalueは教科名です。
                            '同じ教科が同じ日にないかチェック


                            For i4 = 1 To 5
                                '重複している教科がある
                                'ループで同じ教科ないかチェック
                                La1 = 0
                                ' Counts the moving subject in block i4, column i3, as in pass 1.
                                For i6 = 1 To 7
                                    If cellvalue((i2 - 1) * 7 + j2, i3) = cellvalue((i4 - 1) * 7 + i6, i3) _
                                       And i4 <> i2 Then
                                        La1 = La1 + 1
                                    End If
                                Next

                                ' The target block must not already hold the subject.
                                If La1 = 0 Then
                                    'コマ移動
                                    For i6 = 1 To 7
                                        ' A Bre1 set by a swap in this j3 ends the search.
                                        If Bre1 = 1 Then Exit For
                                        '欠席していないか調べる
                                        Dim absenumber1 As Integer = 0
                                        ' In this pass the moving lesson's slot-1 teacher is the
                                        ' repeated teacher, so absenumber1 checks that teacher's
                                        ' availability at the target row.
                                        For i5 = 1 To num
                                            If cellteach1((i2 - 1) * 7 + j2, i3) = teachername(i5) Then
                                                absenumber1 = i5  '調べている教師
                                                Exit For
                                            End If
                                        Next
                                        Dim absenumber2 As Integer = 0
                                        ' Index of the target's first teacher, 0 when it is not in
                                        ' teachername.
                                        For i5 = 1 To num
                                            If cellteach1((i4 - 1) * 7 + i6, i3) = teachername(i5) Then
                                                absenumber2 = i5 '交換先の教師
                                                Exit For
                                            End If
                                        Next

                                        '交換先の教師はいるか
                                        '交換元が空白ではないか
                                        '交換元は教科ではないか
                                        '交換元は空白ではないか
                                        '交換元は事務ではないか
                                        '交換元は会議ではないか
                                        '交換元は校内研修ではないか
                                        '交換元は在校内外研修ではないか
                                        '授業中でないか
                                        If cellvalue((i2 - 1) * 7 + j2, i3) <> cellvalue((i4 - 1) * 7 + i6, i3) _
                                            And cellcolor((i4 - 1) * 7 + i6, i3) <> 3 _
                                            And cellabsence((i4 - 1) * 7 + i6, absenumber1) <> "×" _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> "×" _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> "集" _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> bcontd(2) _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> bcontd(1) _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> bcontd(3) _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> bcontd(4) _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> bcontd(5) _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> bcontd(6) _
                                            And cellabsence((i2 - 1) * 7 + j2, absenumber2) <> "×" Then
                                            ' A fresh conflict count for this target.
                                            Dim Koma As Integer = 0

                                            ' The moving lesson's first teacher already teaches
                                            ' in the target row.
                                            For j6 = 1 To 24
                                                ' The moving teacher already has slot 1 in the
                                                ' target row.
                                                If cellteach1((i4 - 1) * 7 + i6, j6) = cellteach1((i2 - 1) * 7 + j2, i3) Then
                                                    Koma = Koma + 1
                                                End If
                                            Next

                                            '交換先の教科が最初の教科と同じか
                                            For i7 = 1 To 7
                                                ' The target's subject already appears on the source
                                                ' day in column i3. For i4 = i2 this term is always
                                                ' false.
                                                If cellvalue((i4 - 1) * 7 + i6, i3) = cellvalue((i2 - 1) * 7 + i7, i3) And i4 <> i2 Then
                                                    Koma = Koma + 1
                                                End If

                                                '交換先の教科が移動後の他の教諭と重ならないか
                                                '交換先の教師が交換元の曜日にいるか
                                                For j6 = 1 To 24
                                                    ' The target's slot-1 teacher already appears in
                                                    ' slot 1 of the source row. This is counted once per
                                                    ' i7.
                                                    If cellteach1((i2 - 1) * 7 + j2, j6) = cellteach1((i4 - 1) * 7 + i6, i3) Then
                                                        Koma = Koma + 1
                                                    End If
                                                Next

                                                '交換先の教科が移動後の他の教諭と重ならないか
                                                '交換先の教師が交換元の曜日にいるか
                                                For j6 = 1 To 24
                                                    ' Target slot 2 against source-row slot 2.
                                                    If cellteach2((i2 - 1) * 7 + j2, j6) = cellteach2((i4 - 1) * 7 + i6, i3) Then
                                                        Koma = Koma + 1
                                                    End If
                                                    ' Target slot 2 against source-row slot 1.
                                                    If cellteach1((i2 - 1) * 7 + j2, j6) = cellteach2((i4 - 1) * 7 + i6, i3) Then
                                                        Koma = Koma + 1
                                                    End If
                                                Next

                                                ' Swaps only after all seven i7 passes have left
                                                ' Koma at zero.
                                                If i7 = 7 And Koma = 0 And cellcolor((i4 - 1) * 7 + i6, i3) <> 3 Then
                                                    '交換条件がそろっている

                                                    Call Changetwo((i2 - 1) * 7 + j2, i3, (i4 - 1) * 7 + i6)
                                                    ' Ends the target search for this j3.
                                                    Bre1 = 1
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

        ' Clears the flag before pass 3.
        Bre1 = 0

        ' Pass 3 runs the same search, triggered by the same slot-1 teacher appearing in two
        ' columns of one row.
        For i2 = 1 To 5
            For j2 = 1 To 7
                For j3 = 1 To 24
                    Bre1 = 0
                    For i3 = 1 To 24
                        ' Trigger: slot 1 is equal at j3 and i3 with j3 <> i3. Both orderings are
                        ' visited, so either lesson can be moved. Example: with the teacher at
                        ' columns 4 and 9, j3 = 4 is reached first and tries to move column 9.
                        If cellteach1((i2 - 1) * 7 + j2, j3) = cellteach1((i2 - 1) * 7 + j2, i3) _
                        And j3 <> i3 _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> bcontd(4) _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> bcontd(1) _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> bcontd(2) _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> bcontd(3) _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> "集" _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> bcontd(5) _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> "×" _
                        And cellvalue((i2 - 1) * 7 + j2, i3) <> bcontd(6) _
                        And cellcolor((i2 - 1) * 7 + j2, i3) <> 3 Then
                            '二重チェック

                            'cellvalueは教科名です。
                            '同じ教科が同じ日にないかチェック


                            For i4 = 1 To 5
                                '重複している教科がある
                                'ループで同じ教科ないかチェック
                                La1 = 0
                                ' Counts the moving subject in block i4 of column i3, as in the
                                ' earlier passes.
                                For i6 = 1 To 7
                                    If cellvalue((i2 - 1) * 7 + j2, i3) = cellvalue((i4 - 1) * 7 + i6, i3) _
                                       And i4 <> i2 Then
                                        La1 = La1 + 1
                                    End If
                                Next

                                ' Only blocks lacking the subject are searched.
                                If La1 = 0 Then
                                    'コマ移動
                                    For i6 = 1 To 7
                                        ' Stops once a swap for this j3 has been made.
                                        If Bre1 = 1 Then Exit For
                                        '欠席していないか調べる
                                        Dim absenumber1 As Integer = 0
                                        For i5 = 1 To num
                                            ' The moving lesson's slot-1 teacher, which is the
                                            ' repeated teacher in this pass.
                                            If cellteach1((i2 - 1) * 7 + j2, i3) = teachername(i5) Then
                                                absenumber1 = i5  '調べている教師
                                                Exit For
                                            End If
                                        Next
                                        Dim absenumber2 As Integer = 0
                                        For i5 = 1 To num
                                            ' The target's slot-1 teacher, checked against
                                            ' cellabsence at the source row.
                                            If cellteach1((i4 - 1) * 7 + i6, i3) = teachername(i5) Then
                                                absenumber2 = i5 '交換先の教師
                                                Exit For
                                            End If
                                        Next

                                        '交換先の教師はいるか
                                        '交換元が空白ではないか
                                        '交換元は教科ではないか
                                        '交換元は空白ではないか
                                        '交換元は事務ではないか
                                        '交換元は会議ではないか
                                        '交換元は校内研修ではないか
                                        '交換元は在校内外研修ではないか
                                        '授業中でないか
                                        If cellvalue((i2 - 1) * 7 + j2, i3) <> cellvalue((i4 - 1) * 7 + i6, i3) _
                                            And cellcolor((i4 - 1) * 7 + i6, i3) <> 3 _
                                            And cellabsence((i4 - 1) * 7 + i6, absenumber1) <> "×" _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> "×" _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> "集" _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> bcontd(2) _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> bcontd(1) _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> bcontd(3) _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> bcontd(4) _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> bcontd(5) _
                                            And cellvalue((i4 - 1) * 7 + i6, i3) <> bcontd(6) _
                                            And cellabsence((i2 - 1) * 7 + j2, absenumber2) <> "×" Then
                                            ' A fresh conflict count for this target.
                                            Dim Koma As Integer = 0

                                            ' The moving lesson's first teacher already teaches
                                            ' in the target row.
                                            For j6 = 1 To 24
                                                ' The repeated teacher is already busy in the target
                                                ' row.
                                                If cellteach1((i4 - 1) * 7 + i6, j6) = cellteach1((i2 - 1) * 7 + j2, i3) Then
                                                    Koma = Koma + 1
                                                End If
                                            Next

                                            '交換先の教科が最初の教科と同じか
                                            For i7 = 1 To 7
                                                ' The target's subject is already on the source day.
                                                If cellvalue((i4 - 1) * 7 + i6, i3) = cellvalue((i2 - 1) * 7 + i7, i3) And i4 <> i2 Then
                                                    Koma = Koma + 1
                                                End If

                                                '交換先の教科が移動後の他の教諭と重ならないか
                                                '交換先の教師が交換元の曜日にいるか
                                                For j6 = 1 To 24
                                                    ' The target's slot-1 teacher is in slot 1 of the
                                                    ' source row.
                                                    If cellteach1((i2 - 1) * 7 + j2, j6) = cellteach1((i4 - 1) * 7 + i6, i3) Then
                                                        Koma = Koma + 1
                                                    End If
                                                Next

                                                '交換先の教科が移動後の他の教諭と重ならないか
                                                '交換先の教師が交換元の曜日にいるか
                                                For j6 = 1 To 24
                                                    ' Slot 2 against slot 2 in the source row.
                                                    If cellteach2((i2 - 1) * 7 + j2, j6) = cellteach2((i4 - 1) * 7 + i6, i3) Then
                                                        Koma = Koma + 1
                                                    End If
                                                    ' Target slot 2 against source-row slot 1.
                                                    If cellteach1((i2 - 1) * 7 + j2, j6) = cellteach2((i4 - 1) * 7 + i6, i3) Then
                                                        Koma = Koma + 1
                                                    End If
                                                Next

                                                ' Swaps only when the whole seven-pass count is zero
                                                ' and the target is not cellcolor 3.
                                                If i7 = 7 And Koma = 0 And cellcolor((i4 - 1) * 7 + i6, i3) <> 3 Then
                                                    '交換条件がそろっている

                                                    Call Changetwo((i2 - 1) * 7 + j2, i3, (i4 - 1) * 7 + i6)
                                                    ' Records the swap so the remaining targets for this
                                                    ' j3 are skipped.
                                                    Bre1 = 1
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
