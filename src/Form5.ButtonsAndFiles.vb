' Handles the class-by-teacher grid for grade 2. There are picture and text buttons that copy a
' caption into TextBox15 and then call Copywork, and a block copy/paste that uses the shared
' ro1/co1/ro2/co2 selection fields and the tempcopy array. Saving and loading use grade2 text
' files under .\Data\SubjectTeacher\2年. Save checks for blank cells, backs up grade2-base.txt, and
' writes the grid as one comma-separated line while filling Form1.grade2. Load and AutoLoad walk
' that line back into the same cells and the same Form1.grade2 slots, so the save loops and the
' load loops must keep the same cell order.
Imports System.IO 'need no add reference 

Partial Public Class Form5
    Inherits Form

    '画像のボタンのクリック
    Private Sub Button55_Click(sender As Object, e As EventArgs) Handles Button55.Click
        ' Each picture button from Button55 to Button96 does the same two steps. It puts its own
        ' caption into TextBox15 and then calls Copywork. The assignment must come first, because
        ' Copywork is called right after and TextBox15 then holds this button's caption.
        TextBox15.Text = Button55.Text
        Call Copywork()

    End Sub

    Private Sub Button56_Click(sender As Object, e As EventArgs) Handles Button56.Click
        TextBox15.Text = Button56.Text
        Call Copywork()
    End Sub

    Private Sub Button57_Click(sender As Object, e As EventArgs) Handles Button57.Click
        TextBox15.Text = Button57.Text
        Call Copywork()
    End Sub

    Private Sub Button58_Click(sender As Object, e As EventArgs) Handles Button58.Click
        TextBox15.Text = Button58.Text
        Call Copywork()
    End Sub

    Private Sub Button59_Click(sender As Object, e As EventArgs) Handles Button59.Click
        TextBox15.Text = Button59.Text
        Call Copywork()
    End Sub

    Private Sub Button60_Click(sender As Object, e As EventArgs) Handles Button60.Click
        TextBox15.Text = Button60.Text
        Call Copywork()
    End Sub

    Private Sub Button61_Click(sender As Object, e As EventArgs) Handles Button61.Click
        TextBox15.Text = Button61.Text
        Call Copywork()
    End Sub

    Private Sub Button62_Click(sender As Object, e As EventArgs) Handles Button62.Click
        TextBox15.Text = Button62.Text
        Call Copywork()
    End Sub

    Private Sub Button63_Click(sender As Object, e As EventArgs) Handles Button63.Click
        TextBox15.Text = Button63.Text
        Call Copywork()

    End Sub

    Private Sub Button64_Click(sender As Object, e As EventArgs) Handles Button64.Click
        TextBox15.Text = Button64.Text
        Call Copywork()

    End Sub

    Private Sub Button65_Click(sender As Object, e As EventArgs) Handles Button65.Click
        TextBox15.Text = Button65.Text
        Call Copywork()

    End Sub

    Private Sub Button66_Click(sender As Object, e As EventArgs) Handles Button66.Click
        TextBox15.Text = Button66.Text
        Call Copywork()

    End Sub

    Private Sub Button67_Click(sender As Object, e As EventArgs) Handles Button67.Click
        TextBox15.Text = Button67.Text
        Call Copywork()
    End Sub

    Private Sub Button68_Click(sender As Object, e As EventArgs) Handles Button68.Click
        TextBox15.Text = Button68.Text
        Call Copywork()
    End Sub

    Private Sub Button69_Click(sender As Object, e As EventArgs) Handles Button69.Click
        TextBox15.Text = Button69.Text
        Call Copywork()
    End Sub

    Private Sub Button70_Click(sender As Object, e As EventArgs) Handles Button70.Click
        TextBox15.Text = Button70.Text
        Call Copywork()
    End Sub

    Private Sub Button71_Click(sender As Object, e As EventArgs) Handles Button71.Click
        TextBox15.Text = Button71.Text
        Call Copywork()
    End Sub

    Private Sub Button72_Click(sender As Object, e As EventArgs) Handles Button72.Click
        TextBox15.Text = Button72.Text
        Call Copywork()
    End Sub

    Private Sub Button73_Click(sender As Object, e As EventArgs) Handles Button73.Click
        TextBox15.Text = Button73.Text
        Call Copywork()
    End Sub

    Private Sub Button74_Click(sender As Object, e As EventArgs) Handles Button74.Click
        TextBox15.Text = Button74.Text
        Call Copywork()
    End Sub

    Private Sub Button75_Click(sender As Object, e As EventArgs) Handles Button75.Click
        TextBox15.Text = Button75.Text
        Call Copywork()
    End Sub

    Private Sub Button76_Click(sender As Object, e As EventArgs) Handles Button76.Click
        TextBox15.Text = Button76.Text
        Call Copywork()
    End Sub

    Private Sub Button77_Click(sender As Object, e As EventArgs) Handles Button77.Click
        TextBox15.Text = Button77.Text
        Call Copywork()
    End Sub

    Private Sub Button78_Click(sender As Object, e As EventArgs) Handles Button78.Click
        TextBox15.Text = Button78.Text
        Call Copywork()
    End Sub

    Private Sub Button79_Click(sender As Object, e As EventArgs) Handles Button79.Click
        TextBox15.Text = Button79.Text
        Call Copywork()
    End Sub

    Private Sub Button80_Click(sender As Object, e As EventArgs) Handles Button80.Click
        TextBox15.Text = Button80.Text
        Call Copywork()

    End Sub

    Private Sub Button81_Click(sender As Object, e As EventArgs) Handles Button81.Click
        TextBox15.Text = Button81.Text
        Call Copywork()

    End Sub

    Private Sub Button82_Click(sender As Object, e As EventArgs) Handles Button82.Click
        TextBox15.Text = Button82.Text
        Call Copywork()

    End Sub

    Private Sub Button83_Click(sender As Object, e As EventArgs) Handles Button83.Click
        TextBox15.Text = Button83.Text
        Call Copywork()
    End Sub

    Private Sub Button84_Click(sender As Object, e As EventArgs) Handles Button84.Click
        TextBox15.Text = Button84.Text
        Call Copywork()
    End Sub

    Private Sub Button85_Click(sender As Object, e As EventArgs) Handles Button85.Click
        TextBox15.Text = Button85.Text
        Call Copywork()
    End Sub

    Private Sub Button86_Click(sender As Object, e As EventArgs) Handles Button86.Click
        TextBox15.Text = Button86.Text
        Call Copywork()
    End Sub

    Private Sub Button87_Click(sender As Object, e As EventArgs) Handles Button87.Click
        TextBox15.Text = Button87.Text
        Call Copywork()
    End Sub

    Private Sub Button88_Click(sender As Object, e As EventArgs) Handles Button88.Click
        TextBox15.Text = Button88.Text
        Call Copywork()
    End Sub

    Private Sub Button89_Click(sender As Object, e As EventArgs) Handles Button89.Click
        TextBox15.Text = Button89.Text
        Call Copywork()
    End Sub

    Private Sub Button90_Click(sender As Object, e As EventArgs) Handles Button90.Click
        TextBox15.Text = Button90.Text
        Call Copywork()

    End Sub

    Private Sub Button91_Click(sender As Object, e As EventArgs) Handles Button91.Click
        TextBox15.Text = Button91.Text
        Call Copywork()
    End Sub

    Private Sub Button92_Click(sender As Object, e As EventArgs) Handles Button92.Click
        TextBox15.Text = Button92.Text
        Call Copywork()
    End Sub

    Private Sub Button93_Click(sender As Object, e As EventArgs) Handles Button93.Click
        TextBox15.Text = Button93.Text
        Call Copywork()
    End Sub

    Private Sub Button94_Click(sender As Object, e As EventArgs) Handles Button94.Click
        TextBox15.Text = Button94.Text
        Call Copywork()
    End Sub

    Private Sub Button95_Click(sender As Object, e As EventArgs) Handles Button95.Click
        TextBox15.Text = Button95.Text
        Call Copywork()
    End Sub

    Private Sub Button96_Click(sender As Object, e As EventArgs) Handles Button96.Click
        TextBox15.Text = Button96.Text
        Call Copywork()
    End Sub
    '以上、画像のボタンのクリック

    Private Sub Button97_Click(sender As Object, e As EventArgs) Handles Button97.Click
        ' Buttons 97 to 110 follow the same pattern as the picture buttons, but they copy from a
        ' text box instead of their own caption. Button number n reads TextBox(n − 96), so
        ' Button97 reads TextBox1 and Button110 reads TextBox14.
        TextBox15.Text = TextBox1.Text
        Call Copywork()
    End Sub

    Private Sub Button98_Click(sender As Object, e As EventArgs) Handles Button98.Click
        TextBox15.Text = TextBox2.Text
        Call Copywork()
    End Sub

    Private Sub Button99_Click(sender As Object, e As EventArgs) Handles Button99.Click
        TextBox15.Text = TextBox3.Text
        Call Copywork()
    End Sub

    Private Sub Button100_Click(sender As Object, e As EventArgs) Handles Button100.Click
        TextBox15.Text = TextBox4.Text
        Call Copywork()
    End Sub

    Private Sub Button101_Click(sender As Object, e As EventArgs) Handles Button101.Click
        TextBox15.Text = TextBox5.Text
        Call Copywork()
    End Sub

    Private Sub Button102_Click(sender As Object, e As EventArgs) Handles Button102.Click
        TextBox15.Text = TextBox6.Text
        Call Copywork()
    End Sub

    Private Sub Button103_Click(sender As Object, e As EventArgs) Handles Button103.Click
        TextBox15.Text = TextBox7.Text
        Call Copywork()
    End Sub

    Private Sub Button104_Click(sender As Object, e As EventArgs) Handles Button104.Click
        TextBox15.Text = TextBox8.Text
        Call Copywork()
    End Sub

    Private Sub Button105_Click(sender As Object, e As EventArgs) Handles Button105.Click
        TextBox15.Text = TextBox9.Text
        Call Copywork()

    End Sub

    Private Sub Button106_Click(sender As Object, e As EventArgs) Handles Button106.Click
        TextBox15.Text = TextBox10.Text
        Call Copywork()
    End Sub

    Private Sub Button107_Click(sender As Object, e As EventArgs) Handles Button107.Click
        TextBox15.Text = TextBox11.Text
        Call Copywork()
    End Sub

    Private Sub Button108_Click(sender As Object, e As EventArgs) Handles Button108.Click
        TextBox15.Text = TextBox12.Text
        Call Copywork()
    End Sub

    Private Sub Button109_Click(sender As Object, e As EventArgs) Handles Button109.Click
        TextBox15.Text = TextBox13.Text
        Call Copywork()
    End Sub

    Private Sub Button110_Click(sender As Object, e As EventArgs) Handles Button110.Click
        TextBox15.Text = TextBox14.Text
        Call Copywork()
    End Sub

    Private Sub Button112_Click(sender As Object, e As EventArgs) Handles Button112.Click
        ' The extents are stored as differences, not counts. A single selected cell gives tco =
        ' tro = 0, and rows 3–5 by columns 2–4 give tro = 2 and tco = 2. The paste button reuses
        ' these to size its loops, so a paste replays the last copied extent.
        tco = co2 - co1
        tro = ro2 - ro1
        Dim y, x As Integer
        'ブロックを配列にコピー
        For y = ro1 To ro2
            For x = co1 To co2
                ' The tempcopy array is indexed column first and 1-based, relative to the copy
                ' origin. Cell (row ro1, column co1) lands in tempcopy(1, 1), whatever the
                ' absolute grid position.
                tempcopy(x - co1 + 1, y - ro1 + 1) = DataGridView1.Rows(y).Cells(x).Value
            Next x
        Next y
    End Sub

    Private Sub Button113_Click(sender As Object, e As EventArgs) Handles Button113.Click
        Dim y, x As Integer
        'ブロックを配列から呼び込み
        For y = ro1 To ro1 + tro
            For x = co1 To co1 + tco
                ' Only cells in columns 2–40 and rows 2–29 are written, which is the same area
                ' that save and load use. For example, a 3×3 block pasted at row 28, column 39
                ' writes rows 28–29 and columns 39–40, and silently drops the parts that fall
                ' outside.
                If x < 41 And y < 30 And x > 1 And y > 1 Then
                    DataGridView1.Rows(y).Cells(x).Value = tempcopy(x - co1 + 1, y - ro1 + 1)
                End If
            Next x
        Next y
        ' GroupBox1 is hidden only after a paste; the copy button leaves it shown.
        GroupBox1.Hide()
    End Sub

    Private Sub Button114_Click(sender As Object, e As EventArgs) Handles Button114.Click
        ' The blank check runs before any file is touched. One empty cell in any of the eight
        ' class blocks stops the save, with no backup and no dialog.
        Dim ret As Boolean = 空白確認()
        If ret = False Then
            MessageBox.Show("空白があります。", "確認")
            Return
        End If


        'ファイルのフルパスを取得する
        Dim fname As String = System.IO.Path.GetFullPath(".\Data\SubjectTeacher\2年\grade2-base.txt")
        Dim fname_bu As String = System.IO.Path.GetFullPath(".\Data\SubjectTeacher\2年\grade2-basebackup.txt")

        '無ければそのまま
        'ある場合バックアップファイルを上書き
        If System.IO.File.Exists(fname_bu) = True And System.IO.File.Exists(fname) = True Then
            System.IO.File.Delete(fname_bu)
            System.IO.File.Copy(fname, fname_bu)
        Else
            If System.IO.File.Exists(fname) = True And System.IO.File.Exists(fname_bu) = False Then
                System.IO.File.Copy(fname, fname_bu)
            End If
        End If


        ' The timestamp becomes field 0 of the saved line. The load button shows it to the user
        ' before it replaces any cells.
        Dim dt_str As String = Now.ToString("yyyy/MM/dd HH:mm:ss")


        Dim sw As StreamWriter = Nothing
        Dim current_dir As String = System.IO.Path.GetFullPath(".\data\SubjectTeacher\2年\")
        ' The dialog is prefilled with the name in TextBox16. The backup above has already been
        ' made, whatever name is finally chosen and even if the dialog is cancelled.
        Dim sfd As New SaveFileDialog()

        'パスとファイル名の指定
        sfd.FileName = current_dir & TextBox16.Text
        '初期表示するディレクトリ
        sfd.InitialDirectory = current_dir
        'タイトル
        sfd.Title = "保存するファイルを選択してください"
        sfd.RestoreDirectory = True


        ' Cancel leaves the method here, so the grid and Form1.grade2 stay unchanged. Only the
        ' backup step has run.
        If sfd.ShowDialog() = DialogResult.OK Then

        Else
            Exit Sub
        End If


        Try
            ' Passing False overwrites the chosen file instead of appending to it.
            sw = New StreamWriter(
                sfd.FileName, False,
                System.Text.Encoding.GetEncoding("utf-8"))
            ' No line break is ever written, so the whole grid goes on a single line. The loaders
            ' read only the first line and rely on this.
            sw.Write(dt_str)  ' + vbCrLf=> no required
            sw.Write(",")  ' + vbCrLf=> no required

            sw.Write("2-1")  ' + vbCrLf=> no required
            sw.Write(",")
            ' The loop runs columns outer and rows inner, so the file is column-major: 28 rows of
            ' column 2, then 28 rows of column 3, and so on. Each class block is its label plus
            ' 112 values, or 113 fields. Grid row 2, column 2 goes to grade2(1, 1, 1), and row 29,
            ' column 5 goes to grade2(1, 28, 4).
            For x As Integer = 2 To 5
                For y As Integer = 2 To 30 - 1
                    sw.Write(DataGridView1.Rows(y).Cells(x).Value & ",")
                    Form1.grade2(1, y - 1, x - 1) = DataGridView1.Rows(y).Cells(x).Value
                Next
            Next
            sw.Write("2-2")  ' + vbCrLf=> no required
            sw.Write(",")
            ' The later classes repeat the same pattern, shifted five columns each time: 7–10,
            ' 12–15 and so on up to 37–40. The columns in between (6, 11, …, 36) are never saved,
            ' loaded or checked for blanks.
            For x As Integer = 7 To 10
                For y As Integer = 2 To 30 - 1
                    sw.Write(DataGridView1.Rows(y).Cells(x).Value & ",")
                    Form1.grade2(2, y - 1, x - 6) = DataGridView1.Rows(y).Cells(x).Value
                Next
            Next
            sw.Write("2-3")  ' + vbCrLf=> no required
            sw.Write(",")
            For x As Integer = 12 To 15
                For y As Integer = 2 To 30 - 1
                    sw.Write(DataGridView1.Rows(y).Cells(x).Value & ",")
                    Form1.grade2(3, y - 1, x - 11) = DataGridView1.Rows(y).Cells(x).Value
                Next
            Next
            sw.Write("2-4")  ' + vbCrLf=> no required
            sw.Write(",")
            For x As Integer = 17 To 20
                For y As Integer = 2 To 30 - 1
                    sw.Write(DataGridView1.Rows(y).Cells(x).Value & ",")
                    Form1.grade2(4, y - 1, x - 16) = DataGridView1.Rows(y).Cells(x).Value
                Next
            Next
            sw.Write("2-5")  ' + vbCrLf=> no required
            sw.Write(",")
            For x As Integer = 22 To 25
                For y As Integer = 2 To 30 - 1
                    sw.Write(DataGridView1.Rows(y).Cells(x).Value & ",")
                    Form1.grade2(5, y - 1, x - 21) = DataGridView1.Rows(y).Cells(x).Value
                Next
            Next
            sw.Write("2-6")  ' + vbCrLf=> no required
            sw.Write(",")
            For x As Integer = 27 To 30
                For y As Integer = 2 To 30 - 1
                    sw.Write(DataGridView1.Rows(y).Cells(x).Value & ",")
                    Form1.grade2(6, y - 1, x - 26) = DataGridView1.Rows(y).Cells(x).Value
                Next
            Next
            sw.Write("2-7")  ' + vbCrLf=> no required
            sw.Write(",")
            For x As Integer = 32 To 35
                For y As Integer = 2 To 30 - 1
                    sw.Write(DataGridView1.Rows(y).Cells(x).Value & ",")
                    Form1.grade2(7, y - 1, x - 31) = DataGridView1.Rows(y).Cells(x).Value
                Next
            Next
            sw.Write("2-8")  ' + vbCrLf=> no required
            sw.Write(",")
            For x As Integer = 37 To 40
                For y As Integer = 2 To 30 - 1
                    sw.Write(DataGridView1.Rows(y).Cells(x).Value & ",")
                    Form1.grade2(8, y - 1, x - 36) = DataGridView1.Rows(y).Cells(x).Value
                Next
            Next
            ' A successful write marks this form's part as ready, both locally and on Form1.
            yobiok = True
            Form1.yobiokf5 = True
            ' GroupBox2 turns light blue only when Form4, Form5 and Form6 have all reported
            ' success. A later failure here clears the flags but does not change that colour back.
            If yobiok = True And Form1.yobiokf4 = True And Form1.yobiokf6 = True Then
                Form1.GroupBox2.BackColor = Color.LightBlue
            End If

            ' The close prompt appears only when the chosen name in TextBox16 is exactly
            ' grade2-base.txt. Any other name saves without asking.
            If TextBox16.Text = "grade2-base.txt" Then
                Dim retchk1 As DialogResult = MessageBox.Show("データをgrade1配列に入れgrade2-base.txtに保存しました。" & Environment.NewLine &
                                                              "Form5画面を消去しますか？", "確認", MessageBoxButtons.YesNo)
                If retchk1 = DialogResult.Yes Then
                    Me.Close()
                Else
                End If
            Else

            End If
        Catch ex As Exception
            ' Form1.grade2 is filled in the same loops as the file writes. A failure part-way
            ' therefore leaves some classes of Form1.grade2 updated even though the flags say the
            ' save failed.
            yobiok = False
            Form1.yobiokf5 = False
            MessageBox.Show(ex.Message, "保存できませんでした。")
        End Try
        ' The writer is closed after the Try block, on success and after a caught failure. Closing
        ' it is what pushes the buffered text to disk, and it still runs after Me.Close has been
        ' called above.
        If sw IsNot Nothing Then
            sw.Close()
        End If
    End Sub



    Private Sub Button115_Click(sender As Object, e As EventArgs) Handles Button115.Click
        Dim sr As System.IO.StreamReader = Nothing
        Dim current_dir As String = System.IO.Path.GetFullPath(".\data\SubjectTeacher\2年\")
        Dim ofd As New OpenFileDialog()


        '"初期表示するディレクトリ/ファイル名"
        ofd.InitialDirectory = current_dir
        ' The dialog suggests grade2-1.txt rather than grade2-base.txt, which is the file AutoLoad
        ' reads.
        ofd.FileName = current_dir & "grade2-1.txt"


        'タイトルを設定する
        ofd.Title = "開くファイルを選択してください"
        ofd.RestoreDirectory = True


        If ofd.ShowDialog() = DialogResult.OK Then
        Else
            Exit Sub
        End If


        Try
            sr = New System.IO.StreamReader(ofd.FileName, System.Text.Encoding.GetEncoding("utf-8"))
            Dim readstr As String() = Nothing
            ' Only the first line is read. An empty file makes ReadLine return Nothing, Split then
            ' throws, and the Catch below reports it with no cells changed.
            readstr = sr.ReadLine().Split(","c)
            Dim datetxt As String = readstr(0)
            ' Cancel returns before any cell or grade2 slot is written. The Finally block still
            ' closes the reader.
            Dim retchk1 As DialogResult = MessageBox.Show("呼込データ作成は" & datetxt & "です", "確認",
                                MessageBoxButtons.OKCancel)
            If retchk1 = DialogResult.Cancel Then
                Return
            End If


            ' The index walks the fields in order. Field 1 must be "2-1". Each matched class
            ' consumes 113 fields, so the labels are expected at 1, 114, 227 and so on up to 792,
            ' and the last value is at 904.
            Dim index As Integer = 1 'インデックスの増加用
            ' If a label does not match, its block is skipped without moving the index, so the
            ' next label is tested at the same field. The skipped class keeps its old grid and
            ' grade2 values.
            If readstr(index) = "2-1" Then
                index += 1
                For x As Integer = 1 To 4
                    For y As Integer = 1 To 28
                        ' Cell (y + 1, x + 1) with y 1–28 and x 1–4 is the same cell the save loop
                        ' reads at row y, column x. The column-major order therefore round-trips
                        ' exactly.
                        DataGridView1.Rows(y + 1).Cells(x + 1).Value = readstr(index)
                        Form1.grade2(1, y, x) = readstr(index)
                        index += 1
                    Next
                Next
            End If
            If readstr(index) = "2-2" Then
                index += 1
                For x As Integer = 1 To 4
                    For y As Integer = 1 To 28
                        ' The offsets 6, 11, 16, 21, 26, 31 and 36 mirror the save loops' column
                        ' ranges for classes 2 to 8.
                        DataGridView1.Rows(y + 1).Cells(x + 6).Value = readstr(index)
                        Form1.grade2(2, y, x) = readstr(index)
                        index += 1
                    Next
                Next
            End If
            If readstr(index) = "2-3" Then
                index += 1
                For x As Integer = 1 To 4
                    For y As Integer = 1 To 28
                        DataGridView1.Rows(y + 1).Cells(x + 11).Value = readstr(index)
                        Form1.grade2(3, y, x) = readstr(index)
                        index += 1
                    Next
                Next
            End If
            If readstr(index) = "2-4" Then
                index += 1
                For x As Integer = 1 To 4
                    For y As Integer = 1 To 28
                        DataGridView1.Rows(y + 1).Cells(x + 16).Value = readstr(index)
                        Form1.grade2(4, y, x) = readstr(index)
                        index += 1
                    Next
                Next
            End If
            If readstr(index) = "2-5" Then
                index += 1
                For x As Integer = 1 To 4
                    For y As Integer = 1 To 28
                        DataGridView1.Rows(y + 1).Cells(x + 21).Value = readstr(index)
                        Form1.grade2(5, y, x) = readstr(index)
                        index += 1
                    Next
                Next
            End If
            If readstr(index) = "2-6" Then
                index += 1
                For x As Integer = 1 To 4
                    For y As Integer = 1 To 28
                        DataGridView1.Rows(y + 1).Cells(x + 26).Value = readstr(index)
                        Form1.grade2(6, y, x) = readstr(index)
                        index += 1
                    Next
                Next
            End If
            If readstr(index) = "2-7" Then
                index += 1
                For x As Integer = 1 To 4
                    For y As Integer = 1 To 28
                        DataGridView1.Rows(y + 1).Cells(x + 31).Value = readstr(index)
                        Form1.grade2(7, y, x) = readstr(index)
                        index += 1
                    Next
                Next
            End If
            If readstr(index) = "2-8" Then
                index += 1
                For x As Integer = 1 To 4
                    For y As Integer = 1 To 28
                        DataGridView1.Rows(y + 1).Cells(x + 36).Value = readstr(index)
                        Form1.grade2(8, y, x) = readstr(index)
                        index += 1
                    Next
                Next
            End If
        Catch ex As Exception
            ' A line that is too short throws part-way through, and this Catch reports it. Blocks
            ' already copied stay in the grid and in Form1.grade2. Unlike AutoLoad, this button
            ' never sets or clears the yobiok flags.
            MessageBox.Show(ex.Message, "呼込できませんでした。")
        Finally
            ' The Finally block runs on the Cancel return as well as on errors, so the file is
            ' never left open.
            If sr IsNot Nothing Then
                sr.Close()
                sr.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' This loads grade2-base.txt without showing any dialog. Unlike the load button, it skips the
    ''' timestamp prompt and sets the Form5 flags, but it does not recolour GroupBox2.
    ''' </summary>
    Sub AutoLoad()
        Dim sr As System.IO.StreamReader = Nothing
        Dim current_dir As String = System.IO.Path.GetFullPath(".\data\SubjectTeacher\2年\")

        Try
            ' The path is fixed, with no dialog. A missing file throws here and ends in the Catch,
            ' which clears both flags.
            sr = New System.IO.StreamReader(current_dir & "grade2-base.txt", System.Text.Encoding.GetEncoding("utf-8"))
            Dim readstr As String() = Nothing
            readstr = sr.ReadLine().Split(","c)
            Dim index As Integer = 1
            ' The walk is the same label-then-112-values as in the load button, with the same
            ' skip-without-advancing rule when a label does not match.
            If readstr(index) = "2-1" Then
                index += 1
                For x As Integer = 1 To 4
                    For y As Integer = 1 To 28
                        DataGridView1.Rows(y + 1).Cells(x + 1).Value = readstr(index)
                        Form1.grade2(1, y, x) = readstr(index)
                        index += 1
                    Next
                Next
            End If
            If readstr(index) = "2-2" Then
                index += 1
                For x As Integer = 1 To 4
                    For y As Integer = 1 To 28
                        DataGridView1.Rows(y + 1).Cells(x + 6).Value = readstr(index)
                        Form1.grade2(2, y, x) = readstr(index)
                        index += 1
                    Next
                Next
            End If
            If readstr(index) = "2-3" Then
                index += 1
                For x As Integer = 1 To 4
                    For y As Integer = 1 To 28
                        DataGridView1.Rows(y + 1).Cells(x + 11).Value = readstr(index)
                        Form1.grade2(3, y, x) = readstr(index)
                        index += 1
                    Next
                Next
            End If
            If readstr(index) = "2-4" Then
                index += 1
                For x As Integer = 1 To 4
                    For y As Integer = 1 To 28
                        DataGridView1.Rows(y + 1).Cells(x + 16).Value = readstr(index)
                        Form1.grade2(4, y, x) = readstr(index)
                        index += 1
                    Next
                Next
            End If
            If readstr(index) = "2-5" Then
                index += 1
                For x As Integer = 1 To 4
                    For y As Integer = 1 To 28
                        DataGridView1.Rows(y + 1).Cells(x + 21).Value = readstr(index)
                        Form1.grade2(5, y, x) = readstr(index)
                        index += 1
                    Next
                Next
            End If
            If readstr(index) = "2-6" Then
                index += 1
                For x As Integer = 1 To 4
                    For y As Integer = 1 To 28
                        DataGridView1.Rows(y + 1).Cells(x + 26).Value = readstr(index)
                        Form1.grade2(6, y, x) = readstr(index)
                        index += 1
                    Next
                Next
            End If
            If readstr(index) = "2-7" Then
                index += 1
                For x As Integer = 1 To 4
                    For y As Integer = 1 To 28
                        DataGridView1.Rows(y + 1).Cells(x + 31).Value = readstr(index)
                        Form1.grade2(7, y, x) = readstr(index)
                        index += 1
                    Next
                Next
            End If
            If readstr(index) = "2-8" Then
                index += 1
                For x As Integer = 1 To 4
                    For y As Integer = 1 To 28
                        DataGridView1.Rows(y + 1).Cells(x + 36).Value = readstr(index)
                        Form1.grade2(8, y, x) = readstr(index)
                        index += 1
                    Next
                Next
            End If
            ' Both flags are set whenever no exception occurs, even if some labels did not match
            ' and their classes were skipped.
            yobiok = True
            Form1.yobiokf5 = True
        Catch ex As Exception
            ' On any failure both flags go False, but blocks loaded before the error remain in the
            ' grid and in Form1.grade2.
            yobiok = False
            Form1.yobiokf5 = False
            MessageBox.Show(ex.Message, "呼込できませんでした。")
        Finally
            If sr IsNot Nothing Then
                sr.Close()
                sr.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when every saved cell, meaning all eight 4-column by 28-row class blocks,
    ''' is non-empty. Each (x, y) pair tests the matching cell in every class, and the ElseIf chain
    ''' stops at the first class that is blank.
    ''' </summary>
    Function 空白確認() As Boolean
        空白確認 = True
        For x As Integer = 1 To 4
            For y As Integer = 1 To 28
                ' Rows 2–29 and the same column offsets as save and load are checked, so the check
                ' covers exactly the cells that get written.
                If DataGridView1.Rows(y + 1).Cells(x + 1).Value = "" Then
                    空白確認 = False
                    ' Exit For leaves only the inner row loop, so the outer column loop keeps
                    ' going. The result stays False because nothing sets it back to True.
                    Exit For
                ElseIf DataGridView1.Rows(y + 1).Cells(x + 6).Value = "" Then
                    空白確認 = False
                    Exit For
                ElseIf DataGridView1.Rows(y + 1).Cells(x + 11).Value = "" Then
                    空白確認 = False
                    Exit For
                ElseIf DataGridView1.Rows(y + 1).Cells(x + 16).Value = "" Then
                    空白確認 = False
                    Exit For
                ElseIf DataGridView1.Rows(y + 1).Cells(x + 21).Value = "" Then
                    空白確認 = False
                    Exit For
                ElseIf DataGridView1.Rows(y + 1).Cells(x + 26).Value = "" Then
                    空白確認 = False
                    Exit For
                ElseIf DataGridView1.Rows(y + 1).Cells(x + 31).Value = "" Then
                    空白確認 = False
                    Exit For
                ElseIf DataGridView1.Rows(y + 1).Cells(x + 36).Value = "" Then
                    空白確認 = False
                    Exit For
                End If
            Next
        Next
    End Function
End Class
