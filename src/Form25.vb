Public Class Form25
    '処理の後は再表示し、Button40 と同じく教師時数・重複を数え直す
    Private Sub 再集計()
        Form1.Hyouji()
        Form1.TeacherHoursProcess()
        Form1.TeacherPiecesHours()
        Form1.重複教師教科処理()
        Form1.TeacherSubject()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Form1.教科重複1処理()
        再集計()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Form1.教科重複2処理()
        再集計()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Form1.教師重複1処理()
        再集計()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Form1.教師優先重複解消3()
        再集計()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Form1.教師優先重複解消21()
        再集計()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Form1.教師優先重複解消31()
        再集計()
    End Sub
End Class
