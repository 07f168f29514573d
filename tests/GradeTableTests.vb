Imports System.IO
Imports Xunit

''' <summary>The grade tables Form4, Form5 and Form6 (grades 1, 2, 3).</summary>
Public Class GradeTableTests
    ''' <summary>
    ''' Reads the My.Forms property named "Form" plus grade+3 by reflection, so grade 1 gives Form4
    ''' and grade 3 gives Form6. A disposed default instance is replaced by a new one when read.
    ''' </summary>
    Private Shared Function Table(grade As Integer) As Form
        Return CType(GetType(My.MyProject.MyForms).GetProperty("Form" & (grade + 3).ToString).GetValue(My.Forms), Form)
    End Function

    ''' <summary>
    ''' Searches child controls at every depth and takes the first match, so a missing name throws
    ''' on the empty result.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(form As Form, name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Indexes a new three-element array, so grade 2 yields the Form1.grade2 array itself, and
    ''' writes through the result change Form1's data.
    ''' </summary>
    Private Shared Function GradeList(grade As Integer) As String(,,)
        Return {Form1.grade1, Form1.grade2, Form1.grade3}(grade - 1)
    End Function

    Private Shared Function BaseFile(grade As Integer) As String
        Return Path.GetFullPath("Data/SubjectTeacher/" & grade.ToString & "年/grade" & grade.ToString & "-base.txt")
    End Function

    <Fact>
    Public Sub StartLoadsTheThreeGradeFilesIntoForm1()
        Ui.Run(Sub()
                   Ui.Start(AddressOf Fixture.WriteSchool)
                   For g As Integer = 1 To 3
                       ' The list is indexed as class, row, field, with field 1 the subject, 2 the
                       ' room and 3 the teacher. For example, class 2, row 3 gives "英", room g-2
                       ' and that row's teacher.
                       Assert.Equal("英", GradeList(g)(2, 3, 1))
                       Assert.Equal(g.ToString & "-2", GradeList(g)(2, 3, 2))
                       Assert.Equal(Fixture.Teacher(g, 2, 2), GradeList(g)(2, 3, 3))
                       Assert.Equal(Fixture.Teacher(g, 1, 4), Find(Of DataGridView)(Table(g), "DataGridView1").Rows(6).Cells(4).Value)
                   Next
                   ' The three load flags and the light blue GroupBox2 show that every grade file
                   ' loaded; when the files are missing, the colour must differ.
                   Assert.True(Form1.yobiokf4 And Form1.yobiokf5 And Form1.yobiokf6)
                   Assert.Equal(Color.LightBlue, Form1.GroupBox2.BackColor)
               End Sub)
    End Sub

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(3)>
    Public Sub WithoutAFileTheTableIsBuiltFromForm3(grade As Integer)
        Ui.Run(Sub()
                   ' Only the personal file is written, so each grade file is missing and its
                   ' table is filled from Form3's boxes. For grade 2, cell 9 holds Teachers(3).
                   Ui.Start(Sub() Fixture.WritePersonal(Fixture.Boxes()))
                   Dim grid As DataGridView = Find(Of DataGridView)(Table(grade), "DataGridView1")
                   Assert.Contains(Ui.Messages, Function(m) m.Contains("grade" & grade.ToString & "-base.txt"))
                   Assert.Equal(grade.ToString & "-2", grid.Rows(0).Cells(7).Value)
                   Assert.Equal(Fixture.Teachers(2 * grade - 1), grid.Rows(0).Cells(9).Value)
                   Assert.Equal("×", grid.Rows(0).Cells(14).Value)
                   Assert.Equal("体", grid.Rows(6).Cells(7).Value)
                   Assert.Equal("×", grid.Rows(7).Cells(7).Value)
                   Assert.Equal("×", grid.Rows(3).Cells(13).Value)
                   Assert.NotEqual(Color.LightBlue, Form1.GroupBox2.BackColor)
               End Sub)
    End Sub

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(3)>
    Public Sub ButtonsFillCopyAndPasteADraggedRectangleAndReachForm1(grade As Integer)
        Ui.Run(Sub()
                   Ui.Start(AddressOf Fixture.WriteSchool)
                   ' The table opened at start is closed and reopened through its grade's button
                   ' on Form1: Button14, Button18 or Button19.
                   Table(grade).Close()
                   Find(Of Button)(Form1, {"Button14", "Button18", "Button19"}(grade - 1)).PerformClick()
                   Dim form As Form = Table(grade)
                   Dim grid As DataGridView = Find(Of DataGridView)(form, "DataGridView1")
                   ' Drag takes the start row and column, then the end row and column, so this
                   ' selects rows 2 to 3 and columns 3 to 4 before Button1.
                   Mouse.Drag(grid, 2, 3, 3, 4)
                   Find(Of Button)(form, "Button1").PerformClick()
                   Assert.Equal("国", grid.Rows(3).Cells(4).Value)
                   Mouse.Drag(grid, 4, 3, 4, 3)
                   Find(Of TextBox)(form, "TextBox1").Text = "理科室"
                   Find(Of Button)(form, "Button97").PerformClick()
                   Assert.Equal("理科室", grid.Rows(4).Cells(3).Value)
                   ' Rows 2 to 4, columns 3 to 4 are copied and then pasted with (2, 8) as the top
                   ' left corner, five columns to the right. So (3, 4) lands on (3, 9) and (4, 3)
                   ' on (4, 8).
                   Mouse.Drag(grid, 2, 3, 4, 4)
                   Find(Of Button)(form, "Button112").PerformClick()
                   Mouse.Drag(grid, 2, 8, 2, 8)
                   Find(Of Button)(form, "Button113").PerformClick()
                   Assert.Equal("国", grid.Rows(3).Cells(9).Value)
                   Assert.Equal("理科室", grid.Rows(4).Cells(8).Value)
                   ' The fill must cover both (5, 13) and (6, 14) even though the selection ends
                   ' above and left of its start.
                   Mouse.Drag(grid, 6, 14, 5, 13)   'drawn up and left
                   Find(Of TextBox)(form, "TextBox15").Text = "音楽室"
                   Find(Of Button)(form, "Button111").PerformClick()
                   Assert.Equal("音楽室", grid.Rows(5).Cells(13).Value)
                   Assert.Equal("音楽室", grid.Rows(6).Cells(14).Value)
                   ' Button116 copies the grid into Form1's list. The pasted (4, 8) becomes field
                   ' 2 of class 2, row 3, and (3, 9) becomes field 3 of class 1, row 2.
                   Find(Of Button)(form, "Button116").PerformClick()
                   Assert.Equal("理科室", GradeList(grade)(2, 3, 2))
                   Assert.Equal("国", GradeList(grade)(1, 2, 3))
               End Sub)
    End Sub

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(3)>
    Public Sub SaveWritesTheFileLayoutAndLoadReadsItBack(grade As Integer)
        Ui.Run(Sub()
                   Ui.Start(AddressOf Fixture.WriteSchool)
                   Dim original As String = File.ReadAllText(BaseFile(grade))
                   Dim form As Form = Table(grade)
                   Dim grid As DataGridView = Find(Of DataGridView)(form, "DataGridView1")
                   Find(Of Button)(form, "Button114").PerformClick()   'the dialog is cancelled
                   Assert.Equal(original, File.ReadAllText(BaseFile(grade)))
                   ' With a path queued, the save goes ahead. The old contents go to
                   ' grade<n>-basebackup.txt, because ChangeExtension with Nothing drops ".txt"
                   ' before "backup.txt" is added.
                   Ui.Answers.Enqueue(BaseFile(grade))
                   Find(Of Button)(form, "Button114").PerformClick()
                   Assert.Equal(original, File.ReadAllText(Path.ChangeExtension(BaseFile(grade), Nothing) & "backup.txt"))
                   Dim saved As String = File.ReadAllText(BaseFile(grade))
                   ' Only the first 20 characters may change on saving; the rest must match the
                   ' loaded file.
                   Assert.Equal(original.Substring(20), saved.Substring(20))
                   ' Grid cell (3, 9) and list entry (2, 2, 3) hold the same value, so both are
                   ' altered. A real load must then restore both.
                   grid.Rows(3).Cells(9).Value = "音"
                   GradeList(grade)(2, 2, 3) = "音"
                   Ui.Messages.Clear()
                   Find(Of Button)(form, "Button115").PerformClick()   'the dialog is cancelled
                   Assert.Empty(Ui.Messages)
                   Ui.Answers.Enqueue(BaseFile(grade))
                   Find(Of Button)(form, "Button115").PerformClick()
                   Assert.Equal(Fixture.Teacher(grade, 2, 1), grid.Rows(3).Cells(9).Value)
                   Assert.Equal(Fixture.Teacher(grade, 2, 1), GradeList(grade)(2, 2, 3))
               End Sub)
    End Sub

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(3)>
    Public Sub ABlankCellIsReportedInsteadOfSaved(grade As Integer)
        Ui.Run(Sub()
                   Ui.Start(AddressOf Fixture.WriteSchool)
                   Dim original As String = File.ReadAllText(BaseFile(grade))
                   Dim form As Form = Table(grade)
                   ' A single blank cell makes both the save and the copy to Form1 stop with one
                   ' message each. The file and the list's "×" stay untouched.
                   Find(Of DataGridView)(form, "DataGridView1").Rows(20).Cells(38).Value = ""
                   Find(Of Button)(form, "Button114").PerformClick()
                   Find(Of Button)(form, "Button116").PerformClick()
                   Assert.Equal({"空白があります。", "空白があります。"}, Ui.Messages)
                   Assert.Equal(original, File.ReadAllText(BaseFile(grade)))
                   Assert.Equal("×", GradeList(grade)(8, 19, 2))
               End Sub)
    End Sub
End Class
