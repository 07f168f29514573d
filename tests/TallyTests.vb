Imports System.IO
Imports Xunit

''' <summary>Form16: the week's subject tally and the year of weeks in alldata.txt.</summary>
Public Class TallyTests
    ''' <summary>
    ''' The path is relative, and Ui.Start makes a fresh temporary folder the current directory, so
    ''' each test reads and overwrites its own copy of the year file.
    ''' </summary>
    Private Shared ReadOnly AllData As String = "Data/RealTotal/CumulativeTotal/alldata.txt"

    ''' <summary>
    ''' The prepare action runs inside Ui.StartWithWeek before Form1 is shown, so any file it writes
    ''' is already there when Form16 opens through Form1's Button25. Clearing Messages afterwards
    ''' leaves only the messages raised by the test body.
    ''' </summary>
    Private Shared Sub OpenWithWeek(Optional prepare As Action = Nothing)
        Ui.StartWithWeek(prepare)
        Form1.Button25.PerformClick()
        Ui.Messages.Clear()
    End Sub

    ''' <summary>alldata.txt with value(week, column, class) in weeks 0 to 50.</summary>
    Private Shared Sub WriteYear(value As Func(Of Integer, Integer, Integer, Integer))
        ' Lines go week by week, then class c (1 to 24), then column a (1 to 21), one integer per
        ' line, so the file has 51 × 24 × 21 = 25704 lines. Note that value is called as value(k,
        ' a, c), with the column before the class.
        Dim f As New List(Of String)
        For k As Integer = 0 To 50
            For c As Integer = 1 To 24
                For a As Integer = 1 To 21
                    f.Add(value(k, a, c).ToString)
                Next
            Next
        Next
        Fixture.Write(AllData, f)
    End Sub

    ''' <summary>
    ''' Row 1 holds the subject headings and column 16 the total, so data rows start at 2, as the
    ''' first test shows.
    ''' </summary>
    Private Shared Function Cell(row As Integer, column As Integer) As String
        Return CStr(Form16.DataGridView1.Rows(row).Cells(column).Value)
    End Function

    <Fact>
    Public Sub OpensWithTheWeekCountedPerClassAndSubject()
        Ui.Run(Sub()
                   OpenWithWeek()
                   Assert.Equal("国", Cell(1, 2))
                   Assert.Equal("合計", Cell(1, 16))
                   Assert.Equal("2-1", Cell(10, 1))
                   Assert.Equal("7", Cell(2, 2))
                   Assert.Equal("0", Cell(2, 5))   '理 is renamed 理科 before counting
                   Assert.Equal("28", Cell(2, 16))
                   ' The timetable is changed in Form1 directly, and Button3 counts again from it,
                   ' so the cell in row 2, column 3 becomes 8.
                   Form1.cellvalue(1, 1) = "数"
                   Form16.Button3.PerformClick()
                   Assert.Equal("8", Cell(2, 3))
               End Sub)
    End Sub

    <Fact>
    Public Sub SavedWeekComesBackAndIsListed()
        Ui.Run(Sub()
                   OpenWithWeek()
                   Form16.TextBox1.Text = "3"
                   ' Ui.Answer only takes the head of the queue when it has the matching type, so
                   ' both OKs must be used by message boxes before the path can fill the save
                   ' dialog.
                   Ui.Answers.Enqueue(DialogResult.OK)
                   Ui.Answers.Enqueue(DialogResult.OK)
                   Ui.Answers.Enqueue(Path.GetFullPath(AllData))
                   Form16.Button1.PerformClick()
                   Assert.Equal(7, Form1.cudata(3, 1, 1))
                   Form16.Button3.PerformClick()
                   ' A cell is blanked so that the reload through Button4, with week 3 in
                   ' TextBox2, is seen to bring back the saved 7 and the total of 28.
                   Form16.DataGridView1.Rows(2).Cells(2).Value = ""
                   Form16.TextBox2.Text = "3"
                   Form16.Button4.PerformClick()
                   Assert.Equal("7", Cell(2, 2))
                   Assert.Equal("28", Cell(2, 16))
                   Form16.Button11.PerformClick()
                   Assert.Contains("3週：OK", Form16.RichTextBox1.Text)
                   Assert.Contains("2週：---------", Form16.RichTextBox1.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub CumulativeSumAddsTheWeeksUpToTheRestoredN()
        Ui.Run(Sub()
                   ' Weeks 0, 1 and 2 hold 1, 2 and 3 in every cell, and later weeks hold 100.
                   ' After closing and reopening, TextBox1 still holds 2, and Button2's sum of 6 =
                   ' 1 + 2 + 3 shows that week 0 is counted and week 3 is not.
                   OpenWithWeek(Sub() WriteYear(Function(k, a, c) If(k < 3, k + 1, 100)))
                   Form16.TextBox1.Text = "2"
                   Form16.Close()
                   Form1.Button25.PerformClick()
                   Form16.Button2.PerformClick()
                   Assert.Equal("6", Cell(2, 2))
                   Assert.Equal("6", Cell(25, 22))
               End Sub)
    End Sub

    <Fact>
    Public Sub AWeekOver50ACancelOrAnUnreadableYearSavesNothing()
        Ui.Run(Sub()
                   OpenWithWeek(Sub() WriteYear(Function(k, a, c) 1))
                   ' The file is read here so that after the rejected week, the cancelled dialogs
                   ' and the unreadable file, each save can be checked against the same text.
                   Dim year As String = File.ReadAllText(AllData)
                   Form16.TextBox1.Text = "60"
                   Form16.Button1.PerformClick()
                   Assert.Contains("1～50の数字を入力してください。", Ui.Messages)
                   Form16.TextBox1.Text = "3"
                   ' No path is queued, so Ui.Answer presses Cancel in the save dialog, while any
                   ' message box gets its default of OK or Yes.
                   Form16.Button1.PerformClick()   'the save dialog is cancelled
                   Form16.TextBox2.Text = "12345"
                   Form16.Button7.PerformClick()   'and so is the reset's
                   Assert.Equal(year, File.ReadAllText(AllData))
                   ' This text is not in the one-number-per-line year layout, and even with a path
                   ' given, Button1 must leave it unchanged.
                   File.WriteAllText(AllData, "2026/04/01 08:00:00,1,2,")
                   Ui.Answers.Enqueue(Path.GetFullPath(AllData))
                   Form16.Button1.PerformClick()
                   Assert.Equal("2026/04/01 08:00:00,1,2,", File.ReadAllText(AllData))
               End Sub)
    End Sub

    <Fact>
    Public Sub HiddenPanelCopiesPastesStoresAndResetsTheYear()
        Ui.Run(Sub()
                   OpenWithWeek(Sub() WriteYear(Function(k, a, c) 1))
                   ' Typing 12345 into TextBox2 is what makes GroupBox3 visible.
                   Form16.TextBox2.Text = "12345"
                   Assert.True(Form16.GroupBox3.Visible)
                   Mouse.Drag(Form16.DataGridView1, 3, 2, 4, 3)
                   Dim place As Point = Form16.GroupBox6.Location
                   ' Dragging the other way must put GroupBox6 in the same place, so the selected
                   ' block does not depend on the direction of the drag.
                   Mouse.Drag(Form16.DataGridView1, 4, 3, 3, 2)   'the same cells, drawn up and left
                   Assert.Equal(place, Form16.GroupBox6.Location)
                   Form16.TextBox4.Text = "9"
                   Form16.Button5.PerformClick()
                   Assert.Equal("9", Cell(4, 3))
                   ' Button3 counts again over the 9. The 9 then comes back at row 4, column 3
                   ' after Button15 and after Button14 with row 2, column 2 as the current cell.
                   Form16.Button15.PerformClick()
                   Form16.Button3.PerformClick()
                   Form16.DataGridView1.CurrentCell = Form16.DataGridView1.Rows(2).Cells(2)
                   Form16.Button14.PerformClick()
                   Assert.Equal("9", Cell(4, 3))
                   Form16.Button8.PerformClick()
                   Assert.StartsWith(vbTab & "国" & vbTab & "数", Clipboard.GetText())
                   Form16.Button13.PerformClick()
                   Assert.Contains("クリックボードにコピーしました。", Ui.Messages)
                   ' Row 2, column 2 lands in cudata(5, 1, 1), and row 4, column 3 lands in
                   ' cudata(5, 2, 3), that is cudata(week, column − 1, row − 1). Week 4 keeps the
                   ' file's 1.
                   Form16.TextBox5.Text = "5"
                   Ui.Answers.Enqueue(Path.GetFullPath(AllData))
                   Form16.Button16.PerformClick()
                   Assert.Equal(9, Form1.cudata(5, 2, 3))
                   Assert.Equal(7, Form1.cudata(5, 1, 1))
                   Assert.Equal(1, Form1.cudata(4, 1, 3))
                   Assert.Equal(Array.Empty(Of String), Ui.Messages.Where(Function(m) m.StartsWith("エラー")))
                   ' Yes confirms the reset and the path fills its dialog. The file then starts
                   ' with a 初期化 line instead of the numbers.
                   Ui.Answers.Enqueue(DialogResult.Yes)
                   Ui.Answers.Enqueue(Path.GetFullPath(AllData))
                   Form16.Button7.PerformClick()
                   Assert.StartsWith("初期化,0,0,", File.ReadAllText(AllData))
               End Sub)
    End Sub

    <Fact>
    Public Sub WeekBoxesTakeDigitsAndAreKeptAcrossClosing()
        Ui.Run(Sub()
                   OpenWithWeek()
                   For Each box As TextBox In {Form16.TextBox1, Form16.TextBox2, Form16.TextBox3, Form16.TextBox4, Form16.TextBox5}
                       ' Each box must let Backspace through and swallow a letter.
                       Assert.False(Mouse.Press(box, ControlChars.Back))
                       Assert.True(Mouse.Press(box, "a"c))
                   Next
                   Form16.TextBox1.Text = "12"
                   Form16.TextBox2.Text = "7"
                   ' Reopening Form16 must show the same week numbers, so the values are kept
                   ' after Form16 is disposed.
                   Form16.Close()
                   Form1.Button25.PerformClick()
                   Assert.Equal("12", Form16.TextBox1.Text)
                   Assert.Equal("7", Form16.TextBox2.Text)
               End Sub)
    End Sub
End Class
