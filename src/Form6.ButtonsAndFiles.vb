' Drives the third-year work grid on this form. A bank of buttons puts a chosen string into
' TextBox15 and hands off to Copywork. A copy and paste pair moves a rectangular block of
' DataGridView1 cells through the shared tempcopy buffer, using the ro1, ro2, co1 and co2 fields.
' A save, a manual load and AutoLoad move the grid to and from a one-line comma-separated file
' under .\Data\SubjectTeacher\3年. The grid holds eight blocks of four columns by 28 rows, at
' columns 2-5, 7-10 and so on up to 37-40, and rows 2-29; saves and loads mirror those cells into
' Form1.grade3(block, row 1-28, column 1-4) and set or clear yobiok and Form1.yobiokf6.
Imports System.IO

Partial Public Class Form6
    Inherits System.Windows.Forms.Form

    'copyboard作業用
    '作業form上部ボタンイベント
    Private Sub Button55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button55.Click

        ' Buttons 55 through 96 all repeat these two steps with their own caption, so Copywork
        ' receives whatever caption the clicked button shows at click time.
        TextBox15.Text = Button55.Text 'ボタンの文字列をTextBox15に代入
        Copywork() '選択した文字列で作業を行う
    End Sub
    Private Sub Button56_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button56.Click

        TextBox15.Text = Button56.Text
        Copywork()
    End Sub
    Private Sub Button57_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button57.Click

        TextBox15.Text = Button57.Text
        Copywork()
    End Sub
    Private Sub Button58_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button58.Click

        TextBox15.Text = Button58.Text
        Copywork()
    End Sub
    Private Sub Button59_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button59.Click

        TextBox15.Text = Button59.Text
        Copywork()
    End Sub
    Private Sub Button60_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button60.Click

        TextBox15.Text = Button60.Text
        Copywork()
    End Sub
    Private Sub Button61_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button61.Click

        TextBox15.Text = Button61.Text
        Copywork()
    End Sub
    Private Sub Button62_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button62.Click

        TextBox15.Text = Button62.Text
        Copywork()
    End Sub
    Private Sub Button63_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button63.Click

        TextBox15.Text = Button63.Text
        Copywork()
    End Sub

    Private Sub Button64_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button64.Click

        TextBox15.Text = Button64.Text
        Copywork()
    End Sub
    Private Sub Button65_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button65.Click

        TextBox15.Text = Button65.Text
        Copywork()
    End Sub
    Private Sub Button66_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button66.Click

        TextBox15.Text = Button66.Text
        Copywork()
    End Sub
    Private Sub Button67_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button67.Click

        TextBox15.Text = Button67.Text
        Copywork()
    End Sub
    Private Sub Button68_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button68.Click

        TextBox15.Text = Button68.Text
        Copywork()
    End Sub
    Private Sub Button69_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button69.Click

        TextBox15.Text = Button69.Text
        Copywork()
    End Sub

    Private Sub Button70_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button70.Click

        TextBox15.Text = Button70.Text
        Copywork()
    End Sub

    Private Sub Button71_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button71.Click

        TextBox15.Text = Button71.Text
        Copywork()
    End Sub

    Private Sub Button72_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button72.Click

        TextBox15.Text = Button72.Text
        Copywork()
    End Sub

    Private Sub Button73_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button73.Click

        TextBox15.Text = Button73.Text
        Copywork()
    End Sub

    Private Sub Button74_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button74.Click

        TextBox15.Text = Button74.Text
        Copywork()
    End Sub

    Private Sub Button75_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button75.Click

        TextBox15.Text = Button75.Text
        Copywork()
    End Sub

    Private Sub Button76_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button76.Click

        TextBox15.Text = Button76.Text
        Copywork()
    End Sub

    Private Sub Button77_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button77.Click

        TextBox15.Text = Button77.Text
        Copywork()
    End Sub

    Private Sub Button78_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button78.Click

        TextBox15.Text = Button78.Text
        Copywork()
    End Sub

    Private Sub Button79_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button79.Click

        TextBox15.Text = Button79.Text
        Copywork()
    End Sub

    Private Sub Button80_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button80.Click

        TextBox15.Text = Button80.Text
        Copywork()
    End Sub

    Private Sub Button81_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button81.Click

        TextBox15.Text = Button81.Text
        Copywork()
    End Sub

    Private Sub Button82_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button82.Click

        TextBox15.Text = Button82.Text
        Copywork()
    End Sub

    Private Sub Button83_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button83.Click

        TextBox15.Text = Button83.Text
        Copywork()
    End Sub

    Private Sub Button84_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button84.Click

        TextBox15.Text = Button84.Text
        Copywork()
    End Sub

    Private Sub Button85_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button85.Click

        TextBox15.Text = Button85.Text
        Copywork()
    End Sub

    Private Sub Button86_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button86.Click

        TextBox15.Text = Button86.Text
        Copywork()
    End Sub

    Private Sub Button87_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button87.Click

        TextBox15.Text = Button87.Text
        Copywork()
    End Sub

    Private Sub Button88_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button88.Click

        TextBox15.Text = Button88.Text
        Copywork()
    End Sub

    Private Sub Button89_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button89.Click

        TextBox15.Text = Button89.Text
        Copywork()
    End Sub

    Private Sub Button90_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button90.Click

        TextBox15.Text = Button90.Text
        Copywork()
    End Sub

    Private Sub Button91_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button91.Click

        TextBox15.Text = Button91.Text
        Copywork()
    End Sub

    Private Sub Button92_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button92.Click

        TextBox15.Text = Button92.Text
        Copywork()
    End Sub

    Private Sub Button93_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button93.Click

        TextBox15.Text = Button93.Text
        Copywork()
    End Sub

    Private Sub Button94_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button94.Click

        TextBox15.Text = Button94.Text
        Copywork()
    End Sub

    Private Sub Button95_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button95.Click

        TextBox15.Text = Button95.Text
        Copywork()
    End Sub

    Private Sub Button96_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button96.Click

        TextBox15.Text = Button96.Text
        Copywork()
    End Sub

    Private Sub Button97_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button97.Click

        ' Buttons 97 through 110 pair in order with TextBox1 through TextBox14, so Copywork
        ' receives that box's current text, which may be empty.
        TextBox15.Text = TextBox1.Text
        Copywork()
    End Sub

    Private Sub Button98_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button98.Click

        TextBox15.Text = TextBox2.Text
        Copywork()
    End Sub

    Private Sub Button99_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button99.Click

        TextBox15.Text = TextBox3.Text
        Copywork()
    End Sub

    Private Sub Button100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button100.Click

        TextBox15.Text = TextBox4.Text
        Copywork()
    End Sub

    Private Sub Button101_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button101.Click

        TextBox15.Text = TextBox5.Text
        Copywork()
    End Sub

    Private Sub Button102_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button102.Click

        TextBox15.Text = TextBox6.Text
        Copywork()
    End Sub

    Private Sub Button103_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button103.Click

        TextBox15.Text = TextBox7.Text
        Copywork()
    End Sub

    Private Sub Button104_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button104.Click

        TextBox15.Text = TextBox8.Text
        Copywork()
    End Sub

    Private Sub Button105_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button105.Click

        TextBox15.Text = TextBox9.Text
        Copywork()
    End Sub

    Private Sub Button106_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button106.Click

        TextBox15.Text = TextBox10.Text
        Copywork()
    End Sub

    Private Sub Button107_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button107.Click

        TextBox15.Text = TextBox11.Text
        Copywork()
    End Sub

    Private Sub Button108_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button108.Click

        TextBox15.Text = TextBox12.Text
        Copywork()
    End Sub

    Private Sub Button109_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button109.Click

        TextBox15.Text = TextBox13.Text
        Copywork()
    End Sub

    Private Sub Button110_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button110.Click

        TextBox15.Text = TextBox14.Text
        Copywork()
    End Sub

    '作業formコピーボタン
    Private Sub Button112_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button112.Click '一括コピー

        ' tco and tro hold width minus one and height minus one, and the paste handler reuses them
        ' later; for example co1=3, co2=5, ro1=ro2=4 gives tco=2 and tro=0. If co2 is less than
        ' co1 or ro2 is less than ro1, the loops below run zero times and nothing is stored.
        tco = co2 - co1 'コピー対象の列数（colmun項目数）を求める
        tro = ro2 - ro1 'コピー対象の行数（rows行数）を求める
        For ro = ro1 To ro2
            For co = co1 To co2
                ' tempcopy is indexed (column, row) from 1, the reverse order of
                ' Rows(ro).Cells(co), so in the example above cells (4,3), (4,4) and (4,5) land in
                ' tempcopy(1,1), (2,1) and (3,1).
                tempcopy(co - co1 + 1, ro - ro1 + 1) = DataGridView1.Rows(ro).Cells(co).Value
            Next
        Next
    End Sub

    Private Sub Button113_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button113.Click

        ' The paste anchors at whatever ro1 and co1 hold when the button is clicked, and takes its
        ' size from the stored tco and tro rather than the current co2 and ro2. If the selection
        ' moved after copying, the block lands at the new top-left corner.
        For ro = ro1 To ro1 + tro
            For co = co1 To co1 + tco
                ' Only columns 2-40 and rows 2-29 are written, which is the area that save and
                ' load use; target cells outside it are skipped without notice. For example, a
                ' three-column block pasted at co1=39 fills columns 39 and 40 and drops the third.
                ' The single-column gaps between blocks (6, 11, ... 36) lie inside this range and
                ' can be overwritten.
                If co < 41 And ro < 30 And co > 1 And ro > 1 Then
                    DataGridView1.Rows(ro).Cells(co).Value = tempcopy(co - co1 + 1, ro - ro1 + 1)
                End If
            Next
        Next
        ' GroupBox1 is hidden only after a paste, not after a copy.
        GroupBox1.Hide()
    End Sub

    '------- 必修分析表貼付処理呼出・呼込
    Private Sub Button114_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button114.Click '3年貼付保存ボタン

        Dim buttonResult As Boolean

        '空白チェック
        buttonResult = 空白確認()
        ' A blank cell stops the save here, before the backup or the dialog, so no file is
        ' touched.
        If buttonResult = False Then
            MessageBox.Show("空白があります。", "確認")
            Exit Sub
        End If

        Dim FILENAME = Path.GetFullPath(".\Data\SubjectTeacher\3年\grade3-base.txt") 'フルパス取得
        Dim FILENAMEB = Path.GetFullPath(".\Data\SubjectTeacher\3年\grade3-basebackup.txt")
        ' File.Copy without overwrite fails when the target exists, so any old backup is deleted
        ' before copying. If grade3-base.txt does not exist, no backup is made. The backup is
        ' taken before the save dialog, so it is replaced even if the user then cancels.
        If IO.File.Exists(FILENAMEB) And IO.File.Exists(FILENAME) Then
            IO.File.Delete(FILENAMEB)
            IO.File.Copy(FILENAME, FILENAMEB)
        Else
            If IO.File.Exists(FILENAME) And IO.File.Exists(FILENAMEB) = False Then
                IO.File.Copy(FILENAME, FILENAMEB)
            End If
        End If
        ' The save time becomes field 0 of the file, and the manual load shows it back to the user
        ' for confirmation.
        Dim testtime = Now.ToString("yyyy/MM/dd HH:mm:ss") 'こんな日付時刻形式

        'ファイル書込処理 
        Dim sw As StreamWriter = Nothing
        Dim FILEPATH3 As String = System.IO.Path.GetFullPath(".\data\SubjectTeacher\3年\")
        Dim sfd As New SaveFileDialog()

        ' The default name comes from TextBox16; the dialog still lets the user choose any name.
        sfd.FileName = FILEPATH3 & TextBox16.Text '以前読み込んだファイル名を既定として保存
        sfd.InitialDirectory = FILEPATH3      'カレントフォルダをダイアログに反映.
        sfd.Title = "保存するファイルを選択してください" 'ダイアログタイトルを変更.
        sfd.RestoreDirectory = True

        'OKボタンがクリックされたとき、選択されたファイル名を取得.
        If sfd.ShowDialog() = DialogResult.OK Then
            'フルパス入手が可能.
        Else
            ' Cancelling here leaves the grid, grade3 and the flags unchanged, although the backup
            ' step above has already run.
            Exit Sub
        End If
        Try
            ' ファイル書込
            sw = New StreamWriter(sfd.FileName, False, System.Text.Encoding.GetEncoding("utf-8"))      'フルパスファイル作成　BOMを自動付加

            ' The whole file is one line with no line break: the time, then for each block a
            ' marker "3-k" followed by its 112 values, column by column with rows 2-29 inside each
            ' column. Every field, including the last, is followed by a comma, giving 1 + 8 × 113
            ' = 905 fields and an empty piece after the final comma when the line is split. Both
            ' loaders depend on this exact order.
            sw.Write(testtime & ",")
            sw.Write("3-1" & ",")

            For co = 2 To 5 Step 1
                For ro = 2 To 29 '2～29
                    sw.Write(DataGridView1.Rows(ro).Cells(co).Value & ",")
                    ' Grid rows 2-29 map to grade3 rows 1-28. Each block subtracts one less than
                    ' its first column (1, 6, 11 ... 36) so its columns land at indices 1-4; for
                    ' example, grid row 10, column 8 (block 2) goes to grade3(2, 9, 2).
                    Form1.grade3(1, ro - 1, co - 1) = DataGridView1.Rows(ro).Cells(co).Value
                Next
            Next
            sw.Write("3-2" & ",")
            For co = 7 To 10 Step 1
                For ro = 2 To 29 '2～29
                    sw.Write(DataGridView1.Rows(ro).Cells(co).Value & ",")
                    Form1.grade3(2, ro - 1, co - 6) = DataGridView1.Rows(ro).Cells(co).Value
                Next
            Next
            sw.Write("3-3" & ",")
            For co = 12 To 15 Step 1
                For ro = 2 To 29 '2～29
                    sw.Write(DataGridView1.Rows(ro).Cells(co).Value & ",")
                    Form1.grade3(3, ro - 1, co - 11) = DataGridView1.Rows(ro).Cells(co).Value
                Next
            Next
            sw.Write("3-4" & ",")
            For co = 17 To 20 Step 1
                For ro = 2 To 29 '2～29
                    sw.Write(DataGridView1.Rows(ro).Cells(co).Value & ",")
                    Form1.grade3(4, ro - 1, co - 16) = DataGridView1.Rows(ro).Cells(co).Value
                Next
            Next
            sw.Write("3-5" & ",")
            For co = 22 To 25 Step 1
                For ro = 2 To 29 '2～29
                    sw.Write(DataGridView1.Rows(ro).Cells(co).Value & ",")
                    Form1.grade3(5, ro - 1, co - 21) = DataGridView1.Rows(ro).Cells(co).Value
                Next
            Next
            sw.Write("3-6" & ",")
            For co = 27 To 30 Step 1
                For ro = 2 To 29 '2～29
                    sw.Write(DataGridView1.Rows(ro).Cells(co).Value & ",")
                    Form1.grade3(6, ro - 1, co - 26) = DataGridView1.Rows(ro).Cells(co).Value
                Next
            Next
            sw.Write("3-7" & ",")
            For co = 32 To 35 Step 1
                For ro = 2 To 29 '2～29
                    sw.Write(DataGridView1.Rows(ro).Cells(co).Value & ",")
                    Form1.grade3(7, ro - 1, co - 31) = DataGridView1.Rows(ro).Cells(co).Value
                Next
            Next
            sw.Write("3-8" & ",")
            For co = 37 To 40 Step 1
                For ro = 2 To 29 '2～29
                    sw.Write(DataGridView1.Rows(ro).Cells(co).Value & ",")
                    Form1.grade3(8, ro - 1, co - 36) = DataGridView1.Rows(ro).Cells(co).Value
                Next
            Next
            ' The flags are set only after all eight blocks were written without an exception.
            ' GroupBox2 turns light blue only when this form's flag and Form1's yobiokf5 and
            ' yobiokf4 are all True, and nothing here turns it back.
            yobiok = True
            Form1.yobiokf6 = True
            If yobiok And Form1.yobiokf5 And Form1.yobiokf4 = True Then
                Form1.GroupBox2.BackColor = Color.LightBlue
            End If
            ' The close prompt depends on the name in TextBox16, not on the name actually chosen
            ' in the dialog.
            If TextBox16.Text = "grade3-base.txt" Then
                Dim result As DialogResult = MessageBox.Show("データをgrade1配列に入れgrade3-base.txtに保存しました。" +
                                                             System.Environment.NewLine & "Form6画面を消去しますか？", "確認",
                                                                         MessageBoxButtons.YesNo)

                If result = DialogResult.Yes Then
                    '「はい」が選択された時
                    Close()
                End If
            End If
        Catch ex As Exception
            ' On an exception, the grade3 entries copied before the failure stay changed, and the
            ' file may hold only part of the line.
            yobiok = False
            Form1.yobiokf6 = False
            MessageBox.Show(ex.Message, "保存できませんでした。")
        End Try
        ' The writer is closed after the Try block, so the written text is flushed on both success
        ' and failure; this also runs after Close() when the user chose Yes.
        If sw IsNot Nothing Then
            sw.Close()
        End If

    End Sub

    Private Sub Button115_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button115.Click '3年呼込ボタン

        Dim i As Integer
        ' ファイル読込
        Dim sr As StreamReader = Nothing
        Dim DirFILE As String = System.IO.Path.GetFullPath(".\data\SubjectTeacher\3年\")
        Dim ofd As New OpenFileDialog()

        'OKボタンがクリックされたとき、選択されたファイル名を取得.
        ofd.InitialDirectory = DirFILE
        ' The dialog defaults to grade3-1.txt, but any file chosen is parsed with the same layout
        ' as the save writes.
        ofd.FileName = DirFILE & "grade3-1.txt"
        ofd.Title = "開くファイルを選択してください"
        ofd.RestoreDirectory = True

        If ofd.ShowDialog() = DialogResult.OK Then
            'フルパス入手が可能.
        Else
            Exit Sub
        End If
        Try
            ' 呼込作業　ofd.Filenameから呼込
            sr = New StreamReader(ofd.FileName, System.Text.Encoding.GetEncoding("utf-8")) 'ファイルフルパス

            ' Only the first line is read. For an empty file ReadLine returns Nothing and Split
            ' throws, which is caught below and shown as a message.
            Dim strAR = sr.ReadLine.Split(","c) '一行読込
            Dim day As String = strAR(0) '年月を取得

            Dim result As DialogResult = MessageBox.Show("呼込データ作成は" & day & "です", "確認",
                                                     MessageBoxButtons.OKCancel)
            ' Cancelling exits before any cell changes; the Finally block still closes the reader.
            If result = DialogResult.Cancel Then
                Exit Sub
            End If
            ' i walks the split fields in file order: marker "3-1" at index 1 with its 112 values
            ' at 2-113, then "3-2" at 114. In general, block k's marker sits at 1 + 113 × (k - 1),
            ' so block 8's marker is at 792 and its values at 793-904.
            i = 1
            ' When a marker does not match, i is not advanced, so the same field is tested against
            ' the next marker. A line whose index 1 holds "3-3" fills block 3 and leaves blocks 1
            ' and 2 as they were. A line that ends too soon throws an index error; it is caught,
            ' and the blocks already filled stay loaded.
            If strAR(i) = "3-1" Then
                i = i + 1
                For co = 1 To 4 Step 1
                    For ro = 1 To 28 Step 1 '1~28
                        ' ro + 1 and co + offset undo the save mapping, and the column-outer,
                        ' row-inner loop order matches the order the save writes.
                        DataGridView1.Rows(ro + 1).Cells(co + 1).Value = strAR(i)
                        Form1.grade3(1, ro, co) = strAR(i)
                        i = i + 1
                    Next
                Next
            End If
            If strAR(i) = "3-2" Then
                i = i + 1
                For co = 1 To 4 Step 1
                    For ro = 1 To 28 Step 1 '1~28
                        DataGridView1.Rows(ro + 1).Cells(co + 6).Value = strAR(i)
                        Form1.grade3(2, ro, co) = strAR(i)
                        i = i + 1
                    Next
                Next
            End If
            If strAR(i) = "3-3" Then
                i = i + 1
                For co = 1 To 4 Step 1
                    For ro = 1 To 28 Step 1 '1~28
                        DataGridView1.Rows(ro + 1).Cells(co + 11).Value = strAR(i)
                        Form1.grade3(3, ro, co) = strAR(i)
                        i = i + 1
                    Next
                Next
            End If
            If strAR(i) = "3-4" Then
                i = i + 1
                For co = 1 To 4 Step 1
                    For ro = 1 To 28 Step 1 '1~28
                        DataGridView1.Rows(ro + 1).Cells(co + 16).Value = strAR(i)
                        Form1.grade3(4, ro, co) = strAR(i)
                        i = i + 1
                    Next
                Next
            End If
            If strAR(i) = "3-5" Then
                i = i + 1
                For co = 1 To 4 Step 1
                    For ro = 1 To 28 Step 1 '1~28
                        DataGridView1.Rows(ro + 1).Cells(co + 21).Value = strAR(i)
                        Form1.grade3(5, ro, co) = strAR(i)
                        i = i + 1
                    Next
                Next
            End If
            If strAR(i) = "3-6" Then
                i = i + 1
                For co = 1 To 4 Step 1
                    For ro = 1 To 28 Step 1 '1~28
                        DataGridView1.Rows(ro + 1).Cells(co + 26).Value = strAR(i)
                        Form1.grade3(6, ro, co) = strAR(i)
                        i = i + 1
                    Next
                Next
            End If
            If strAR(i) = "3-7" Then
                i = i + 1
                For co = 1 To 4 Step 1
                    For ro = 1 To 28 Step 1 '1~28
                        DataGridView1.Rows(ro + 1).Cells(co + 31).Value = strAR(i)
                        Form1.grade3(7, ro, co) = strAR(i)
                        i = i + 1
                    Next
                Next
            End If
            If strAR(i) = "3-8" Then
                i = i + 1
                For co = 1 To 4 Step 1
                    For ro = 1 To 28 Step 1 '1~28
                        DataGridView1.Rows(ro + 1).Cells(co + 36).Value = strAR(i)
                        Form1.grade3(8, ro, co) = strAR(i)
                        i = i + 1
                    Next
                Next
            End If
            ' The manual load leaves yobiok and Form1.yobiokf6 as they were, unlike AutoLoad.
            sr.Close() '閉じる
        Catch ex As Exception
            MessageBox.Show(ex.Message, "呼込できませんでした。")
        Finally
            If sr IsNot Nothing Then
                sr.Close() 'メンバーを解放
                sr.Dispose() 'リソースも解放
            End If
        End Try

    End Sub
    '作業Form自動呼込 okの場合作業formに直接呼込
    Public Sub AutoLoad()
        ' Reads grade3-base.txt with no dialog and no date prompt. On success it sets yobiok and
        ' yobiokf6, and on any failure it clears them.
        Dim i As Integer
        ' ファイル読込
        Dim sr As StreamReader = Nothing
        ' The path is fixed and no dialog is shown. A missing file throws in the StreamReader
        ' constructor and goes to the Catch block, which clears both flags.
        Dim DirFILE As String = System.IO.Path.GetFullPath(".\data\SubjectTeacher\3年\")

        Try
            ' 呼込作業　DirFILEから呼込
            sr = New StreamReader(DirFILE & "grade3-base.txt", System.Text.Encoding.GetEncoding("utf-8")) 'ファイルフルパス

            ' The line is parsed the same way as in the manual load; the time in strAR(0) is read
            ' but not used.
            Dim strAR = sr.ReadLine.Split(","c) '一行読込
            i = 1
            If strAR(i) = "3-1" Then
                i = i + 1
                For co = 1 To 4 Step 1
                    For ro = 1 To 28 Step 1 '1~28
                        DataGridView1.Rows(ro + 1).Cells(co + 1).Value = strAR(i)
                        Form1.grade3(1, ro, co) = strAR(i)
                        i = i + 1
                    Next
                Next
            End If
            If strAR(i) = "3-2" Then
                i = i + 1
                For co = 1 To 4 Step 1
                    For ro = 1 To 28 Step 1 '1~28
                        DataGridView1.Rows(ro + 1).Cells(co + 6).Value = strAR(i)
                        Form1.grade3(2, ro, co) = strAR(i)
                        i = i + 1
                    Next
                Next
            End If
            If strAR(i) = "3-3" Then
                i = i + 1
                For co = 1 To 4 Step 1
                    For ro = 1 To 28 Step 1 '1~28
                        DataGridView1.Rows(ro + 1).Cells(co + 11).Value = strAR(i)
                        Form1.grade3(3, ro, co) = strAR(i)
                        i = i + 1
                    Next
                Next
            End If
            If strAR(i) = "3-4" Then
                i = i + 1
                For co = 1 To 4 Step 1
                    For ro = 1 To 28 Step 1 '1~28
                        DataGridView1.Rows(ro + 1).Cells(co + 16).Value = strAR(i)
                        Form1.grade3(4, ro, co) = strAR(i)
                        i = i + 1
                    Next
                Next
            End If
            If strAR(i) = "3-5" Then
                i = i + 1
                For co = 1 To 4 Step 1
                    For ro = 1 To 28 Step 1 '1~28
                        DataGridView1.Rows(ro + 1).Cells(co + 21).Value = strAR(i)
                        Form1.grade3(5, ro, co) = strAR(i)

                        i = i + 1
                    Next
                Next
            End If
            If strAR(i) = "3-6" Then
                i = i + 1
                For co = 1 To 4 Step 1
                    For ro = 1 To 28 Step 1 '1~28
                        DataGridView1.Rows(ro + 1).Cells(co + 26).Value = strAR(i)
                        Form1.grade3(6, ro, co) = strAR(i)
                        i = i + 1
                    Next
                Next
            End If
            If strAR(i) = "3-7" Then
                i = i + 1
                For co = 1 To 4 Step 1
                    For ro = 1 To 28 Step 1 '1~28
                        DataGridView1.Rows(ro + 1).Cells(co + 31).Value = strAR(i)
                        Form1.grade3(7, ro, co) = strAR(i)
                        i = i + 1
                    Next
                Next
            End If
            If strAR(i) = "3-8" Then
                i = i + 1
                For co = 1 To 4 Step 1
                    For ro = 1 To 28 Step 1 '1~28
                        DataGridView1.Rows(ro + 1).Cells(co + 36).Value = strAR(i)
                        Form1.grade3(8, ro, co) = strAR(i)
                        i = i + 1
                    Next
                Next
            End If
            ' These lines run once the line has been split without an exception, whether or not
            ' any marker matched. A line with no recognised markers therefore leaves the grid as
            ' it was but still sets both flags. AutoLoad does not recolour Form1.GroupBox2.
            yobiok = True
            Form1.yobiokf6 = True

        Catch ex As Exception
            yobiok = False
            Form1.yobiokf6 = False
            MessageBox.Show(ex.Message, "呼込できませんでした。")
        Finally
            If sr IsNot Nothing Then
                sr.Close() 'メンバーを解放
                sr.Dispose() 'リソースも解放
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks exactly the cells the save writes, eight blocks of four columns by rows 2-29, and
    ''' returns False if any of them equals the empty string.
    ''' </summary>
    Public Function 空白確認() As Boolean

        ' Starts at True and is only ever set to False, so a single blank anywhere decides the
        ' result.
        Dim jyobai As Boolean = True

        For co = 1 To 4 Step 1
            For ro = 1 To 28 Step 1
                If DataGridView1.Rows(ro + 1).Cells(co + 1).Value = "" Then
                    ' Exit For leaves only the inner row loop, and the outer column loop carries
                    ' on. For example, a blank at grid row 5, column 3 (co=2, ro=4) skips the
                    ' remaining rows for co=2 in every block, but the result is already False.
                    jyobai = False : Exit For
                End If
                If DataGridView1.Rows(ro + 1).Cells(co + 6).Value = "" Then
                    jyobai = False : Exit For
                End If
                If DataGridView1.Rows(ro + 1).Cells(co + 11).Value = "" Then
                    jyobai = False : Exit For
                End If
                If DataGridView1.Rows(ro + 1).Cells(co + 16).Value = "" Then
                    jyobai = False : Exit For
                End If
                If DataGridView1.Rows(ro + 1).Cells(co + 21).Value = "" Then
                    jyobai = False : Exit For
                End If
                If DataGridView1.Rows(ro + 1).Cells(co + 26).Value = "" Then
                    jyobai = False : Exit For
                End If
                If DataGridView1.Rows(ro + 1).Cells(co + 31).Value = "" Then
                    jyobai = False : Exit For
                End If
                If DataGridView1.Rows(ro + 1).Cells(co + 36).Value = "" Then
                    jyobai = False : Exit For
                End If

            Next
        Next
        ' True means no checked cell was blank, which is the condition the save button requires
        ' before it backs up or writes anything.
        Return jyobai

    End Function

End Class
