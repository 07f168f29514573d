' Exports the class timetable grid, the second form's grid and its absence marks to an Excel
' template and to a comma-separated backup file, and opens related workbooks. It copies and pastes
' the timetable through the clipboard and checks the entered subjects and teacher hours. It also
' runs the generation passes and builds per-teacher subject strings. Much state is shared across
' methods and with other parts of Form1: cellsubject is indexed (period 1–35, class 1–24),
' cellabsence is indexed (period, teacher 1..num), and misscheck1 gates processing. Button35 sets
' misscheck1 and shows Button36. Button36 and Button40 re-run the input steps and stop when
' misscheck1 is False.
Imports System.Drawing
Imports System.Text

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes 25 room names and their 25×35 timetable cells, then Form8's grid, into the workbook's
    ''' second sheet. It paints absence cells and saves. Form8 is shown, minimized, before its
    ''' DataGridView1 is read.
    ''' </summary>
    Private Sub Button30_Click(sender As Object, e As EventArgs) Handles Button30.Click
        Form24.Show()
        If Form8.Visible = False Then
            Form8.Show()
        End If
        Form8.WindowState = FormWindowState.Minimized

        ' Set to Nothing so Finally can tell which COM objects were actually created before
        ' closing and releasing them.
        Dim oexcel As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim owb As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim ows As Microsoft.Office.Interop.Excel.Worksheet = Nothing

        Try
            ' Excel アプリケーションを起動
            oexcel = New Microsoft.Office.Interop.Excel.Application
            oexcel.Visible = False '特にみる時以外は非表示

            ' ファイルパスの存在チェック
            Dim filePath As String = System.IO.Path.GetFullPath(".\Data\PrintTemp\時間割印刷.xlsx")
            ' Returning here still runs Finally, so the hidden Excel instance is quit and
            ' released.
            If Not System.IO.File.Exists(filePath) Then
                MessageBox.Show("ファイルが見つかりません: " & filePath)
                Return
            End If
            ' ファイルを開く
            owb = oexcel.Workbooks.Open(filePath)

            ' Sheets is 1-based in workbook tab order, so this is the second tab.
            ows = owb.Sheets(2)

            '時間割以外を消去
            ows.Range("d3:al25").Clear()
            ' Range.Clear removes formats as well as values, so pink absence colouring from an
            ' earlier export does not carry over.
            ows.Range("c28:al80").Clear()

            '教室名
            For i As Integer = 0 To 24

                ' Row i goes to C(2+i); for example i=0 puts grid row 1 cell 1 into C2. The
                ' leading apostrophe makes Excel keep the name as text.
                ows.Range("c2").Offset(i, 0).Value = "'" & DataGridView1.Rows(i + 1).Cells(1).Value

            Next
            '教室の時間割データ
            For i As Integer = 0 To 24

                ' j = 1..35 maps grid cells 2..36 onto columns D..AL of the same sheet row.
                For j As Integer = 1 To 36 - 1

                    ows.Range("c2").Offset(i, j).Value = DataGridView1.Rows(i + 1).Cells(j + 1).Value

                Next
            Next

            ' Copies Form8 grid rows 1..num+1 and cells 1..36 into a block starting at C28.
            ' Form8's grid needs at least num+2 rows.
            For i As Integer = 0 To num
                For j As Integer = 0 To 35

                    ows.Range("c28").Offset(i, j).Value = Form8.DataGridView1.Rows(i + 1).Cells(j + 1).Value

                Next
            Next

            '入力された休み表を色着色
            For i As Integer = 1 To num

                ' cellabsence(j, i) lands on the same cell that Form8 row i+1, cell j+1 was
                ' written to. For example, cellabsence(3, 2) = "×" paints F30.
                For j As Integer = 1 To 36 - 1
                    If cellabsence(j, i) = "×" Then
                        ows.Range("c28").Offset(i, j).Interior.Color = RGB(255, 172, 198)
                    End If

                Next


            Next

            '書き込んで保存
            owb.Save()

        Catch ex As System.Exception
            MessageBox.Show("エラー: " & ex.Message)
            ' A failed copy closes the windows but does not report completion; Finally still runs.
            Form8.Close()
            Form24.Close()
            Return

        Finally
            ' すべてのCOMオブジェクトを安全に解放
            If owb IsNot Nothing Then owb.Close(False)
            ' The workbook is closed without saving before Excel quits, since a successful run has
            ' already saved. The sheet, workbook and application are then released, child before
            ' parent.
            If oexcel IsNot Nothing Then oexcel.Quit()

            ReleaseComObject(ows)
            ReleaseComObject(owb)
            ReleaseComObject(oexcel)
        End Try
        Form8.Close()
        Form24.Close()
        MessageBox.Show("Excelへのコピーが終了しました。")

    End Sub

    ''' <summary>
    ''' Releases a COM wrapper reference and ignores any exception, so one failed release does not
    ''' stop the others in Finally.
    ''' </summary>
    Private Sub ReleaseComObject(ByVal obj As Object)
        Try
            If obj IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            End If
        Catch
            ' 解放失敗時もフェイルセーフ（エラー無視）
        Finally
            obj = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' UseShellExecute is needed to open a document rather than an executable; the workbook opens
    ''' in whatever application is associated with .xlsx.
    ''' </summary>
    Private Sub Button32_Click(sender As Object, e As EventArgs) Handles Button32.Click
        ' Excelファイルのパス（必要に応じて変更）
        Dim filePath As String = System.IO.Path.GetFullPath(".\Data\PrintTemp\時間割印刷.xlsx")

        ' ファイルの存在チェック
        If System.IO.File.Exists(filePath) Then
            Dim psi As New ProcessStartInfo(filePath)
            psi.UseShellExecute = True ' 関連付けられたアプリで開く
            Process.Start(psi)
        Else
            MessageBox.Show("ファイルが見つかりません: " & filePath)
        End If
    End Sub

    ''' <summary>
    ''' Keeps one older copy: PrintdataBackup01 is copied over PrintdataBackup02 before a new file
    ''' is written. The record is a single comma-terminated line: timestamp, num, 25 room names,
    ''' 25×35 timetable cells, (num+1)×36 Form8 cells, then num×35 absence marks. With num = 30 that
    ''' gives 2+25+875+1116+1050 = 3068 fields.
    ''' </summary>
    Private Sub Button31_Click(sender As Object, e As EventArgs) Handles Button31.Click
        Dim filepath As String = System.IO.Path.GetFullPath(".\Data\PrintTemp\PrintdataBackup01.txt")
        Dim filepath1 As String = System.IO.Path.GetFullPath(".\Data\PrintTemp\PrintdataBackup02.txt")
        ' The destination is deleted first because File.Copy without the overwrite flag throws
        ' when the target exists.
        If System.IO.File.Exists(filepath1) And System.IO.File.Exists(filepath) Then
            System.IO.File.Delete(filepath1)
            System.IO.File.Copy(filepath, filepath1)
        Else
            If System.IO.File.Exists(filepath) And Not System.IO.File.Exists(filepath1) Then
                System.IO.File.Copy(filepath, filepath1)
            End If
        End If
        If Form8.Visible = False Then
            Form8.Show()
        End If
        Form8.WindowState = FormWindowState.Minimized
        ' The timestamp is taken before the dialog, so it records when the button was pressed.
        Dim nowdate As String = Now.ToString("yyyy/MM/dd HH:mm:ss")

        Dim StreamWriter1 As System.IO.StreamWriter = Nothing
        Dim folderPath As String = System.IO.Path.GetFullPath(".\Data\PrintTemp\")
        Dim sfd1 As New SaveFileDialog
        sfd1.FileName = folderPath & "PrintdataBackup01.txt"
        sfd1.InitialDirectory = folderPath
        sfd1.Title = "保存するファイルを選択してください"
        sfd1.RestoreDirectory = True

        ' On Cancel, nothing is written, but the backup rotation above has already happened.
        If sfd1.ShowDialog() = DialogResult.OK Then

        Else
            Form8.Close()
            Exit Sub
        End If
        '2.保存ダイアログでユーザーが選択したファイル名でStreamWriterを開く
        Try
            ' False overwrites an existing file instead of appending to it.
            StreamWriter1 = New System.IO.StreamWriter(sfd1.FileName, False, System.Text.Encoding.GetEncoding("utf-8"))
            StreamWriter1.Write(nowdate & ",")
            StreamWriter1.Write(num & ",")

            For m As Integer = 0 To 24

                StreamWriter1.Write("'" & DataGridView1.Rows(m + 1).Cells(1).Value & ",")

            Next
            '教室の時間割データ
            For m As Integer = 0 To 24

                For n As Integer = 1 To 36 - 1

                    StreamWriter1.Write(DataGridView1.Rows(m + 1).Cells(n + 1).Value & ",")

                Next
            Next

            For m As Integer = 0 To num
                For n As Integer = 0 To 35

                    StreamWriter1.Write(Form8.DataGridView1.Rows(m + 1).Cells(n + 1).Value & ",")

                Next
            Next

            '休みデータ
            For ab As Integer = 1 To num

                For j As Integer = 1 To 36 - 1

                    StreamWriter1.Write(cellabsence(j, ab) & ",")

                Next

            Next

            StreamWriter1.Close()
        Catch ex As Exception

            MessageBox.Show(ex.Message, "保存できませんでした。")
        Finally
            If StreamWriter1 IsNot Nothing Then StreamWriter1.Close()
        End Try
        Form8.Close()

    End Sub

    ''' <summary>
    ''' 自動保存 runs before the form closes, while its grid and arrays are still loaded.
    ''' </summary>
    Private Sub Button33_Click(sender As Object, e As EventArgs) Handles Button33.Click
        自動保存()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes Form4, Form5 and Form6 if they are open, then brings Form25 to the front.
    ''' </summary>
    Private Sub Button34_Click(sender As Object, e As EventArgs) Handles Button34.Click
        If Form4.Visible Then
            Form4.Close()
        End If
        If Form5.Visible Then
            Form5.Close()
        End If
        If Form6.Visible Then
            Form6.Close()
        End If
        Form25.Show()
        Form25.BringToFront()

    End Sub

    ''' <summary>
    ''' Selects only grid rows 2..rowstart and columns 2..colstart, that is 24 rows × 35 columns.
    ''' GetClipboardContent then puts just those cells on the clipboard as tab- and
    ''' newline-separated text.
    ''' </summary>
    Private Sub Button37_Click(sender As Object, e As EventArgs) Handles Button37.Click
        '時間割部分を丸ごと複写

        Dim rowstart As Integer = 25
        Dim colstart As Integer = 36

        ' Clears any earlier selection, which would otherwise be copied as well.
        DataGridView1.ClearSelection()    '時間割部分だけを選択する
        For i As Integer = 2 To rowstart
            For j As Integer = 2 To colstart
                DataGridView1(j, i).Selected = True
            Next
        Next


        Dim dataObj As DataObject = DataGridView1.GetClipboardContent()

        Clipboard.SetDataObject(dataObj)

        MessageBox.Show("時間割部分データをTextコピーしました。")
        DataGridView1.ClearSelection()
    End Sub

    ''' <summary>
    ''' Opens the macro workbook from the working directory with its associated application.
    ''' </summary>
    Private Sub Button38_Click(sender As Object, e As EventArgs) Handles Button38.Click
        ' Excelファイルのパス（必要に応じて変更）
        Dim filePath As String = System.IO.Path.GetFullPath(".\時間割手動自動作成913.xlsm")

        ' ファイルの存在チェック
        If System.IO.File.Exists(filePath) Then
            Dim psi As New ProcessStartInfo(filePath)
            psi.UseShellExecute = True ' 関連付けられたアプリで開く
            Process.Start(psi)
        Else
            MessageBox.Show("ファイルが見つかりません: " & filePath)
        End If


    End Sub

    ''' <summary>
    ''' The current cell only gates the paste: data always goes in from row 2, column 2. Afterwards
    ''' the pasted area is read back into cellsubject and the input and recalculation steps are
    ''' re-run.
    ''' </summary>
    Private Sub Button39_Click(sender As Object, e As EventArgs) Handles Button39.Click
        Try
            If Clipboard.ContainsText() Then

                If DataGridView1.CurrentCell IsNot Nothing Then
                    ' クリップボードからテキストデータを取得して貼り付け
                    PasteClipboardToDataGridView(DataGridView1, 2, 2) ' 貼り付け先の行, 貼り付け先の列

                    For i As Integer = 2 To 25

                        For j As Integer = 2 To 36

                            ' The offset by 1 turns grid row 2, cell 2 into cellsubject(1, 1):
                            ' period first, class second.
                            cellsubject(j - 1, i - 1) = DataGridView1.Rows(i).Cells(j).Value


                        Next


                    Next

                    InputSurvey()
                    FirstProcess()
                    入力処理()
                    再計算処理()
                End If
            Else
                MessageBox.Show("クリップボードにデータは存在しません。")
            End If
        Catch ex As Exception
            ' エラーメッセージを表示
            MessageBox.Show("クリップボードの操作中にエラーが発生しました: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Pastes clipboard text starting at the given cell. Lines become rows and tabs separate cells;
    ''' anything beyond the last column or at or past the grid's final row is dropped. For example,
    ''' a 24-line, 35-cell block at (2, 2) fills rows 2..25 and columns 2..36 when the grid has at
    ''' least 27 rows and 37 columns.
    ''' </summary>
    Private Sub PasteClipboardToDataGridView(dgv As DataGridView, startRow As Integer, startCol As Integer)
        ' クリップボードからテキストデータを取得する
        Dim clipboardText As String = Clipboard.GetText()

        ' クリップボードが空の場合は何もしない
        If String.IsNullOrEmpty(clipboardText) Then
            ' An empty clipboard changes nothing.
            Return
        End If

        ' 貼り付けるデータを行ごとに分割
        Dim rows() As String = clipboardText.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)

        ' 各行をセルに貼り付ける
        For rowIndex As Integer = 0 To rows.Length - 1
            ' RemoveEmptyEntries above discards blank lines, so a blank row inside the copied
            ' block shifts later rows up by one. vbCrLf is listed first so a Windows line break is
            ' consumed whole, without leaving a stray carriage return.
            Dim cells() As String = rows(rowIndex).Split(vbTab)

            For cellIndex As Integer = 0 To cells.Length - 1
                Dim targetRow As Integer = startRow + rowIndex
                Dim targetCol As Integer = startCol + cellIndex

                ' DataGridViewの範囲内に収めるためのチェック
                If targetRow < dgv.RowCount - 1 AndAlso targetCol < dgv.ColumnCount Then
                    dgv(targetCol, targetRow).Value = cells(cellIndex)
                End If
            Next
        Next
    End Sub


    ''' <summary>
    ''' Clears the colouring, then matches each class's subject in each period against the first 28
    ''' subject entries of its grade table. grade1 serves classes 1–8, grade2 classes 9–16 and
    ''' grade3 classes 17–24, with the class index shifted by 8 or 16. Matches are counted, and a
    ''' cell with no match is painted yellow.
    ''' </summary>
    Private Sub Button35_Click(sender As Object, e As EventArgs) Handles Button35.Click
        'チェックボタン　色とデータ入力
        If Form4.Visible Then
            Form4.Close()
        End If
        If Form5.Visible Then
            Form5.Close()
        End If
        If Form6.Visible Then
            Form6.Close()
        End If
        'DataGridView1の処理中着色を解除
        misscheck1 = True

        ' Resets grid rows 2..25, columns 2..36, which are the same cells the checks below may
        ' paint.
        For i As Integer = 1 To 24
            For j As Integer = 1 To 35
                DataGridView1.Rows(i + 1).Cells(j + 1).Style.BackColor = Color.Empty
            Next
        Next

        Dim lecturescount As Integer = 0

        For i As Integer = 1 To 8
            For j As Integer = 1 To 35
                ' Entries 1 to 27 are the ones counted. A subject equal only to entry 28 exits the
                ' loop at k = 28 without being painted or counted.
                For k As Integer = 1 To 28 ' 十分な範囲をカバーするための上限
                    'DataGridView1の色付き
                    If k = 28 Then
                        '科目一致が無ければ四角ブレイクで抜ける　mistakeカウントなし
                        If cellsubject(j, i) = grade1(i, k, 1) Then
                            Exit For
                        Else
                            DataGridView1.Rows(i + 1).Cells(j + 1).Style.BackColor = Color.Yellow
                        End If
                    End If

                    '科目一致があればmistakeをカウントして四角ブレイク
                    If cellsubject(j, i) = grade1(i, k, 1) Then
                        lecturescount += 1
                        Exit For
                    End If
                Next
            Next
        Next

        For i As Integer = 9 To 16
            For j As Integer = 1 To 35
                For k As Integer = 1 To 28 ' 十分な範囲をカバーするための上限
                    If k = 28 Then
                        '科目一致が無ければ四角ブレイクで抜ける　mistakeカウントなし
                        If cellsubject(j, i) = grade2(i - 8, k, 1) Then
                            Exit For
                        Else
                            DataGridView1.Rows(i + 1).Cells(j + 1).Style.BackColor = Color.Yellow
                            Exit For
                        End If
                    End If
                    If cellsubject(j, i) = grade2(i - 8, k, 1) Then
                        lecturescount += 1
                        Exit For
                    End If

                Next
            Next
        Next

        For i As Integer = 17 To 24
            For j As Integer = 1 To 35
                For k As Integer = 1 To 28 ' 十分な範囲をカバーするための上限

                    '科目一致が無ければ四角ブレイクで抜ける　mistakeカウントなし

                    If k = 28 Then
                        If cellsubject(j, i) = grade3(i - 16, k, 1) Then
                            Exit For
                        Else
                            DataGridView1.Rows(i + 1).Cells(j + 1).Style.BackColor = Color.Yellow
                            Exit For
                        End If
                    End If

                    If cellsubject(j, i) = grade3(i - 16, k, 1) Then
                        lecturescount += 1
                        Exit For
                    End If
                Next
            Next
        Next

        ' 840 is 24 classes × 35 periods, so the check passes only when every cell was matched and
        ' counted.
        If lecturescount <> 840 Then
            MessageBox.Show("入力ミスがあります")
            ' misscheck1 False makes Button36 and Button40 stop right after their input steps.
            misscheck = False
            misscheck1 = False
            Exit Sub
        End If

        'ここからミスなし処理
        misscheck = True

        FirstProcess()

        TeacherHoursProcess()
        TeacherPiecesHours()

        ' maxclassnum is the largest count, over all classes, of periods not marked "×". For
        ' example, a class with five "×" periods gives 30.
        Dim maxclassnum As Integer = 0
        Dim classnum As Integer
        For j As Integer = 1 To 24
            classnum = 0

            For j1 As Integer = 1 To 35
                If cellsubject(j1, j) <> "×" Then
                    classnum = classnum + 1
                End If

            Next
            If classnum > maxclassnum Then
                maxclassnum = classnum
            End If
        Next
        ' cellabsencenum(j) counts teacher j's absence marks across the 35 periods.
        Dim kyou As Integer
        For j As Integer = 1 To num
            kyou = 0
            For i As Integer = 1 To 35
                If cellabsence(i, j) = "×" Then
                    kyou = kyou + 1
                End If

            Next
            cellabsencenum(j) = kyou

        Next
        ' Button36 is shown first and hidden again if any teacher is over the limit.
        Button36.Show()
        '教師の時数を参照maxclassまで

        For i As Integer = 1 To num
            ' The limit is maxclassnum minus absences. With 30 and 4, 28 hours exceeds 26, so the
            ' message asks for 2 fewer and Button36 is hidden. With 24 hours, the value is above
            ' 30−3−4 = 23, so only the warning appears.
            If teacherhours(i) > maxclassnum - cellabsencenum(i) Then

                MessageBox.Show(teachername(i) & "教諭の時数が週の最大時数+休みを超えています。" & System.Environment.NewLine & "最大時数:" & maxclassnum.ToString & ",　休み:" & cellabsencenum(i).ToString & ",　教師時数合計:" & teacherhours(i) & System.Environment.NewLine & "時数を" & (teacherhours(i) - (maxclassnum - cellabsencenum(i))).ToString & "減らしてください!")
                Button36.Hide()
            ElseIf teacherhours(i) > maxclassnum - 3 - cellabsencenum(i) Then

                MessageBox.Show(teachername(i) & "教諭の時数が週の最大時数+休みに近いです。持ち時数を減らした方が時間割を作りやすいと思います。" & System.Environment.NewLine & "教師時数表示9で時数を参考にしてください。")
            End If
        Next

    End Sub

    ''' <summary>
    ''' Runs up to 40 generation passes. Each pass re-runs the input steps and stops, clearing the
    ''' colouring, if misscheck1 is False. Otherwise it runs 自動4 and recomputes the teacher data,
    ''' ending early when 重複確認組込 returns 0.
    ''' </summary>
    Private Sub Button36_Click(sender As Object, e As EventArgs) Handles Button36.Click

        If Form4.Visible Then
            Form4.Close()
        End If
        If Form5.Visible Then
            Form5.Close()
        End If
        If Form6.Visible Then
            Form6.Close()
        End If
        Form15.Show()

        Form15.TopMost = True


        For i As Integer = 1 To 40
            InputSurvey()
            FirstProcess()
            入力処理()
            If misscheck1 = False Then

                Form15.Hide()
                'DataGridView1の処理中着色を解除
                For i3 As Integer = 1 To 24
                    For j3 As Integer = 1 To 35
                        DataGridView1.Rows(i3 + 1).Cells(j3 + 1).Style.BackColor = Color.Empty
                    Next
                Next
                Exit Sub
            End If
            ' Form4, Form5 and Form6 are closed on every pass, whether or not they are visible.
            Form4.Close()
            Form5.Close()
            Form6.Close()

            TopMost = False

            自動4()
            TeacherHoursProcess()
            TeacherPiecesHours()
            重複教師教科処理()
            TeacherSubject()

            Dim testi As Integer = 重複確認組込()

            ' Leaving here skips the second recompute below, so the final teacher data comes from
            ' the calls just above.
            If testi = 0 Then

                Exit For
            End If

            ' Even passes show Form30 and close Form32; odd passes do the reverse. The window
            ' title shows the pass number.
            If i Mod 2 = 0 Then

                Form30.Text = "処理中 " + i.ToString()
                Form30.Show()
                Form30.BringToFront()
                Form30.TopMost = True
                Form32.Close()
                Form32.TopMost = False
            Else
                Form32.Text = "継続中 " + i.ToString()
                Form32.Show()
                Form32.BringToFront()
                Form32.TopMost = True
                Form30.Close()
                Form30.TopMost = False
            End If

            ' On passes that continue, the teacher data is recomputed a second time, after 重複確認組込.
            TeacherHoursProcess()
            TeacherPiecesHours()
            重複教師教科処理()
            TeacherSubject()

        Next
        Form32.Close()
        Form30.Close()
        Form15.Close()

    End Sub

    ''' <summary>
    ''' For each teacher and period, scans the 24 classes and appends subject plus class name
    ''' wherever cellteach1 or cellteach2 equals the teacher's name. For a second or later 体 entry,
    ''' only the last character of the class name is appended. With class names 1A and 1B, for
    ''' example, the result is 体1AB.
    ''' </summary>
    Public Sub TeacherSubject()
        For i2 As Integer = 1 To num
            For i1 As Integer = 1 To 35

                ' Reset on every call, so repeated runs do not accumulate text.
                cellteachersubject(i1, i2) = ""
                For j As Integer = 1 To 24

                    If cellteach1(i1, j) = teachername(i2) Then

                        If cellsubject(i1, j) <> "体" Then
                            cellteachersubject(i1, i2) = cellteachersubject(i1, i2) + cellsubject(i1, j) + classname(j)
                            ' After a match through cellteach1, Continue For moves to the next
                            ' class, so that class's cellteach2 is not checked.
                            Continue For
                        End If
                        If cellteachersubject(i1, i2) = "" Then     '1時数目の体数が空の場合は普通に入力
                            cellteachersubject(i1, i2) = cellteachersubject(i1, i2) + cellsubject(i1, j) + classname(j)
                            Continue For
                        End If

                        Dim classnumwork As Integer = j
                        '同じクラス部分の人数を省いて表記には追加しない
                        Select Case classnumwork
                            ' Every case appends the same thing, and j is always 1..24, so one of
                            ' these branches always runs.
                            Case 1 To 8         '教師の時数表示用に体育教科を追加
                                cellteachersubject(i1, i2) = cellteachersubject(i1, i2) + Strings.Right(classname(j), 1)
                                Continue For

                            Case 9 To 16
                                cellteachersubject(i1, i2) = cellteachersubject(i1, i2) + Strings.Right(classname(j), 1)
                                Continue For

                            Case 17 To 24
                                cellteachersubject(i1, i2) = cellteachersubject(i1, i2) + Strings.Right(classname(j), 1)

                                Continue For


                        End Select
                    End If

                    If cellteach2(i1, j) = teachername(i2) Then

                        If cellsubject(i1, j) <> "体" Then
                            cellteachersubject(i1, i2) = cellteachersubject(i1, i2) + cellsubject(i1, j) + classname(j)
                            Continue For
                        End If

                        If cellteachersubject(i1, i2) = "" Then     '1時数目の体数が空の場合は普通に入力
                            cellteachersubject(i1, i2) = cellteachersubject(i1, i2) + cellsubject(i1, j) + classname(j)
                            Continue For
                        End If

                        'Substringは文字数が0個の場合エラー
                        If cellteachersubject(i1, i2).Substring(0, 1) <> "体" Then
                            cellteachersubject(i1, i2) = cellteachersubject(i1, i2) + cellsubject(i1, j) + classname(j)
                            Continue For
                        End If

                        Dim classnumwork As Integer = j
                        '同じクラス部分の人数を省いて表記には追加しない

                        Select Case classnumwork
                            Case 1 To 8         '教師の時数表示用に体育教科を追加
                                cellteachersubject(i1, i2) = cellteachersubject(i1, i2) + Strings.Right(classname(j), 1)
                                Continue For

                            Case 9 To 16
                                cellteachersubject(i1, i2) = cellteachersubject(i1, i2) + Strings.Right(classname(j), 1)
                                Continue For

                            Case 17 To 24
                                cellteachersubject(i1, i2) = cellteachersubject(i1, i2) + Strings.Right(classname(j), 1)

                                Continue For

                        End Select
                    End If

                Next
            Next

        Next


    End Sub
    ''' <summary>
    ''' Lists the numbers of every empty TextBox1..TextBox201 on Form3, then reports which of the
    ''' three grade base files are missing. Each numbered TextBox must be a direct child of Form3,
    ''' because the lookup goes through Form3.Controls.
    ''' </summary>
    Public Sub ファイルformcheck()
        'form3の計算に必要な職員,教科名簿の記入漏れ＝"TextBox" & i.ToStringと
        'データフォルダの計算に必要なファイルの存在チェック
        Dim stremp As String = ""
        For i As Integer = 1 To 201
            If Form3.Controls("TextBox" & i.ToString).Text = "" Then
                stremp = stremp & i.ToString & ","
            End If

        Next
        If stremp <> "" Then

            MessageBox.Show("初期設定Form3のTextBox" & stremp & "未記入があります。")
        End If

        Dim filepath01 As String
        Dim filepath As String

        filepath01 = System.IO.Path.GetFullPath(".\data\SubjectTeacher\1年\")
        filepath = filepath01 & "grade1-base.txt"

        Dim stremp1 As String = ""
        If Not System.IO.File.Exists(filepath) Then

            stremp1 = "grade1-base.txtがありません。1年教科担当教室表が未完成、もしくは保存されていません。" & System.Environment.NewLine


        End If

        filepath01 = System.IO.Path.GetFullPath(".\data\SubjectTeacher\2年\")
        filepath = filepath01 & "grade2-base.txt"

        If Not System.IO.File.Exists(filepath) Then

            stremp1 = stremp1 & "grade2-base.txtがありません。2年教科担当教室表が未完成、もしくは保存されていません。" & System.Environment.NewLine


        End If

        filepath01 = System.IO.Path.GetFullPath(".\data\SubjectTeacher\3年\")
        filepath = filepath01 & "grade3-base.txt"

        If Not System.IO.File.Exists(filepath) Then

            stremp1 = stremp1 & "grade3-base.txtがありません。3年教科担当教室表が未完成、もしくは保存されていません。" & System.Environment.NewLine


        End If
        ' Any appended message is much longer than 5 characters, so this is a test for whether
        ' anything is missing.
        If stremp1.Length > 5 Then
            MessageBox.Show(stremp1, "教科担当教室表を処理してから使用してください！", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

    End Sub

    ''' <summary>
    ''' Val also returns 0 for text that does not start with a number, so such input gets the range
    ''' message too.
    ''' </summary>
    Private Sub Button40_Click(sender As Object, e As EventArgs) Handles Button40.Click
        ' TextBox2 must hold an integer from 1 to num. Val gives 0 for an empty box, so an empty
        ' box gets the range message.
        If Val(TextBox2.Text) > num Or Val(TextBox2.Text) < 1 Then
            MessageBox.Show("入力値は1以上、" & num & "以下にしてください。")
            Exit Sub
        End If

        If Form4.Visible Then
            Form4.Close()
        End If
        If Form5.Visible Then
            Form5.Close()
        End If
        If Form6.Visible Then
            Form6.Close()
        End If
        Form15.Show()

        Form15.TopMost = True

        ' Runs a single pass of the steps looped in Button36_Click, with 教師個人合計 and 教師優先重複解消 in
        ' place of 自動4 and without the duplicate check.
        InputSurvey()
        FirstProcess()
        入力処理()

        ' Same stop as in Button36_Click: the progress window is hidden and the grid colouring is
        ' cleared.
        If misscheck1 = False Then

            Form15.Hide()
            'DataGridView1の処理中着色を解除
            For i3 As Integer = 1 To 24
                For j3 As Integer = 1 To 35
                    DataGridView1.Rows(i3 + 1).Cells(j3 + 1).Style.BackColor = Color.Empty
                Next
            Next
            Exit Sub
        End If
        Form4.Close()
        Form5.Close()
        Form6.Close()

        TopMost = False

        教師個人合計()
        教師優先重複解消()
        TeacherHoursProcess()
        TeacherPiecesHours()
        重複教師教科処理()
        TeacherSubject()

        Form15.Close()
    End Sub

End Class
