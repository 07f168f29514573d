' Lets the user fill an 8-block grade-1 grid of teacher names, then copy and paste rectangles
' inside it, save it to a text file and load it back. Each block is four grid columns by 28 rows,
' starting five columns apart at columns 2, 7, … 37. Saving, loading and AutoLoad all mirror the
' grid into Form1's grade1(block, row, column) array. They also set this form's ready flag, except
' the manual load, which leaves it alone. The copy handler records a range from ro1/co1 and
' ro2/co2. The paste handler writes that range back at whatever ro1/co1 hold when it runs.
Partial Public Class Form4
    Inherits Form

    '---ボタン押すと各教科の先生が入る
    Private Sub Button53_Click(sender As Object, e As EventArgs) Handles Button53.Click
        ' Every handler from Button53 to Button96 puts its own caption into TextBox15 and only
        ' then calls Copywork, so that order must be kept if a handler is added or changed.
        TextBox15.Text = Button53.Text
        Copywork()
    End Sub
    Private Sub Button54_Click(sender As Object, e As EventArgs) Handles Button54.Click
        TextBox15.Text = Button54.Text
        Copywork()
    End Sub
    Private Sub Button55_Click(sender As Object, e As EventArgs) Handles Button55.Click
        TextBox15.Text = Button55.Text
        Copywork()
    End Sub
    Private Sub Button56_Click(sender As Object, e As EventArgs) Handles Button56.Click
        TextBox15.Text = Button56.Text
        Copywork()
    End Sub
    Private Sub Button57_Click(sender As Object, e As EventArgs) Handles Button57.Click
        TextBox15.Text = Button57.Text
        Copywork()
    End Sub
    Private Sub Button58_Click(sender As Object, e As EventArgs) Handles Button58.Click
        TextBox15.Text = Button58.Text
        Copywork()
    End Sub
    Private Sub Button59_Click(sender As Object, e As EventArgs) Handles Button59.Click
        TextBox15.Text = Button59.Text
        Copywork()
    End Sub
    Private Sub Button60_Click(sender As Object, e As EventArgs) Handles Button60.Click
        TextBox15.Text = Button60.Text
        Copywork()
    End Sub
    Private Sub Button61_Click(sender As Object, e As EventArgs) Handles Button61.Click
        TextBox15.Text = Button61.Text
        Copywork()
    End Sub
    Private Sub Button62_Click(sender As Object, e As EventArgs) Handles Button62.Click
        TextBox15.Text = Button62.Text
        Copywork()
    End Sub
    Private Sub Button63_Click(sender As Object, e As EventArgs) Handles Button63.Click
        TextBox15.Text = Button63.Text
        Copywork()
    End Sub
    Private Sub Button64_Click(sender As Object, e As EventArgs) Handles Button64.Click
        TextBox15.Text = Button64.Text
        Copywork()
    End Sub
    Private Sub Button65_Click(sender As Object, e As EventArgs) Handles Button65.Click
        TextBox15.Text = Button65.Text
        Copywork()
    End Sub
    Private Sub Button66_Click(sender As Object, e As EventArgs) Handles Button66.Click
        TextBox15.Text = Button66.Text
        Copywork()
    End Sub
    Private Sub Button67_Click(sender As Object, e As EventArgs) Handles Button67.Click
        TextBox15.Text = Button67.Text
        Copywork()
    End Sub
    Private Sub Button68_Click(sender As Object, e As EventArgs) Handles Button68.Click
        TextBox15.Text = Button68.Text
        Copywork()
    End Sub
    Private Sub Button69_Click(sender As Object, e As EventArgs) Handles Button69.Click
        TextBox15.Text = Button69.Text
        Copywork()
    End Sub
    Private Sub Button70_Click(sender As Object, e As EventArgs) Handles Button70.Click
        TextBox15.Text = Button70.Text
        Copywork()
    End Sub
    Private Sub Button71_Click(sender As Object, e As EventArgs) Handles Button71.Click
        TextBox15.Text = Button71.Text
        Copywork()
    End Sub
    Private Sub Button72_Click(sender As Object, e As EventArgs) Handles Button72.Click
        TextBox15.Text = Button72.Text
        Copywork()
    End Sub
    Private Sub Button73_Click(sender As Object, e As EventArgs) Handles Button73.Click
        TextBox15.Text = Button73.Text
        Copywork()
    End Sub
    Private Sub Button74_Click(sender As Object, e As EventArgs) Handles Button74.Click
        TextBox15.Text = Button74.Text
        Copywork()
    End Sub
    Private Sub Button75_Click(sender As Object, e As EventArgs) Handles Button75.Click
        TextBox15.Text = Button75.Text
        Copywork()
    End Sub
    Private Sub Button76_Click(sender As Object, e As EventArgs) Handles Button76.Click
        TextBox15.Text = Button76.Text
        Copywork()
    End Sub
    Private Sub Button77_Click(sender As Object, e As EventArgs) Handles Button77.Click
        TextBox15.Text = Button77.Text
        Copywork()
    End Sub
    Private Sub Button78_Click(sender As Object, e As EventArgs) Handles Button78.Click
        TextBox15.Text = Button78.Text
        Copywork()
    End Sub
    Private Sub Button79_Click(sender As Object, e As EventArgs) Handles Button79.Click
        TextBox15.Text = Button79.Text
        Copywork()
    End Sub
    Private Sub Button80_Click(sender As Object, e As EventArgs) Handles Button80.Click
        TextBox15.Text = Button80.Text
        Copywork()
    End Sub
    Private Sub Button81_Click(sender As Object, e As EventArgs) Handles Button81.Click
        TextBox15.Text = Button81.Text
        Copywork()
    End Sub
    Private Sub Button82_Click(sender As Object, e As EventArgs) Handles Button82.Click
        TextBox15.Text = Button82.Text
        Copywork()
    End Sub
    Private Sub Button83_Click(sender As Object, e As EventArgs) Handles Button83.Click
        TextBox15.Text = Button83.Text
        Copywork()
    End Sub
    Private Sub Button84_Click(sender As Object, e As EventArgs) Handles Button84.Click
        TextBox15.Text = Button84.Text
        Copywork()
    End Sub
    Private Sub Button85_Click(sender As Object, e As EventArgs) Handles Button85.Click
        TextBox15.Text = Button85.Text
        Copywork()
    End Sub
    Private Sub Button86_Click(sender As Object, e As EventArgs) Handles Button86.Click
        TextBox15.Text = Button86.Text
        Copywork()
    End Sub
    Private Sub Button87_Click(sender As Object, e As EventArgs) Handles Button87.Click
        TextBox15.Text = Button87.Text
        Copywork()
    End Sub
    Private Sub Button88_Click(sender As Object, e As EventArgs) Handles Button88.Click
        TextBox15.Text = Button88.Text
        Copywork()
    End Sub
    Private Sub Button89_Click(sender As Object, e As EventArgs) Handles Button89.Click
        TextBox15.Text = Button89.Text
        Copywork()
    End Sub
    Private Sub Button90_Click(sender As Object, e As EventArgs) Handles Button90.Click
        TextBox15.Text = Button90.Text
        Copywork()
    End Sub
    Private Sub Button91_Click(sender As Object, e As EventArgs) Handles Button91.Click
        TextBox15.Text = Button91.Text
        Copywork()
    End Sub
    Private Sub Button92_Click(sender As Object, e As EventArgs) Handles Button92.Click
        TextBox15.Text = Button92.Text
        Copywork()
    End Sub
    Private Sub Button93_Click(sender As Object, e As EventArgs) Handles Button93.Click
        TextBox15.Text = Button93.Text
        Copywork()
    End Sub
    Private Sub Button94_Click(sender As Object, e As EventArgs) Handles Button94.Click
        TextBox15.Text = Button94.Text
        Copywork()
    End Sub
    Private Sub Button95_Click(sender As Object, e As EventArgs) Handles Button95.Click
        TextBox15.Text = Button95.Text
        Copywork()
    End Sub
    Private Sub Button96_Click(sender As Object, e As EventArgs) Handles Button96.Click
        TextBox15.Text = Button96.Text
        Copywork()
    End Sub
    Private Sub Button97_Click(sender As Object, e As EventArgs) Handles Button97.Click
        ' Buttons 97 to 110 take the text of TextBox1 to TextBox14 at click time, with the box
        ' number equal to the button number minus 96, instead of a fixed caption.
        TextBox15.Text = TextBox1.Text
        Copywork()
    End Sub
    Private Sub Button98_Click(sender As Object, e As EventArgs) Handles Button98.Click
        TextBox15.Text = TextBox2.Text
        Copywork()
    End Sub
    Private Sub Button99_Click(sender As Object, e As EventArgs) Handles Button99.Click
        TextBox15.Text = TextBox3.Text
        Copywork()
    End Sub
    Private Sub Button100_Click(sender As Object, e As EventArgs) Handles Button100.Click
        TextBox15.Text = TextBox4.Text
        Copywork()
    End Sub
    Private Sub Button101_Click(sender As Object, e As EventArgs) Handles Button101.Click
        TextBox15.Text = TextBox5.Text
        Copywork()
    End Sub
    Private Sub Button102_Click(sender As Object, e As EventArgs) Handles Button102.Click
        TextBox15.Text = TextBox6.Text
        Copywork()
    End Sub
    Private Sub Button103_Click(sender As Object, e As EventArgs) Handles Button103.Click
        TextBox15.Text = TextBox7.Text
        Copywork()
    End Sub
    Private Sub Button104_Click(sender As Object, e As EventArgs) Handles Button104.Click
        TextBox15.Text = TextBox8.Text
        Copywork()
    End Sub
    Private Sub Button105_Click(sender As Object, e As EventArgs) Handles Button105.Click
        TextBox15.Text = TextBox9.Text
        Copywork()
    End Sub
    Private Sub Button106_Click(sender As Object, e As EventArgs) Handles Button106.Click
        TextBox15.Text = TextBox10.Text
        Copywork()
    End Sub
    Private Sub Button107_Click(sender As Object, e As EventArgs) Handles Button107.Click
        TextBox15.Text = TextBox11.Text
        Copywork()
    End Sub
    Private Sub Button108_Click(sender As Object, e As EventArgs) Handles Button108.Click
        TextBox15.Text = TextBox12.Text
        Copywork()
    End Sub
    Private Sub Button109_Click(sender As Object, e As EventArgs) Handles Button109.Click
        TextBox15.Text = TextBox13.Text
        Copywork()
    End Sub
    Private Sub Button110_Click(sender As Object, e As EventArgs) Handles Button110.Click
        TextBox15.Text = TextBox14.Text
        Copywork()
    End Sub

    '---範囲内をtempcopy配列に保存
    Private Sub Button112_Click(sender As Object, e As EventArgs) Handles Button112.Click
        ' The stored extents are size minus one, used again by the paste. For example, a selection
        ' from row 3, column 2 to row 5, column 4 gives tro = 2 and tco = 2, a 3×3 block.
        tco = co2 - co1
        tro = ro2 - ro1
        ' If ro1 > ro2 or co1 > co2, these For loops run zero times and nothing is stored, while
        ' tro/tco become negative and a later paste also writes nothing.
        For r = ro1 To ro2
            For c = co1 To co2
                ' tempcopy is indexed from 1, relative to the top-left cell of the range, which
                ' CellMouseUp puts in ro1, co1.
                tempcopy(c - co1 + 1, r - ro1 + 1) = DataGridView1.Rows(r).Cells(c).Value
            Next
        Next
    End Sub

    '---ペースト押すと、tempcopy配列の値を入れる
    Private Sub Button113_Click(sender As Object, e As EventArgs) Handles Button113.Click
        ' The paste anchor is the current ro1/co1, so the selection made after copying decides the
        ' target, while the size comes from the tco/tro saved at copy time.
        For r = ro1 To ro1 + tro
            For c = co1 To co1 + tco
                ' Clipped cells are silently skipped, so writes stay inside rows 2–29 and columns
                ' 2–40, the area saved and loaded. For example, pasting a 2×3 copy at row 29,
                ' column 39 writes only row 29, columns 39–40.
                If c < 41 And r < 30 And c > 1 And r > 1 Then
                    DataGridView1.Rows(r).Cells(c).Value = tempcopy(c - co1 + 1, r - ro1 + 1)
                End If
            Next
        Next
        GroupBox1.Hide()
    End Sub

    '---このデータをグローバル変数に入れる　　その後、ファイル保存する
    Private Sub Button114_Click(sender As Object, e As EventArgs) Handles Button114.Click
        ' Saving refuses to proceed while any teacher cell in the eight blocks is empty, so a
        ' saved file always holds all 8×112 values.
        Dim kck As Boolean = 空白確認()
        If kck = False Then
            MessageBox.Show("空白があります。", "確認")
            Exit Sub
        End If

        Dim grade1file As String = System.IO.Path.GetFullPath(".\Data\SubjectTeacher\1年\grade1-base.txt")
        Dim grade1basefile As String = System.IO.Path.GetFullPath(".\Data\SubjectTeacher\1年\grade1-basebackup.txt")

        ' File.Copy without the overwrite argument fails when the target exists, so the old backup
        ' is deleted first. When grade1-base.txt does not exist, no backup is made.
        If System.IO.File.Exists(grade1basefile) And System.IO.File.Exists(grade1file) Then
            System.IO.File.Delete(grade1basefile)
            System.IO.File.Copy(grade1file, grade1basefile)
        ElseIf System.IO.File.Exists(grade1file) And System.IO.File.Exists(grade1basefile) = False Then
            System.IO.File.Copy(grade1file, grade1basefile)
        End If

        'OKであれば
        Dim datetxt As String = Now.ToString("yyyy/MM/dd HH:mm:ss")   '------------現在の時刻
        Dim sr As System.IO.StreamWriter = Nothing
        Dim readFolder As String = System.IO.Path.GetFullPath(".\data\SubjectTeacher\1年\")

        'SaveFileDialogクラスのインスタンスを作成
        Dim sfd As New SaveFileDialog()
        ' The suggested name comes from TextBox16, but the user may pick any other name or folder
        ' in the dialog.
        sfd.FileName = readFolder + TextBox16.Text
        'はじめのファイル名を指定する
        'はじめに「ファイル名」で表示される文字列を指定する
        sfd.InitialDirectory = readFolder
        'はじめに表示されるフォルダを指定する
        'タイトルを設定する
        sfd.Title = "保存するファイルを選択してください"
        ' RestoreDirectory puts the working directory back after the dialog. The relative ".\data"
        ' paths used elsewhere in this form depend on it.
        sfd.RestoreDirectory = True
        'ダイアログを表示する
        If sfd.ShowDialog() = DialogResult.OK Then
        Else
            Exit Sub
        End If

        ' The whole file is one line with no line break: the timestamp, then for each block its
        ' label followed by 112 values. Every field ends with a comma, which the loaders rely on
        ' when they index by position.
        Try
            '●テキストファイル書き込みのため、
            'StreamWriterクラスのインスタンスを作成する
            sr = New System.IO.StreamWriter(sfd.FileName, False, System.Text.Encoding.GetEncoding("utf-8"))
            ''●テキストファイル書き込み
            sr.Write(datetxt + ",")
            ' Each block label is written directly before its values, because the loaders compare
            ' the field at the expected position with this exact text.
            sr.Write("1-1,")

            Dim co As Integer '1列目
            Dim ro As Integer '1行目
            ' Values are written column by column, all 28 rows of one column and then the next,
            ' which is the same order the loaders read them back. Grid cell (row 2, column 2)
            ' becomes grade1(1, 1, 1), and (row 29, column 5) becomes grade1(1, 28, 4).
            For co = 2 To 5
                For ro = 2 To 29
                    sr.Write(DataGridView1.Rows(ro).Cells(co).Value & ",")
                    My.Forms.Form1.grade1(1, ro - 1, co - 1) = DataGridView1.Rows(ro).Cells(co).Value
                Next
            Next

            sr.Write("1-2,")

            ' Each later block repeats the pattern five columns to the right. The subtraction (co
            ' - 6 here, then co - 11, and so on) turns the four grid columns back into indices
            ' 1–4, and the separator columns 6, 11, 16… are never saved.
            For co = 7 To 10
                For ro = 2 To 29
                    sr.Write(DataGridView1.Rows(ro).Cells(co).Value & ",")
                    My.Forms.Form1.grade1(2, ro - 1, co - 6) = DataGridView1.Rows(ro).Cells(co).Value
                Next
            Next

            sr.Write("1-3,")

            For co = 12 To 15
                For ro = 2 To 29
                    sr.Write(DataGridView1.Rows(ro).Cells(co).Value & ",")
                    My.Forms.Form1.grade1(3, ro - 1, co - 11) = DataGridView1.Rows(ro).Cells(co).Value
                Next
            Next

            sr.Write("1-4,")

            For co = 17 To 20
                For ro = 2 To 29
                    sr.Write(DataGridView1.Rows(ro).Cells(co).Value & ",")
                    My.Forms.Form1.grade1(4, ro - 1, co - 16) = DataGridView1.Rows(ro).Cells(co).Value
                Next
            Next

            sr.Write("1-5,")

            For co = 22 To 25
                For ro = 2 To 29
                    sr.Write(DataGridView1.Rows(ro).Cells(co).Value & ",")
                    My.Forms.Form1.grade1(5, ro - 1, co - 21) = DataGridView1.Rows(ro).Cells(co).Value
                Next
            Next

            sr.Write("1-6,")

            For co = 27 To 30
                For ro = 2 To 29
                    sr.Write(DataGridView1.Rows(ro).Cells(co).Value & ",")
                    My.Forms.Form1.grade1(6, ro - 1, co - 26) = DataGridView1.Rows(ro).Cells(co).Value
                Next
            Next

            sr.Write("1-7,")

            For co = 32 To 35
                For ro = 2 To 29
                    sr.Write(DataGridView1.Rows(ro).Cells(co).Value & ",")
                    My.Forms.Form1.grade1(7, ro - 1, co - 31) = DataGridView1.Rows(ro).Cells(co).Value
                Next
            Next

            sr.Write("1-8,")

            For co = 37 To 40
                For ro = 2 To 29
                    sr.Write(DataGridView1.Rows(ro).Cells(co).Value & ",")
                    My.Forms.Form1.grade1(8, ro - 1, co - 36) = DataGridView1.Rows(ro).Cells(co).Value
                Next
            Next

            ' GroupBox2 on Form1 turns light blue only when this form's flag and both yobiokf5 and
            ' yobiokf6 are True. Nothing here sets the colour back.
            yobiok = True
            My.Forms.Form1.yobiokf4 = True '-------form4ok
            If yobiok And My.Forms.Form1.yobiokf5 And My.Forms.Form1.yobiokf6 Then
                My.Forms.Form1.GroupBox2.BackColor = Color.LightBlue
            End If
            ' The close prompt depends on TextBox16, not on the name actually chosen in the
            ' dialog.
            If TextBox16.Text = "grade1-base.txt" Then
                Dim result As DialogResult = MessageBox.Show("データをgrade1配列に入れgrade1-base.txtに保存しました。" + Environment.NewLine + "Form4画面を消去しますか？", "確認", MessageBoxButtons.YesNo)
                If result = DialogResult.Yes Then
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            ' grade1 is updated cell by cell while the file is written, so after a failure the
            ' cells handled before it are already in grade1 even though both flags are reset to
            ' False.
            yobiok = False
            My.Forms.Form1.yobiokf4 = False '-------form4ok
            MessageBox.Show(ex.Message, "保存できませんでした。")
        End Try

        ' The writer is closed after the Try block, on both the success and failure paths, which
        ' is where its buffered text reaches the file.
        If sr IsNot Nothing Then
            sr.Close()
        End If
    End Sub

    '---ファイルを読み込み、データをグローバル変数に入れる
    Private Sub Button115_Click(sender As Object, e As EventArgs) Handles Button115.Click
        Dim sr As System.IO.StreamReader = Nothing
        Dim selectFolder As String = System.IO.Path.GetFullPath(".\data\SubjectTeacher\1年\")
        'OpenFileDialogクラスのインスタンスを作成
        Dim ofd As New OpenFileDialog()
        ofd.InitialDirectory = selectFolder
        ' The open dialog suggests grade1-1.txt in the same folder that Button114 saves into.
        ofd.FileName = selectFolder + "grade1-1.txt"
        '[ファイルの参照]ダイアログのタイトルを指定する
        ofd.Title = "開くファイルを選択してください"
        ofd.RestoreDirectory = True
        If ofd.ShowDialog() = DialogResult.OK Then
            '[開く]ボタンが選択された時の処理
        Else
            Exit Sub
        End If

        Try
            '●StreamReader: テキストファイル読み込み
            sr = New System.IO.StreamReader(ofd.FileName, System.Text.Encoding.GetEncoding("utf-8"))

            ' Only the first line is read, since the save writes the entire record as one line.
            ' Its trailing comma leaves one empty element at the end of readstr.
            Dim readstr() As String = sr.ReadLine().Split(","c)
            Dim datetxt As String = readstr(0)
            ' readstr(0) is the save timestamp. Choosing Cancel leaves inside the Try, so the
            ' Finally block still closes the reader.
            Dim ans As DialogResult = MessageBox.Show("呼込データ作成は" & datetxt & "です", "確認", MessageBoxButtons.OKCancel)
            If ans = DialogResult.Cancel Then Exit Sub
            'key=------------------------------1年1組

            Dim co As Integer '1列目
            Dim ro As Integer '1行目
            ' cnt walks readstr by position. A full file has the "1-1" label at index 1 and its
            ' values at 2–113, "1-2" at 114, and so on, up to the "1-8" label at 792 with values
            ' 793–904.
            Dim cnt As Integer = 1

            ' When a label does not match, its block is skipped and cnt does not move, so the next
            ' check compares the same field with the next label. Running past the end of readstr
            ' raises an exception that the Catch reports.
            If readstr(cnt) = "1-1" Then
                cnt += 1
                For co = 1 To 4
                    For ro = 1 To 28
                        ' The indices mirror the save: ro + 1 gives grid rows 2–29 and co + 1
                        ' gives columns 2–5. The column-outer, row-inner loop order must stay the
                        ' same as in Button114 or the values land in the wrong cells.
                        DataGridView1.Rows(ro + 1).Cells(co + 1).Value = readstr(cnt)
                        My.Forms.Form1.grade1(1, ro, co) = readstr(cnt)
                        cnt += 1
                    Next
                Next
            End If

            If readstr(cnt) = "1-2" Then
                cnt += 1
                For co = 1 To 4
                    For ro = 1 To 28
                        ' As in the save, each block's grid columns are shifted by a further five
                        ' (+6, +11, … +36), while grade1 always uses indices 1–4 and 1–28.
                        DataGridView1.Rows(ro + 1).Cells(co + 6).Value = readstr(cnt)
                        My.Forms.Form1.grade1(2, ro, co) = readstr(cnt)
                        cnt += 1
                    Next
                Next
            End If
            If readstr(cnt) = "1-3" Then
                cnt += 1
                For co = 1 To 4
                    For ro = 1 To 28
                        DataGridView1.Rows(ro + 1).Cells(co + 11).Value = readstr(cnt)
                        My.Forms.Form1.grade1(3, ro, co) = readstr(cnt)
                        cnt += 1
                    Next
                Next
            End If
            If readstr(cnt) = "1-4" Then
                cnt += 1
                For co = 1 To 4
                    For ro = 1 To 28
                        DataGridView1.Rows(ro + 1).Cells(co + 16).Value = readstr(cnt)
                        My.Forms.Form1.grade1(4, ro, co) = readstr(cnt)
                        cnt += 1
                    Next
                Next
            End If
            If readstr(cnt) = "1-5" Then
                cnt += 1
                For co = 1 To 4
                    For ro = 1 To 28
                        DataGridView1.Rows(ro + 1).Cells(co + 21).Value = readstr(cnt)
                        My.Forms.Form1.grade1(5, ro, co) = readstr(cnt)
                        cnt += 1
                    Next
                Next
            End If
            If readstr(cnt) = "1-6" Then
                cnt += 1
                For co = 1 To 4
                    For ro = 1 To 28
                        DataGridView1.Rows(ro + 1).Cells(co + 26).Value = readstr(cnt)
                        My.Forms.Form1.grade1(6, ro, co) = readstr(cnt)
                        cnt += 1
                    Next
                Next
            End If
            If readstr(cnt) = "1-7" Then
                cnt += 1
                For co = 1 To 4
                    For ro = 1 To 28
                        DataGridView1.Rows(ro + 1).Cells(co + 31).Value = readstr(cnt)
                        My.Forms.Form1.grade1(7, ro, co) = readstr(cnt)
                        cnt += 1
                    Next
                Next
            End If
            If readstr(cnt) = "1-8" Then
                cnt += 1
                For co = 1 To 4
                    For ro = 1 To 28
                        DataGridView1.Rows(ro + 1).Cells(co + 36).Value = readstr(cnt)
                        My.Forms.Form1.grade1(8, ro, co) = readstr(cnt)
                        cnt += 1
                    Next
                Next
            End If

        Catch ex As Exception
            ' Blocks loaded before an error stay in the grid and in grade1. Unlike AutoLoad, this
            ' path does not change yobiok or yobiokf4.
            MessageBox.Show(ex.Message, "呼込できませんでした。")
        Finally
            If sr IsNot Nothing Then
                sr.Close()
                sr.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Loads grade1-base.txt from the fixed folder with no dialog and no timestamp prompt, using
    ''' the same positional parse as Button115, and sets the ready flags on success.
    ''' </summary>
    Public Sub AutoLoad()
        Dim sr As System.IO.StreamReader = Nothing
        Dim selectFolder As String = System.IO.Path.GetFullPath(".\data\SubjectTeacher\1年\")

        Try
            '●StreamReader: テキストファイル読み込み
            sr = New System.IO.StreamReader(selectFolder + "grade1-base.txt", System.Text.Encoding.GetEncoding("utf-8"))

            ' A missing file fails when the reader opens, and an empty file makes ReadLine return
            ' Nothing so Split fails. Both are caught below and reported.
            Dim readstr() As String = sr.ReadLine().Split(","c)

            'key=------------------------------1年1組
            Dim co As Integer '1列目
            Dim ro As Integer '1行目
            Dim cnt As Integer = 1

            If readstr(cnt) = "1-1" Then
                cnt += 1
                For co = 1 To 4
                    For ro = 1 To 28
                        DataGridView1.Rows(ro + 1).Cells(co + 1).Value = readstr(cnt)
                        My.Forms.Form1.grade1(1, ro, co) = readstr(cnt)
                        cnt += 1
                    Next
                Next
            End If

            If readstr(cnt) = "1-2" Then
                cnt += 1
                For co = 1 To 4
                    For ro = 1 To 28
                        DataGridView1.Rows(ro + 1).Cells(co + 6).Value = readstr(cnt)
                        My.Forms.Form1.grade1(2, ro, co) = readstr(cnt)
                        cnt += 1
                    Next
                Next
            End If
            If readstr(cnt) = "1-3" Then
                cnt += 1
                For co = 1 To 4
                    For ro = 1 To 28
                        DataGridView1.Rows(ro + 1).Cells(co + 11).Value = readstr(cnt)
                        My.Forms.Form1.grade1(3, ro, co) = readstr(cnt)
                        cnt += 1
                    Next
                Next
            End If
            If readstr(cnt) = "1-4" Then
                cnt += 1
                For co = 1 To 4
                    For ro = 1 To 28
                        DataGridView1.Rows(ro + 1).Cells(co + 16).Value = readstr(cnt)
                        My.Forms.Form1.grade1(4, ro, co) = readstr(cnt)
                        cnt += 1
                    Next
                Next
            End If
            If readstr(cnt) = "1-5" Then
                cnt += 1
                For co = 1 To 4
                    For ro = 1 To 28
                        DataGridView1.Rows(ro + 1).Cells(co + 21).Value = readstr(cnt)
                        My.Forms.Form1.grade1(5, ro, co) = readstr(cnt)
                        cnt += 1
                    Next
                Next
            End If
            If readstr(cnt) = "1-6" Then
                cnt += 1
                For co = 1 To 4
                    For ro = 1 To 28
                        DataGridView1.Rows(ro + 1).Cells(co + 26).Value = readstr(cnt)
                        My.Forms.Form1.grade1(6, ro, co) = readstr(cnt)
                        cnt += 1
                    Next
                Next
            End If
            If readstr(cnt) = "1-7" Then
                cnt += 1
                For co = 1 To 4
                    For ro = 1 To 28
                        DataGridView1.Rows(ro + 1).Cells(co + 31).Value = readstr(cnt)
                        My.Forms.Form1.grade1(7, ro, co) = readstr(cnt)
                        cnt += 1
                    Next
                Next
            End If
            If readstr(cnt) = "1-8" Then
                cnt += 1
                For co = 1 To 4
                    For ro = 1 To 28
                        DataGridView1.Rows(ro + 1).Cells(co + 36).Value = readstr(cnt)
                        My.Forms.Form1.grade1(8, ro, co) = readstr(cnt)
                        cnt += 1
                    Next
                Next
            End If
            ' The flags become True whenever parsing ends without an exception, even if a label
            ' mismatch caused a block to be skipped.
            yobiok = True
            My.Forms.Form1.yobiokf4 = True '-----------form1

        Catch ex As Exception
            ' On failure the flags go back to False. Cells already filled before the error keep
            ' their values in the grid and in grade1.
            yobiok = False
            My.Forms.Form1.yobiokf4 = False '-------------form1
            MessageBox.Show(ex.Message, "呼込できませんでした。")
        Finally
            If sr IsNot Nothing Then
                sr.Close()
                sr.Dispose()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Checks all 8 blocks × 4 columns × 28 rows with the same grid offsets as the save, and
    ''' returns False if any cell equals the empty string.
    ''' </summary>
    Public Function 空白確認() As Boolean
        Dim ret As Boolean = True
        Dim co As Integer '1列目
        Dim ro As Integer '1行目
        For co = 1 To 4
            For ro = 1 To 28
                ' Exit For leaves only the inner row loop, and the column loop goes on. ret never
                ' returns to True once set, so the result is still False.
                If DataGridView1.Rows(ro + 1).Cells(co + 1).Value = "" Then
                    ret = False
                    Exit For
                End If
                ' The same check is repeated for each block's column offset (+6, +11, … +36). The
                ' first empty cell in any block ends the row scan for that column.
                If DataGridView1.Rows(ro + 1).Cells(co + 6).Value = "" Then
                    ret = False
                    Exit For
                End If
                If DataGridView1.Rows(ro + 1).Cells(co + 11).Value = "" Then
                    ret = False
                    Exit For
                End If
                If DataGridView1.Rows(ro + 1).Cells(co + 16).Value = "" Then
                    ret = False
                    Exit For
                End If
                If DataGridView1.Rows(ro + 1).Cells(co + 21).Value = "" Then
                    ret = False
                    Exit For
                End If
                If DataGridView1.Rows(ro + 1).Cells(co + 26).Value = "" Then
                    ret = False
                    Exit For
                End If
                If DataGridView1.Rows(ro + 1).Cells(co + 31).Value = "" Then
                    ret = False
                    Exit For
                End If
                If DataGridView1.Rows(ro + 1).Cells(co + 36).Value = "" Then
                    ret = False
                    Exit For
                End If
            Next
        Next
        ' True means no checked cell compared equal to "", which is the condition Button114 needs
        ' before it backs up and writes the file.
        Return ret
    End Function


End Class
