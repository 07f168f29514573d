' Counts timetable conflicts in the form's cell arrays and releases the form's components when it
' is disposed. 簡易重複数 first zeroes phtd and phsd. It then adds to phtd for teachers clashing across
' classes in one period, including extra clashes around "体" cells, and to phsd for a value
' repeated within one class on one day. It reads cellteach1, cellteach2, cellvalue, cellcolor and
' bcontd, so these must be filled before it runs.
Imports System.Data.OleDb

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。

    Sub 簡易重複数()
        '簡易重複資料の重複発生数を求める.(教員)
        phtd = 0
        phsd = 0
        Dim i1_d As Integer
        Dim i_d, j_d As Integer

        ' Rows are periods, five days of seven (35); columns are the 24 classes. A pair of classes
        ' sharing teacher1 in one period counts as a conflict unless either cell is fixed, "×",
        ' "集", "行" or one of bcontd(1) to bcontd(6).
        For i1_d = 1 To 35
                For i_d = 1 To 24
                    For j_d = i_d + 1 To 24
                        If cellteach1(i1_d, i_d) = cellteach1(i1_d, j_d) And cellvalue(i1_d, i_d) <> "×" And cellvalue(i1_d, i_d) <> bcontd(4) And cellvalue(i1_d, i_d) <> bcontd(1) And cellvalue(i1_d, i_d) <> bcontd(2) And cellvalue(i1_d, i_d) <> bcontd(3) And cellvalue(i1_d, i_d) <> "集" And cellvalue(i1_d, i_d) <> bcontd(5) And cellvalue(i1_d, i_d) <> bcontd(6) And cellcolor(i1_d, i_d) <> 3 And cellcolor(i1_d, j_d) <> 3 And cellvalue(i1_d, j_d) <> "×" And cellvalue(i1_d, j_d) <> bcontd(4) And cellvalue(i1_d, j_d) <> bcontd(1) And cellvalue(i1_d, j_d) <> bcontd(2) And cellvalue(i1_d, j_d) <> bcontd(3) And cellvalue(i1_d, j_d) <> "集" And cellvalue(i1_d, j_d) <> bcontd(5) And cellvalue(i1_d, j_d) <> bcontd(6) And cellvalue(i1_d, i_d) <> "行" And cellvalue(i1_d, j_d) <> "行" Then
                            phtd = phtd + 1
                            ' Exit For leaves only the j_d loop, so each class adds at most one
                            ' clash per period: three classes sharing a teacher in one period add
                            ' 2, not 3.
                            Exit For
                        End If
                    Next j_d
                Next i_d
        Next i1_d


        '簡易重複資料の重複発生数を求める.(クラス)
        Dim i1_s, i_s, j_s, k_s As Integer
        For k_s = 1 To 24
        For i1_s = 1 To 5
            For i_s = 1 To 7
                For j_s = i_s + 1 To 7

                    ' Row ((i1_s - 1) * 7) + i_s maps a day and period to a grid row, so day 2,
                    ' period 3 is row 10. Every equal pair within a day counts, so a value placed
                    ' three times in one day adds 3.
                    If cellvalue(((i1_s - 1) * 7) + i_s, k_s) = cellvalue(((i1_s - 1) * 7) + j_s, k_s) And i_s <> j_s And cellvalue(((i1_s - 1) * 7) + i_s, k_s) <> bcontd(4) And cellcolor(((i1_s - 1) * 7) + i_s, k_s) <> 3 And cellcolor(((i1_s - 1) * 7) + j_s, k_s) <> 3 And cellvalue(((i1_s - 1) * 7) + i_s, k_s) <> "×" And cellvalue(((i1_s - 1) * 7) + i_s, k_s) <> bcontd(3) And cellvalue(((i1_s - 1) * 7) + i_s, k_s) <> bcontd(2) And cellvalue(((i1_s - 1) * 7) + i_s, k_s) <> bcontd(1) And cellvalue(((i1_s - 1) * 7) + i_s, k_s) <> bcontd(5) And cellvalue(((i1_s - 1) * 7) + i_s, k_s) <> bcontd(6) And cellvalue(((i1_s - 1) * 7) + i_s, k_s) <> "集" And cellvalue(((i1_s - 1) * 7) + i_s, k_s) <> "行" Then
                        phsd = phsd + 1
                    End If
                Next j_s
            Next i_s
        Next i1_s
        Next k_s

        '簡易重複資料の重複発生数を求める.(体育)
        Dim i1_td, i_td, j_td As Integer
        For i_td = 1 To 24
            For i1_td = 1 To 35
                If cellvalue(i1_td, i_td) = "体" Then
                    For j_td = 1 To 24
                        ' Each of the four checks compares one teacher slot of the "体" cell with
                        ' one slot of another class's cell, so a single other cell can add up to
                        ' 4. Cells also marked "体" are skipped, and none of the ×, colour or
                        ' bcontd exclusions apply here.
                        If cellteach1(i1_td, j_td) = cellteach1(i1_td, i_td) And j_td <> i_td And cellvalue(i1_td, j_td) <> "体" Then
                            phtd = phtd + 1
                        End If
                        If cellteach1(i1_td, j_td) = cellteach2(i1_td, i_td) And j_td <> i_td And cellvalue(i1_td, j_td) <> "体" Then
                            phtd = phtd + 1
                        End If
                        If cellteach2(i1_td, j_td) = cellteach2(i1_td, i_td) And j_td <> i_td And cellvalue(i1_td, j_td) <> "体" Then
                            phtd = phtd + 1
                        End If
                        If cellteach2(i1_td, j_td) = cellteach1(i1_td, i_td) And j_td <> i_td And cellvalue(i1_td, j_td) <> "体" Then
                            phtd = phtd + 1
                        End If
                    Next j_td
                End If
            Next i1_td
        Next i_td

    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally makes the base Dispose run even if components.Dispose throws. With disposing
            ' False, only the base call runs.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
