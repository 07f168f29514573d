Imports System.IO

''' <summary>
''' Keeps TextBox1 to TextBox201 in personal-base.txt as one comma-separated line led by a
''' timestamp. Loading fills the boxes from that line, and saving backs up the old file before
''' rewriting it. Both then call the three Gradework methods, which count entries in fixed box
''' ranges through 記入数.
''' </summary>
Public Class Form3
    Public yobiok As Boolean '呼込成功
    Public num As Integer '先生の数の計
    Public num1 As Integer '教師1の先生の数
    Public num2 As Integer '教師2の先生の数
    Public num3 As Integer '教師3の先生の数
    Public snum1 As Integer '1年の教科の最終行
    Public snum2 As Integer '2年の教科の最終行
    Public snum3 As Integer '3年の教科の最終行

    Private ReadOnly basefile As String = ".\data\Personal\personal-base.txt"
    Private ReadOnly backupfile As String = ".\data\Personal\personal-basebackup.txt"

    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' 1行: 日時、TextBox1～TextBox201 の内容、それぞれの後に ","
        Try
            ' Only the first line is read, and field 0 is the timestamp. A missing file or a line
            ' with fewer than 202 fields throws and sets yobiok False, but boxes already filled
            ' keep their new text.
            Dim readstr() As String = File.ReadAllLines(Path.GetFullPath(basefile))(0).Split(","c)
            For i As Integer = 1 To 201
                Controls("TextBox" & i.ToString).Text = readstr(i)
            Next
            yobiok = True
        Catch ex As Exception
            yobiok = False
        End Try
        Gradework1()
        Gradework2()
        Gradework3()
    End Sub

    '---前のファイルをバックアップに移してから保存する
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim filepath As String = Path.GetFullPath(basefile)
        Dim filepath1 As String = Path.GetFullPath(backupfile)
        Try
            If File.Exists(filepath) Then
                File.Copy(filepath, filepath1, True)
            End If
            Using sw As New StreamWriter(filepath, False, System.Text.Encoding.GetEncoding("utf-8"))
                sw.Write(Now.ToString("yyyy/MM/dd HH:mm:ss") & ",")
                For i As Integer = 1 To 201
                    sw.Write(Controls("TextBox" & i.ToString).Text & ",")
                Next
            End Using
            yobiok = True
            Gradework1()
            Gradework2()
            Gradework3()
            MessageBox.Show("personal-base.txtに保存しました。")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "保存できませんでした。")
        End Try
    End Sub

    '教科欄の"×"でない数と、上から続けて書かれた先生の数
    Private Function 記入数(first As Integer, last As Integer, fromTop As Boolean) As Integer
        Dim cnt As Integer = 0
        For i As Integer = first To last
            Dim t As String = Controls("TextBox" & i.ToString).Text
            ' Without fromTop every box not holding "×" counts, blanks included; with it, counting
            ' stops at the first "×" or blank, so "A","B","","C" gives 4 and 2.
            If t = "×" Or (fromTop And t = "") Then
                If fromTop Then Exit For
            Else
                cnt += 1
            End If
        Next
        Return cnt
    End Function

    Public Sub Gradework1()
        snum1 = 1 + 記入数(1, 23, False)
        num1 = 記入数(44, 62, True)
        ' num is a full total only once all three Gradework methods have run, as Load and Button1
        ' do.
        num = num1 + num2 + num3
    End Sub

    Public Sub Gradework2()
        snum2 = 1 + 記入数(126, 148, False)
        num2 = 記入数(63, 81, True)
        num = num1 + num2 + num3
    End Sub

    Public Sub Gradework3()
        snum3 = 1 + 記入数(149, 171, False)
        num3 = 記入数(82, 100, True)
        num = num1 + num2 + num3
    End Sub
End Class
