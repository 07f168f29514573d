' Stand-in for Microsoft.Office.Interop.Excel: Excel and its COM automation cannot run here.
' Only the members the program calls are present; the .xlsx files are read and written for real
' through ClosedXML.
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As New Workbooks

        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Public Function Open(fileName As String) As Workbook
            Return New Workbook(New XLWorkbook(fileName))
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly book As XLWorkbook

        Friend Sub New(book As XLWorkbook)
            Me.book = book
        End Sub

        ' Sheets are numbered from 1, as in Excel.
        Public ReadOnly Property Sheets(index As Integer) As Worksheet
            Get
                Return New Worksheet(book.Worksheet(index))
            End Get
        End Property

        Public Sub Save()
            book.Save()
        End Sub

        Public Sub Close(Optional saveChanges As Boolean = False)
            If saveChanges Then book.Save()
            book.Dispose()
        End Sub
    End Class

    Public Class Worksheet
        Private ReadOnly sheet As IXLWorksheet

        Friend Sub New(sheet As IXLWorksheet)
            Me.sheet = sheet
        End Sub

        Public ReadOnly Property Range(address As String) As Range
            Get
                Return New Range(sheet.Range(address))
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly cells As IXLRange

        Friend Sub New(cells As IXLRange)
            Me.cells = cells
        End Sub

        Public Function Offset(rowOffset As Integer, columnOffset As Integer) As Range
            Dim first = cells.FirstCell().CellBelow(rowOffset).CellRight(columnOffset)
            Return New Range(first.AsRange())
        End Function

        ' The first cell's value: Nothing when blank, else a number, text, Boolean or date.
        ' Text starting with an apostrophe is kept as text without it, as Excel does.
        Public Property Value As Object
            Get
                Dim v As XLCellValue = cells.FirstCell().Value
                If v.IsBlank Then Return Nothing
                If v.IsNumber Then Return v.GetNumber()
                If v.IsBoolean Then Return v.GetBoolean()
                If v.IsDateTime Then Return v.GetDateTime()
                Return v.ToString()
            End Get
            Set(value As Object)
                Dim text = TryCast(value, String)
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    cells.Value = Blank.Value
                ElseIf text IsNot Nothing AndAlso text.StartsWith("'") Then
                    cells.Value = text.Substring(1)
                ElseIf text IsNot Nothing Then
                    cells.Value = text
                Else
                    cells.Value = XLCellValue.FromObject(value)
                End If
            End Set
        End Property

        Public ReadOnly Property Interior As New Interior(Me)

        Friend ReadOnly Property Style As IXLStyle
            Get
                Return cells.Style
            End Get
        End Property

        Public Sub Clear()
            cells.Clear()
        End Sub
    End Class

    Public Class Interior
        Private ReadOnly owner As Range

        Friend Sub New(owner As Range)
            Me.owner = owner
        End Sub

        ' Excel's colour number: red + green * 256 + blue * 65536, as VB's RGB gives it.
        Public Property Color As Integer
            Get
                Dim c = owner.Style.Fill.BackgroundColor.Color
                Return c.R + c.G * 256 + c.B * 65536
            End Get
            Set(value As Integer)
                owner.Style.Fill.BackgroundColor = XLColor.FromArgb(value And &HFF, (value >> 8) And &HFF, (value >> 16) And &HFF)
            End Set
        End Property
    End Class

End Namespace
