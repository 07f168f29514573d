Imports System.IO
Imports System.Text

''' <summary>
''' A small school written in the program's own file layouts: two classes a grade, five subjects,
''' two teachers a grade. Class 1 of each grade is taught 国, 英 and 体 by the grade's first
''' teacher and 数, 理 by the second; class 2 the other way round.
''' </summary>
Public Module Fixture
    Public ReadOnly Subjects() As String = {"国", "数", "英", "理", "体"}
    Public ReadOnly Teachers() As String = {"田中", "佐藤", "鈴木", "高橋", "伊藤", "渡辺"}

    ''' <summary>Form3's 201 boxes, index 1 to 201.</summary>
    Public Function Boxes() As String()
        Dim b(201) As String
        For i As Integer = 1 To 201
            b(i) = "×"
        Next
        For i As Integer = 0 To 4
            b(1 + i) = Subjects(i)
            b(126 + i) = Subjects(i)
            b(149 + i) = Subjects(i)
            b(24 + i) = Subjects(i)
        Next
        For g As Integer = 0 To 2
            b(44 + 19 * g) = Teachers(2 * g)
            b(45 + 19 * g) = Teachers(2 * g + 1)
            b(101 + 8 * g) = (g + 1).ToString & "-1"
            b(102 + 8 * g) = (g + 1).ToString & "-2"
        Next
        b(178) = "理"
        b(190) = "理科"
        Return b
    End Function

    Public Sub WritePersonal(b() As String)
        Write("Data/Personal/personal-base.txt", b.Skip(1))
    End Sub

    ''' <summary>Teacher of subject s (0 to 4) in class k (1 or 2) of grade g (1 to 3).</summary>
    Public Function Teacher(g As Integer, k As Integer, s As Integer) As String
        Return Teachers(2 * (g - 1) + (s + k + 1) Mod 2)
    End Function

    ''' <summary>gradeN-base.txt: per class a marker and 28 subjects, rooms, teachers 1 and 2 (one teacher is named twice).</summary>
    Public Sub WriteGrade(g As Integer)
        Dim f As New List(Of String)
        For k As Integer = 1 To 8
            f.Add(g.ToString & "-" & k.ToString)
            For field As Integer = 1 To 4
                For row As Integer = 1 To 28
                    If k > 2 Or row > 5 Then
                        f.Add("×")
                    Else
                        f.Add({Subjects(row - 1), g.ToString & "-" & k.ToString, Teacher(g, k, row - 1), Teacher(g, k, row - 1)}(field - 1))
                    End If
                Next
            Next
        Next
        Write("Data/SubjectTeacher/" & g.ToString & "年/grade" & g.ToString & "-base.txt", f)
    End Sub

    ''' <summary>The week of class c (1 to 24): slot s holds subject (s + c) mod 5; "×" in classes without a name.</summary>
    Public Function Week(c As Integer, s As Integer) As String
        If (c - 1) Mod 8 >= 2 Then Return "×"
        Return Subjects((s + c) Mod 5)
    End Function

    ''' <summary>A timetable file: 840 subjects, then 840 colour codes (fixed gives 3).</summary>
    Public Sub WriteTimetable(file As String, fixedSlot As Integer)
        Dim f As New List(Of String)
        For c As Integer = 1 To 24
            For s As Integer = 1 To 35
                f.Add(Week(c, s))
            Next
        Next
        For c As Integer = 1 To 24
            For s As Integer = 1 To 35
                f.Add(If(s = fixedSlot, "3", "0"))
            Next
        Next
        Write(file, f)
    End Sub

    ''' <summary>Everything the start reads: Form3's file and the three grade files.</summary>
    Public Sub WriteSchool()
        WritePersonal(Boxes())
        For g As Integer = 1 To 3
            WriteGrade(g)
        Next
    End Sub

    Public Sub Write(file As String, fields As IEnumerable(Of String))
        IO.File.WriteAllText(file, "2026/04/01 08:00:00," & String.Join("", fields.Select(Function(x) x & ",")), New UTF8Encoding(False))
    End Sub
End Module
