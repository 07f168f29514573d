Imports System.IO
Imports Xunit

''' <summary>Editing, files and clipboard on the main window, and the Form2 palette.</summary>
Public Class EditTests
    ''' <summary>
    ''' Reads a main-grid cell by raw indexes. The assertions below pair Cell(r, c) with
    ''' cellsubject(c - 1, r - 1), so grid row r, column c is class r - 1, slot c - 1.
    ''' </summary>
    Private Shared Function Cell(row As Integer, column As Integer) As Object
        Return Form1.DataGridView1.Rows(row).Cells(column).Value
    End Function

    Private Shared Sub Load(file As String)
        ' The path is queued before the click because Ui.Answers is taken in the order the dialogs
        ' open. The cancel test below queues a second answer for the confirmation that follows the
        ' file choice.
        Ui.Answers.Enqueue(Path.GetFullPath(file))
        Form1.Button7.PerformClick()
    End Sub

    <Fact>
    Public Sub DragThenFillMarksFixedAndUndoRestores()
        Ui.Run(Sub()
                   Ui.Start(AddressOf Fixture.WriteSchool)
                   ' The drag runs from row 3, column 4 back to row 2, column 2. The loops below
                   ' expect the fill over rows 2 to 3 and columns 2 to 4, so the selection is the
                   ' same whichever way it is drawn.
                   Mouse.Drag(Form1.DataGridView1, 3, 4, 2, 2)   'drawn up and left
                   Assert.True(Form1.GroupBox1.Visible)
                   Form1.TextBox1.Text = "数"
                   ' With the check box set, the fill also marks each cell fixed: colour code 3
                   ' and red text, as the asserts below check.
                   Form1.CheckBox1.Checked = True
                   Form1.Button1.PerformClick()
                   For r As Integer = 2 To 3
                       For c As Integer = 2 To 4
                           Assert.Equal("数", Cell(r, c))
                           Assert.Equal("数", Form1.cellsubject(c - 1, r - 1))
                           Assert.Equal(3, Form1.cellcolor(c - 1, r - 1))
                       Next
                   Next
                   Assert.Equal(Color.Red, Form1.DataGridView1.Rows(2).Cells(2).Style.ForeColor)
                   ' Button4 drops the fixed mark from the cell the fill marked. Button3 then puts
                   ' code 3 back on a fresh selection, for example slot 3 of class 2 from row 3,
                   ' column 4.
                   Form1.Button4.PerformClick()
                   Assert.Equal(0, Form1.cellcolor(1, 1))
                   Mouse.Drag(Form1.DataGridView1, 2, 2, 3, 4)
                   Form1.Button3.PerformClick()
                   Assert.Equal(3, Form1.cellcolor(3, 2))
                   ' Button26 takes the grid back to before the fill: the cell is empty and its
                   ' code is 0. Appending "" turns a Nothing value into "" so the comparison holds
                   ' either way.
                   Form1.Button26.PerformClick()
                   Assert.Equal("", Cell(2, 2) & "")
                   Assert.Equal(0, Form1.cellcolor(1, 1))
               End Sub)
    End Sub

    <Fact>
    Public Sub DragOntoTheHeadingsWithdrawsThePopup()
        Ui.Run(Sub()
                   Ui.Start(AddressOf Fixture.WriteSchool)
                   ' The drag starts on row 1, the period row, and the popup stays hidden.
                   Mouse.Drag(Form1.DataGridView1, 1, 3, 4, 5)
                   Assert.False(Form1.GroupBox1.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub PaletteFillsFixesAndReleasesASubject()
        Ui.Run(Sub()
                   Ui.Start(AddressOf Fixture.WriteSchool)
                   Form1.Button2.PerformClick()
                   Mouse.Click(Form2.DataGridView1, 0, 2)   'third subject head
                   Assert.Equal("英", Form2.TextBox1.Text)
                   Form2.Button1.PerformClick()   'nothing chosen yet
                   ' A palette fill over the period row leaves the heading "1" in place. Only the
                   ' later selection on class rows receives 英.
                   Mouse.Drag(Form1.DataGridView1, 1, 2, 1, 3)   'the period row
                   Form2.Button1.PerformClick()
                   Assert.Equal("1", Cell(1, 2))
                   Mouse.Drag(Form1.DataGridView1, 2, 2, 2, 3)
                   Form2.Button1.PerformClick()
                   Assert.Equal("英", Cell(2, 2))
                   Assert.Equal("英", Cell(2, 3))
                   ' Button2 fixes only the selected slots: slot 2 of class 1 (column 3) gets 3,
                   ' while slot 4 stays 0. Button3 then releases them.
                   Form2.Button2.PerformClick()
                   Assert.Equal(3, Form1.cellcolor(2, 1))
                   Assert.Equal(0, Form1.cellcolor(4, 1))
                   Form2.Button3.PerformClick()
                   Assert.Equal(0, Form1.cellcolor(2, 1))
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveThenLoadGivesBackSubjectsAndFixedMarks()
        Ui.Run(Sub()
                   Ui.Start(Sub()
                                Fixture.WriteSchool()
                                Fixture.WriteTimetable("Data/Backup/week.txt", 3)
                            End Sub)
                   Load("Data/Backup/week.txt")
                   ' Class 2, slot 5 is row 3, column 6. Week gives Subjects((5 + 2) Mod 5), which
                   ' is 英. The file was written with fixed slot 3, so only slot 3 carries code 3.
                   Assert.Equal(Fixture.Week(2, 5), Cell(3, 6))
                   Assert.Equal(3, Form1.cellcolor(3, 1))
                   Assert.Equal(Color.Red, Form1.DataGridView1.Rows(2).Cells(4).Style.ForeColor)
                   Assert.Equal(0, Form1.cellcolor(4, 1))
                   Ui.Answers.Enqueue(Path.GetFullPath("Data/Backup/saved.txt"))
                   ' Button6 saves to the queued path, and Button8 empties the grid. The reload
                   ' must then bring back both the subjects and the fixed codes.
                   Form1.Button6.PerformClick()
                   Form1.Button8.PerformClick()
                   Assert.Equal("", Cell(3, 6))
                   Load("Data/Backup/saved.txt")
                   Assert.Equal(Fixture.Week(2, 5), Cell(3, 6))
                   Assert.Equal(Fixture.Week(2, 5), Form1.cellsubject(5, 2))
                   Assert.Equal(3, Form1.cellcolor(3, 1))
                   Assert.Equal(0, Form1.cellcolor(4, 1))
               End Sub)
    End Sub

    <Fact>
    Public Sub CancelAtTheLoadConfirmationOrAFileDialogLeavesTheGrid()
        Ui.Run(Sub()
                   Ui.Start(Sub()
                                Fixture.WriteSchool()
                                Fixture.WriteTimetable("Data/Backup/week.txt", 3)
                            End Sub)
                   Ui.Answers.Enqueue(Path.GetFullPath("Data/Backup/week.txt"))
                   ' The file is chosen, then the confirmation is cancelled. The message quotes
                   ' the timestamp that Fixture.Write puts as the file's first field, and the grid
                   ' and codes stay untouched.
                   Ui.Answers.Enqueue(DialogResult.Cancel)
                   Form1.Button7.PerformClick()
                   Assert.Contains("呼込データ作成は2026/04/01 08:00:00です", Ui.Messages)
                   Assert.Equal("", Cell(3, 6) & "")
                   Assert.Equal(0, Form1.cellcolor(3, 1))
                   Ui.Messages.Clear()
                   ' With no answers queued, each file dialog is cancelled, and none of the three
                   ' buttons may show a message.
                   For Each b As Button In {Form1.Button7, Form1.Button11, Form1.Button6}   'the file dialogs are cancelled
                       b.PerformClick()
                   Next
                   Assert.Empty(Ui.Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub CsvLoadFillsTheGrid()
        Ui.Run(Sub()
                   Ui.Start(Sub()
                                Fixture.WriteSchool()
                                Fixture.WriteTimetable("Data/ExcelCVSdata/week.csv", 0)
                            End Sub)
                   Ui.Answers.Enqueue(Path.GetFullPath("Data/ExcelCVSdata/week.csv"))
                   Form1.Button11.PerformClick()
                   ' Class 9 is the first class of grade 2, so it is named. Slot 35 gives
                   ' Subjects((35 + 9) Mod 5), which is 体, at row 10, column 36.
                   Assert.Equal(Fixture.Week(9, 35), Cell(10, 36))
                   Assert.Equal("1-1", Form1.cellplace(1, 1))
               End Sub)
    End Sub

    <Fact>
    Public Sub AutosaveKeepsThePreviousOneAndCloses()
        Ui.Run(Sub()
                   Ui.Start(Sub()
                                Fixture.WriteSchool()
                                File.WriteAllText("Data/AutoBackup/AutoBackup01.txt", "old")
                            End Sub)
                   Form1.DataGridView1.Rows(2).Cells(2).Value = "国"
                   Form1.Button33.PerformClick()
                   Assert.Equal("old", File.ReadAllText("Data/AutoBackup/AutoBackup02.txt"))
                   ' The 1682 pieces fit a leading timestamp, 840 subjects, 840 codes and the
                   ' empty piece after the final comma. Field 1 is class 1, slot 1, set to 国
                   ' above.
                   Dim fields() As String = File.ReadAllText("Data/AutoBackup/AutoBackup01.txt").Split(","c)
                   Assert.Equal(1682, fields.Length)
                   Assert.Equal("国", fields(1))
                   Assert.False(Form1.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub CopyToClipboardThenPasteBack()
        Ui.Run(Sub()
                   Ui.StartWithWeek()
                   Form1.Button37.PerformClick()
                   Assert.StartsWith(Fixture.Week(1, 1) & vbTab & Fixture.Week(1, 2), Clipboard.GetText())
                   Form1.Button8.PerformClick()
                   ' The current cell is the paste anchor at class 1, slot 1. The last value,
                   ' class 24 slot 35, proves all 24 by 35 cells came back.
                   Form1.DataGridView1.CurrentCell = Form1.DataGridView1.Rows(2).Cells(2)
                   Form1.Button39.PerformClick()
                   Assert.Equal(Fixture.Week(24, 35), Cell(25, 36))
                   Assert.Equal(Fixture.Week(24, 35), Form1.cellsubject(35, 24))
               End Sub)
    End Sub
End Class
