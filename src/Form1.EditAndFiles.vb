' Builds and edits a weekly timetable grid of 24 class rows by 35 period columns (five days of
' seven periods), and saves it to or loads it from comma-separated text files. Form1_Load lays out
' the grid, fills in the headers and class names, and copies teacher, subject and conversion
' settings from Form3's text boxes into shared arrays. A mouse drag records a normalized rectangle
' in co1/co2 and ro1/ro2, and Button1, Button3, Button4 and Copywork then act on that rectangle.
' Each edit keeps the grid cells in step with the parallel arrays cellsubject and cellcolor, which
' are indexed column first and sit one below the grid index. Saving writes one line holding a
' timestamp, 840 cell values and 840 colour codes; the loaders read that same layout back and then
' call 再計算処理.
Imports System.Runtime.InteropServices
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------------------------------

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Starting values for shared state. tempok stays False until an edit stores the previous
        ' cell contents in temp1/temp2.
        atai1 = 1
        atai2 = 1
        atai3 = 0
        atai4 = 10
        mode = 1
        modej = 0
        yobiokf4 = False
        yobiokf5 = False
        yobiokf6 = False
        misscheck = False
        tempok = False

        ' These buttons start hidden; Button26 is shown once an edit has stored the previous cell
        ' contents.
        Button26.Hide()
        Button27.Hide()
        Button36.Hide()

        Form3.StartPosition = FormStartPosition.CenterScreen   '初めにパーソナルの書くフォームを開かせるのに必要（中央表示）

        ' The four forms are shown here, and their yobiok flags are checked below: True minimizes
        ' a form, while False restores it and puts it in front.
        Form3.Show()  '初めに名前入力するフォームを開く。（それ以外は必要に応じに開かせる）
        Form4.Show()
        Form5.Show()  '追加された予備項目　要素
        Form6.Show()  '追加された予備項目　要素

        Form3.TopMost = True  '初めは強制的に表示
        If Form3.yobiok = True Then  '呼込あり
            Form3.WindowState = FormWindowState.Minimized
        Else   '呼込失敗
            Form3.WindowState = FormWindowState.Normal
            Form3.TopMost = True　'最前面にする
        End If

        If Form4.yobiok = True Then  '呼込あり
            Form4.WindowState = FormWindowState.Minimized
        Else   '呼込失敗
            Form4.WindowState = FormWindowState.Normal
            Form4.TopMost = True　'最前面にする
        End If

        If Form5.yobiok = True Then  '呼込あり
            Form5.WindowState = FormWindowState.Minimized
        Else   '呼込失敗
            Form5.WindowState = FormWindowState.Normal
            Form5.TopMost = True　'最前面にする
        End If

        If Form6.yobiok = True Then  '呼込あり
            Form6.WindowState = FormWindowState.Minimized
        Else   '呼込失敗
            Form6.WindowState = FormWindowState.Normal
            Form6.TopMost = True　'最前面にする
        End If

        ' GroupBox2 turns light blue only when Form4, Form5 and Form6 all report yobiok True.
        If Form4.yobiok = True And Form5.yobiok = True And Form6.yobiok = True Then
            GroupBox2.BackColor = Color.LightBlue
        End If


        ' The topmost flag is released on all four forms after their window states are set, so
        ' none of them stays above other windows.
        Form4.TopMost = False   '最前面を解除
        Form5.TopMost = False   '最前面を解除
        Form6.TopMost = False   '最前面を解除
        Form3.TopMost = False   '最前面を解除

        ' GroupBox1 holds the selection buttons and reappears only after a drag that CellMouseUp
        ' accepts.
        GroupBox1.Hide()  '選択ボタンを隠す

        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None   'データグリッドの自動整理をしない 
        DataGridView1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None



        '*** 列の内容を入力　どうやら"ID"コマンドは、元からそこにデータが無いと動かないらしい ****************************************
        dataTable.Columns.Add("ID")
        ' The table gets column "ID" plus columns "1" to "36", which gives grid column indexes 0
        ' to 36; the 26 rows below give row indexes 0 to 25.
        For array3 As Integer = 1 To 36
            dataTable.Columns.Add(array3.ToString)  '列の内容を入力
        Next
        '*** 行の内容を入力　どうやら"ID"コマンドは、元からそこにデータが無いと動かないらしい ****************************************
        For array5 As Integer = 1 To 26
            ' Each row's ID cell receives its 1-based row number.
            dataTable.Rows.Add(array5)
        Next

        DataGridView1.DataSource = dataTable  '一度関連付けしないと、なにも起こらないらしい。どうでもいい部分（170,170）に表示される。

        DataGridView1.Columns(0).Width = 20   '列の幅を変えるコマンド
        DataGridView1.Rows(0).Height = 15     '行の幅を変えるコマンド
        For array8 As Integer = 1 To 36
            DataGridView1.Columns(array8).Width = 42
        Next
        For array9 As Integer = 1 To 26
            DataGridView1.Rows(array9).Height = 18
        Next

        ' Step 7 from 1 gives columns 1, 8, 15, 22, 29 and 36, so a thick divider follows the
        ' class-name column and each day's seven period columns.
        For array9x As Integer = 1 To 36 Step 7
            DataGridView1.Columns(array9x).DividerWidth = 2  '列の仕切りの幅
        Next
        ' Thick row dividers follow the period-number row and each block of eight classes (rows
        ' 2–9, 10–17 and 18–25).
        DataGridView1.Rows(1).DividerHeight = 2  '行の仕切りの幅
        DataGridView1.Rows(9).DividerHeight = 2  '行の仕切りの幅
        DataGridView1.Rows(17).DividerHeight = 2  '行の仕切りの幅
        DataGridView1.Rows(25).DividerHeight = 2  '行の仕切りの幅

        DataGridView1.RowHeadersVisible = False   'データグリッドの一番左の行選択をなしにする コマンド

        '******************この３行を入れる必要がある************************************

        'データグリッドの行ヘッダーの行は、０から始まる。　列は見かけ上０から始めても１から始まる。

        Dim 列 As Integer  '列 

        Dim 授業 As String() = {"1", "2", "3", "4", "5", "6", "7"}  '時限

        ' Row 1 gets the period numbers. Day np2 covers columns 2+7*np2 to 8+7*np2, so Tuesday
        ' (np2 = 1) period 3 (np1 = 2) lands in column 2 + 2 + 7 = 11.
        For np1 = 0 To 6                '0から6まで7コマの授業

            For np2 = 0 To 4            '0から4まで5日間の1週間の授業

                DataGridView1.Rows(1).Cells(np1 + 2 + (np2 * 7)).Value = 授業(np1)
            Next

        Next

        ' Each day name goes in row 0 at the middle column of its seven-column block, for example
        ' column 5 within columns 2 to 8.
        DataGridView1.Rows(0).Cells(5).Value = "月"
        DataGridView1.Rows(0).Cells(12).Value = "火"
        DataGridView1.Rows(0).Cells(19).Value = "水"
        DataGridView1.Rows(0).Cells(26).Value = "木"
        DataGridView1.Rows(0).Cells(33).Value = "金"

        ' Class names come from Form3's TextBox101 to TextBox124 in three blocks of eight. Each
        ' name is written both to column 1 of rows 2 to 25 and to classname(1) to classname(24),
        ' so the grid row minus 1 equals the classname index.
        For i1 = 1 To 8     '1組から8組
            DataGridView1.Rows(i1 + 1).Cells(1).Value = Form3.Controls("TextBox" + (100 + i1).ToString).Text
            classname(i1) = Form3.Controls("TextBox" + (100 + i1).ToString).Text
        Next

        For i2 = 1 To 8     'A組から8組
            DataGridView1.Rows(i2 + 9).Cells(1).Value = Form3.Controls("TextBox" + (108 + i2).ToString).Text
            classname(i2 + 8) = Form3.Controls("TextBox" + (108 + i2).ToString).Text
        Next

        For i3 = 1 To 8     'A組から8組
            DataGridView1.Rows(i3 + 17).Cells(1).Value = Form3.Controls("TextBox" + (116 + i3).ToString).Text
            classname(i3 + 16) = Form3.Controls("TextBox" + (116 + i3).ToString).Text
        Next

        ' Columns are looked up by the name strings "1" to "36", which match the data-table column
        ' names.
        For np3 = 1 To 36             'データグリッド部は全て中央表示にセット
            DataGridView1.Columns(np3.ToString).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next

        For np4 = 0 To 36            'データグリッドの幅の変更不可
            DataGridView1.Columns(np4).Resizable = DataGridViewTriState.[False]   'データグリッドの幅不可
        Next

        For np5 = 0 To 26     'データグリッドの行の幅の変更不可
            DataGridView1.Rows(np5).Resizable = DataGridViewTriState.[False]   'データグリッドの行の幅不可
        Next

        ' Sorting is turned off, so clicking a header cannot reorder the rows away from the class
        ' order that the arrays use.
        For Each NPsort As DataGridViewColumn In DataGridView1.Columns
            NPsort.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        '**************************名前を表示可能にする先生の数を入力********************************************

        'データグリッドの行ヘッダーの行は、０から始まる。　列は見かけ上０から始めても１から始まる。

        For 列 = 2 To 36

            ' Every editable cell (columns 2–36, rows 2–25) starts black with cellcolor 0. Because
            ' the array is indexed (column − 1, row − 1), this covers slots 1–35 by 1–24.
            For 行 = 2 To 25

                DataGridView1.Rows(行).Cells(列).Style.ForeColor = Color.Black  '要素を真っ黒に

                cellcolor(列 - 1, 行 - 1) = 0

            Next
        Next

        ' Columns 0 and 1 are read-only. The edit buttons never reach them either, because
        ' CellMouseUp rejects any range that starts below column 2 or row 2.
        DataGridView1.Columns(0).ReadOnly = True   '副番号列の変更不可
        DataGridView1.Columns(1).ReadOnly = True   'クラス名列の変更不可

        If Form3.yobiok = True Then  '名前呼込あり

            ' Teacher names from three ranges of Form3 text boxes are packed into consecutive
            ' teachername slots. With num1 = 3 and num2 = 2, TextBox44–46 fill slots 1–3,
            ' TextBox63–64 fill slots 4–5, and the third group starts at slot 6.
            For v1 = 1 To Form3.num1  '先生１教科数＋既存職員
                teachername(v1) = Form3.Controls("TextBox" + (43 + v1).ToString).Text
            Next

            For v2 = 1 To Form3.num2  '先生２教科数＋既存職員
                teachername(v2 + Form3.num1) = Form3.Controls("TextBox" + (62 + v2).ToString).Text
            Next

            For v3 = 1 To Form3.num3  '教員数　教科数＋既存職員
                teachername(v3 + Form3.num1 + Form3.num2) = Form3.Controls("TextBox" + (81 + v3).ToString).Text
            Next

            ' The slots after the three groups, up to Form3.num + 1, are set to "×". The loop runs
            ' only when num1 + num2 + num3 is no more than Form3.num.
            For v4 = Form3.num1 + Form3.num2 + Form3.num3 + 1 To Form3.num + 1  '15-num

                teachername(v4) = "×"
            Next

            num = Form3.num  '教員数

            ' The 20 subjects to be tallied are read from TextBox24 to TextBox43.
            For v5 = 1 To 20  '集計する教科
                kyouka(v5) = Form3.Controls("TextBox" + (23 + v5).ToString).Text
            Next

            ' The six fixed subjects that may repeat within a day are read from TextBox172 to
            ' TextBox177.
            For v6 = 1 To 6  '一日に重複してよい固定教科
                bcontd(v6) = Form3.Controls("TextBox" + (171 + v6).ToString).Text
            Next

            ' Each original subject in TextBox178–189 is paired, by the same index, with its
            ' replacement in TextBox190–201.
            For v7 = 1 To 12  '変換前の教科と変換後の教科
                subjectorigin(v7) = Form3.Controls("TextBox" + (177 + v7).ToString).Text
                subjectchange(v7) = Form3.Controls("TextBox" + (189 + v7).ToString).Text
            Next

            Form3.TopMost = False   '名前呼込確認

        Else   '名前呼込失敗
            ' When Form3's load failed, the name and subject arrays are left untouched and Form3
            ' is shown in its normal state.
            Form3.TopMost = True   '名前呼込確認
            Form3.WindowState = FormWindowState.Normal
            Form3.TopMost = False   '名前呼込確認
        End If

        ファイルformcheck()


        ' The per-slot maximum in TextBox4 is capped at the teacher count num. TextBox4 must hold
        ' integer text for Integer.Parse to succeed.
        If Integer.Parse(TextBox4.Text) > num Then   '設定された一コマの最大選択数

            TextBox4.Text = num.ToString

        End If


    End Sub

    Private Sub DataGridView1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown

        ' Records the cell where a drag starts and derives the top-left position of the selection
        ' buttons from it. For example, row 3 gives 138 + 54 − 150 = 42, and column 4 gives 42 +
        ' 172 − 125 = 89.
        co1 = e.ColumnIndex    '始めに選択したceLLの列数
        ro1 = e.RowIndex   '始めに選択したceLLの行数

        gtop = 138 + (18 * ro1) - 150   '枠の上部座標位置
        gleft = 42 + (43 * co1) - 125   '枠の左部座標位置

    End Sub

    Private Sub DataGridView1_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseUp

        co2 = e.ColumnIndex   '最終的に選択されたceLLの列数
        ro2 = e.RowIndex   '最終的に選択されたceLLの行数

        ' The corners are swapped so that co1 ≤ co2 and ro1 ≤ ro2 whichever way the drag went. The
        ' button position is then recomputed from the new top-left corner.
        If co1 > co2 Then  'ドラッグ始めたceLLの列数が、最終ceLL列数より大きい場合（左から右以外のドラッグの場合）
            Dim temp3 As Integer = co2  '入れ換え用の変数　co2 を一時入れ
            co2 = co1   'co1をco2に入れる
            co1 = temp3　'co2をco1に入れる
            gleft = 42 + (43 * co1) - 125   '枠の左部座標位置　置き換え後
        End If

        If ro1 > ro2 Then  'ドラッグ始めたceLLの行数が、最終ceLL行数より大きい場合（上から下以外のドラッグの場合）
            Dim temp4 As Integer = ro2  '入れ換え用の変数　ro2 を一時入れ
            ro2 = ro1   'ro1をro2に入れる
            ro1 = temp4　'ro2をro1に入れる
            gtop = 138 + (18 * ro1) - 150   '枠の上部座標位置　置き換え後
        End If
        ' cellkosu is set here but is not read in this method.
        cellkosu = DataGridView1.GetCellCount(DataGridViewElementStates.Selected)   '選択されているCELL数を数える

        '**選択ボタン**

        GroupBox1.Top = gtop   '選択ボタンの上部座標位置
        GroupBox1.Left = gleft   '選択ボタンの左部座標位置
        GroupBox1.Show()   '選択ボタンを出す
        GroupBox1.BringToFront()   '選択ボタンを最前面へ

        ' A corner in column 0 or 1, or in row 0 or 1 (headers, class names, period numbers),
        ' cancels the selection. A click on a header gives index −1, which also falls into these
        ' checks.
        If co2 < 2 Then  '右から左のドラッグ
            GroupBox1.Hide()   '選択ボタンを隠す
            DataGridView1.ClearSelection()    '選択をクリア
        End If

        If ro2 < 2 Then  '下から上のドラッグ
            GroupBox1.Hide()   '選択ボタンを隠す
            DataGridView1.ClearSelection()    '選択をクリア
        End If

        If co1 < 2 Then  '左外からのドラッグ
            GroupBox1.Hide()   '選択ボタンを隠す
            DataGridView1.ClearSelection()    '選択をクリア
        End If

        If ro1 < 2 Then  '上外からのドラッグ
            GroupBox1.Hide()   '選択ボタンを隠す
            DataGridView1.ClearSelection()    '選択をクリア
        End If

    End Sub

    ''' <summary>
    ''' Writes TextBox1's text into every cell of the rectangle left by CellMouseUp.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim 行1, 行2, 列1, 列2 As Integer

        ' Before anything is overwritten, each cell's previous subject and colour are kept in
        ' temp1/temp2 for Button26. The temp arrays use grid indexes, while cellsubject and
        ' cellcolor use indexes one lower.
        For 行1 = ro1 To ro2  '行
            For 列1 = co1 To co2  '列
                temp1(列1, 行1) = cellsubject(列1 - 1, 行1 - 1)
                temp2(列1, 行1) = cellcolor(列1 - 1, 行1 - 1)

            Next
        Next
        tempok = True

        Button26.Show()   '一時保存データ元に戻す

        For 行2 = ro1 To ro2  '行
            For 列2 = co1 To co2  '列
                DataGridView1.Rows(行2).Cells(列2).Value = TextBox1.Text
                cellsubject(列2 - 1, 行2 - 1) = TextBox1.Text

                ' CheckBox1 decides the colour code stored with the text: 3 draws the cell red and
                ' 0 draws it black.
                If CheckBox1.Checked = True Then

                    DataGridView1.Rows(行2).Cells(列2).Style.ForeColor = Color.Red  '文字色を赤に
                    cellcolor(列2 - 1, 行2 - 1) = 3   '（cellcolorは、列（横x）、行（縦y）の順で記入）

                Else

                    DataGridView1.Rows(行2).Cells(列2).Style.ForeColor = Color.Black  '文字色を黒に
                    cellcolor(列2 - 1, 行2 - 1) = 0   '（cellcolorは、列（横x）、行（縦y）の順で記入）

                End If

            Next
        Next

        If CheckBox2.Checked = True Then
            ' With CheckBox2 ticked, InputSurvey, 入力処理 and 重複確認Form1 run in that order, after the
            ' arrays already hold the new values.
            InputSurvey()
            入力処理()
            重複確認Form1()
        End If

        DataGridView1.ClearSelection()    '選択をクリア

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Dim 行1, 列1 As Integer

        ' Recolours the selection red with code 3; the cell text stays as it is and no restore
        ' data is stored.
        For 行1 = ro1 To ro2  '行
            For 列1 = co1 To co2  '列

                DataGridView1.Rows(行1).Cells(列1).Style.ForeColor = Color.Red  '文字色を赤に
                cellcolor(列1 - 1, 行1 - 1) = 3   '（cellcolorは、列（横x）、行（縦y）の順で記入）

            Next
        Next

        GroupBox1.Hide()   '選択ボタンを隠す
        DataGridView1.ClearSelection()    '選択をクリア

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        Dim 行1, 列1 As Integer

        ' Resets the selection to black with code 0. The loop walks column first, but the result
        ' is the same as a row-first walk.
        For 列1 = co1 To co2  '列

            For 行1 = ro1 To ro2  '行
                DataGridView1.Rows(行1).Cells(列1).Style.ForeColor = Color.Black  '文字色を黒に
                cellcolor(列1 - 1, 行1 - 1) = 0   '（cellcolorは、列（横x）、行（縦y）の順で記入）

            Next
        Next

        GroupBox1.Hide()   '選択ボタンを隠す
        DataGridView1.ClearSelection()    '選択をクリア

    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        ' Opens Form2 normal-sized at the screen's top-left corner and keeps it in front.
        Form2.Show()  '初めに名前入力するフォームを開く。（それ以外は必要に応じに開かせる）
        Form2.WindowState = FormWindowState.Normal
        Form2.TopMost = True　'最前面にする
        Form2.Top = 0   '上を0
        Form2.Left = 0  '左を0
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Form2.Show()   '参考データグリッド表示
        Form2.TopMost = True
        ' This form gives up its own topmost flag while Form2 is raised above it.
        Me.TopMost = False   '背後ボタン目的で一時的に無効化
    End Sub

    ''' <summary>
    ''' Saves a backup to a file the user picks, starting in Data\Backup under the current working
    ''' directory.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        '現在の日時を取得する
        Dim nowDate As String = Now.ToString("yyyy/MM/dd HH:mm:ss")

        'ファイルに出力

        '出力先のファイルがすでに存在している時は、上書きする
        Dim overwrite As Boolean = False
        ' overwrite is passed as the StreamWriter append argument, so False replaces any existing
        ' content in the chosen file.
        Dim writeFile As System.IO.StreamWriter = Nothing

        '保存先フォルダのパスを取得する
        Dim backupFolder As String = Path.GetFullPath(".\Data\Backup\")

        '保存ファイルダイアログを指定したフォルダから作成します
        Dim backupDialog = New SaveFileDialog

        'ファイル名を指定します
        backupDialog.FileName = backupFolder

        'フォルダを指定します
        backupDialog.InitialDirectory = backupFolder

        'ダイアログタイトルを指定します
        backupDialog.Title = "保存するファイルを選択してください"

        ' RestoreDirectory makes the dialog put the working directory back when it closes, so the
        ' relative .\Data paths keep resolving against the same folder.
        backupDialog.RestoreDirectory = True

        'ダイアログを表示します
        Dim rst = backupDialog.ShowDialog()

        ' Any result other than OK returns without creating a file.
        If rst = DialogResult.OK Then
        Else
            Exit Sub
        End If

        Try

            '文字コードを指定する
            '必要に応じてEncoding.GetEncoding(problem)を変更する
            writeFile = New System.IO.StreamWriter(
                backupDialog.FileName, overwrite,
                System.Text.Encoding.GetEncoding("utf-8"))

            '内容を書き込む
            writeFile.Write(nowDate + ",")

            ' The file is one line: the timestamp, then the 840 values of rows 2–25 by columns
            ' 2–36 taken row by row, then the 840 cellcolor codes in the same order, each field
            ' followed by a comma. Button7 and CSVtext read the fields back by this position.
            For np4 = 2 To 25

                For np5 = 2 To 36

                    writeFile.Write(DataGridView1.Rows(np4).Cells(np5).Value & ",")

                Next

            Next

            For np6 = 1 To 24

                For np7 = 1 To 35

                    writeFile.Write(cellcolor(np7, np6).ToString & ",")

                Next

            Next

            writeFile.Close()

        Catch ex As Exception
            ' The exception message is shown, and the Finally block closes the writer in either
            ' case.
            MessageBox.Show(ex.Message, "保存できませんでした。")
        Finally
            If writeFile IsNot Nothing Then writeFile.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Keeps two generations of automatic saves. Before 01 is rewritten, its current content is
    ''' copied to AutoBackup02, so 02 then holds the save before the latest one.
    ''' </summary>
    Public Sub 自動保存()
        '古いAutoBackupがあれば、別ファイルに移し変える

        Dim APB01FilePath As String = IO.Path.GetFullPath(".\Data\AutoBackup\AutoBackup01.txt")   '呼込ファイルのパスを取得する
        Dim APB02FilePath As String = IO.Path.GetFullPath(".\Data\AutoBackup\AutoBackup02.txt")   '呼込ファイルのパスを取得する

        ' When 01 does not exist, nothing is copied and any existing 02 is left as it is.
        If File.Exists(APB02FilePath) And File.Exists(APB01FilePath) = True Then

            Call File.Delete(APB02FilePath)  ' 02は削除（前回のデータが消去）する。

            Call File.Copy(APB01FilePath, APB02FilePath)  '01の内容に更新して02を保存

        Else

            If File.Exists(APB01FilePath) = True And File.Exists(APB02FilePath) = False Then

                Call File.Copy(APB01FilePath, APB02FilePath)  '01の内容を02にコピー保存

            End If

        End If

        '現在の日時を取得する
        Dim nowDate As String = Now.ToString("yyyy/MM/dd HH:mm:ss")

        'ファイルに出力

        '出力先のファイルがすでに存在している時は、上書きする
        Dim overwrite As Boolean = False
        ' Uses the same one-line layout and replace-on-write behaviour as Button6, written to
        ' AutoBackup01 with no dialog.
        Dim writeFile As System.IO.StreamWriter = Nothing

        Try

            '文字コードを指定する
            '必要に応じてEncoding.GetEncoding(problem)を変更する
            writeFile = New System.IO.StreamWriter(
               APB01FilePath, overwrite,
                System.Text.Encoding.GetEncoding("utf-8"))

            '内容を書き込む
            writeFile.Write(nowDate + ",")

            For np4 = 2 To 25

                For np5 = 2 To 36

                    writeFile.Write(DataGridView1.Rows(np4).Cells(np5).Value & ",")

                Next

            Next

            For np6 = 1 To 24

                For np7 = 1 To 35

                    writeFile.Write(cellcolor(np7, np6).ToString & ",")

                Next

            Next

            writeFile.Close()

        Catch ex As Exception
            ' Errors, including a missing Data\AutoBackup folder, are reported in a message box
            ' instead of being thrown to the caller.
            MessageBox.Show(ex.Message, "保存できませんでした。")
        Finally
            If writeFile IsNot Nothing Then writeFile.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Loads a backup in the layout that Button6 writes, asking the user to confirm its timestamp
    ''' first.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' StreamReaderオブジェクトの作成
        Dim 呼込Data As System.IO.StreamReader = Nothing

        '開くファイルダイアログを指定したフォルダから作成します
        Dim 呼込Dialog = New OpenFileDialog

        '呼込フォルダのパスを取得する
        Dim 呼込Folder As String = IO.Path.GetFullPath(".\Data\Backup\")

        ' Cell background colours in rows 2–25 are cleared before the dialog opens, so they are
        ' cleared even when the user cancels.
        For np8 = 1 To 24

            For np9 = 1 To 35
                DataGridView1.Rows(np8 + 1).Cells(np9 + 1).Style.BackColor = Color.Empty  '背景色を解除
            Next
        Next

        'ファイ名ダイアログのスタート場所を指定します
        呼込Dialog.InitialDirectory = 呼込Folder

        'ファイル名を作成
        呼込Dialog.FileName = 呼込Folder

        'ダイアログタイトルを指定します
        呼込Dialog.Title = "開くファイルを選択してください"

        呼込Dialog.RestoreDirectory = True

        'ダイアログを表示します
        Dim rst = 呼込Dialog.ShowDialog()

        If rst = DialogResult.OK Then
        Else
            Exit Sub
        End If

        ' Only the first line is read. An empty file makes ReadLine return Nothing, and the Split
        ' call then throws into the Catch block.
        Try
            ' StreamReaderオブジェクトの作成
            呼込Data = New StreamReader(呼込Dialog.FileName, System.Text.Encoding.GetEncoding("utf-8"))

            ' CSVを、1行読み込む()
            Dim csvData() As String = 呼込Data.ReadLine().Split(","c)

            Dim datetxt As String
            ' Field 0 is the save timestamp and is used only for the confirmation prompt.
            datetxt = csvData(0)

            Dim result1 As DialogResult =
                 MessageBox.Show("呼込データ作成は" + datetxt + "です",
                  "確認",
                  MessageBoxButtons.OKCancel)
            'CancelButtonがクリックされたとき
            If result1 = DialogResult.Cancel Then
                ' Cancelling returns before any cell changes, and Finally still closes the reader.
                Exit Sub
            End If

            Dim np3, np4, np6, np7 As Integer

            ' np3 walks the fields starting at 1. Fields 1–840 fill the cells row by row, so np3
            ' reaches 841 where the colour codes begin.
            np3 = 1

            For np4 = 2 To 25

                For np5 = 2 To 36

                    DataGridView1.Rows(np4).Cells(np5).Value = csvData(np3)

                    ' The grid and cellsubject receive the same text, so the two stay matched.
                    cellsubject(np5 - 1, np4 - 1) = csvData(np3)

                    np3 = np3 + 1

                Next

            Next

            For np6 = 1 To 24

                For np7 = 1 To 35

                    ' Only the exact text "3" gives a red cell with code 3; any other text,
                    ' including other numbers, gives black with code 0.
                    If csvData(np3) = "3" Then

                        DataGridView1.Rows(np6 + 1).Cells(np7 + 1).Style.ForeColor = Color.Red  '赤文字にする

                        cellcolor(np7, np6) = 3

                    Else

                        DataGridView1.Rows(np6 + 1).Cells(np7 + 1).Style.ForeColor = Color.Black  '黒文字にする

                        cellcolor(np7, np6) = 0

                    End If

                    np3 = np3 + 1

                Next

            Next

            再計算処理()  '教科重複 ****************************************************

            ' yobiok becomes True only after all 1680 fields have been applied and 再計算処理 has
            ' returned.
            yobiok = True　'呼込完成

        Catch ex As Exception
            ' A file with fewer than 1681 fields throws partway through, so the cells assigned
            ' before that point keep their loaded values while yobiok is set to False.
            MessageBox.Show(ex.Message, "呼込できませんでした。")
            yobiok = False　'呼込失敗
            Exit Sub
        Finally
            ' StreamReaderを閉じる
            If 呼込Data IsNot Nothing Then
                呼込Data.Close()
                呼込Data.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Reads a file in the same layout as Button7, but from Data\ExcelCVSdata. It shows no
    ''' timestamp prompt, clears no backgrounds and sets no yobiok flag, and field 0 is skipped.
    ''' </summary>
    Public Sub CSVtext()
        ' StreamReaderオブジェクトの作成
        Dim 呼込Data As System.IO.StreamReader = Nothing

        '開くファイルダイアログを指定したフォルダから作成します
        Dim ExcelCSV = New OpenFileDialog

        '呼込フォルダのパスを取得する
        Dim ExcelCSVFolder As String = IO.Path.GetFullPath(".\Data\ExcelCVSdata\")

        'ファ名イダイアログのスタート場所を指定します
        ExcelCSV.InitialDirectory = ExcelCSVFolder

        'ファイル名を作成
        ExcelCSV.FileName = ExcelCSVFolder

        'ダイアログタイトルを指定します
        ExcelCSV.Title = "開くファイルを選択してください"

        ExcelCSV.RestoreDirectory = True

        'ダイアログを表示します
        Dim rst = ExcelCSV.ShowDialog()

        If rst = DialogResult.OK Then
        Else
            Exit Sub
        End If

        Try
            ' StreamReaderオブジェクトの作成
            呼込Data = New StreamReader(ExcelCSV.FileName, System.Text.Encoding.GetEncoding("utf-8"))

            ' CSVを、1行読み込む()
            Dim csvData() As String = 呼込Data.ReadLine().Split(","c)

            Dim np3, np4, np6, np7 As Integer

            ' Subject values start at field 1, and the colour codes start at field 841.
            np3 = 1

            For np4 = 2 To 25

                For np5 = 2 To 36

                    DataGridView1.Rows(np4).Cells(np5).Value = csvData(np3)

                    cellsubject(np5 - 1, np4 - 1) = csvData(np3)

                    np3 = np3 + 1

                Next

            Next

            For np6 = 1 To 24

                For np7 = 1 To 35

                    ' As in Button7, only "3" produces red with code 3; everything else becomes
                    ' black with code 0.
                    If csvData(np3) = "3" Then

                        DataGridView1.Rows(np6 + 1).Cells(np7 + 1).Style.ForeColor = Color.Red  '赤文字にする

                        cellcolor(np7, np6) = 3

                    Else

                        DataGridView1.Rows(np6 + 1).Cells(np7 + 1).Style.ForeColor = Color.Black  '黒文字にする

                        cellcolor(np7, np6) = 0

                    End If

                    np3 = np3 + 1

                Next

            Next

            再計算処理()  '教科重複 ****************************************************

        Catch ex As Exception
            ' A short or empty file ends here, and the cells already filled keep their new values.
            MessageBox.Show(ex.Message, "呼込できませんでした。")
            Exit Sub
        Finally
            ' StreamReaderを閉じる
            If 呼込Data IsNot Nothing Then
                呼込Data.Close()
                呼込Data.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Empties every editable cell (rows 2–25, columns 2–36) together with the matching subject,
    ''' teacher, place and colour array slots.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim cy, cx As Integer  'データグリッドのセル指定変数 cy:行 cx:列
        Dim np12, np13 As Integer

        Button27.Hide()

        For cx = 2 To 36  '列
            For cy = 2 To 25   '行

                DataGridView1.Rows(cy).Cells(cx).Value = ""  　'データグリッドの値は一旦全て消える
                DataGridView1.Rows(cy).Cells(cx).Style.BackColor = Color.Empty  '背景色を解除
                cellcolor(cx - 1, cy - 1) = 0
                cellsubject(cx - 1, cy - 1) = ""
                cellteach1(cx - 1, cy - 1) = ""
                cellteach2(cx - 1, cy - 1) = ""
                cellplace(cx - 1, cy - 1) = ""

            Next
        Next

        For np12 = 1 To 35  '1列　月～金セット

            For np13 = 1 To num  '1列　列が5なので、5-前後の固定セット
                ' Form8's grid is cleared only when that form is visible, but
                ' cellteachersubject(1–35, 1–num) is always emptied. Form8 row np13 + 1, column
                ' np12 + 1 corresponds to array slot (np12, np13).
                If Form8.Visible = True Then
                    Form8.DataGridView1.Rows(np13 + 1).Cells(np12 + 1).Value = ""　'データグリッドの値は一旦全て消える
                    Form8.DataGridView1.Rows(np13 + 1).Cells(np12 + 1).Style.BackColor = Color.Empty  '背景色を解除
                End If
                cellteachersubject(np12, np13) = ""

            Next
        Next

    End Sub

    ''' <summary>
    ''' Follows the same steps as Button1, with FirstProcess added after InputSurvey and the form
    ''' activated at the end.
    ''' </summary>
    Public Sub Copywork()

        Dim 行1, 行2, 列1, 列2 As Integer

        For 行1 = ro1 To ro2  '行
            For 列1 = co1 To co2  '列
                temp1(列1, 行1) = cellsubject(列1 - 1, 行1 - 1)
                temp2(列1, 行1) = cellcolor(列1 - 1, 行1 - 1)

            Next
        Next

        ' tempok and Button26 tell the restore path that temp1/temp2 now hold the cells as they
        ' were before this edit.
        tempok = True

        Button26.Show()   '一時保存データ元に戻す

        For 行2 = ro1 To ro2  '行
            For 列2 = co1 To co2  '列
                DataGridView1.Rows(行2).Cells(列2).Value = TextBox1.Text
                cellsubject(列2 - 1, 行2 - 1) = TextBox1.Text

                If CheckBox1.Checked = True Then

                    DataGridView1.Rows(行2).Cells(列2).Style.ForeColor = Color.Red  '文字色を赤に
                    cellcolor(列2 - 1, 行2 - 1) = 3   '（cellcolorは、列（横x）、行（縦y）の順で記入）

                Else

                    DataGridView1.Rows(行2).Cells(列2).Style.ForeColor = Color.Black  '文字色を黒に
                    cellcolor(列2 - 1, 行2 - 1) = 0   '（cellcolorは、列（横x）、行（縦y）の順で記入）

                End If

            Next
        Next

        ' The follow-up routines run only with CheckBox2 ticked, and always after the arrays have
        ' been updated.
        If CheckBox2.Checked = True Then
            InputSurvey()
            FirstProcess()
            入力処理()
            重複確認Form1()
        End If

        DataGridView1.ClearSelection()    '選択をクリア
        ' Activate brings this form back to the front and gives it input focus.
        Activate()

    End Sub

End Class
