Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Collections.Concurrent

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test body on one STA thread, where the program's default forms (My.Forms) live, and
''' answers the message boxes and file dialogs that the program opens meanwhile: a queued
''' DialogResult answers a message box (else OK, or Yes), a queued path fills a file dialog
''' (else it is cancelled). Every message shown is kept in Messages.
''' </summary>
Public Module Ui
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private uiThread As Thread
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of Object)
    Private ReadOnly answered As New HashSet(Of Form)

    Public Sub Run(body As Action)
        SyncLock work
            If uiThread Is Nothing Then
                uiThread = New Thread(Sub()
                                          For Each a As Action In work.GetConsumingEnumerable()
                                              a()
                                          Next
                                      End Sub)
                uiThread.SetApartmentState(ApartmentState.STA)
                uiThread.IsBackground = True
                uiThread.Start()
            End If
        End SyncLock
        Dim err As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        work.Add(Sub()
                     Dim timer As New System.Windows.Forms.Timer With {.Interval = 30}
                     AddHandler timer.Tick, AddressOf Answer
                     timer.Start()
                     Try
                         body()
                     Catch ex As Exception
                         err = ex
                     End Try
                     timer.Dispose()
                     done.Set()
                 End Sub)
        If Not done.Wait(TimeSpan.FromMinutes(3)) Then Throw New TimeoutException("the test hung")
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ''' <summary>
    ''' Disposes every default form, makes a fresh working folder with the program's Data layout,
    ''' lets prepare write input files there, then shows Form1 as the program's start does.
    ''' </summary>
    Public Sub Start(Optional prepare As Action = Nothing)
        Dim src As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src"))
        Dim folder As String = Path.Combine(Path.GetTempPath(), "jikanwari-" & Guid.NewGuid().ToString("N"))
        Copy(Path.Combine(src, "Data"), Path.Combine(folder, "Data"))
        Copy(Path.Combine(src, "Excel"), Path.Combine(folder, "Excel"))
        Process.Start("ln", "-s Data " & Path.Combine(folder, "data")).WaitForExit()
        Environment.CurrentDirectory = folder
        Messages.Clear()
        Answers.Clear()
        If prepare IsNot Nothing Then prepare()
        Restart()
    End Sub

    ''' <summary>Disposes every default form and shows Form1 again in the same working folder.</summary>
    Public Sub Restart()
        For Each p As PropertyInfo In GetType(My.MyProject.MyForms).GetProperties()
            If GetType(Form).IsAssignableFrom(p.PropertyType) Then p.SetValue(My.Forms, Nothing)
        Next
        My.Forms.Form1.Show()
    End Sub

    ''' <summary>Starts with the fixture's school and loads its week through Button7, as a user would.</summary>
    Public Sub StartWithWeek(Optional prepare As Action = Nothing)
        Start(Sub()
                  Fixture.WriteSchool()
                  Fixture.WriteTimetable("Data/Backup/week.txt", 0)
                  If prepare IsNot Nothing Then prepare()
              End Sub)
        Answers.Enqueue(Path.GetFullPath("Data/Backup/week.txt"))
        My.Forms.Form1.Button7.PerformClick()
        Messages.Clear()
    End Sub

    Private Sub Copy(from As String, target As String)
        Directory.CreateDirectory(target)
        For Each d As String In Directory.GetDirectories(from)
            Copy(d, Path.Combine(target, Path.GetFileName(d)))
        Next
        For Each f As String In Directory.GetFiles(from)
            File.Copy(f, Path.Combine(target, Path.GetFileName(f)))
        Next
    End Sub

    Private Function Field(o As Object, name As String) As Object
        Dim t As Type = o.GetType()
        Do Until t Is Nothing
            Dim f As FieldInfo = t.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If f IsNot Nothing Then Return f.GetValue(o)
            t = t.BaseType
        Loop
        Return Nothing
    End Function

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Messages.Add(CStr(Field(f, "msgbox_text")))
                If Answers.Count > 0 AndAlso TypeOf Answers.Peek() Is DialogResult Then
                    f.DialogResult = CType(Answers.Dequeue(), DialogResult)
                Else
                    Select Case CType(Field(f, "msgbox_buttons"), MessageBoxButtons)
                        Case MessageBoxButtons.YesNo, MessageBoxButtons.YesNoCancel
                            f.DialogResult = DialogResult.Yes
                        Case Else
                            f.DialogResult = DialogResult.OK
                    End Select
                End If
            ElseIf f.GetType().Name = "DialogForm" AndAlso f.Visible AndAlso TypeOf Field(f, "owner") Is FileDialog AndAlso answered.Add(f) Then
                ' The click is posted: it may open a message box (overwrite?) that needs these ticks.
                Dim dialog As Object = Field(f, "owner")
                Dim press As String = "cancelButton"
                If Answers.Count > 0 AndAlso TypeOf Answers.Peek() Is String Then
                    CType(Field(dialog, "fileNameComboBox"), ComboBox).Text = CStr(Answers.Dequeue())
                    press = "openSaveButton"
                End If
                f.BeginInvoke(New Action(AddressOf CType(Field(dialog, press), Button).PerformClick))
            End If
        Next
    End Sub
End Module

''' <summary>Mouse actions on a grid and key presses in a box, raised as the controls raise them.</summary>
Public Module Mouse
    Private Sub Raise(grid As DataGridView, name As String, args As EventArgs)
        GetType(DataGridView).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, {args})
    End Sub

    Public Sub Drag(grid As DataGridView, row1 As Integer, column1 As Integer, row2 As Integer, column2 As Integer)
        Dim press As New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
        Raise(grid, "OnCellMouseDown", New DataGridViewCellMouseEventArgs(column1, row1, 0, 0, press))
        Raise(grid, "OnCellMouseUp", New DataGridViewCellMouseEventArgs(column2, row2, 0, 0, press))
    End Sub

    Public Sub Click(grid As DataGridView, row As Integer, column As Integer)
        Raise(grid, "OnCellClick", New DataGridViewCellEventArgs(column, row))
    End Sub

    ''' <summary>Types key into box and tells whether its KeyPress handler swallowed it.</summary>
    Public Function Press(box As TextBox, key As Char) As Boolean
        Dim args As New KeyPressEventArgs(key)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(box, {args})
        Return args.Handled
    End Function
End Module
