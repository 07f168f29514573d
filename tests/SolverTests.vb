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
                   For Each c As Integer In {1, 9, 17}   'a subject found only in the last row of each grade's list
                       Dim list As String(,,) = {Form1.grade1, Form1.grade2, Form1.grade3}((c - 1) \ 8)
                       list(1, 28, 1) = "音"
                       Form1.cellsubject(4, c) = "音"
                   Next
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

    ''' <summary>A week of "×" but for the lessons given as {class, slot, subject}, with a fourth item to fix one.</summary>
    Private Shared Sub WriteWeek(ParamArray lessons As Object()())
        Dim f(1679) As String
        For i As Integer = 0 To 839
            f(i) = "×"
            f(840 + i) = "0"
        Next
        For Each l As Object() In lessons
            Dim i As Integer = (CInt(l(0)) - 1) * 35 + CInt(l(1)) - 1
            f(i) = CStr(l(2))
            If l.Length > 3 Then f(840 + i) = "3"
        Next
        Fixture.Write("Data/Backup/week.txt", f)
    End Sub

    ''' <summary>How often class c has subject on day d.</summary>
    Private Shared Function OnDay(c As Integer, d As Integer, subject As String) As Integer
        Return Enumerable.Range((d - 1) * 7 + 1, 7).Count(Function(s) Form1.cellsubject(s, c) = subject)
    End Function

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

    <Theory>
    <InlineData("Button40")>
    <InlineData("Button41")>
    Public Sub DoubleBookingPassesKeepASwapThatLowersTheClashes(button As String)
        Ui.Run(Sub()
                   Ui.StartWithWeek(AddressOf WriteOneClash)
                   Dim lessonsBefore() As String = Lessons()
                   CType(Form1.Controls.Find(button, True)(0), Button).PerformClick()
                   Assert.NotEqual(Form1.cellteach1(1, 1), Form1.cellteach1(1, 2))
                   Assert.Equal(lessonsBefore, Lessons())
               End Sub)
    End Sub

    <Fact>
    Public Sub ClashCountsTreatBothCellsOfAPairAlike()
        Ui.Run(Sub()
                   Ui.StartWithWeek()
                   Form1.Button20.PerformClick()
                   Assert.Equal(Form1.cellteach1(1, 1), Form1.cellteach1(1, 2))
                   Dim counts As New List(Of Single)
                   For Each pair As String() In {New String() {"国", "集"}, New String() {"集", "国"}}
                       Form1.cellvalue(1, 1) = pair(0)
                       Form1.cellvalue(1, 2) = pair(1)
                       Form1.簡易重複数()
                       counts.Add(Form1.phtd)
                       Form1.重複数()
                       counts.Add(Form1.phtd)
                   Next
                   Assert.Equal(counts(0), counts(2))
                   Assert.Equal(counts(1), counts(3))
               End Sub)
    End Sub

    <Fact>
    Public Sub ClashMarksReachTheLastClassAndTheSecondTeacherButNotEmptyCells()
        Ui.Run(Sub()
                   Ui.StartWithWeek(Sub()
                                        Dim boxes() As String = Fixture.Boxes()
                                        For i As Integer = 172 To 177   'no "×" among the subjects that may repeat, so "×" cells are not fixed
                                            boxes(i) = "学"
                                        Next
                                        Fixture.WritePersonal(boxes)
                                    End Sub)
                   '3-5 meets 3-6 through its second teacher in slot 11; 3-7 and 3-8 share 山田 in slot 10
                   For Each t In {(5, "山田", "小林"), (6, "小林", "小林"), (7, "山田", "山田"), (8, "山田", "山田")}
                       Form1.grade3(t.Item1, 1, 1) = "数"
                       Form1.grade3(t.Item1, 1, 2) = "3-" & t.Item1.ToString
                       Form1.grade3(t.Item1, 1, 3) = t.Item2
                       Form1.grade3(t.Item1, 1, 4) = t.Item3
                   Next
                   Form1.TextBox1.Text = "数"
                   Mouse.Drag(Form1.DataGridView1, 22, 12, 23, 12)
                   Form1.Button1.PerformClick()
                   Mouse.Drag(Form1.DataGridView1, 24, 11, 25, 11)
                   Form1.Button1.PerformClick()
                   Form1.Button23.PerformClick()
                   Assert.Equal(Color.Yellow, Back(24, 10))
                   Assert.Equal(Color.Empty, Back(3, 1))
                   Form1.Button34.PerformClick()
                   Form25.Button1.PerformClick()   'redraws through Hyouji
                   Assert.Equal(Color.Yellow, Back(24, 10))
                   Assert.Equal(Color.Yellow, Back(22, 11))
               End Sub)
    End Sub

    <Fact>
    Public Sub SubjectRepeatPassMovesALessonOnceAndChecksTheRowItLandsIn()
        Ui.Run(Sub()
                   Ui.StartWithWeek(Sub() WriteWeek({1, 1, "国"}, {1, 2, "国"}, {1, 29, "数"}, {2, 2, "国"},
                                                    {9, 1, "国"}, {9, 2, "国"}, {9, 29, "数"}, {9, 22, "体"}))
                   Form1.grade2(1, 5, 3) = "伊藤"   '2-1's 体 with a teacher of its own
                   Form1.grade2(1, 5, 4) = "伊藤"
                   Form1.Button34.PerformClick()
                   Form25.Button2.PerformClick()
                   '1-1's 数 (佐藤) may not come to period 2, where 1-2 has 佐藤; it comes to period 1
                   Assert.NotEqual(Form1.cellteach1(2, 1), Form1.cellteach1(2, 2))
                   Assert.Equal(1, OnDay(1, 1, "国"))
                   '2-1's repeat is mended by one swap, and the lesson swapped in stays
                   Assert.Equal("数", Form1.cellsubject(2, 9))
                   Assert.Equal("体", Form1.cellsubject(22, 9))
               End Sub)
    End Sub

    ''' <summary>
    ''' 田中 teaches 1-1 and 1-2 on day 3, period 1, where 1-1's 国 and 1-2's 数 also share a room.
    ''' 1-2's 英 on day 2 could take 数's place, but 1-2 already has 英 (fixed) in period 3 of day 3.
    ''' </summary>
    <Fact>
    Public Sub ClashPassesPutNoSubjectTwiceOnTheSourceDay()
        Ui.Run(Sub()
                   Ui.StartWithWeek(Sub() WriteWeek({1, 15, "国"}, {2, 15, "数"}, {2, 17, "英", "fixed"}, {2, 8, "英"}))
                   Form1.grade1(2, 2, 2) = "1-1"
                   Form1.Button20.PerformClick()
                   For Each pass As Action In ClashPasses()
                       pass()
                       Assert.Equal(1, OnDay(2, 3, "英"))
                   Next
               End Sub)
    End Sub

    ''' <summary>
    ''' 鈴木 teaches 2-1 and 2-2 on day 4, period 1, where 2-1's 国 and 2-2's 数 also share a room;
    ''' 2-2's only other lesson is the assembly 集 on day 2.
    ''' </summary>
    <Fact>
    Public Sub ClashPassesLeaveTheAssemblyInItsPlace()
        Ui.Run(Sub()
                   Ui.StartWithWeek(Sub() WriteWeek({9, 22, "国"}, {10, 22, "数"}, {10, 8, "集"}))
                   For Each field In {(1, "集"), (2, "講堂"), (3, "高橋"), (4, "高橋")}
                       Form1.grade2(2, 6, field.Item1) = field.Item2
                   Next
                   Form1.grade2(2, 2, 2) = "2-1"
                   Form1.Button20.PerformClick()
                   For Each pass As Action In ClashPasses()
                       pass()
                       Assert.Equal("集", Form1.cellsubject(8, 10))
                   Next
               End Sub)
    End Sub

    ''' <summary>The teacher and room clash passes, the last one through the panel.</summary>
    Private Shared Function ClashPasses() As Action()
        Return {Sub() Form1.教師重複処理(), Sub() Form1.教師重複逆処理(), Sub() Form1.教室重複処理(), Sub() Form1.教室重複逆処理(),
                Sub()
                    Form1.Button34.PerformClick()
                    Form25.Button3.PerformClick()
                End Sub}
    End Function

    <Fact>
    Public Sub ReversePassChecksTheSecondTeachersAbsence()
        Ui.Run(Sub()
                   '鈴木 teaches 2-1's 国 with 高橋 and 2-2's fixed 数 in slot 2; 高橋 is away in slot 30
                   Ui.StartWithWeek(Sub() WriteWeek({9, 2, "国"}, {10, 2, "数", "fixed"}, {9, 30, "体"}))
                   Form1.grade2(1, 1, 4) = "高橋"
                   Form1.grade2(1, 5, 3) = "伊藤"
                   Form1.grade2(1, 5, 4) = "伊藤"
                   Form1.cellabsence(30, Array.IndexOf(Form1.teachername, "高橋")) = "×"
                   Form1.Button20.PerformClick()
                   Form1.教師重複逆処理()
                   Assert.Equal("体", Form1.cellsubject(30, 9))
               End Sub)
    End Sub

    <Fact>
    Public Sub ShiftPassDoesNotSwapTheClashWithItself()
        Ui.Run(Sub()
                   '田中 in 1-1 and 1-2 in slot 1; 1-2's other lesson that day is 英, and 佐藤 has three
                   Ui.StartWithWeek(Sub() WriteWeek({1, 1, "国"}, {2, 1, "数"}, {2, 3, "英"}, {1, 10, "数"}, {1, 11, "数"}))
                   Form1.Button20.PerformClick()
                   Form1.教師重複ずれ処理()
                   Assert.NotEqual(Form1.cellteach1(1, 1), Form1.cellteach1(1, 2))
               End Sub)
    End Sub

    ''' <summary>
    ''' 田中 teaches 1-1 and 1-2 in slot 1, and 1-1 in periods 1 to 5 of every other day, so the
    ''' panel's teacher passes can only mend the clash by moving 1-2's 数 to a period 6, where 1-2
    ''' has 英 (佐藤).
    ''' </summary>
    <Theory>
    <InlineData("Button4")>
    <InlineData("Button5")>
    <InlineData("Button6")>
    Public Sub PanelTeacherPassesTryEveryPeriodOfADay(button As String)
        Ui.Run(Sub()
                   Ui.StartWithWeek(Sub()
                                        Dim l As New List(Of Object()) From {New Object() {1, 1, "国"}, New Object() {2, 1, "数"}}
                                        For s As Integer = 8 To 35
                                            If (s - 1) Mod 7 < 5 Then l.Add({1, s, "国"})
                                            If (s - 1) Mod 7 < 6 Then l.Add({2, s, "英"})
                                        Next
                                        WriteWeek(l.ToArray())
                                    End Sub)
                   Form1.TextBox3.Text = "1"   'one round
                   Form1.Button34.PerformClick()
                   Rnd(-1)
                   Randomize(1)   'the same draws on every run
                   CType(Form25.Controls.Find(button, True)(0), Button).PerformClick()
                   Assert.NotEqual(Form1.cellteach1(1, 1), Form1.cellteach1(1, 2))
               End Sub)
    End Sub

    <Fact>
    Public Sub SubjectShiftPassTakesAFreeDayAndChecksWhereTheTeacherLands()
        Ui.Run(Sub()
                   '1-1 has 国 twice on day 1 and 数 (佐藤) on day 3, and 佐藤 is away in slot 1;
                   '1-2 has 国 twice on day 1, once on day 3, and 数 on day 5
                   Ui.StartWithWeek(Sub() WriteWeek({1, 1, "国"}, {1, 2, "国"}, {1, 15, "数"},
                                                    {2, 3, "国"}, {2, 4, "国"}, {2, 15, "国"}, {2, 29, "数"}))
                   Form1.cellabsence(1, Array.IndexOf(Form1.teachername, "佐藤")) = "×"
                   Form1.Button20.PerformClick()
                   Rnd(-1)
                   Randomize(28)   'days in the order 3, 5, 4, 1, 2
                   Form1.教科重複ずれ処理()
                   Assert.Equal("国", Form1.cellsubject(1, 1))
                   Assert.Equal(1, OnDay(2, 1, "国"))
               End Sub)
    End Sub

    <Fact>
    Public Sub DigitBoxesTakeDigitsAndBackspaceOnlyAndAnEmptyBoxIsRefused()
        Ui.Run(Sub()
                   Ui.Start(AddressOf Fixture.WriteSchool)
                   For Each box As TextBox In {Form1.TextBox2, Form1.TextBox3, Form1.TextBox4}
                       Assert.False(Mouse.Press(box, "7"c))
                       Assert.False(Mouse.Press(box, ControlChars.Back))
                       Assert.True(Mouse.Press(box, "a"c))
                   Next
                   For Each t In {(Form1.TextBox2, Form1.Button40), (Form1.TextBox4, Form1.Button41), (Form1.TextBox3, Form1.Button41)}
                       Dim kept As String = t.Item1.Text
                       t.Item1.Text = ""
                       t.Item2.PerformClick()
                       t.Item1.Text = kept
                   Next
                   Assert.Equal(3, Ui.Messages.Count)
                   Assert.All(Ui.Messages, Sub(m) Assert.StartsWith("入力値は1以上、", m))
               End Sub)
    End Sub
End Class
