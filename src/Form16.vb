' Counts, for each class and subject, how many timetable slots in Form1 hold that subject, shows
' the counts in DataGridView1, and stores them week by week in a cumulative file of weeks 0 to 50.
' The grid has a thin top row, a row of subject names and 24 class rows; column 1 holds class
' names, columns 2–15 subjects 1–14, column 16 their total and columns 17–22 subjects 15–20. 週集計
' fills the grid from Form1, 累計呼び込み loads alldata.txt into Form1.cudata, and 年間データ保存 writes cudata
' back after rotating two backup files. Each handler that writes cudata loads the file first, so
' only the chosen week changes. The last-time file restores TextBox1 and TextBox2 on load, and the
' form writes them back to it on close.
Imports System.IO

Public Class Form16

    Public modej As Integer
    ''' <summary>
    ''' Week that Button1 saves into and that Button2 sums up to; TextBox1_TextChanged sets it.
    ''' </summary>
    Dim numcheck As Integer
    ''' <summary>
    ''' True while the grid shows values from cudata (Button2, Button4) instead of Form1's counts;
    ''' Button1 then recounts from Form1 when CheckBox1 is checked.
    ''' </summary>
    Dim rukeihan As Boolean
    ''' <summary>
    ''' False after 累計呼び込み failed on an existing alldata.txt, so that no caller saves the
    ''' partly loaded year over it. A missing file is a new year and may be written.
    ''' </summary>
    Dim yobiok As Boolean
    ''' <summary>
    ''' Corners of the cell rectangle dragged with the mouse, ordered by CellMouseUp so that co1
    ''' &lt;= co2 and ro1 &lt;= ro2; Button5 fills this rectangle.
    ''' </summary>
    Dim co1 As Integer
    Dim ro1 As Integer
    Dim co2 As Integer
    Dim ro2 As Integer
    ''' <summary>
    ''' Position of GroupBox6 in pixels, taken from the top-left cell of the dragged rectangle.
    ''' </summary>
    Dim gleft As Integer
    Dim gtop As Integer


    ''' <summary>
    ''' Rebuilds the grid on a new DataTable with 26 rows and 22 - hyouji data columns, then fills
    ''' it through 週集計(0). Values outside 0 to 6 leave the grid unchanged. With hyouji 0 the table
    ''' has columns 0–22 and the grid is 737 pixels wide.
    ''' </summary>
    Public Sub 迄表示(hyouji As Integer)
        If hyouji > -1 And hyouji < 7 Then
            If DataGridView1.Visible Then
                DataGridView1.Refresh()
            End If

            Dim dt As New DataTable()
            ' One column of 32 pixels for each table column plus the ID column, and one pixel for
            ' the border; (23 - 0) * 32 + 1 = 737.
            DataGridView1.Width = (23 - hyouji) * 32 + 1
            DataGridView1.Height = 504
            DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            DataGridView1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            Dim num As Integer
            dt.Columns.Add("ID")
            num = 22 - hyouji
            For y = 1 To num
                dt.Columns.Add(y.ToString())
            Next

            ' Row i holds i in its ID column, so rows 0 to 25 exist; rows 2 to 25 become classes 1
            ' to 24.
            For i As Integer = 1 To 26
                dt.Rows.Add(i)
            Next

            DataGridView1.GridColor = Color.Black

            DataGridView1.DataSource = dt
            DataGridView1.Columns(0).Width = 20
            DataGridView1.Rows(0).Height = 10
            DataGridView1.Rows(1).Height = 21
            For i As Integer = 1 To 22 - hyouji
                DataGridView1.Columns(i).Width = 32
            Next
            ' Column 16 is the total column, wider because it holds the sum of subjects 1–14.
            DataGridView1.Columns(16).Width = 42
            For c As Integer = 1 To 22 - hyouji
                DataGridView1.Columns(c.ToString()).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Next
            For cc As Integer = 2 To 26
                DataGridView1.Rows(cc).Height = 18
            Next

            ' Thick dividers sit under the header rows and after rows 9 and 17, which splits the
            ' 24 classes into three blocks of eight.
            DataGridView1.Rows(0).DividerHeight = 2
            DataGridView1.Rows(1).DividerHeight = 2
            DataGridView1.Rows(9).DividerHeight = 2
            DataGridView1.Rows(17).DividerHeight = 2
            DataGridView1.Rows(25).DividerHeight = 2
            DataGridView1.Columns(0).DividerWidth = 2
            DataGridView1.Columns(1).DividerWidth = 2
            DataGridView1.Columns(15).DividerWidth = 2
            For i As Integer = 16 To 22 - hyouji
                DataGridView1.Columns(i).DividerWidth = 0
            Next
            DataGridView1.Columns(16).DividerWidth = 2
            DataGridView1.Columns(22 - hyouji).DividerWidth = 2
            DataGridView1.RowHeadersVisible = False


            ' Subject names go into the header row. Subjects 1–14 land in columns 2–15, and
            ' subjects from 15 on skip column 16, so subject 15 lands in column 17.
            For i As Integer = 1 To 20 - hyouji
                If i < 15 Then
                    DataGridView1.Rows(1).Cells(i + 1).Value = Form1.kyouka(i)
                Else
                    DataGridView1.Rows(1).Cells(i + 2).Value = Form1.kyouka(i)
                End If
            Next
            DataGridView1.Rows(1).Cells(16).Value = "合計"

            ' Class names go into column 1 of rows 2 to 25, the same rows 週集計 fills.
            For q As Integer = 1 To 24
                DataGridView1.Rows(q + 1).Cells(1).Value = Form1.classname(q)
            Next

            For q As Integer = 0 To 24
                DataGridView1.Rows(q + 1).Resizable = Windows.Forms.DataGridViewTriState.False
            Next

            For i As Integer = 0 To 22 - hyouji
                DataGridView1.Columns(i).Resizable = Windows.Forms.DataGridViewTriState.False
            Next

            For Each dgvc As DataGridViewColumn In DataGridView1.Columns
                dgvc.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            DataGridView1.Columns(0).ReadOnly = True
            DataGridView1.Columns(1).ReadOnly = True

            週集計(0)

        End If

    End Sub

    ''' <summary>
    ''' For each class c, counts slots a from 1 to 35 whose text equals a subject name. Subjects
    ''' 1–14 are counted in Form1.cellvalue and subjects 15–20 in Form1.cellsubject, and each count
    ''' goes into Form1.kyoukanum(k, c). Classes named "×" are counted but left blank in the grid.
    ''' The hyouji argument limits which of subjects 15–20 are shown.
    ''' </summary>
    Public Sub 週集計(hyouji As Integer)

        '科目名識別----
        For k As Integer = 1 To 14
            '一時セル----
            For c As Integer = 1 To 24
                ' If subject k fills 3 of class c's 35 slots, kyoukanum(k, c) becomes 3.
                Dim total As Integer = 0
                For a As Integer = 1 To 35
                    If Form1.cellvalue(a, c) = Form1.kyouka(k) Then
                        total += 1
                    End If
                Next
                Form1.kyoukanum(k, c) = total
            Next
        Next

        For k As Integer = 15 To 20
            '一時セル----
            For c As Integer = 1 To 24
                Dim total As Integer = 0
                For a As Integer = 1 To 35
                    If Form1.cellsubject(a, c) = Form1.kyouka(k) Then
                        total += 1
                    End If
                Next
                Form1.kyoukanum(k, c) = total
            Next
        Next


        '科目名識別----
        For c As Integer = 1 To 24
            ' Grid row c + 1 is class c, and column k + 1 is subject k, for subjects 1 to 14.
            If Form1.classname(c) <> "×" Then

                For k As Integer = 1 To 14
                    DataGridView1.Rows(c + 1).Cells(k + 1).Value = Form1.kyoukanum(k, c)
                Next
            End If
        Next

        ' Subjects from 15 on shift one more column to step over the total column, so subject 15
        ' goes to column 17.
        If 20 - hyouji > 14 Then
            For c As Integer = 1 To 24
                If Form1.classname(c) <> "×" Then

                    For k As Integer = 15 To 20 - hyouji
                        DataGridView1.Rows(c + 1).Cells(k + 2).Value = Form1.kyoukanum(k, c)
                    Next
                End If
            Next
        End If

        '16目合計処理------
        For c As Integer = 1 To 24
            If Form1.classname(c) <> "×" Then

                ' The total covers only subjects 1–14, and it is stored as kyoukanum(21, c) as
                ' well as shown in column 16.
                Dim total As Integer = 0
                For k As Integer = 1 To 14
                    total += Form1.kyoukanum(k, c)
                Next
                Form1.kyoukanum(21, c) = total
                DataGridView1.Rows(c + 1).Cells(16).Value = total
            End If
        Next

        rukeihan = False

    End Sub


    ''' <summary>
    ''' Reads the first line of the last-time file written by Form16_FormClosed. Field 0 is the
    ''' close timestamp, field 1 goes to TextBox1 and field 2 to TextBox2. A missing or short file
    ''' shows an error message and leaves the boxes unchanged.
    ''' </summary>
    Public Sub AutoLoad()
        Dim sr As StreamReader = Nothing
        Dim FilePath As String = Path.GetFullPath(".\data\LastTime\Form16LastBackup01.txt")

        Try
            sr = New StreamReader(FilePath,
                                System.Text.Encoding.GetEncoding("utf-8"))
            Dim line As String = sr.ReadLine()
            Dim fields As String() = line.Split(","c)
            Dim LineNum As Integer = 0

            LineNum = 0
            LineNum = LineNum + 1

            ' Setting TextBox1 runs TextBox1_TextChanged, which updates numcheck and the captions
            ' of Button1 and Button2.
            TextBox1.Text = fields(LineNum)
            LineNum = LineNum + 1

            TextBox2.Text = fields(LineNum)
            LineNum = LineNum + 1

        Catch ex As Exception
            MessageBox.Show(ex.Message, "呼込できませんでした。")
        Finally
            If sr IsNot Nothing Then
                sr.Close()
                sr.Dispose()
            End If
        End Try
    End Sub

    Private Sub Form16_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' numcheck defaults to 1, set before AutoLoad so that the week restored into TextBox1
        ' replaces it through TextBox1_TextChanged.
        numcheck = 1
        AutoLoad()
        迄表示(0)
        ' The grid now shows Form1's counts, not cudata.
        rukeihan = False

        GroupBox2.Hide()
        GroupBox3.Hide()
        GroupBox5.Hide()
        GroupBox6.Hide()

    End Sub

    ''' <summary>
    ''' Stores the grid into week numcheck of the cumulative file after an OK confirmation. Val
    ''' rejects a week over 50, and TryParse rejects text that is not a whole number.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        '累計集計
        ' A week over 50 is refused before numcheck is taken, so numcheck keeps its last good week.
        If Val(TextBox1.Text) < 51 AndAlso Integer.TryParse(TextBox1.Text, numcheck) Then
        Else
            MessageBox.Show("1～50の数字を入力してください。")
            Exit Sub
        End If
        ' A grid that shows cudata is replaced with a fresh count from Form1 only when CheckBox1
        ' asks for Form1's data.
        If rukeihan Then
            If CheckBox1.Checked Then
                週集計(0)
            End If
        End If
        If CheckBox1.Checked Then
            Label3.Text = "表示データはForm1の集計データです。"
            Label4.Text = ""
        Else
            Label3.Text = "表示データをcudataの" & numcheck.ToString & "週に組み込みます。"
            Label4.Text = ""
        End If
        GroupBox2.Show()

        Dim result = MessageBox.Show("年間データの" & TextBox1.Text & "週のところに画面集計データを組み込み保存します。", "週確認",
                                   MessageBoxButtons.OKCancel)

        ' Loading the whole file first keeps the other 50 weeks as they are stored; cudata then
        ' changes only at index numcheck before it is written back.
        If result = DialogResult.OK Then
            累計呼び込み()
            If Not yobiok Then Exit Sub

            ' Grid row y + 1 and column x + 1 map to cudata(numcheck, x, y), so x = 15 is the
            ' total column and x = 16–21 are subjects 15–20. TryParse yields 0 for blank or
            ' non-numeric cells.
            For y = 1 To 24
                For x = 1 To 21
                    Dim dz = DataGridView1.Rows(y + 1).Cells(x + 1).Value
                    Dim n As Integer
                    Integer.TryParse(System.Convert.ToString(dz), n)
                    Form1.cudata(numcheck, x, y) = n
                Next
            Next

            年間データ保存()

        End If

    End Sub

    ''' <summary>
    ''' Rotates backups, asks where to save with alldata.txt as the default, and writes all of
    ''' cudata as one comma-separated line. The rotation runs before the dialog, so the backups
    ''' shift even when the user cancels.
    ''' </summary>
    Sub 年間データ保存()

        Dim targetFile As String = Path.GetFullPath(".\Data\RealTotal\CumulativeTotal\alldata.txt")


        Dim targetFileWRITE10 As String = Path.GetFullPath(".\Data\RealTotal\CumulativeTotal\alldatabackup.txt")
        Dim targetFileWRITE11 As String = Path.GetFullPath(".\Data\RealTotal\CumulativeTotal\alldatabackup01.txt")
        ' When alldata.txt exists, the older backup becomes alldatabackup01 and the current
        ' alldata becomes alldatabackup. Without alldata.txt no file is copied.
        If File.Exists(targetFileWRITE11) And File.Exists(targetFileWRITE10) And File.Exists(targetFile) Then
            File.Delete(targetFileWRITE11)
            File.Copy(targetFileWRITE10, targetFileWRITE11)
            File.Delete(targetFileWRITE10)
            File.Copy(targetFile, targetFileWRITE10)
        Else
            If File.Exists(targetFileWRITE10) And File.Exists(targetFile) Then
                File.Copy(targetFileWRITE10, targetFileWRITE11)
                File.Delete(targetFileWRITE10)
                File.Copy(targetFile, targetFileWRITE10)
            Else
                If File.Exists(targetFile) And Not File.Exists(targetFileWRITE10) Then
                    File.Copy(targetFile, targetFileWRITE10)
                End If
            End If
        End If


        'Set TimeLine------------------------------------
        Dim Dw As String = Now.ToString("yyyy/MM/dd HH:mm:ss")

        Dim sw As StreamWriter = Nothing

        Dim sdp As String = Path.GetFullPath(".\Data\RealTotal\CumulativeTotal\")
        Dim sfd As New SaveFileDialog()

        sfd.FileName = sdp & "alldata.txt"
        sfd.InitialDirectory = sdp

        sfd.Title = "保存するファイルを選択してください"
        sfd.RestoreDirectory = True
        ' On Cancel nothing is written.
        If sfd.ShowDialog() = DialogResult.OK Then
            '何もしない
        Else
            Exit Sub
        End If

        Try
            sw = New StreamWriter(sfd.FileName, False, System.Text.Encoding.GetEncoding("utf-8"))

            ' The line is the timestamp, then 51 weeks × 24 classes × 21 values = 25704 numbers.
            ' Weeks are outermost and values innermost, and every item ends in a comma. 累計呼び込み
            ' reads the numbers back in this same order.
            sw.Write(Dw & ",")

            For k As Integer = 0 To 50
                For c As Integer = 1 To 24
                    For a As Integer = 1 To 21
                        sw.Write(Form1.cudata(k, a, c) & ",")
                    Next
                Next
            Next

            '閉じる
            sw.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "保存できませんでした。")
        End Try

    End Sub

    ''' <summary>
    ''' Rotates the backups in the same way as 年間データ保存, then writes the "初期化" marker and 25704 zeros
    ''' in the same layout. Form1.cudata itself is not cleared.
    ''' </summary>
    Sub 累計保存初期化()

        Dim targetFile As String = Path.GetFullPath(".\Data\RealTotal\CumulativeTotal\alldata.txt")

        Dim targetFileWRITE10 As String = Path.GetFullPath(".\Data\RealTotal\CumulativeTotal\alldatabackup.txt")
        Dim targetFileWRITE11 As String = Path.GetFullPath(".\Data\RealTotal\CumulativeTotal\alldatabackup01.txt")
        If File.Exists(targetFileWRITE11) And File.Exists(targetFileWRITE10) And File.Exists(targetFile) Then
            File.Delete(targetFileWRITE11)
            File.Copy(targetFileWRITE10, targetFileWRITE11)
            File.Delete(targetFileWRITE10)
            File.Copy(targetFile, targetFileWRITE10)
        Else
            If File.Exists(targetFileWRITE10) And File.Exists(targetFile) Then
                File.Copy(targetFileWRITE10, targetFileWRITE11)
                File.Delete(targetFileWRITE10)
                File.Copy(targetFile, targetFileWRITE10)
            Else
                If File.Exists(targetFile) And Not File.Exists(targetFileWRITE10) Then
                    File.Copy(targetFile, targetFileWRITE10)
                End If
            End If
        End If


        'Set TimeLine------------------------------------
        Dim Dw As String = "初期化"

        Dim sw As StreamWriter = Nothing


        Dim sdp As String = Path.GetFullPath(".\Data\RealTotal\CumulativeTotal\")
        Dim sfd As New SaveFileDialog()

        sfd.FileName = sdp & "alldata.txt"
        sfd.InitialDirectory = sdp

        sfd.Title = "保存するファイルを選択してください"
        sfd.RestoreDirectory = True
        If sfd.ShowDialog() = DialogResult.OK Then
            '何もしない
        Else
            Exit Sub
        End If

        Try
            sw = New StreamWriter(sfd.FileName, False, System.Text.Encoding.GetEncoding("utf-8"))

            sw.Write(Dw & ",")
            For k As Integer = 0 To 50
                For c As Integer = 1 To 24
                    For a As Integer = 1 To 21
                        sw.Write("0" & ",")
                    Next
                Next
            Next

            '閉じる
            sw.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "保存できませんでした。")
        End Try

    End Sub

    ''' <summary>
    ''' Fills Form1.cudata from the first line of alldata.txt in the order 年間データ保存 writes it. Field
    ''' 0 is the timestamp, so reading starts at field 1. A short or non-numeric line stops the fill
    ''' partway, so the earlier weeks hold file values and the later weeks keep their previous
    ''' values.
    ''' </summary>
    Sub 累計呼び込み()

        Dim sr As StreamReader = Nothing


        Dim FilePath As String = Path.GetFullPath(".\Data\RealTotal\CumulativeTotal\alldata.txt")

        yobiok = True
        Try
            sr = New StreamReader(FilePath,
                                    System.Text.Encoding.GetEncoding("utf-8"))
            Dim line As String = sr.ReadLine()
            Dim fields As String() = line.Split(","c)
            Dim LineNum As Integer = 0

            LineNum = 0
            LineNum = LineNum + 1

            For k As Integer = 0 To 50
                For c As Integer = 1 To 24
                    For a As Integer = 1 To 21
                        ' The field for week k, class c and value a is at index 1 + (k * 24 + (c -
                        ' 1)) * 21 + (a - 1); for week 1, class 1 and value 1 that is 505.
                        Form1.cudata(k, a, c) = CInt(fields(LineNum))
                        LineNum = LineNum + 1

                    Next
                Next
            Next


        Catch ex As Exception
            MessageBox.Show(ex.Message, "呼込できませんでした。")
            yobiok = Not File.Exists(FilePath)
        Finally
            If sr IsNot Nothing Then
                sr.Close()
                sr.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Shows, for each class and value, the sum over weeks 0 through numcheck of the stored cudata.
    ''' With numcheck 3, weeks 0, 1, 2 and 3 are added. The sum runs even if the load failed, using
    ''' whatever cudata holds.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        累計呼び込み()

        Dim kazu(21, 24) As Integer
        For c As Integer = 1 To 24
            For a As Integer = 1 To 21
                Dim total As Integer = 0
                For k As Integer = 0 To numcheck
                    total += Form1.cudata(k, a, c)
                Next
                kazu(a, c) = total
            Next
        Next
        For c As Integer = 1 To 24
            For a As Integer = 1 To 21
                DataGridView1.Rows(c + 1).Cells(a + 1).Value = kazu(a, c)
            Next
        Next

        rukeihan = True


        Label3.Text = numcheck.ToString & "週までの合計データ"
        Label4.Text = ""
        GroupBox2.Show()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        週集計(0)

        Label3.Text = "Form1の週データ集計"
        Label4.Text = ""
        GroupBox2.Show()
    End Sub

    ''' <summary>
    ''' Shows one stored week, chosen in TextBox2, straight from cudata without summing.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        累計呼び込み()
        ' TextBox2 holds at least "0" and only digits typed by the user, so Parse normally
        ' succeeds here.
        Dim dw As Integer = Integer.Parse(TextBox2.Text)
        If dw < 51 And dw > -1 Then


            For c As Integer = 1 To 24
                For a As Integer = 1 To 21
                    DataGridView1.Rows(c + 1).Cells(a + 1).Value = Form1.cudata(dw, a, c)
                Next
            Next

            rukeihan = True

            Label3.Text = TextBox2.Text & "週のcudataデータ"
            Label4.Text = ""
            GroupBox2.Show()
        Else
            MessageBox.Show("週の入力値は0～50の範囲です。")
        End If
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        GroupBox2.Hide()
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        Dim result1 = MessageBox.Show("累計保存データを初期化します。", "確認",
                                  MessageBoxButtons.YesNo)

        If result1 = DialogResult.Yes Then

            累計保存初期化()

        End If

    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        GroupBox3.Hide()
    End Sub

    ''' <summary>
    ''' Typing 12345 shows GroupBox3 and resets the box to 1. An emptied box becomes 0, so Button4
    ''' always has a number to parse; each reset runs this handler once more and then stops.
    ''' </summary>
    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged
        If TextBox2.Text = "12345" Then
            GroupBox3.Show()
            TextBox2.Text = "1"
        End If

        If TextBox2.Text = "" Then
            TextBox2.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Imports one week from the first sheet of Excel\Opagg.xlsx into the grid and into cudata,
    ''' then saves the whole file. The week comes from TextBox3 and must be 0–50. The workbook is
    ''' closed without saving and Excel is quit in Finally, even after an Exit Sub.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim dw As Integer = Integer.Parse(TextBox3.Text)
        If dw > -1 And dw < 51 Then


            Dim xlApp As Microsoft.Office.Interop.Excel.Application = Nothing
            Dim xlBook As Microsoft.Office.Interop.Excel.Workbook = Nothing
            Dim xlSheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing

            Try
                ' Excelアプリケーションの起動
                xlApp = New Microsoft.Office.Interop.Excel.Application()
                xlApp.Visible = True

                Dim ODp As String = Path.GetFullPath(".\Excel\Opagg.xlsx")


                ' ファイルの存在確認（任意）
                If Not System.IO.File.Exists(ODp) Then
                    MessageBox.Show("ファイルが見つかりません: " & ODp)
                    Exit Sub
                End If

                ' Excelファイルを開く
                xlBook = xlApp.Workbooks.Open(ODp)

                ' シートの選択（例: 1番目）
                xlSheet = xlBook.Sheets(1)

                '表示
                累計呼び込み()   '他の週は保存済みのまま残す
                ' A failed load of an existing file stops here, before anything is written.
                If Not yobiok Then Exit Sub
                Dim trns As Integer = Integer.Parse(TextBox3.Text)

                For y = 1 To 24
                    For x = 1 To 21
                        ' Offset(y, x) from B2 puts class 1, value 1 at C3 and class 24, value 21
                        ' at W26.
                        DataGridView1.Rows(y + 1).Cells(x + 1).Value = xlSheet.Range("b2").Offset(y, x).Value
                        ' A cell that does not convert to Integer throws, and the Catch below
                        ' reports it before any save.
                        Form1.cudata(trns, x, y) = xlSheet.Range("b2").Offset(y, x).Value
                    Next
                Next

                年間データ保存()


            Catch ex As Exception
                MessageBox.Show("エラー: " & ex.Message)
            Finally
                ' ファイルを閉じる（保存しないで閉じる）
                If xlBook IsNot Nothing Then
                    xlBook.Close(False)
                End If

                ' Excelを終了
                If xlApp IsNot Nothing Then
                    xlApp.Quit()
                End If

                ' COMオブジェクトの解放（念のため）
                ReleaseComObject(xlSheet)
                ReleaseComObject(xlBook)
                ReleaseComObject(xlApp)
            End Try


        Else
            MessageBox.Show("入力範囲を0～50の値にしてください。")
        End If

    End Sub

    ''' <summary>
    ''' Releases the COM reference behind obj and ignores any error, so each release in Button9's
    ''' Finally runs even if one fails.
    ''' </summary>
    Private Sub ReleaseComObject(ByVal obj As Object)
        Try
            If obj IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            End If
        Catch
        Finally
            obj = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Loads the file and lists each week from 0 to 50 as OK when any of its values is above 0, or
    ''' as dashes when all are 0 or less.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        累計呼び込み()
        GroupBox5.Show()
        RichTextBox1.Text = ""
        For k As Integer = 0 To 50
            Dim total As Integer = 0
            For c As Integer = 1 To 24
                For a As Integer = 1 To 21
                    ' The first positive value ends the value loop, and the check after it ends
                    ' the class loop, so the scan of a week stops at its first hit.
                    If Form1.cudata(k, a, c) > 0 Then
                        total = 1
                        Exit For
                    End If
                Next

                If total > 0 Then
                    Exit For
                End If
            Next
            If total > 0 Then
                RichTextBox1.Text = RichTextBox1.Text & k.ToString & "週：OK" & Environment.NewLine
            Else
                RichTextBox1.Text = RichTextBox1.Text & k.ToString & "週：---------" & Environment.NewLine
            End If
        Next
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        GroupBox5.Hide()
    End Sub

    ''' <summary>
    ''' Keeps numcheck and the captions of Button1 and Button2 in step with TextBox1. An emptied box
    ''' becomes 0, and that change runs this handler again. A value over 50 only shows a message, so
    ''' numcheck keeps its last good week.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        If TextBox1.Text = "" Then
            TextBox1.Text = "0"

        End If
        If Integer.Parse(TextBox1.Text) > 50 Then
            MessageBox.Show("0～50以内の範囲を入力してください。")
            Exit Sub
        Else
            numcheck = Integer.Parse(TextBox1.Text)
            Button1.Text = TextBox1.Text & "週のデータ保存"
            Button2.Text = TextBox1.Text & "週までの累計数表示"
        End If

    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Every character outside '0'-'9' but Backspace is swallowed. Pasted text is not filtered
        ' here.
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then e.Handled = True
    End Sub
    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then e.Handled = True
    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
        If TextBox3.Text = "" Then
            TextBox3.Text = "0"
        End If
    End Sub


    ''' <summary>
    ''' Remembers the cell where a drag starts. Rows are 18 pixels and columns 32, so a press on
    ''' column 3, row 5 puts GroupBox6 at left 56, top 90.
    ''' </summary>
    Private Sub DataGridView1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        co1 = e.ColumnIndex
        ro1 = e.RowIndex
        gtop = 18 * ro1
        gleft = 32 * co1 - 40
    End Sub

    ''' <summary>
    ''' Completes the drag rectangle, swapping the corners when the drag went left or up, so co1
    ''' &lt;= co2 and ro1 &lt;= ro2. It then shows GroupBox6 at the top-left corner.
    ''' </summary>
    Private Sub DataGridView1_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseUp
        Dim c As Integer
        co2 = e.ColumnIndex
        ro2 = e.RowIndex

        If co1 > co2 Then
            c = co2
            co2 = co1
            co1 = c

            gleft = 32 * co1 - 40
        End If
        If ro1 > ro2 Then
            c = ro2
            ro2 = ro1
            ro1 = c

            gtop = 18 * ro1
        End If

        GroupBox6.Top = gtop
        GroupBox6.Left = gleft
        GroupBox6.Show()

        ' A rectangle that touches the header rows, the ID column or the class-name column (index
        ' below 2, including -1 for a header) hides the box and drops the selection, so Button5 is
        ' offered only for data cells.
        If co2 < 2 Then
            GroupBox6.Hide()
            DataGridView1.ClearSelection()
        End If
        If ro2 < 2 Then
            GroupBox6.Hide()
            DataGridView1.ClearSelection()
        End If
        If co1 < 2 Then
            GroupBox6.Hide()
            DataGridView1.ClearSelection()
        End If
        If ro1 < 2 Then
            GroupBox6.Hide()
            DataGridView1.ClearSelection()
        End If
    End Sub

    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then e.Handled = True
    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged
        If TextBox4.Text = "" Then
            TextBox4.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Writes TextBox4's text into every cell of the last dragged rectangle. The total column is
    ''' not recalculated.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        For y = ro1 To ro2
            For x = co1 To co2
                DataGridView1.Rows(y).Cells(x).Value = TextBox4.Text
            Next
        Next
    End Sub

    ''' <summary>
    ''' Copies rows 1–25 and columns 1–22, which includes the subject-name row and the class-name
    ''' column, to the clipboard as text.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim MojiHaritu As DataObject

        ' 全ての行と列のセルを選択します。
        DataGridView1.ClearSelection()
        For numm1 As Integer = 1 To 25
            For numm2 As Integer = 1 To 22

                DataGridView1(numm2, numm1).Selected = True
            Next
        Next

        ' 現在選択されているセルの値をDataObjectにコピーします。
        MojiHaritu = DataGridView1.GetClipboardContent()

        ' DataObjectをクリップボードにコピーします。
        Clipboard.SetDataObject(MojiHaritu)

        ' メッセージを表示します。
        MessageBox.Show("全データをTextコピーしました。")

        DataGridView1.ClearSelection()

    End Sub

    ''' <summary>
    ''' Renders the grid to a bitmap and copies a cropped part of it. The new image is 30 pixels
    ''' narrower and 35 pixels shorter than the grid.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click


        Dim bmp As New Bitmap(DataGridView1.Width, DataGridView1.Height)
        DataGridView1.DrawToBitmap(bmp, New Rectangle(0, 0, DataGridView1.Width, DataGridView1.Height))
        Dim bmpNew As New Bitmap(DataGridView1.Width - 30, DataGridView1.Height - 35)
        Dim g As Graphics = Graphics.FromImage(bmpNew)

        ' Drawing at (-27, -30) cuts off the leftmost 27 and top 30 pixels; the smaller target
        ' size cuts 3 more on the right and 5 at the bottom.
        g.DrawImage(bmp, -27, -30)
        g.Dispose()
        bmp.Dispose()

        Dim result As DialogResult = MessageBox.Show("クリックボードにコピーしますか？",
                                         "",
                                         MessageBoxButtons.YesNo,
                                         MessageBoxIcon.Information)
        If result = DialogResult.Yes Then
            ' On Yes, the bitmap is kept and handed to the clipboard; only the No branch disposes
            ' it.
            Clipboard.SetDataObject(bmpNew)
            MessageBox.Show("クリックボードにコピーしました。")
        Else
            bmpNew.Dispose()
        End If


    End Sub

    ''' <summary>
    ''' Writes the timestamp, TextBox1 and TextBox2 as one comma-separated line, which is the layout
    ''' AutoLoad reads on the next start.
    ''' </summary>
    Private Sub Form16_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Dim Dw As String = Now.ToString("yyyy/MM/dd HH:mm:ss")

        Dim sw As StreamWriter = Nothing

        Dim FilePath As String = Path.GetFullPath(".\Data\LastTime\Form16LastBackup01.txt")


        Try
            sw = New StreamWriter(FilePath, False, System.Text.Encoding.GetEncoding("utf-8"))

            sw.Write(Dw & ",")

            sw.Write(TextBox1.Text & ",")
            sw.Write(TextBox2.Text & ",")

            '閉じる
            sw.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "保存できませんでした。")
        End Try
    End Sub

    ''' <summary>
    ''' Pastes clipboard text only when some cell is current. The paste always starts at row 2,
    ''' column 2, which is class 1 and the first subject, whatever cell is current.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click

        Try
            If Clipboard.ContainsText Then
                If DataGridView1.CurrentCell IsNot Nothing Then
                    PasteClipboardToDataGridView(DataGridView1, 2, 2)
                End If
            Else
                MessageBox.Show("クリップボードにデータは存在しません。")
            End If
        Catch ex As Exception
            MessageBox.Show("クリップボードの操作中にエラーが発生しました: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Splits the clipboard into lines, skipping empty ones, and each line into tab-separated
    ''' cells. It writes them from startRow and startCol onward.
    ''' </summary>
    Private Sub PasteClipboardToDataGridView(ByVal dgv As DataGridView, ByVal startRow As Integer, ByVal startCol As Integer)
        Dim clipboardText As String = Clipboard.GetText()
        If String.IsNullOrEmpty(clipboardText) Then
            Return
        End If

        ' クリップボードのテキストを行ごとに分割
        Dim rows() As String = clipboardText.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)

        ' A 24 × 21 block copied by Button15 lands back on rows 2–25 and columns 2–22.
        For i As Integer = 0 To rows.Length - 1
            ' 各行を列ごとに分割
            Dim cells() As String = rows(i).Split(vbTab(0))

            For j As Integer = 0 To cells.Length - 1
                Dim targetRow As Integer = startRow + i
                Dim targetCol As Integer = startCol + j

                ' DataGridViewの範囲内かチェック
                If targetRow < dgv.RowCount - 1 AndAlso targetCol < dgv.ColumnCount Then
                    ' Cells that fall beyond the last column, or on or past the grid's last row,
                    ' are skipped without an error.
                    dgv.Item(targetCol, targetRow).Value = cells(j)
                End If
            Next
        Next
    End Sub


    ''' <summary>
    ''' Copies only the data block, rows 2–25 and columns 2–22, without names. This is the shape
    ''' Button14 pastes back at row 2, column 2.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim MojiHaritu As DataObject

        ' 全ての行と列のセルを選択します。
        DataGridView1.ClearSelection()
        For numm1 As Integer = 2 To 25
            For numm2 As Integer = 2 To 22

                DataGridView1(numm2, numm1).Selected = True
            Next
        Next

        ' 現在選択されているセルの値をDataObjectにコピーします。
        MojiHaritu = DataGridView1.GetClipboardContent()

        ' DataObjectをクリップボードにコピーします。
        Clipboard.SetDataObject(MojiHaritu)

        ' メッセージを表示します。
        MessageBox.Show("全データをTextコピーしました。")

        DataGridView1.ClearSelection()

    End Sub

    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then e.Handled = True
    End Sub

    Private Sub TextBox5_TextChanged(sender As Object, e As EventArgs) Handles TextBox5.TextChanged
        If TextBox5.Text = "" Then
            TextBox5.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Saves the grid as shown, including edits and pastes, into the week in TextBox5. The stored
    ''' file is loaded first so the other weeks stay as they are.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Dim dw As Integer = Integer.Parse(TextBox5.Text)
        If dw > -1 And dw < 51 Then
            Try
                '表示
                累計呼び込み()   '他の週は保存済みのまま残す
                If Not yobiok Then Exit Sub
                Dim trns As Integer = Integer.Parse(TextBox5.Text)
                For y = 1 To 24
                    For x = 1 To 21
                        ' Blank or non-numeric cells, such as those of classes named "×", are
                        ' stored as 0, as in Button1.
                        Dim n As Integer
                        Integer.TryParse(System.Convert.ToString(DataGridView1.Rows(y + 1).Cells(x + 1).Value), n)
                        Form1.cudata(trns, x, y) = n
                    Next
                Next
                年間データ保存()
            Catch ex As Exception
                MessageBox.Show("エラー: " & ex.Message)
            End Try
        Else
            MessageBox.Show("入力範囲を0～50の値にしてください。")
        End If
    End Sub

    ''' <summary>
    ''' Moving the pointer over the form itself, outside the grid, hides the fill box and clears the
    ''' grid selection.
    ''' </summary>
    Private Sub Form16_MouseMove(sender As Object, e As MouseEventArgs) Handles MyBase.MouseMove
        GroupBox6.Hide()
        DataGridView1.ClearSelection()

    End Sub
End Class
