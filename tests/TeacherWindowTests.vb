Imports System.IO
Imports Xunit

''' <summary>Teacher absences (Form7), schedule (Form8), hours (Form9) and the views Form10/11/12/14/23.</summary>
Public Class TeacherWindowTests
    <Fact>
    Public Sub AbsencesEnteredInForm7ReachTheHoursCheck()
        Ui.Run(Sub()
                   Ui.StartWithWeek()
                   ' Button16 opens Form7, where grid column slot + 1 of row 2 marks that slot for
                   ' the first teacher in Form1.cellabsence(slot, 1).
                   Form1.Button16.PerformClick()
                   For slot As Integer = 1 To 7
                       Mouse.Click(Form7.DataGridView1, 2, slot + 1)
                   Next
                   ' Clicking a marked cell again removes the mark, which leaves 6 of the 7 slots
                   ' absent.
                   Mouse.Click(Form7.DataGridView1, 2, 8)   'a second click takes slot 7 back
                   Assert.Equal("×", Form7.DataGridView1.Rows(2).Cells(7).Value)
                   Assert.Equal("×", Form1.cellabsence(6, 1))
                   Assert.Equal("", Form1.cellabsence(7, 1))
                   ' Button35 counts the absences and checks the hours. Its first message reports
                   ' that 田中 is over the weekly maximum plus absences, and Button36 stays hidden.
                   Form1.Button35.PerformClick()
                   Assert.Equal(6, Form1.cellabsencenum(1))
                   Assert.StartsWith("田中教諭の時数が週の最大時数+休みを超えています。", Ui.Messages(0))
                   Assert.False(Form1.Button36.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub Form8ShowsEachTeachersLessonsWithClashesAbsencesAndFixedMarks()
        Ui.Run(Sub()
                   Ui.Start(Sub()
                                Fixture.WriteSchool()
                                Fixture.WriteTimetable("Data/Backup/week.txt", 2)
                            End Sub)
                   ' The absence is set before the week-2 timetable is loaded through Button7, and
                   ' Form8 from Button17 must still show it.
                   Form1.cellabsence(3, 2) = "×"
                   Ui.Answers.Enqueue(Path.GetFullPath("Data/Backup/week.txt"))
                   Form1.Button7.PerformClick()
                   Form1.Button17.PerformClick()
                   Dim grid As DataGridView = Form8.DataGridView1
                   Assert.Equal("月", grid.Rows(0).Cells(5).Value)
                   Assert.Equal("田中", grid.Rows(2).Cells(1).Value)
                   Assert.Equal("渡辺", grid.Rows(7).Cells(1).Value)
                   ' Two lessons in one slot appear joined in one cell, subject before class, and
                   ' the three colour checks cover the marks named in the test.
                   Assert.Equal("英1-1理1-2", grid.Rows(2).Cells(2).Value)
                   Assert.Equal(Color.Yellow, grid.Rows(2).Cells(2).Style.BackColor)
                   Assert.Equal(Color.Red, grid.Rows(3).Cells(3).Style.ForeColor)
                   Assert.Equal(Color.FromArgb(255, 172, 198), grid.Rows(3).Cells(4).Style.BackColor)
               End Sub)
    End Sub

    <Fact>
    Public Sub Form9ListsTheRecalculatedHoursOfEveryTeacher()
        Ui.Run(Sub()
                   Ui.StartWithWeek()
                   ' Button29 recalculates the hours after a lesson is dropped. Form9 from
                   ' Button22 then lists six teacher rows, with 田中 at 34 and 鈴木 at 35 in the
                   ' second column.
                   Form1.cellsubject(1, 1) = "×"   'a lesson of 田中 dropped
                   Form1.Button29.PerformClick()
                   Form1.Button22.PerformClick()
                   Dim grid As DataGridView = Form9.DataGridView1
                   Assert.Equal(6, grid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                   Assert.Equal({"田中", "34", "2", "0"}, Enumerable.Range(0, 4).Select(Function(c) CStr(grid.Rows(0).Cells(c).Value)))
                   Assert.Equal({"鈴木", "35", "1", "0"}, Enumerable.Range(0, 4).Select(Function(c) CStr(grid.Rows(2).Cells(c).Value)))
               End Sub)
    End Sub

    <Fact>
    Public Sub ViewsOpenFromTheirButtons()
        Ui.Run(Sub()
                   Ui.StartWithWeek()
                   Form1.Button12.PerformClick()
                   Form1.Button13.PerformClick()
                   Form1.Button21.PerformClick()
                   Form1.Button27.PerformClick()
                   Form1.Button28.PerformClick()
                   ' Each button opens its window. Form11 and Form12 show the same fixture teacher
                   ' at row 3, column 2, and Form14, Form23 and Form8 must all be visible.
                   Form1.WindowState = FormWindowState.Normal
                   Assert.Equal("1-2", Form10.DataGridView1.Rows(3).Cells(2).Value)
                   Assert.Equal(Fixture.Teacher(1, 2, 3), Form11.DataGridView1.Rows(3).Cells(2).Value)
                   Assert.Equal(Fixture.Teacher(1, 2, 3), Form12.DataGridView1.Rows(3).Cells(2).Value)
                   Assert.True(Form14.Visible And Form23.Visible And Form8.Visible)
               End Sub)
    End Sub
End Class
