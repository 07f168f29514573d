Imports System.IO
Imports ClosedXML.Excel
Imports Xunit

''' <summary>The print export (Button30), the print data (Button31) and Form16's import, through the Excel stand-in.</summary>
Public Class ExcelTests
    <Fact>
    Public Sub PrintExportWritesClassesTimetableTeachersAndAbsences()
        Ui.Run(Sub()
                   Ui.StartWithWeek()
                   ' Teacher 1 is absent in slot 3. On sheet 2 that is row 29, column F, since D
                   ' is slot 1. E, slot 2, must stay unshaded.
                   Form1.cellabsence(3, 1) = "×"
                   Form1.Button30.PerformClick()
                   Assert.Equal({"Excelへのコピーが終了しました。"}, Ui.Messages)
                   Using book As New XLWorkbook("Data/PrintTemp/時間割印刷.xlsx")
                       Dim sheet As IXLWorksheet = book.Worksheet(2)
                       ' Classes run down column C from row 3. 3-2 is class 18, so it sits at row
                       ' 20. D2 holds period 1. AL is column 38, so AL26 is class 24, slot 35.
                       Assert.Equal("1-1", sheet.Cell("C3").GetText())
                       Assert.Equal("3-2", sheet.Cell("C20").GetText())
                       Assert.Equal("1", sheet.Cell("D2").GetText())
                       Assert.Equal(Fixture.Week(1, 1), sheet.Cell("D3").GetText())
                       Assert.Equal(Fixture.Week(24, 35), sheet.Cell("AL26").GetText())
                       Assert.Equal("田中", sheet.Cell("C29").GetText())
                       ' In slot 1, 田中 teaches 英 to 1-1 (Week(1, 1)) and 理 to 1-2 (Week(2, 1)).
                       ' The sheet joins each subject with its class.
                       Assert.Equal("英1-1理1-2", sheet.Cell("D29").GetText())
                       Assert.Equal(XLColor.FromArgb(255, 172, 198), sheet.Cell("F29").Style.Fill.BackgroundColor)
                       Assert.NotEqual(XLColor.FromArgb(255, 172, 198), sheet.Cell("E29").Style.Fill.BackgroundColor)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintExportWithoutItsSheetReportsTheErrorOnly()
        Ui.Run(Sub()
                   Ui.StartWithWeek()
                   ' The workbook has only sheet 1, so reaching sheet 2 fails. The one message
                   ' must be the error, with no completion message.
                   Using book As New XLWorkbook()
                       book.AddWorksheet("1")
                       book.SaveAs("Data/PrintTemp/時間割印刷.xlsx")
                   End Using
                   Form1.Button30.PerformClick()
                   Assert.Single(Ui.Messages)
                   Assert.StartsWith("エラー: ", Ui.Messages(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintDataKeepsThePreviousFileAndWritesTheLayout()
        Ui.Run(Sub()
                   Ui.StartWithWeek()
                   Form1.cellabsence(3, 1) = "×"
                   File.WriteAllText("Data/PrintTemp/PrintdataBackup01.txt", "old")
                   ' No answer is queued, so the dialog is cancelled and the old backup must
                   ' remain.
                   Form1.Button31.PerformClick()   'the dialog is cancelled
                   Assert.Equal("old", File.ReadAllText("Data/PrintTemp/PrintdataBackup01.txt"))
                   Ui.Answers.Enqueue(Path.GetFullPath("Data/PrintTemp/PrintdataBackup01.txt"))
                   ' With a path given, the old file moves to PrintdataBackup02 and a new 01 is
                   ' written.
                   Form1.Button31.PerformClick()
                   Assert.Equal("old", File.ReadAllText("Data/PrintTemp/PrintdataBackup02.txt"))
                   Dim f() As String = File.ReadAllText("Data/PrintTemp/PrintdataBackup01.txt").Split(","c)
                   Assert.Equal("6", f(1))
                   ' The class name is written with a leading apostrophe.
                   Assert.Equal("'1-1", f(3))
                   Assert.Equal(Fixture.Week(1, 1), f(2 + 25 + 35))
                   ' This is 2 + 25 + 875 + 252 = 1154. Teacher 1, slot 3 is field 1156, and the
                   ' length is 1154 + 6 teachers × 35 + the empty piece after the final comma,
                   ' giving 1365.
                   Dim absences As Integer = 2 + 25 + 25 * 35 + 7 * 36
                   Assert.Equal("×", f(absences + 2))
                   Assert.Equal(absences + 6 * 35 + 1, f.Length)
               End Sub)
    End Sub

    <Fact>
    Public Sub Form16ImportsAWorkbookIntoAWeek()
        Ui.Run(Sub()
                   Ui.StartWithWeek()
                   Using book As New XLWorkbook()
                       Dim sheet As IXLWorksheet = book.AddWorksheet("集計")
                       ' C3 and W26 map to cudata(6, 1, 1) and cudata(6, 21, 24): column minus 2
                       ' and row minus 2. The 6 comes from TextBox3. D3 is blank, so cudata(6, 2,
                       ' 1) is 0.
                       sheet.Cell("C3").Value = 4
                       sheet.Cell("W26").Value = 2
                       book.SaveAs("Excel/Opagg.xlsx")
                   End Using
                   Form1.Button25.PerformClick()
                   Form16.TextBox2.Text = "12345"
                   Form16.TextBox3.Text = "6"
                   Ui.Answers.Enqueue(Path.GetFullPath("Data/RealTotal/CumulativeTotal/alldata.txt"))
                   Form16.Button9.PerformClick()
                   Assert.Equal("4", CStr(Form16.DataGridView1.Rows(2).Cells(2).Value))
                   Assert.Equal(4, Form1.cudata(6, 1, 1))
                   Assert.Equal(2, Form1.cudata(6, 21, 24))
                   Assert.Equal(0, Form1.cudata(6, 2, 1))
                   ' The saved file must hold the imported 4 followed by the blank D3 as 0.
                   Assert.Contains(",4,0,", File.ReadAllText("Data/RealTotal/CumulativeTotal/alldata.txt"))
               End Sub)
    End Sub
End Class
