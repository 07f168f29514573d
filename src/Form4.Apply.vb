' When 空白確認 returns True, copies the grid's values as strings into Form1.grade1, sets yobiok, and
' recolors Form1.GroupBox2 once Form1.yobiokf5 and yobiokf6 are also True.
Partial Public Class Form4
    Inherits Form

    Friend WithEvents DataGridView1 As DataGridView

    ''' <summary>
    ''' Set True only after a completed copy; it is not reset anywhere here.
    ''' </summary>
    Public yobiok As Boolean
    Private dataTable = New DataTable
    Private co1, ro1, co2, ro2 As Integer
    Private gtop, gleft, cellkosu As Integer
    Private tco, tro As Integer
    Private tempcopy(42, 30) As Object

    Private Sub Button116_Click(sender As Object, e As EventArgs) Handles Button116.Click

        Dim g As Boolean = 空白確認()
        If g = False Then
            MessageBox.Show("空白があります。", "確認")
        Else

            ' Block i (1 to 8) reads grid row k+1, column j+1+5*(i-1), so each block spans four
            ' columns and skips one between blocks; for example, i=3, k=1, j=1 reads row 2, column
            ' 12.
            For j = 1 To 4
                For k = 1 To 28
                    'DataGridView1.Rows(行).Cells(列)

                    Form1.grade1(1, k, j) = CStr(DataGridView1.Rows(k + 1).Cells(j + 1).Value)
                    Form1.grade1(2, k, j) = CStr(DataGridView1.Rows(k + 1).Cells(j + 6).Value)
                    Form1.grade1(3, k, j) = CStr(DataGridView1.Rows(k + 1).Cells(j + 11).Value)
                    Form1.grade1(4, k, j) = CStr(DataGridView1.Rows(k + 1).Cells(j + 16).Value)
                    Form1.grade1(5, k, j) = CStr(DataGridView1.Rows(k + 1).Cells(j + 21).Value)
                    Form1.grade1(6, k, j) = CStr(DataGridView1.Rows(k + 1).Cells(j + 26).Value)
                    Form1.grade1(7, k, j) = CStr(DataGridView1.Rows(k + 1).Cells(j + 31).Value)
                    Form1.grade1(8, k, j) = CStr(DataGridView1.Rows(k + 1).Cells(j + 36).Value)
                Next
            Next

            yobiok = True

            ' All three ready flags must be True for the recolor.
            If yobiok = True And Form1.yobiokf5 = True And Form1.yobiokf6 = True Then
                Form1.GroupBox2.BackColor = Color.LightBlue
            End If

            ' Only the in-memory array changes; nothing is written to storage.
            MessageBox.Show("データをgrade1配列に反映しました。" & Environment.NewLine & "データは保存していません。")

        End If
    End Sub

End Class
