Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms on one UI thread, as the program does, and answers the modal boxes it
''' opens: a timer on that thread records each message box's text and closes it, fills in an input
''' box or a file dialog from Answers, and presses OK (Yes where a box asks, unless Answers says No).
''' </summary>
Public Module Ui

    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of String)
    Public ReadOnly ProgramFolder As String = IO.Path.GetDirectoryName(GetType(renrevik.frmMain).Assembly.Location) & IO.Path.DirectorySeparatorChar

    Private ReadOnly work As New BlockingCollection(Of Action)
    Private uiThread As Thread
    Private closing As Boolean

    Public Sub Run(ByVal action As Action)
        If uiThread Is Nothing Then
            uiThread = New Thread(AddressOf Pump) With {.IsBackground = True}
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.Start()
        End If
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim()
            work.Add(Sub()
                         Try
                             action()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub Pump()
        Dim closer As New Windows.Forms.Timer With {.Interval = 40}
        AddHandler closer.Tick, AddressOf CloseModal
        closer.Start()
        For Each item As Action In work.GetConsumingEnumerable()
            item()
        Next
    End Sub

    Private Function NextAnswer(ByVal fallback As String) As String
        Return If(Answers.Count > 0, Answers.Dequeue(), fallback)
    End Function

    Public Function Field(ByVal target As Object, ByVal name As String) As Object
        Dim kind As Type = target.GetType()
        Do
            Dim info As FieldInfo = kind.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If info IsNot Nothing Then Return info.GetValue(target)
            kind = kind.BaseType
        Loop
    End Function

    Public Sub Invoke(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object)
        Dim kind As Type = target.GetType()
        Do
            Dim info As MethodInfo = kind.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.DeclaredOnly)
            If info IsNot Nothing Then
                info.Invoke(target, args)
                Exit Sub
            End If
            kind = kind.BaseType
        Loop
    End Sub

    Private Sub CloseModal(ByVal sender As Object, ByVal e As EventArgs)
        If closing Then Exit Sub
        closing = True
        Try
            For Each form As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If Not form.Visible OrElse Not form.Modal Then Continue For
                If form.GetType().Name = "MessageBoxForm" Then
                    Messages.Add(CStr(Field(form, "msgbox_text")))
                    If CType(Field(form, "msgbox_buttons"), MessageBoxButtons) = MessageBoxButtons.YesNo Then
                        form.DialogResult = If(NextAnswer("Yes") = "No", DialogResult.No, DialogResult.Yes)
                    Else
                        form.DialogResult = DialogResult.OK
                    End If
                ElseIf form.GetType().Name = "DialogForm" Then
                    Dim dialog As Object = Field(form, "owner")
                    Dim path As String = NextAnswer("")
                    ' Posted, so that a box the dialog opens in turn (overwrite?) is answered too
                    If path = "" Then
                        form.BeginInvoke(Sub() Invoke(dialog, "OnClickCancelButton", Nothing, EventArgs.Empty))
                    Else
                        CType(Field(dialog, "fileNameComboBox"), ComboBox).Text = path
                        form.BeginInvoke(Sub() Invoke(dialog, "OnClickOpenSaveButton", Nothing, EventArgs.Empty))
                    End If
                ElseIf form.GetType() Is GetType(Form) Then
                    Messages.Add(form.Controls.OfType(Of Label)().First().Text)
                    form.Controls.OfType(Of TextBox)().First().Text = NextAnswer("")
                    form.DialogResult = DialogResult.OK
                End If
            Next
        Finally
            closing = False
        End Try
    End Sub

    ''' <summary>
    ''' Starts the program as Sub Main does, in a program folder without data.sdf and settings.xml
    ''' unless keepFiles. The program declares its in-memory columns once a process, so a start here
    ''' hands it the empty tables a new process has.
    ''' </summary>
    Public Function StartProgram(Optional ByVal keepFiles As Boolean = False) As renrevik.frmMain
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
            open.Close()
        Next
        If Not keepFiles Then
            IO.File.Delete(ProgramFolder & "data.sdf")
            IO.File.Delete(ProgramFolder & "settings.xml")
        End If
        renrevik.dsBook.Reset()
        renrevik.dtRecords = renrevik.dsBook.Tables.Add("tRecords")
        renrevik.dsLoan.Reset()
        renrevik.dtLoan = renrevik.dsLoan.Tables.Add("tLoan")
        Messages.Clear()
        Answers.Clear()
        Dim main As New renrevik.frmMain
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    Public Sub Click(ByVal control As Object)
        If TypeOf control Is Button Then
            CType(control, Button).PerformClick()
        ElseIf TypeOf control Is MenuItem Then
            CType(control, MenuItem).PerformClick()
        Else
            Invoke(control, "OnClick", EventArgs.Empty)
        End If
        Application.DoEvents()
    End Sub

    Public Sub Tool(ByVal main As renrevik.frmMain, ByVal button As ToolBarButton)
        main.tbrMain_ButtonClick(main.tbrMain, New ToolBarButtonClickEventArgs(button))
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Whether a form's toolbar lies whole in its client area and clear of the form's other controls.
    ''' </summary>
    Public Function ToolbarClear(ByVal form As Form, ByVal bar As ToolBar) As Boolean
        Return form.ClientRectangle.Contains(bar.Bounds) AndAlso
            form.Controls.Cast(Of Control)().All(Function(c) c Is bar OrElse Not c.Bounds.IntersectsWith(bar.Bounds))
    End Function

    ''' <summary>
    ''' Runs one SQL statement on the program's current database.
    ''' </summary>
    Public Function Sql(ByVal text As String) As Object
        Using connection As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & renrevik.gvCurrentDatabase)
            connection.Open()
            Using command As Mono.Data.Sqlite.SqliteCommand = connection.CreateCommand()
                command.CommandText = text
                Return command.ExecuteScalar()
            End Using
        End Using
    End Function

End Module
