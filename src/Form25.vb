''' <summary>
''' Six buttons each run one of Form1's duplicate-resolution routines between the same two steps. 準備
''' rechecks the input in a fixed order and stops before any routine runs when Form1.misscheck1 is
''' False; 再集計 then redraws and recounts teacher hours and overlaps.
''' </summary>
Public Class Form25
    '処理の前は Button40 と同じく入力を調べ直し、教師の順位を付ける。入力ミスがあれば処理しない
    Private Function 準備() As Boolean
        Form1.InputSurvey()
        Form1.FirstProcess()
        Form1.入力処理()
        ' misscheck1 is read only after 入力処理 has run, so these calls must stay ahead of the check.
        If Form1.misscheck1 = False Then Return False
        Form1.教師個人合計()
        Return True
    End Function

    '処理の後は再表示し、Button40 と同じく教師時数・重複を数え直す
    Private Sub 再集計()
        Form1.Hyouji()
        Form1.TeacherHoursProcess()
        Form1.TeacherPiecesHours()
        Form1.重複教師教科処理()
        Form1.TeacherSubject()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' A failed check skips both the routine and the recount.
        If Not 準備() Then Exit Sub
        Form1.教科重複1処理()
        再集計()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Not 準備() Then Exit Sub
        Form1.教科重複2処理()
        再集計()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If Not 準備() Then Exit Sub
        Form1.教師重複1処理()
        再集計()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If Not 準備() Then Exit Sub
        Form1.教師優先重複解消3()
        再集計()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If Not 準備() Then Exit Sub
        Form1.教師優先重複解消21()
        再集計()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If Not 準備() Then Exit Sub
        Form1.教師優先重複解消31()
        再集計()
    End Sub
End Class
