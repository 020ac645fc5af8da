Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' What the tests share: a UI thread per test, a user who answers the program's message boxes and
''' file dialogs, the update server, and scratch folders.
''' </summary>
Friend Module UI

    Public ReadOnly ServerRoot As String = NewFolder()
    Public Const ServerUrl As String = "http://127.0.0.1:18765/"
    Private _server As Process

    ''' <summary>Runs the test body on an STA thread of its own, as the program's UI thread.</summary>
    Public Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim thread As New Thread(Sub()
                                     Try
                                         body()
                                     Catch ex As Exception
                                         failure = ex
                                     End Try
                                 End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        thread.Join()
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Public Function NewFolder() As String
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "gng1test_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(strFolder)
        Return strFolder
    End Function

    ''' <summary>Serves ServerRoot on ServerUrl with Python's http.server, once per run.</summary>
    Public Sub StartServer()
        If _server IsNot Nothing Then Exit Sub
        _server = Process.Start(New ProcessStartInfo("python3", "-m http.server 18765 --bind 127.0.0.1 --directory " & ServerRoot) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() _server.Kill()
        For intTry As Integer = 1 To 50
            Try
                Using client As New Net.Sockets.TcpClient("127.0.0.1", 18765)
                End Using
                Exit Sub
            Catch ex As Exception
                Thread.Sleep(100)
            End Try
        Next
    End Sub

    ''' <summary>Opens the main window as the program does; the start's messages get their first button.</summary>
    Public Function OpenMainForm() As GnG1.MainForm
        Dim form As New GnG1.MainForm
        Using user As New User()
            form.Show()
        End Using
        Return form
    End Function

    ''' <summary>Drops the file on the control, as from a file manager.</summary>
    Public Sub Drop(ByVal target As Control, ByVal strFile As String)
        Dim args As New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {strFile}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        GetType(Control).GetMethod("OnDragEnter", flags).Invoke(target, {args})
        If args.Effect = DragDropEffects.Copy Then GetType(Control).GetMethod("OnDragDrop", flags).Invoke(target, {args})
    End Sub

    ''' <summary>Does the action once, on the UI thread, as soon as the condition holds.</summary>
    Public Sub [When](ByVal condition As Func(Of Boolean), ByVal action As Action)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 20}
        AddHandler timer.Tick, Sub()
                                   If Not condition() Then Exit Sub
                                   timer.Dispose()
                                   action()
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Runs the command line in sh and answers its exit code.</summary>
    Public Function Shell(ByVal strCommand As String) As Integer
        Using sh As Process = Process.Start(New ProcessStartInfo("sh", "-c """ & strCommand & """") With {.UseShellExecute = False})
            sh.WaitForExit()
            Return sh.ExitCode
        End Using
    End Function

    ''' <summary>Lets the UI thread work until the condition holds or the seconds run out.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal intSeconds As Integer = 30) As Boolean
        Dim stopAt As Date = Now.AddSeconds(intSeconds)
        Do Until condition()
            If Now > stopAt Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

End Module

''' <summary>
''' A user in front of the screen: answers each message box with the next answer ("Yes", "No",
''' "OK", "Cancel"), each file dialog with the next path (or "Cancel"), and notes the messages.
''' A box that comes when no answer is left gets its first button.
''' </summary>
Friend Class User
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly _answers As New Queue(Of String)
    Private WithEvents _timer As New System.Windows.Forms.Timer With {.Interval = 50}
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Public Sub New(ByVal ParamArray answers() As String)
        Array.ForEach(answers, AddressOf _answers.Enqueue)
        _timer.Start()
    End Sub

    Public ReadOnly Property AnswersLeft As Integer
        Get
            Return _answers.Count
        End Get
    End Property

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Not frm.Visible Then Continue For
            Dim strAnswer As String = If(_answers.Count > 0, _answers.Peek(), Nothing)
            If frm.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(frm.GetType().GetField("msgbox_text", Flags).GetValue(frm)))
                Dim buttons As Button() = frm.GetType().GetField("buttons", Flags).GetValue(frm)
                Dim choice As Button = buttons.FirstOrDefault(Function(b) b IsNot Nothing AndAlso b.Text.Replace("&", "") = strAnswer)
                If choice IsNot Nothing Then _answers.Dequeue() Else choice = buttons.First(Function(b) b IsNot Nothing)
                choice.PerformClick()
                Exit Sub
            ElseIf frm.GetType().Name = "DialogForm" Then
                Dim dialog As Object = frm.GetType().GetField("owner", Flags).GetValue(frm)
                Dim dialogType As Type = GetType(FileDialog)
                Messages.Add("[" & dialog.Title & "] " & strAnswer)
                If _answers.Count > 0 Then _answers.Dequeue()
                If strAnswer Is Nothing OrElse strAnswer = "Cancel" Then
                    CType(dialogType.GetField("cancelButton", Flags).GetValue(dialog), Button).PerformClick()
                Else
                    CType(dialogType.GetField("fileNameComboBox", Flags).GetValue(dialog), ComboBox).Text = strAnswer
                    CType(dialogType.GetField("openSaveButton", Flags).GetValue(dialog), Button).PerformClick()
                End If
                Exit Sub
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub

End Class
