Imports System.IO
Imports Xunit

''' <summary>Checks and solvers on the fixture's week, where classes 1 and 2 of a grade often share a teacher in one period.</summary>
Public Class SolverTests
    ''' <summary>Pairs of classes taught by one teacher in one period.</summary>
    Private Shared Function Clashes() As Integer
        Dim n As Integer = 0
        For s As Integer = 1 To 35
            For c As Integer = 1 To 24
                For d As Integer = c + 1 To 24
                    If Form1.cellteach1(s, c) <> "×" And Form1.cellteach1(s, c) = Form1.cellteach1(s, d) Then n += 1
                Next
            Next
        Next
        Return n
    End Function

    ''' <summary>Each class's subjects in slot order, to see that a solver only moved them.</summary>
    Private Shared Function Lessons() As String()
        Return Enumerable.Range(1, 24).Select(Function(c) String.Join("", Enumerable.Range(1, 35).Select(Function(s) Form1.cellsubject(s, c)).OrderBy(Function(x) x))).ToArray()
    End Function

    Private Shared Function Back(class1 As Integer, slot As Integer) As Color
        Return Form1.DataGridView1.Rows(class1 + 1).Cells(slot + 1).Style.BackColor
    End Function

    <Fact>
    Public Sub AnUnknownSubjectIsReportedAndTheSolversRefuse()
        Ui.Run(Sub()
                   Ui.StartWithWeek()
                   Mouse.Drag(Form1.DataGridView1, 3, 5, 3, 5)
                   Form1.TextBox1.Text = "音"
                   Form1.Button1.PerformClick()
                   Form1.Button9.PerformClick()
                   Assert.Equal({"入力ミスがあります"}, Ui.Messages)
                   Assert.Equal(Color.Yellow, Back(2, 4))
                   Dim before() As String = Lessons()
                   Form1.Button10.PerformClick()
                   Form1.Button36.PerformClick()
                   Form1.Button40.PerformClick()
                   Assert.Equal(before, Lessons())
                   Assert.Equal(3, Ui.Messages.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub InputCheckPassesAndRoomsAndTeachersAreAssigned()
        Ui.Run(Sub()
                   Ui.StartWithWeek()
                   Form1.cellteach1(3, 2) = ""
                   Form1.Button20.PerformClick()
                   Assert.Empty(Ui.Messages)
                   Assert.True(Form1.Button27.Visible)
                   Assert.Equal("1-2", Form1.cellplace(3, 2))
                   Assert.Equal(Fixture.Teacher(1, 2, (3 + 2) Mod 5), Form1.cellteach1(3, 2))
                   Assert.Equal("理科", Form1.cellvalue(Enumerable.Range(1, 35).First(Function(s) Form1.cellsubject(s, 1) = "理"), 1))
               End Sub)
    End Sub

    <Fact>
    Public Sub ClashCheckColoursTwoClassesSharingATeacher()
        Ui.Run(Sub()
                   Ui.StartWithWeek()
                   Form1.CheckBox2.Checked = True
                   Assert.Equal(Color.Yellow, Back(2, 1))
                   Form1.Button23.PerformClick()
                   Assert.Equal({"重複確認が終了しました。"}, Ui.Messages)
                   Assert.Equal(Form1.cellteach1(1, 1), Form1.cellteach1(1, 2))
                   Assert.Equal(Color.Yellow, Back(1, 1))
                   Assert.Equal(Color.Yellow, Back(2, 1))
                   Assert.NotEqual(Form1.cellteach1(3, 1), Form1.cellteach1(3, 2))
                   Assert.Equal(Color.Empty, Back(1, 3))
               End Sub)
    End Sub

    <Fact>
    Public Sub AutomaticArrangementLowersTheClashes()
        Ui.Run(Sub()
                   Ui.StartWithWeek()
                   Dim before As Integer = Clashes()
                   Dim lessonsBefore() As String = Lessons()
                   Form1.Button10.PerformClick()
                   Assert.True(Clashes() < before, Clashes().ToString & " clashes, " & before.ToString & " before")
                   Assert.Equal(lessonsBefore, Lessons())
                   Assert.False(Form15.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub HoursCheckThenRepeatedArrangement()
        Ui.Run(Sub()
                   Ui.StartWithWeek()
                   Form1.Button35.PerformClick()
                   Assert.Equal(6, Ui.Messages.Count)
                   Assert.All(Ui.Messages, Sub(m) Assert.Contains("教諭の時数が週の最大時数+休みに近いです", m))
                   Assert.Equal(35, Form1.teacherhours(1))
                   Assert.True(Form1.Button36.Visible)
                   Dim before As Integer = Clashes()
                   Dim lessonsBefore() As String = Lessons()
                   Form1.Button36.PerformClick()
                   Assert.True(Clashes() < before)
                   Assert.Equal(lessonsBefore, Lessons())
                   Assert.False(Form30.Visible Or Form32.Visible Or Form15.Visible)
               End Sub)
    End Sub

    <Theory>
    <InlineData("Button40")>
    <InlineData("Button41")>
    Public Sub TeacherPriorityPassesMoveLessonsOutOfAbsences(button As String)
        Ui.Run(Sub()
                   Ui.StartWithWeek()
                   Form1.cellabsence(6, 1) = "×"   '田中, who teaches classes 1 and 2 in slot 6
                   Dim lessonsBefore() As String = Lessons()
                   CType(Form1.Controls.Find(button, True)(0), Button).PerformClick()
                   Assert.DoesNotContain(Fixture.Teachers(0), Enumerable.Range(1, 24).Select(Function(c) Form1.cellteach1(6, c)))
                   Assert.Equal(lessonsBefore, Lessons())
               End Sub)
    End Sub

    ''' <summary>
    ''' A week the teacher-priority passes can mend: 田中 teaches classes 1 and 2 in slot 1; class 2
    ''' has 英 (佐藤) in periods 1 to 6 of the other days, and all else is "×".
    ''' </summary>
    Private Shared Sub WriteOneClash()
        Fixture.Write("Data/Backup/week.txt", Enumerable.Range(0, 1680).Select(
            Function(i)
                Dim c As Integer = (i Mod 840) \ 35 + 1, s As Integer = i Mod 35 + 1
                If i >= 840 Then Return "0"
                If s = 1 And c <= 2 Then Return If(c = 1, "国", "数")
                Return If(c = 2 And s > 7 And (s - 1) Mod 7 < 6, "英", "×")
            End Function))
    End Sub

    <Fact>
    Public Sub PanelPassesPrepareThemselvesAndRedrawTheGridFromTheArrays()
        Ui.Run(Sub()
                   Ui.StartWithWeek(AddressOf WriteOneClash)
                   Dim lessonsBefore() As String = Lessons()
                   Form1.Button34.PerformClick()
                   Form25.Button4.PerformClick()   'from the start: the pass ranks the teachers itself
                   Assert.NotEqual("数", Form1.DataGridView1.Rows(3).Cells(2).Value)
                   Assert.NotEqual(Form1.cellteach1(1, 1), Form1.cellteach1(1, 2))
                   For Each b As Button In {Form25.Button1, Form25.Button2, Form25.Button3, Form25.Button5, Form25.Button6}
                       b.PerformClick()
                   Next
                   Assert.Equal(lessonsBefore, Lessons())
                   For s As Integer = 1 To 35
                       Assert.Equal(Form1.cellsubject(s, 2), Form1.DataGridView1.Rows(3).Cells(s + 1).Value)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub DigitBoxesTakeDigitsAndBackspaceOnly()
        Ui.Run(Sub()
                   Ui.Start(AddressOf Fixture.WriteSchool)
                   For Each box As TextBox In {Form1.TextBox2, Form1.TextBox3, Form1.TextBox4}
                       Assert.False(Mouse.Press(box, "7"c))
                       Assert.False(Mouse.Press(box, ControlChars.Back))
                       Assert.True(Mouse.Press(box, "a"c))
                   Next
               End Sub)
    End Sub
End Class
