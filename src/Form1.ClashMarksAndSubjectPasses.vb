' Checks a class-by-period timetable and reduces clashes in it, working on arrays shared across
' Form1: rows 1–24 are classes, and columns 1–35 are periods in five blocks of seven, shown in
' DataGridView1 shifted by one row and one column. 入力処理 builds cellvalue from cellsubject, applies
' the subjectorigin→subjectchange substitutions and flags bcontd cells as fixed (cellcolor 3, red
' text). The two check routines first call FirstProcess, TeacherSubject and TeacherPiecesHours,
' then colour teacher clashes yellow and same-subject repeats within a block cyan; 重複確認Form1 also
' colours teachers shared with a 体 cell blue. The three 教科重複 routines pass a repeated subject cell
' and a chosen cell in another block to Changetwo, differing only in scan order and starting
' blocks. Within this file only 入力処理 sets cellcolor to 3, so every skip of fixed cells depends on
' it having run.
Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '重複確認を行い、重複があれば色を変える関数
    Public Function 重複確認組込() As Integer
        'ファイル選択、読み込み、配列への格納の関数を実行
        FirstProcess()
        'g-subject-sortファイルからcellteach1、cellteach2へ代入、sortの実行
        TeacherSubject()
        'teachername( のpiecesとhourとcalc_注意　の用紙に教員とDNをtextから代入(教員の名前、総コマ、残り1処理は半期間でコマ1にむけてコマ数を増やす処理、コマ2は半期間でコマ2にむけてコマ数を増やす処理をする)
        TeacherPiecesHours()
        ' Gets one added per highlight from all three checks below, so a single clash can add more
        ' than one; 0 means nothing was painted.
        Dim count As Integer = 0
        '同一クラス(列ごと)で重複があれば色を変える。
        Dim line As Integer
        Dim pcik As Integer
        ' Array row line and column pcik are painted at grid row line+1 and cell pcik+1, so the
        ' grid carries one extra leading row and column.
        For line = 1 To 24 'line 行
            For pcik = 1 To 35 'pcik 列
                Dim plus As Integer
                ' plus starts after line, so each class pair is compared once per period. "×" (no
                ' lesson) is no teacher.
                For plus = line + 1 To 24
                    ' A clash is the first teacher of the earlier row equalling either teacher of
                    ' the later row in the same period; for example, rows 3 and 10 sharing a
                    ' teacher at column 12 paint grid rows 4 and 11, cell 13.
                    If cellteach1(pcik, line) <> "×" And (cellteach1(pcik, line) = cellteach1(pcik, plus) Or cellteach1(pcik, line) = cellteach2(pcik, plus)) Then
                        ' A fixed cell (cellcolor 3) in the earlier row suppresses the pair; the
                        ' later row's flag is not looked at.
                        If cellcolor(pcik, line) <> 3 Then
                            DataGridView1.Rows(line + 1).Cells(pcik + 1).Style.BackColor = Color.Yellow
                            DataGridView1.Rows(plus + 1).Cells(pcik + 1).Style.BackColor = Color.Yellow '重複させる色のコード
                            count = count + 1
                        End If
                    End If
                Next
            Next
        Next

        '同一科目(行ごと)で重複があれば色を変える。
        Dim cell As Integer
        Dim picy As Integer
        ' Each value of cell selects one seven-column block; cell=2 covers columns 8–14.
        For cell = 1 To 5
            For picy = 1 To 24
                Dim p1 As Integer
                Dim p2 As Integer
                ' i takes the first six columns of the block and j takes the last six: cell=2
                ' gives i 8–13 and j 9–14. Every pair of distinct columns is therefore met at
                ' least once, and pairs with both ends in 9–13 are met in both orders, adding 2 to
                ' count.
                p1 = (cell - 1) * 7 + 1
                p2 = (cell - 1) * 7 + 6
                Dim i As Integer
                For i = p1 To p2
                    Dim j As Integer
                    Dim j1 As Integer
                    Dim j2 As Integer
                    j1 = (cell - 1) * 7 + 2
                    j2 = (cell - 1) * 7 + 7
                    For j = j1 To j2
                        ' Marks a subject that appears twice in one row within the same block,
                        ' ignoring "×".
                        If cellvalue(i, picy) = cellvalue(j, picy) And i <> j And cellvalue(i, picy) <> "×" Then
                            ' Subjects equal to bcontd(1) through bcontd(6) may repeat within a
                            ' block without being marked.
                            If cellvalue(i, picy) <> bcontd(1) And cellvalue(i, picy) <> bcontd(2) And cellvalue(i, picy) <> bcontd(3) And cellvalue(i, picy) <> bcontd(4) And cellvalue(i, picy) <> bcontd(5) And cellvalue(i, picy) <> bcontd(6) Then
                                DataGridView1.Rows(picy + 1).Cells(i + 1).Style.BackColor = Color.Cyan
                                DataGridView1.Rows(picy + 1).Cells(j + 1).Style.BackColor = Color.Cyan '重複させる色のコード
                                count = count + 1
                            End If
                        End If
                    Next
                Next
            Next
        Next


        Dim teach As Integer
        Dim pcikup As Integer
        Dim teachname As Integer
        ' num bounds the teachername list; when num is 0 this check does nothing.
        For teach = 1 To num
            For pcikup = 1 To 35
                ' For this column and teacher, a cellteacherpieces value above 1 makes every row
                ' that names the teacher in that column yellow.
                If cellteacherpieces(pcikup, teach) > 1 Then
                    For teachname = 1 To 24
                        ' Both teacher slots are tested separately, so a row naming the teacher in
                        ' both adds 2 to count.
                        If cellteach1(pcikup, teachname) = teachername(teach) Then
                            DataGridView1.Rows(teachname + 1).Cells(pcikup + 1).Style.BackColor = Color.Yellow
                            count = count + 1
                        End If
                        If cellteach2(pcikup, teachname) = teachername(teach) Then
                            DataGridView1.Rows(teachname + 1).Cells(pcikup + 1).Style.BackColor = Color.Yellow
                            count = count + 1
                        End If
                    Next
                End If
            Next
        Next
        ' The caller receives the total number of highlights, not the number of distinct clashing
        ' cells.
        Return count
    End Function
    '重複を確認する関数(初期表示用)
    Public Sub 重複確認Form1()
        'ファイル選択、読み込み、配列への格納の関数を実行
        FirstProcess()
        'g-subject-sortファイルからcellteach1、cellteach2へ代入、sortの実行
        TeacherSubject()
        'teachername( のpiecesとhourとcalc_注意　の用紙に教員とDNをtextから代入(教員の名前、総コマ、残り1処理は半期間でコマ1にむけてコマ数を増やす処理、コマ2は半期間でコマ2にむけてコマ数を増やす処理をする)
        TeacherPiecesHours()
        'checkの用紙に重複を表示
        Dim line As Integer
        Dim pcik As Integer
        ' Runs the same three checks as 重複確認組込, with the same rules and colours but no count, and
        ' then adds the 体 check below.
        For line = 1 To 24 'line 行
            For pcik = 1 To 35 'pcik 列
                Dim plus As Integer
                For plus = line + 1 To 24
                    If cellteach1(pcik, line) <> "×" And (cellteach1(pcik, line) = cellteach1(pcik, plus) Or cellteach1(pcik, line) = cellteach2(pcik, plus)) Then
                        If cellcolor(pcik, line) <> 3 Then
                            DataGridView1.Rows(line + 1).Cells(pcik + 1).Style.BackColor = Color.Yellow
                            DataGridView1.Rows(plus + 1).Cells(pcik + 1).Style.BackColor = Color.Yellow '重複させる色のコード
                        End If
                    End If
                Next
            Next
        Next

        '同一科目(行ごと)で重複があれば色を変える。
        Dim cell As Integer
        Dim picy As Integer
        For cell = 1 To 5
            For picy = 1 To 24
                Dim p1 As Integer
                Dim p2 As Integer
                p1 = (cell - 1) * 7 + 1
                p2 = (cell - 1) * 7 + 6
                Dim i As Integer
                For i = p1 To p2
                    Dim j As Integer
                    Dim j1 As Integer
                    Dim j2 As Integer
                    j1 = (cell - 1) * 7 + 2
                    j2 = (cell - 1) * 7 + 7
                    For j = j1 To j2
                        If cellvalue(i, picy) = cellvalue(j, picy) And i <> j And cellvalue(i, picy) <> "×" Then
                            ' The same bcontd exemption applies here, so fixed subjects never turn
                            ' cyan.
                            If cellvalue(i, picy) <> bcontd(1) And cellvalue(i, picy) <> bcontd(2) And cellvalue(i, picy) <> bcontd(3) And cellvalue(i, picy) <> bcontd(4) And cellvalue(i, picy) <> bcontd(5) And cellvalue(i, picy) <> bcontd(6) Then
                                DataGridView1.Rows(picy + 1).Cells(i + 1).Style.BackColor = Color.Cyan
                                DataGridView1.Rows(picy + 1).Cells(j + 1).Style.BackColor = Color.Cyan '重複させる色のコード
                            End If
                        End If
                    Next
                Next
            Next
        Next
        'num
        Dim teach As Integer
        Dim pcikup As Integer
        Dim teachname As Integer
        For teach = 1 To num
            For pcikup = 1 To 35
                ' The threshold of 1 matches the counting version above, so both routines paint
                ' the same cells.
                If cellteacherpieces(pcikup, teach) > 1 Then
                    For teachname = 1 To 24
                        If cellteach1(pcikup, teachname) = teachername(teach) Then
                            DataGridView1.Rows(teachname + 1).Cells(pcikup + 1).Style.BackColor = Color.Yellow
                        End If
                        If cellteach2(pcikup, teachname) = teachername(teach) Then
                            DataGridView1.Rows(teachname + 1).Cells(pcikup + 1).Style.BackColor = Color.Yellow
                        End If
                    Next
                End If
            Next
        Next
        '体育重複確認
        Dim point2 As Integer
        Dim co As Integer
        Dim point As Integer

        ' Each 体 cell is compared against every other row in the same column whose subject is not
        ' 体, so classes that share a 体 lesson are not flagged against each other.
        For point2 = 1 To 24
            For co = 1 To 35
                If cellvalue(co, point2) = "体" Then
                    For point = 1 To 24
                        ' LightBlue marks the other row's first teacher matching either teacher of
                        ' the 体 cell.
                        If cellteach1(co, point) = cellteach1(co, point2) And point <> point2 And cellvalue(co, point) <> "体" Then
                            DataGridView1.Rows(point2 + 1).Cells(co + 1).Style.BackColor = Color.LightBlue
                            DataGridView1.Rows(point + 1).Cells(co + 1).Style.BackColor = Color.LightBlue
                        End If
                        If cellteach1(co, point) = cellteach2(co, point2) And point <> point2 And cellvalue(co, point) <> "体" Then
                            DataGridView1.Rows(point2 + 1).Cells(co + 1).Style.BackColor = Color.LightBlue
                            DataGridView1.Rows(point + 1).Cells(co + 1).Style.BackColor = Color.LightBlue
                        End If
                        ' SkyBlue marks the other row's second teacher matching either teacher of
                        ' the 体 cell. These tests run after the LightBlue ones, so a pair that
                        ' matches both ways ends up SkyBlue. All blue colours are set after the
                        ' yellow and cyan passes and replace them on the same cells.
                        If cellteach2(co, point) = cellteach2(co, point2) And point <> point2 And cellvalue(co, point) <> "体" Then
                            DataGridView1.Rows(point2 + 1).Cells(co + 1).Style.BackColor = Color.SkyBlue
                            DataGridView1.Rows(point + 1).Cells(co + 1).Style.BackColor = Color.SkyBlue
                        End If
                        If cellteach2(co, point) = cellteach1(co, point2) And point <> point2 And cellvalue(co, point) <> "体" Then
                            DataGridView1.Rows(point2 + 1).Cells(co + 1).Style.BackColor = Color.SkyBlue
                            DataGridView1.Rows(point + 1).Cells(co + 1).Style.BackColor = Color.SkyBlue
                        End If
                    Next
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds cellvalue from cellsubject, applies the subject substitutions, then flags fixed
    ''' cells. The checks and the moves read cellvalue and cellcolor afterwards.
    ''' </summary>
    Public Sub 入力処理()
        Dim pcik As Integer
        Dim line As Integer
        ' Here the outer pcik runs over rows 1–24 and the inner line runs over columns 1–35, the
        ' reverse of the names' use in the checks; the array index order (column, row) is still
        ' the same.
        For pcik = 1 To 24
            For line = 1 To 35
                cellvalue(line, pcik) = cellsubject(line, pcik)
            Next
        Next
        Dim co As Integer
        ' The twelve substitutions run in order over the whole grid, so a value written by an
        ' earlier pair is replaced again if it equals a later subjectorigin.
        For co = 1 To 12
            Dim pik As Integer
            Dim lion As Integer
            For pik = 1 To 24
                For lion = 1 To 35
                    If cellvalue(lion, pik) = subjectorigin(co) Then
                        cellvalue(lion, pik) = subjectchange(co)
                    Else
                    End If
                Next
            Next
        Next

        '固定色
        Dim lion2 As Integer
        Dim pik2 As Integer
        For pik2 = 1 To 24
            For lion2 = 1 To 35
                Dim mushi As Integer
                For mushi = 1 To 6
                    ' The test is on cellsubject, the value before substitution, against
                    ' bcontd(1)–bcontd(6). Nothing here resets cellcolor, so a cell once set to 3
                    ' stays 3 on later calls.
                    If cellsubject(lion2, pik2) = bcontd(mushi) Then
                        cellcolor(lion2, pik2) = 3
                        DataGridView1.Rows(pik2 + 1).Cells(lion2 + 1).Style.ForeColor = Color.Red
                    End If
                Next
            Next
        Next
    End Sub
    '時間割編成時、同一科目の重複を軽減する関数
    Public Sub 教科重複処理()
        Dim p As Integer
        Dim i As Integer
        Dim i2 As Integer
        Dim j As Integer
        Dim k As Integer
        Dim sum As Integer
        Dim tno As Integer
        Dim tno2 As Integer
        Dim time As Integer
        Dim todoke As Integer
        Dim todoke2 As Integer
        Dim ji As Integer
        Dim honi As Integer
        Dim count As Integer = 0
        ' For each row and block, finds two cells holding the same subject that is not fixed and
        ' not "×", and tries to swap cell j with a cell in another block that lacks that subject.
        For i = 1 To 24
            For p = 1 To 5
                count = 0
                For i2 = 1 To 7
                    For j = 1 To 7
                        ' Pairs are taken in both orders, so either cell of a repeated pair may be
                        ' the one moved; j is always the moved cell.
                        If cellvalue(i2 + (p - 1) * 7, i) = cellvalue(j + (p - 1) * 7, i) And cellcolor(i2 + (p - 1) * 7, i) <> 3 And cellvalue(i2 + (p - 1) * 7, i) <> "×" And cellcolor(j + (p - 1) * 7, i) <> 3 Then
                            If i2 <> j Then
                                ' sum counts how often j's subject already appears in block k of
                                ' this row. For k=p the p<>k test keeps sum at 0, but the
                                ' candidate test below also needs p<>k, so the own block never
                                ' receives a swap.
                                For k = 1 To 5
                                    sum = 0
                                    For time = 1 To 7
                                        If cellvalue(j + (p - 1) * 7, i) = cellvalue(time + (k - 1) * 7, i) And p <> k Then
                                            sum = sum + 1
                                        End If
                                    Next
                                    '重複を打開
                                    If sum = 0 Then
                                        ' Each slot of block k is a candidate target.
                                        For time = 1 To 7
                                            '一つのティーチャーのみ実験
                                            '交換する自分の科目の科目名
                                            tno = 0
                                            ' tno is the index of the first teachername entry
                                            ' matching cell j's first teacher, and stays 0 if none
                                            ' matches.
                                            For ji = 1 To num
                                                If cellteach1(j + (p - 1) * 7, i) = teachername(ji) Then
                                                    tno = ji
                                                    Exit For
                                                End If
                                            Next
                                            '交換相手の科目
                                            tno2 = 0
                                            ' tno2 is found the same way for the target cell's
                                            ' first teacher.
                                            For ji = 1 To num
                                                If cellteach1(time + (k - 1) * 7, i) = teachername(ji) Then
                                                    tno2 = ji
                                                    Exit For
                                                End If
                                            Next
                                            '自分以外に重複があるか
                                            If cellvalue(time + (k - 1) * 7, i) <> cellvalue(j + (p - 1) * 7, i) And p <> k And cellcolor(time + (k - 1) * 7, i) <> 3 And cellabsence(time + (k - 1) * 7, tno) <> "×" And cellvalue(time + (k - 1) * 7, i) <> "×" And cellvalue(time + (k - 1) * 7, i) <> bcontd(3) And cellvalue(time + (k - 1) * 7, i) <> bcontd(2) And cellvalue(time + (k - 1) * 7, i) <> bcontd(1) And cellvalue(time + (k - 1) * 7, i) <> bcontd(4) And cellvalue(time + (k - 1) * 7, i) <> bcontd(5) And cellvalue(time + (k - 1) * 7, i) <> bcontd(6) And cellabsence(j + (p - 1) * 7, tno2) <> "×" Then
                                                honi = 0
                                                '交換相手の科目+時点で重複している科目数
                                                For todoke = 1 To 24
                                                    ' honi counts rows whose first teacher at the target
                                                    ' column is j's first teacher, meaning j's teacher
                                                    ' is already busy in that period. This includes the
                                                    ' target cell itself.
                                                    If cellteach1(time + (k - 1) * 7, todoke) = cellteach1(j + (p - 1) * 7, i) Then
                                                        honi = honi + 1
                                                    End If
                                                Next
                                                '交換相手の科目が交換する自分の科目と重複しているかの判定
                                                For todoke2 = 1 To 7
                                                    ' This adds to honi when block k of this row already
                                                    ' holds j's subject.
                                                    If cellvalue(todoke2 + (k - 1) * 7, i) = cellvalue(j + (p - 1) * 7, i) Then
                                                        honi = honi + 1
                                                    End If
                                                    ' This loop counts rows in the i2 column (the other
                                                    ' cell of the repeated pair) whose teachers match
                                                    ' the target cell's teachers, in the three pairings
                                                    ' below.
                                                    For todoke = 1 To 24
                                                        If cellteach1(i2 + (p - 1) * 7, todoke) = cellteach1(time + (k - 1) * 7, i) Then
                                                            honi = honi + 1
                                                        End If
                                                        If cellteach2(i2 + (p - 1) * 7, todoke) = cellteach2(time + (k - 1) * 7, i) Then
                                                            honi = honi + 1
                                                        End If
                                                        If cellteach1(i2 + (p - 1) * 7, todoke) = cellteach2(time + (k - 1) * 7, i) Then
                                                            honi = honi + 1
                                                        End If
                                                    Next
                                                    If honi = 0 And cellcolor(time + (k - 1) * 7, i) <> 3 Then
                                                        Changetwo(j + (p - 1) * 7, i, time + (k - 1) * 7)
                                                        count = 1
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        Next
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
    ''' Uses the same tests and call to Changetwo as 教科重複処理, but scans rows, blocks, cell pairs,
    ''' target blocks and target slots from high to low, favouring later rows and columns when
    ''' several targets qualify.
    ''' </summary>
    Public Sub 教科重複逆処理()
        Dim p As Integer
        Dim i As Integer
        Dim i2 As Integer
        Dim j As Integer
        Dim k As Integer
        Dim sum As Integer
        Dim tno As Integer
        Dim tno2 As Integer
        Dim time As Integer
        Dim todoke As Integer
        Dim todoke2 As Integer
        Dim ji As Integer
        Dim honi As Integer
        Dim count As Integer = 0
        For i = 24 To 1 Step -1
            For p = 5 To 1 Step -1
                count = 0
                For i2 = 7 To 1 Step -1
                    For j = 7 To 1 Step -1
                        ' The pairing rule is unchanged: both cells must share a subject that is
                        ' not "×", and neither may be fixed.
                        If cellvalue(i2 + (p - 1) * 7, i) = cellvalue(j + (p - 1) * 7, i) And cellcolor(i2 + (p - 1) * 7, i) <> 3 And cellvalue(i2 + (p - 1) * 7, i) <> "×" And cellcolor(j + (p - 1) * 7, i) <> 3 Then
                            If i2 <> j Then
                                For k = 5 To 1 Step -1
                                    sum = 0
                                    For time = 1 To 7
                                        If cellvalue(j + (p - 1) * 7, i) = cellvalue(time + (k - 1) * 7, i) And p <> k Then
                                            sum = sum + 1
                                        End If
                                    Next
                                    '重複を打開
                                    If sum = 0 Then
                                        ' Target slots are tried from the last period of block k
                                        ' backwards.
                                        For time = 7 To 1 Step -1
                                            '一つのティーチャーのみ実験
                                            '交換する自分の科目の科目名
                                            tno = 0
                                            For ji = 1 To num
                                                If cellteach1(j + (p - 1) * 7, i) = teachername(ji) Then
                                                    tno = ji
                                                    Exit For
                                                End If
                                            Next
                                            '交換相手の科目
                                            tno2 = 0
                                            For ji = 1 To num
                                                If cellteach1(time + (k - 1) * 7, i) = teachername(ji) Then
                                                    tno2 = ji
                                                    Exit For
                                                End If
                                            Next
                                            '自分以外に重複があるか
                                            If cellvalue(time + (k - 1) * 7, i) <> cellvalue(j + (p - 1) * 7, i) And p <> k And cellcolor(time + (k - 1) * 7, i) <> 3 And cellabsence(time + (k - 1) * 7, tno) <> "×" And cellvalue(time + (k - 1) * 7, i) <> "×" And cellvalue(time + (k - 1) * 7, i) <> bcontd(3) And cellvalue(time + (k - 1) * 7, i) <> bcontd(2) And cellvalue(time + (k - 1) * 7, i) <> bcontd(1) And cellvalue(time + (k - 1) * 7, i) <> bcontd(4) And cellvalue(time + (k - 1) * 7, i) <> bcontd(5) And cellvalue(time + (k - 1) * 7, i) <> bcontd(6) And cellabsence(j + (p - 1) * 7, tno2) <> "×" Then
                                                honi = 0
                                                '交換相手の科目+時点で重複している科目数
                                                For todoke = 24 To 1 Step -1
                                                    If cellteach1(time + (k - 1) * 7, todoke) = cellteach1(j + (p - 1) * 7, i) Then
                                                        honi = honi + 1
                                                    End If
                                                Next
                                                '交換相手の科目が交換する自分の科目と重複しているかの判定
                                                For todoke2 = 7 To 1 Step -1
                                                    If cellvalue(todoke2 + (k - 1) * 7, i) = cellvalue(j + (p - 1) * 7, i) Then
                                                        honi = honi + 1
                                                    End If
                                                    For todoke = 1 To 24
                                                        If cellteach1(i2 + (p - 1) * 7, todoke) = cellteach1(time + (k - 1) * 7, i) Then
                                                            honi = honi + 1
                                                        End If
                                                        If cellteach2(i2 + (p - 1) * 7, todoke) = cellteach2(time + (k - 1) * 7, i) Then
                                                            honi = honi + 1
                                                        End If
                                                        If cellteach1(i2 + (p - 1) * 7, todoke) = cellteach2(time + (k - 1) * 7, i) Then
                                                            honi = honi + 1
                                                        End If
                                                    Next
                                                    If honi = 0 And cellcolor(time + (k - 1) * 7, i) <> 3 Then
                                                        Changetwo(j + (p - 1) * 7, i, time + (k - 1) * 7)
                                                        count = 1
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        Next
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
    ''' Follows the same rules as 教科重複処理, scanning forwards.
    ''' </summary>
    Public Sub 教科重複1処理()
        Dim p As Integer
        Dim i As Integer
        Dim i2 As Integer
        Dim j As Integer
        Dim k As Integer
        Dim sum As Integer
        Dim tno As Integer
        Dim tno2 As Integer
        Dim time As Integer
        Dim todoke As Integer
        Dim todoke2 As Integer
        Dim ji As Integer
        Dim honi As Integer
        Dim count As Integer = 0
        For i = 1 To 24
            ' Repeats are only looked for in blocks 3–5 (columns 15–35), while target blocks k
            ' still range over 1–5. A repeat inside block 1 or 2 is therefore left alone, although
            ' cells there can still be chosen as targets.
            For p = 3 To 5
                count = 0
                For i2 = 1 To 7
                    For j = 1 To 7
                        If cellvalue(i2 + (p - 1) * 7, i) = cellvalue(j + (p - 1) * 7, i) And cellcolor(i2 + (p - 1) * 7, i) <> 3 And cellvalue(i2 + (p - 1) * 7, i) <> "×" And cellcolor(j + (p - 1) * 7, i) <> 3 Then
                            If i2 <> j Then
                                For k = 1 To 5
                                    sum = 0
                                    For time = 1 To 7
                                        If cellvalue(j + (p - 1) * 7, i) = cellvalue(time + (k - 1) * 7, i) And p <> k Then
                                            sum = sum + 1
                                        End If
                                    Next
                                    '重複を打開
                                    If sum = 0 Then
                                        For time = 1 To 7
                                            '一つのティーチャーのみ実験
                                            '交換する自分の科目の科目名
                                            tno = 0
                                            For ji = 1 To num
                                                If cellteach1(j + (p - 1) * 7, i) = teachername(ji) Then
                                                    tno = ji
                                                    Exit For
                                                End If
                                            Next
                                            '交換相手の科目
                                            tno2 = 0
                                            For ji = 1 To num
                                                If cellteach1(time + (k - 1) * 7, i) = teachername(ji) Then
                                                    tno2 = ji
                                                    Exit For
                                                End If
                                            Next
                                            '自分以外に重複があるか
                                            If cellvalue(time + (k - 1) * 7, i) <> cellvalue(j + (p - 1) * 7, i) And p <> k And cellcolor(time + (k - 1) * 7, i) <> 3 And cellabsence(time + (k - 1) * 7, tno) <> "×" And cellvalue(time + (k - 1) * 7, i) <> "×" And cellvalue(time + (k - 1) * 7, i) <> bcontd(3) And cellvalue(time + (k - 1) * 7, i) <> bcontd(2) And cellvalue(time + (k - 1) * 7, i) <> bcontd(1) And cellvalue(time + (k - 1) * 7, i) <> bcontd(4) And cellvalue(time + (k - 1) * 7, i) <> bcontd(5) And cellvalue(time + (k - 1) * 7, i) <> bcontd(6) And cellabsence((p - 1) * 7 + j, tno2) <> "×" Then
                                                honi = 0
                                                '交換相手の科目+時点で重複している科目数
                                                For todoke = 1 To 24
                                                    If cellteach1(time + (k - 1) * 7, todoke) = cellteach1(j + (p - 1) * 7, i) Then
                                                        honi = honi + 1
                                                    End If
                                                Next
                                                '交換相手の科目が交換する自分の科目と重複しているかの判定
                                                For todoke2 = 1 To 7
                                                    If cellvalue(todoke2 + (k - 1) * 7, i) = cellvalue(j + (p - 1) * 7, i) Then
                                                        honi = honi + 1
                                                    End If
                                                    For todoke = 1 To 24
                                                        If cellteach1(i2 + (p - 1) * 7, todoke) = cellteach1(time + (k - 1) * 7, i) Then
                                                            honi = honi + 1
                                                        End If
                                                        If cellteach2(i2 + (p - 1) * 7, todoke) = cellteach2(time + (k - 1) * 7, i) Then
                                                            honi = honi + 1
                                                        End If
                                                        If cellteach1(i2 + (p - 1) * 7, todoke) = cellteach2(time + (k - 1) * 7, i) Then
                                                            honi = honi + 1
                                                        End If
                                                    Next
                                                    ' A zero honi moves the cell exactly as in the other
                                                    ' two routines. For example, p=3, j=2 gives source
                                                    ' column 16.
                                                    If honi = 0 And cellcolor(time + (k - 1) * 7, i) <> 3 Then
                                                        Changetwo(j + (p - 1) * 7, i, time + (k - 1) * 7)
                                                        count = 1
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        End If
                    Next
                Next
            Next
        Next
    End Sub
End Class
