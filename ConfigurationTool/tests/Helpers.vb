Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

' The tests share the stand-in's environment variable and the UI thread's message queue.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the device stand-in on a free port, points GALRILOR_HID_STANDIN at it and keeps the lines
''' it prints.
''' </summary>
Friend NotInheritable Class StandIn
    Implements IDisposable

    Private ReadOnly m_Process As Process
    Private ReadOnly m_Lines As New List(Of String)

    Public Sub New()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()

        Dim exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WidebandFailsafeDevice.exe")
        Dim info As New ProcessStartInfo("mono", """" & exe & """ " & port)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        m_Process = Process.Start(info)
        AddHandler m_Process.OutputDataReceived, Sub(sender, e)
                                                      If e.Data IsNot Nothing Then SyncLock m_Lines : m_Lines.Add(e.Data) : End SyncLock
                                                  End Sub
        m_Process.BeginOutputReadLine()
        Environment.SetEnvironmentVariable("GALRILOR_HID_STANDIN", "127.0.0.1:" & port)
        WaitFor(Function() Saw("Listening"), "the stand-in to listen")
    End Sub

    ''' <summary>True once the stand-in has printed a line starting with the text.</summary>
    Public Function Saw(ByVal start As String) As Boolean
        Return Count(start) > 0
    End Function

    ''' <summary>How many of the stand-in's lines start with the text.</summary>
    Public Function Count(ByVal start As String) As Integer
        SyncLock m_Lines
            Return m_Lines.Where(Function(line) line.StartsWith(start)).Count()
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Process.HasExited Then m_Process.Kill()
        m_Process.WaitForExit()
        Environment.SetEnvironmentVariable("GALRILOR_HID_STANDIN", Nothing)
    End Sub
End Class

Friend Module UI

    ''' <summary>Pumps this thread's messages for the time given.</summary>
    Public Sub Pump(ByVal milliseconds As Integer)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        WaitFor(Function() watch.ElapsedMilliseconds >= milliseconds, "the time to pass")
    End Sub

    ''' <summary>Pumps this thread's messages until the condition holds; fails after 20 s.</summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean), ByVal what As String)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do Until condition()
            If watch.Elapsed.TotalSeconds > 20 Then Throw New TimeoutException("Waited for " & what)
            AsUser(AddressOf Application.DoEvents)
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Answers every message box that opens while it lives with the given result, and keeps each
    ''' box's text in Texts. A file dialog gets FileName typed in and is confirmed, or is cancelled
    ''' when FileName is Nothing.
    ''' </summary>
    Friend NotInheritable Class DialogAnswerer
        Implements IDisposable

        Public ReadOnly Texts As New List(Of String)
        Public FileName As String
        Private ReadOnly m_Result As DialogResult
        Private ReadOnly m_Answered As New HashSet(Of Form)
        Private WithEvents m_Timer As New Timer With {.Interval = 100, .Enabled = True}

        Public Sub New(ByVal result As DialogResult)
            m_Result = result
        End Sub

        Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
            For Each form As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If form.IsDisposed OrElse m_Answered.Contains(form) Then Continue For
                If form.GetType().Name = "MessageBoxForm" Then
                    m_Answered.Add(form)
                    Dim field As FieldInfo = form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    Texts.Add(CStr(field.GetValue(form)))
                    form.DialogResult = m_Result
                ElseIf form.Modal AndAlso PiAll(form).OfType(Of ComboBox)().Any(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown) Then
                    m_Answered.Add(form)
                    PiAnswerFileDialog(form)
                ElseIf form.Modal AndAlso Not TypeOf form Is frmSelectDevice Then
                    m_Answered.Add(form)
                    Texts.Add(String.Join(vbLf, PiAll(form).OfType(Of Label)().Select(Function(label) label.Text)))
                    form.Close()
                End If
            Next
        End Sub

        Private Sub PiAnswerFileDialog(ByVal form As Form)
            If FileName Is Nothing Then
                form.DialogResult = DialogResult.Cancel
                Return
            End If
            Dim controls As List(Of Control) = PiAll(form)
            controls.OfType(Of ComboBox)().First(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown).Text = FileName
            controls.OfType(Of Button)().First(Function(button) button.Text.Replace("&", "") = "Save").PerformClick()
            FileName = Nothing
        End Sub

        Private Shared Function PiAll(ByVal parent As Control) As List(Of Control)
            Dim all As New List(Of Control)
            For Each child As Control In parent.Controls
                all.Add(child)
                all.AddRange(PiAll(child))
            Next
            Return all
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            m_Timer.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' What the UI thread's handlers threw, which the program's application framework catches.
    ''' </summary>
    Private ReadOnly m_Failures As New List(Of Exception)

    ''' <summary>A new main window, whose handlers' failures are kept from here on.</summary>
    Public Function NewProgram() As frmConfigurationTool
        RemoveHandler Application.ThreadException, AddressOf PiRecordFailure
        AddHandler Application.ThreadException, AddressOf PiRecordFailure
        m_Failures.Clear()
        Return New frmConfigurationTool
    End Function

    ''' <summary>
    ''' Runs what a user's action or the message loop runs, keeping what a handler throws as the
    ''' program's application framework does.
    ''' </summary>
    Public Sub AsUser(ByVal action As Action)
        Try
            action()
        Catch failure As Exception
            m_Failures.Add(failure)
        End Try
    End Sub

    Private Sub PiRecordFailure(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        m_Failures.Add(e.Exception)
    End Sub

    ''' <summary>
    ''' Opens the main window as the program does and waits until its faceplate shows the device
    ''' connected with its configuration read.
    ''' </summary>
    Public Function OpenProgram() As frmConfigurationTool
        Dim main As frmConfigurationTool = NewProgram()
        main.Show()
        WaitFor(Function() main.tslblCurrentDevice.Text.Contains("v2.2"), "the device to connect")
        Return main
    End Function

    Public Function Faceplate(ByVal main As frmConfigurationTool) As UCWidebandFailsafe
        Return CType(main.panelMDI.Controls(0), UCWidebandFailsafe)
    End Function

    ''' <summary>
    ''' Ends the program as File, Exit does; fails if any of its handlers threw.
    ''' </summary>
    Public Sub CloseProgram(ByVal main As frmConfigurationTool)
        If Not main.IsDisposed Then main.ExitToolStripMenuItem.PerformClick()
        Dim unexpected As Exception = m_Failures.FirstOrDefault()
        If unexpected IsNot Nothing Then Throw New Exception("A handler threw", unexpected)
    End Sub
End Module
