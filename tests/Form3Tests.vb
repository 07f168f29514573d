Imports System.IO
Imports Xunit

''' <summary>Form3's master data and what the start takes from it.</summary>
Public Class Form3Tests
    ''' <summary>
    ''' Box 172 of the personal data is set to "体" before the start. The test then checks what the
    ''' start copies from Form3 and how 入力処理 treats "理" compared with "体".
    ''' </summary>
    <Fact>
    Public Sub StartTakesTeachersSubjectsAndTheRenameMap()
        Ui.Run(Sub()
                   Ui.Start(Sub()
                                Fixture.WriteSchool()
                                Dim b() As String = Fixture.Boxes()
                                b(172) = "体"
                                Fixture.WritePersonal(b)
                            End Sub)
                   Assert.True(Form3.yobiok)
                   Assert.Equal(6, Form1.num)
                   ' Index 0 of teachername is skipped. With num at 6, the fixture's six teachers
                   ' fill slots 1 to 6 and slot 7 holds "×".
                   Assert.Equal(Fixture.Teachers, Form1.teachername.Skip(1).Take(6))
                   Assert.Equal("×", Form1.teachername(7))
                   Assert.Equal("英", Form1.kyouka(3))
                   ' After 入力処理, class 1's slot 4 shows "理科" with colour 0. Slot 5, holding "体"
                   ' (the value placed in box 172), gets colour 3.
                   Form1.cellsubject(4, 1) = "理"
                   Form1.cellsubject(5, 1) = "体"
                   Form1.入力処理()
                   Assert.Equal("理科", Form1.cellvalue(4, 1))
                   Assert.Equal(3, Form1.cellcolor(5, 1))
                   Assert.Equal(0, Form1.cellcolor(4, 1))
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveKeepsTheOldFileAndTheNextStartLoadsIt()
        Ui.Run(Sub()
                   Ui.Start(AddressOf Fixture.WriteSchool)
                   Form1.Button15.PerformClick()
                   Form3.Controls("TextBox101").Text = "1組"
                   Form3.Button1.PerformClick()
                   ' Saving puts the previous file's contents into personal-basebackup.txt, and
                   ' the new file still splits into 203 comma-separated fields.
                   Assert.StartsWith("2026/04/01 08:00:00,国,数,", File.ReadAllText("Data/Personal/personal-basebackup.txt"))
                   Assert.Equal(203, File.ReadAllText("Data/Personal/personal-base.txt").Split(","c).Length)
                   ' The class name typed in TextBox101 is checked after a restart re-reads the
                   ' saved file, in both row 2 of the grid and classname(1).
                   Ui.Restart()
                   Assert.Equal("1組", Form1.DataGridView1.Rows(2).Cells(1).Value)
                   Assert.Equal("1組", Form1.classname(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub GradeworkCountsSubjectsNotCrossedAndTeachersFromTheTop()
        Ui.Run(Sub()
                   Ui.Start(Sub()
                                Fixture.WriteSchool()
                                Dim b() As String = Fixture.Boxes()
                                b(3) = "×"
                                b(45) = "×"
                                b(46) = "山田"
                                Fixture.WritePersonal(b)
                            End Sub)
                   ' The first test reads 6 teachers, but num is 5 here, even though box 46, after
                   ' the crossed box 45, holds a name.
                   Assert.Equal(5, Form3.snum1)
                   Assert.Equal(6, Form3.snum2)
                   Assert.Equal(1, Form3.num1)
                   Assert.Equal(5, Form3.num)
               End Sub)
    End Sub

    <Fact>
    Public Sub WithoutItsFileTheStartReportsEveryEmptyBox()
        Ui.Run(Sub()
                   ' With no setup, yobiok stays false. One message lists the empty boxes starting
                   ' with TextBox1 and including 201, and another names the missing
                   ' grade3-base.txt.
                   Ui.Start()
                   Assert.False(Form3.yobiok)
                   Assert.Contains(Ui.Messages, Function(m) m.StartsWith("初期設定Form3のTextBox1,2,3,") And m.Contains(",201,"))
                   Assert.Contains(Ui.Messages, Function(m) m.Contains("grade3-base.txtがありません"))
               End Sub)
    End Sub
End Class
