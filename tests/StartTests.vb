Imports Xunit

Public Class StartTests
    <Fact>
    Public Sub StartShowsDaysPeriodsAndClassNamesFromForm3()
        Ui.Run(Sub()
                   Ui.Start(AddressOf Fixture.WriteSchool)
                   Dim grid As DataGridView = Form1.DataGridView1
                   ' Row 0 carries day names and row 1 periods, seven cells per day from cell 2,
                   ' so day 5's period 7 is cell 36. Class rows start at row 2, eight per grade,
                   ' putting 3-1 in row 18.
                   Assert.Equal("月", grid.Rows(0).Cells(5).Value)
                   Assert.Equal("金", grid.Rows(0).Cells(33).Value)
                   Assert.Equal("1", grid.Rows(1).Cells(2).Value)
                   Assert.Equal("7", grid.Rows(1).Cells(36).Value)
                   Assert.Equal("1-1", grid.Rows(2).Cells(1).Value)
                   Assert.Equal("2-2", grid.Rows(11).Cells(1).Value)
                   Assert.Equal("3-1", grid.Rows(18).Cells(1).Value)
                   Assert.Empty(Ui.Messages)
               End Sub)
    End Sub
End Class
