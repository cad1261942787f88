' Test helpers: the SQL Server stand-in serving the sample meets, a UI thread for each test, and
' answers to the modal dialogs and message boxes that the program opens, given as a user would.
Imports System.IO
Imports System.Threading
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Harness
    Private ReadOnly DbFile As String = Path.Combine(Path.GetTempPath(), "RelayOrderCheckerV6.Tests.db")
    Private ReadOnly SampleMeet As String = FindSampleMeet()
    Private Server As SqlServerStub.StubServer

    Private Function FindSampleMeet() As String
        Dim folder = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(folder, "stubs", "SqlServerStub", "SampleMeet.sql"))
            folder = Path.GetDirectoryName(folder.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return Path.Combine(folder, "stubs", "SqlServerStub", "SampleMeet.sql")
    End Function

    ''' <summary>Starts the stand-in once, loads the sample meets afresh and points the settings at it.</summary>
    Public Sub ResetDatabase()
        If Server Is Nothing Then
            File.Delete(DbFile)
            Server = New SqlServerStub.StubServer(DbFile, 14331)
            Server.CreateDatabase(SampleMeet)
            Server.Start()
        Else
            Sql("DELETE FROM 大会設定; DELETE FROM クラス; DELETE FROM 選手; DELETE FROM プログラム; DELETE FROM リレーチーム; DELETE FROM 記録; " & File.ReadAllText(SampleMeet))
        End If
        Global.RelayOrderCheckerV6.My.MySettings.Default.V6Servername = "localhost\SQLEXPRESS"
    End Sub

    ''' <summary>Reads or changes the stand-in's database directly; returns the first value.</summary>
    Public Function Sql(text As String) As Object
        Using db As New SqliteConnection("Data Source=" & DbFile)
            db.Open()
            Using cmd As New SqliteCommand(text, db)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    <ThreadStatic> Private AnswerFailure As Exception

    ''' <summary>
    ''' Runs body on a new thread, as the program's UI thread, and rethrows what failed there or in
    ''' an answer to a dialog.
    ''' </summary>
    Public Sub OnUiThread(body As Action)
        Dim failure As Exception = Nothing
        Dim ui As New Thread(Sub()
                                 Try
                                     body()
                                 Catch ex As Exception
                                     failure = ex
                                 End Try
                                 If AnswerFailure IsNot Nothing Then failure = AnswerFailure
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        If Not ui.Join(120000) Then Throw New TimeoutException("The UI thread did not finish.")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>
    ''' Answers the next form whose type is named typeName once it is shown on this thread, for
    ''' example a modal dialog or Mono's MessageBoxForm.
    ''' </summary>
    Public Sub WhenShown(typeName As String, answer As Action(Of Form))
        Dim timer As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim shown = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = typeName AndAlso f.Visible)
                                   If shown Is Nothing Then Return
                                   timer.Stop()
                                   Try
                                       answer(shown)
                                   Catch ex As Exception
                                       AnswerFailure = ex
                                       shown.Close()
                                   End Try
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Answers the next message box with a button, and keeps its text in messages.</summary>
    Public Sub AnswerMessageBox(result As DialogResult, Optional messages As List(Of String) = Nothing)
        WhenShown("MessageBoxForm", Sub(box)
                                        If messages IsNot Nothing Then messages.Add(MessageText(box))
                                        box.DialogResult = result
                                    End Sub)
    End Sub

    Private Function MessageText(box As Form) As String
        Dim field = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return CStr(field.GetValue(box))
    End Function

    ''' <summary>Chooses a meet in the meet list by its number, with 選択.</summary>
    Public Sub ChooseMeet(list As Form, taikaiNo As Integer)
        Dim grid = CType(list, Main_SelectTaikai).dgvTaikai
        Dim row = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CInt(r.Cells(0).Value) = taikaiNo)
        grid.CurrentCell = row.Cells(0)
        CType(list, Main_SelectTaikai).Button3.PerformClick()
    End Sub

    ''' <summary>Opens the program's main window (MainForm's default instance) on meet taikaiNo.</summary>
    Public Function OpenMainForm(taikaiNo As Integer) As MainForm
        WhenShown("Main_SelectTaikai", Sub(list) ChooseMeet(list, taikaiNo))
        Dim main = Global.RelayOrderCheckerV6.My.MyProject.Forms.MainForm
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>Raises a key press on a control as the keyboard would.</summary>
    Public Sub PressKey(target As Control, key As Keys)
        Dim onKeyDown = target.GetType().GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        onKeyDown.Invoke(target, {New KeyEventArgs(key)})
        Application.DoEvents()
    End Sub
End Module

Public Module Input
    ''' <summary>The values of one column of a grid, top to bottom.</summary>
    Public Function Column(grid As DataGridView, name As String) As String()
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) Convert.ToString(r.Cells(name).Value)).ToArray()
    End Function

    Private Sub Raise(target As Object, method As String, args As EventArgs)
        target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(target, {args})
        Application.DoEvents()
    End Sub

    ''' <summary>A left click on a cell of a grid, as the mouse gives it.</summary>
    Public Sub ClickCell(grid As DataGridView, column As Integer, row As Integer)
        Dim cell = grid.GetCellDisplayRectangle(column, row, False)
        Raise(grid, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, cell.X + 5, cell.Y + 5, 0))
    End Sub

    ''' <summary>A double-click on a cell of a grid, after selecting its row.</summary>
    Public Sub DoubleClickCell(grid As DataGridView, column As Integer, row As Integer)
        grid.CurrentCell = grid.Rows(row).Cells(column)
        Raise(grid, "OnCellMouseDoubleClick", New DataGridViewCellMouseEventArgs(column, row, 5, 5, New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)))
    End Sub

    ''' <summary>Leaving a text box: its Validating handlers run.</summary>
    Public Sub Validate(box As Control)
        Raise(box, "OnValidating", New ComponentModel.CancelEventArgs())
    End Sub

    Public Sub Tick(timer As Windows.Forms.Timer)
        Raise(timer, "OnTick", EventArgs.Empty)
    End Sub
End Module
