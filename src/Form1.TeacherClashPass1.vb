' Scans rows 15 to 35 (blocks 3 to 5, seven rows each) for two columns k2 and i whose teacher
' entries match within one row, and for each such column i looks for a row in blocks 1 to 5 to
' pass to Changetwo with the source row and column i. Four passes run in order, differing mainly
' in which of cellteach1 and cellteach2 is compared between the two columns (1 with 2, 2 with 1, 1
' with 1, 2 with 2). A target row is accepted only if both cells avoid the markers "×", "集",
' bcontd(1 To 6) and colour 3, neither row marks teacher d "×" in cellabsence, the target block
' does not already repeat the value, and the target's teacher entries pass three comparisons
' against every column of the source row. The passes read the form's shared arrays, so whatever
' Changetwo changes in one pass is what the next pass sees. The flag f2 allows at most one
' Changetwo call per source row and column k2.
Option Strict Off
Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Every pass builds rows as (block - 1) * 7 + slot: block 3 slot 2 is row 16, block 5 slot 7
    ''' is row 35, and target rows run from 1 (block 1 slot 1) to 35. Columns k2, i and l always run
    ''' within 1 to 24.
    ''' </summary>
    Public Sub 教師重複1処理()
        Dim i2, j2, k2, i, l2, l As Integer
        ' d and e hold 1-based positions in teachername, left at 0 when no name matches. d2 counts
        ' repeats of the source value in one candidate block, and f6 counts conflicts for one
        ' target.
        Dim d, e, d2, f2, i22, j22, k22 As Integer
        Dim f6 As Integer

        f2 = 0

        ' Pass 1 compares cellteach1 of column k2 with cellteach2 of column i in the same row.
        ' Because i runs over all 24 columns, every ordered pair is tried, and column i is always
        ' the cell handed to Changetwo.
        For i2 = 3 To 5
            For j2 = 1 To 7
                For k2 = 1 To 24
                    ' f2 is reset per k2, not per i. Once a move is made for this k2, each later i
                    ' still evaluates its tests and d2 counts, but its j22 loop exits at once, so
                    ' at most one move happens per source row and k2.
                    f2 = 0
                    For i = 1 To 24 '↓は現在の人を示す

                        '↓が移動するもの
                        If (cellteach1((i2 - 1) * 7 + j2, k2) = cellteach2((i2 - 1) * 7 + j2, i)) And (k2 <> i) And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(4)) And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(1)) And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(2)) And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(3)) And (cellvalue((i2 - 1) * 7 + j2, i) <> "集") And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(5)) And (cellvalue((i2 - 1) * 7 + j2, i) <> "×") And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(6)) And cellcolor((i2 - 1) * 7 + j2, i) <> 3 Then

                            ' i22 walks all five blocks as targets, including blocks 1 and 2,
                            ' which are never a source, and the source block itself.
                            For i22 = 1 To 5 '↓この空き時間が
                                ' d2 counts slots of block i22 whose column i already holds the
                                ' source cell's value. If block 1 holds it at slots 3 and 6, d2 =
                                ' 2 and block 1 is skipped. For i22 = i2 the i22 <> i2 test keeps
                                ' d2 at 0, so the source block is always searched.
                                d2 = 0
                                For j22 = 1 To 7
                                    If cellvalue((i2 - 1) * 7 + j2, i) = cellvalue((i22 - 1) * 7 + j22, i) And i22 <> i2 Then
                                        d2 = d2 + 1
                                    End If
                                Next j22

                                ' Only blocks with no copy of the source value in column i are
                                ' searched slot by slot.
                                If d2 = 0 Then
                                    For j22 = 1 To 7
                                        ' Checking f2 at the top of the slot loop also covers the
                                        ' remaining blocks: after a move, each later i22 with d2 =
                                        ' 0 enters this loop and leaves it on its first slot.
                                        If f2 = 1 Then

                                            Exit For
                                        End If
                                        ' d becomes the position of the first teachername entry
                                        ' equal to the source row's cellteach1 in column i; Exit
                                        ' For makes the first of any duplicate names win. d picks
                                        ' the cellabsence column read for both rows in the test
                                        ' below.
                                        d = 0
                                        For k22 = 1 To num
                                            If cellteach1((i2 - 1) * 7 + j2, i) = teachername(k22) Then
                                                d = k22
                                                Exit For
                                            End If
                                        Next k22 'diこの時間に

                                        ' e is found the same way, from the target row's
                                        ' cellteach1 in column i.
                                        e = 0
                                        For k22 = 1 To num
                                            If cellteach1((i22 - 1) * 7 + j22, i) = teachername(k22) Then
                                                e = k22
                                                Exit For
                                            End If
                                        Next k22 'eiの時に

                                        ' VB And does not short-circuit, so every index here is
                                        ' evaluated even after an earlier test fails. The target
                                        ' must hold a different value, must not be colour 3, "×",
                                        ' "集" or any bcontd(1 To 6), and teacher d must not be
                                        ' marked "×" in either row.
                                        If cellvalue((i2 - 1) * 7 + j2, i) <> cellvalue((i22 - 1) * 7 + j22, i) And cellcolor((i22 - 1) * 7 + j22, i) <> 3 And cellabsence((i22 - 1) * 7 + j22, d) <> "×" And cellvalue((i22 - 1) * 7 + j22, i) <> "×" And cellvalue((i22 - 1) * 7 + j22, i) <> "集" And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(2) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(1) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(3) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(4) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(5) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(6) And cellabsence((i2 - 1) * 7 + j2, d) <> "×" Then '時に既にあるかの確認！
                                            ' f6 counts reasons against the move and only grows
                                            ' across the l2 loop. The move is decided at l2 = 7,
                                            ' once every slot of the source block is counted.
                                            f6 = 0
                                            For l2 = 1 To 7
                                                ' Counts a match when the target's value already
                                                ' sits in column i of the source block at slot l2. A
                                                ' target in the source block only changes places.
                                                If cellvalue((i22 - 1) * 7 + j22, i) = cellvalue((i2 - 1) * 7 + l2, i) And i22 <> i2 Then
                                                    f6 = f6 + 1
                                                End If

                                                ' These three l loops do not depend on l2, so each
                                                ' hit is added once per slot, seven times in all.
                                                ' This one compares every column of the source row's
                                                ' cellteach1, column i included, with the target's
                                                ' cellteach1 in column i.
                                                For l = 1 To 24
                                                    If cellteach1((i2 - 1) * 7 + j2, l) = cellteach1((i22 - 1) * 7 + j22, i) Then
                                                        f6 = f6 + 1
                                                    End If
                                                Next l
                                                ' Same scan for cellteach2: a target whose second
                                                ' teacher already sits in any column of the source
                                                ' row is refused.
                                                For l = 1 To 24
                                                    If cellteach2((i2 - 1) * 7 + j2, l) = cellteach2((i22 - 1) * 7 + j22, i) Then
                                                        f6 = f6 + 1
                                                    End If
                                                Next l
                                                ' Cross scan: the target's cellteach2 in column i
                                                ' must not equal the source row's cellteach1 in any
                                                ' column.
                                                For l = 1 To 24
                                                    If cellteach1((i2 - 1) * 7 + j2, l) = cellteach2((i22 - 1) * 7 + j22, i) Then
                                                        f6 = f6 + 1
                                                    End If
                                                Next l

                                                ' The colour test repeats the one at the condition
                                                ' above, and the move is decided on the full count.
                                                If l2 = 7 And f6 = 0 And cellcolor((i22 - 1) * 7 + j22, i) <> 3 Then

                                                    ' Arguments are source row, column i and target row,
                                                    ' in that order. For example, i2 = 4, j2 = 1, i22 =
                                                    ' 2 and j22 = 6 give Changetwo(22, i, 13).
                                                    Changetwo((i2 - 1) * 7 + j2, i, (i22 - 1) * 7 + j22)

                                                    ' Setting f2 ends the j22 loop at its next check and
                                                    ' blocks further moves until k2 advances.
                                                    f2 = 1

                                                    ' This leaves only the l2 loop, which is already at
                                                    ' its last slot.
                                                    Exit For
                                                End If
                                            Next l2


                                        End If


                                    Next j22

                                End If

                            Next i22

                        End If
                        '↑が移動するもの

                    Next i
                Next k2
            Next j2
        Next i2

        '-------

        f2 = 0

        ' Pass 2 reverses the match of pass 1, comparing cellteach2 of column k2 with cellteach1
        ' of column i. The target search, the d lookup and the conflict scans are the same as in
        ' pass 1.
        For i2 = 3 To 5
            For j2 = 1 To 7
                For k2 = 1 To 24
                    f2 = 0
                    For i = 1 To 24
                        ' The source cell in column i must itself be movable. It must not be
                        ' colour 3, "×", "集" or any bcontd(1 To 6), the same markers the target is
                        ' tested against.
                        If (cellteach2((i2 - 1) * 7 + j2, k2) = cellteach1((i2 - 1) * 7 + j2, i)) And (k2 <> i) And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(4)) And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(1)) And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(2)) And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(3)) And (cellvalue((i2 - 1) * 7 + j2, i) <> "集") And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(5)) And (cellvalue((i2 - 1) * 7 + j2, i) <> "×") And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(6)) And cellcolor((i2 - 1) * 7 + j2, i) <> 3 Then

                            For i22 = 1 To 5
                                d2 = 0
                                For j22 = 1 To 7
                                    ' Same block filter as pass 1: any block other than the source
                                    ' one that already holds the source value in column i is
                                    ' passed over.
                                    If cellvalue((i2 - 1) * 7 + j2, i) = cellvalue((i22 - 1) * 7 + j22, i) And i22 <> i2 Then
                                        d2 = d2 + 1
                                    End If
                                Next j22

                                If d2 = 0 Then
                                    For j22 = 1 To 7
                                        If f2 = 1 Then

                                            Exit For
                                        End If
                                        d = 0
                                        ' d again comes from cellteach1 of column i, which is also
                                        ' the entry that matched column k2 in this pass.
                                        For k22 = 1 To num
                                            If cellteach1((i2 - 1) * 7 + j2, i) = teachername(k22) Then
                                                d = k22
                                                Exit For
                                            End If
                                        Next k22 'diこの時間に

                                        e = 0
                                        For k22 = 1 To num
                                            If cellteach1((i22 - 1) * 7 + j22, i) = teachername(k22) Then
                                                e = k22
                                                Exit For
                                            End If
                                        Next k22 'eiの時に

                                        ' Both absence tests use teacher d, so a "×" for that
                                        ' teacher in cellabsence on either the source row or the
                                        ' target row rules the target out.
                                        If cellvalue((i2 - 1) * 7 + j2, i) <> cellvalue((i22 - 1) * 7 + j22, i) And cellcolor((i22 - 1) * 7 + j22, i) <> 3 And cellabsence((i22 - 1) * 7 + j22, d) <> "×" And cellvalue((i22 - 1) * 7 + j22, i) <> "×" And cellvalue((i22 - 1) * 7 + j22, i) <> "集" And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(2) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(1) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(3) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(4) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(5) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(6) And cellabsence((i2 - 1) * 7 + j2, d) <> "×" Then '時に既にあるかの確認！
                                            f6 = 0
                                            For l2 = 1 To 7
                                                If cellvalue((i22 - 1) * 7 + j22, i) = cellvalue((i2 - 1) * 7 + l2, i) And i22 <> i2 Then
                                                    f6 = f6 + 1
                                                End If

                                                ' Any hit in these scans adds 1 on each of the seven
                                                ' l2 slots, so one shared teacher already leaves f6
                                                ' at 7 or more.
                                                For l = 1 To 24
                                                    If cellteach1((i2 - 1) * 7 + j2, l) = cellteach1((i22 - 1) * 7 + j22, i) Then
                                                        f6 = f6 + 1
                                                    End If
                                                Next l
                                                For l = 1 To 24
                                                    If cellteach2((i2 - 1) * 7 + j2, l) = cellteach2((i22 - 1) * 7 + j22, i) Then
                                                        f6 = f6 + 1
                                                    End If
                                                Next l
                                                For l = 1 To 24
                                                    If cellteach1((i2 - 1) * 7 + j2, l) = cellteach2((i22 - 1) * 7 + j22, i) Then
                                                        f6 = f6 + 1
                                                    End If
                                                Next l

                                                ' Worked count: one shared teacher gives f6 = 7; if
                                                ' the target value also appears at two slots of a
                                                ' different source block, f6 = 9. Either way the
                                                ' test fails and the next j22 is tried.
                                                If l2 = 7 And f6 = 0 And cellcolor((i22 - 1) * 7 + j22, i) <> 3 Then

                                                    Changetwo((i2 - 1) * 7 + j2, i, (i22 - 1) * 7 + j22)

                                                    f2 = 1

                                                    Exit For
                                                End If
                                            Next l2


                                        End If


                                    Next j22

                                End If

                            Next i22

                        End If
                        '↑が移動するもの

                    Next i
                Next k2
            Next j2
        Next i2

        '-------

        f2 = 0

        ' Pass 3 looks for the same cellteach1 name in two columns k2 and i of one row. As i runs
        ' from 1, both columns of a pair get a turn as the moved one, and k2 <> i keeps a cell
        ' from matching itself.
        For i2 = 3 To 5
            For j2 = 1 To 7
                For k2 = 1 To 24
                    f2 = 0
                    For i = 1 To 24
                        ' The matching test reads only the source row (i2 - 1) * 7 + j2; k2 and i
                        ' both stay inside it.
                        If (cellteach1((i2 - 1) * 7 + j2, k2) = cellteach1((i2 - 1) * 7 + j2, i)) And (k2 <> i) And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(4)) And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(1)) And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(2)) And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(3)) And (cellvalue((i2 - 1) * 7 + j2, i) <> "集") And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(5)) And (cellvalue((i2 - 1) * 7 + j2, i) <> "×") And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(6)) And cellcolor((i2 - 1) * 7 + j2, i) <> 3 Then

                            For i22 = 1 To 5
                                d2 = 0
                                For j22 = 1 To 7
                                    ' For i22 = i2 the count stays 0, so a cell can always be
                                    ' tried at other slots of its own block.
                                    If cellvalue((i2 - 1) * 7 + j2, i) = cellvalue((i22 - 1) * 7 + j22, i) And i22 <> i2 Then
                                        d2 = d2 + 1
                                    End If
                                Next j22

                                If d2 = 0 Then
                                    For j22 = 1 To 7
                                        If f2 = 1 Then

                                            Exit For
                                        End If
                                        d = 0
                                        ' If the name first appears at teachername(3), d = 3 and
                                        ' cellabsence column 3 is read for both rows. If no name
                                        ' matches, d stays 0.
                                        For k22 = 1 To num
                                            If cellteach1((i2 - 1) * 7 + j2, i) = teachername(k22) Then
                                                d = k22
                                                Exit For
                                            End If
                                        Next k22 'diこの時間に

                                        e = 0
                                        For k22 = 1 To num
                                            If cellteach1((i22 - 1) * 7 + j22, i) = teachername(k22) Then
                                                e = k22
                                                Exit For
                                            End If
                                        Next k22 'eiの時に

                                        ' The first clause skips a target that already holds the
                                        ' same value as the source cell in column i, since nothing
                                        ' would change.
                                        If cellvalue((i2 - 1) * 7 + j2, i) <> cellvalue((i22 - 1) * 7 + j22, i) And cellcolor((i22 - 1) * 7 + j22, i) <> 3 And cellabsence((i22 - 1) * 7 + j22, d) <> "×" And cellvalue((i22 - 1) * 7 + j22, i) <> "×" And cellvalue((i22 - 1) * 7 + j22, i) <> "集" And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(2) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(1) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(3) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(4) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(5) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(6) And cellabsence((i2 - 1) * 7 + j2, d) <> "×" Then '時に既にあるかの確認！
                                            f6 = 0
                                            For l2 = 1 To 7
                                                If cellvalue((i22 - 1) * 7 + j22, i) = cellvalue((i2 - 1) * 7 + l2, i) And i22 <> i2 Then
                                                    f6 = f6 + 1
                                                End If

                                                ' Column l = i of the source row is included, so the
                                                ' target is refused when its cellteach1 in column i
                                                ' equals the source's own cellteach1 there.
                                                For l = 1 To 24
                                                    If cellteach1((i2 - 1) * 7 + j2, l) = cellteach1((i22 - 1) * 7 + j22, i) Then
                                                        f6 = f6 + 1
                                                    End If
                                                Next l
                                                For l = 1 To 24
                                                    If cellteach2((i2 - 1) * 7 + j2, l) = cellteach2((i22 - 1) * 7 + j22, i) Then
                                                        f6 = f6 + 1
                                                    End If
                                                Next l
                                                For l = 1 To 24
                                                    If cellteach1((i2 - 1) * 7 + j2, l) = cellteach2((i22 - 1) * 7 + j22, i) Then
                                                        f6 = f6 + 1
                                                    End If
                                                Next l

                                                ' A target is taken only after all seven slots of
                                                ' the source block are counted, and the first
                                                ' qualifying j22 in the lowest qualifying block
                                                ' wins.
                                                If l2 = 7 And f6 = 0 And cellcolor((i22 - 1) * 7 + j22, i) <> 3 Then

                                                    Changetwo((i2 - 1) * 7 + j2, i, (i22 - 1) * 7 + j22)

                                                    f2 = 1

                                                    Exit For
                                                End If
                                            Next l2


                                        End If


                                    Next j22

                                End If

                            Next i22

                        End If
                        '↑が移動するもの

                    Next i
                Next k2
            Next j2
        Next i2

        '-------

        f2 = 0

        ' Pass 4 compares cellteach2 across columns. Because i starts at k2 + 1, each unordered
        ' pair is tested once and only the higher column i can be moved; k2 = 24 gives an empty i
        ' loop, and k2 <> i always holds here.
        For i2 = 3 To 5
            For j2 = 1 To 7
                For k2 = 1 To 24
                    f2 = 0
                    For i = k2 + 1 To 24
                        ' Apart from the cellteach2 match, this carries the same movability test
                        ' on the source cell as the other passes.
                        If (cellteach2((i2 - 1) * 7 + j2, k2) = cellteach2((i2 - 1) * 7 + j2, i)) And (k2 <> i) And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(4)) And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(1)) And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(2)) And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(3)) And (cellvalue((i2 - 1) * 7 + j2, i) <> "集") And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(5)) And (cellvalue((i2 - 1) * 7 + j2, i) <> "×") And (cellvalue((i2 - 1) * 7 + j2, i) <> bcontd(6)) And cellcolor((i2 - 1) * 7 + j2, i) <> 3 Then

                            For i22 = 1 To 5
                                d2 = 0
                                For j22 = 1 To 7
                                    If cellvalue((i2 - 1) * 7 + j2, i) = cellvalue((i22 - 1) * 7 + j22, i) And i22 <> i2 Then
                                        d2 = d2 + 1
                                    End If
                                Next j22

                                If d2 = 0 Then
                                    For j22 = 1 To 7
                                        If f2 = 1 Then

                                            Exit For
                                        End If
                                        d = 0
                                        For k22 = 1 To num
                                            ' In this pass d is looked up from cellteach2, so the
                                            ' absence tests below follow the source cell's second
                                            ' teacher entry.
                                            If cellteach2((i2 - 1) * 7 + j2, i) = teachername(k22) Then
                                                d = k22
                                                Exit For
                                            End If
                                        Next k22 'diこの時間に

                                        e = 0
                                        For k22 = 1 To num
                                            ' e likewise reads the target row's cellteach2 in
                                            ' column i.
                                            If cellteach2((i22 - 1) * 7 + j22, i) = teachername(k22) Then
                                                e = k22
                                                Exit For
                                            End If
                                        Next k22 'eiの時に

                                        ' The target must pass the same marker, colour and absence
                                        ' tests as before, now with d taken from cellteach2.
                                        If cellvalue((i2 - 1) * 7 + j2, i) <> cellvalue((i22 - 1) * 7 + j22, i) And cellcolor((i22 - 1) * 7 + j22, i) <> 3 And cellabsence((i22 - 1) * 7 + j22, d) <> "×" And cellvalue((i22 - 1) * 7 + j22, i) <> "×" And cellvalue((i22 - 1) * 7 + j22, i) <> "集" And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(2) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(1) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(3) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(4) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(5) And cellvalue((i22 - 1) * 7 + j22, i) <> bcontd(6) And cellabsence((i2 - 1) * 7 + j2, d) <> "×" Then '時に既にあるかの確認！
                                            f6 = 0
                                            For l2 = 1 To 7
                                                If cellvalue((i22 - 1) * 7 + j22, i) = cellvalue((i2 - 1) * 7 + l2, i) And i22 <> i2 Then
                                                    f6 = f6 + 1
                                                End If

                                                ' The three scans run in a different order here but
                                                ' make the same three comparisons as in the earlier
                                                ' passes, so f6 is zero in exactly the same cases.
                                                For l = 1 To 24
                                                    If cellteach2((i2 - 1) * 7 + j2, l) = cellteach2((i22 - 1) * 7 + j22, i) Then
                                                        f6 = f6 + 1
                                                    End If
                                                Next l
                                                For l = 1 To 24
                                                    If cellteach1((i2 - 1) * 7 + j2, l) = cellteach1((i22 - 1) * 7 + j22, i) Then
                                                        f6 = f6 + 1
                                                    End If
                                                Next l
                                                For l = 1 To 24
                                                    If cellteach1((i2 - 1) * 7 + j2, l) = cellteach2((i22 - 1) * 7 + j22, i) Then
                                                        f6 = f6 + 1
                                                    End If
                                                Next l

                                                ' A move decided here is the last that the method
                                                ' makes. The f2 flag still stops further moves for
                                                ' this k2 through the j22 checks.
                                                If l2 = 7 And f6 = 0 And cellcolor((i22 - 1) * 7 + j22, i) <> 3 Then

                                                    ' Same argument order as the other passes: source
                                                    ' row, column i, target row.
                                                    Changetwo((i2 - 1) * 7 + j2, i, (i22 - 1) * 7 + j22)

                                                    f2 = 1

                                                    Exit For
                                                End If
                                            Next l2


                                        End If


                                    Next j22

                                End If

                            Next i22

                        End If
                        '↑が移動するもの

                    Next i
                Next k2
            Next j2
        Next i2
    End Sub

End Class
