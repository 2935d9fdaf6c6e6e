Imports System.Reflection
Imports System.Runtime.CompilerServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a test inside CrawlNotes as it really starts. A test begins with RunInProgram(Me): in the
''' test runner that starts "mono CrawlNotes.Tests.exe [arguments]" with the test's name in
''' CRAWLNOTES_TEST and returns the program's output once it has ended; there Main starts CrawlNotes
''' through its own entry point, so its Command is [arguments], and once the program is idle runs
''' the test, whose RunInProgram(Me) then returns Nothing, and exits the program.
''' </summary>
Public Module InProgram
    Private ReadOnly TestName As String = Environment.GetEnvironmentVariable("CRAWLNOTES_TEST")

    Public Sub Main(ByVal args() As String)
        AddHandler Application.Idle, AddressOf RunTest
        GetType(frmMain).Assembly.EntryPoint.Invoke(Nothing, New Object() {args})
    End Sub

    Private Sub RunTest(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler Application.Idle, AddressOf RunTest
        Try
            Dim names() As String = TestName.Split("|"c)
            Dim test As Type = GetType(InProgram).Assembly.GetType(names(0))
            test.GetMethod(names(1)).Invoke(Activator.CreateInstance(test), Nothing)
        Catch ex As TargetInvocationException
            Console.WriteLine(ex.InnerException)
            Environment.ExitCode = 1
        End Try
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Nothing inside the program; in the test runner, the output of the program that ran the test
    ''' after it ended by itself within a minute, with a file that nothing answers for as its proxy.
    ''' </summary>
    Public Function RunInProgram(ByVal test As Object, Optional ByVal arguments As String = "", <CallerMemberName()> Optional ByVal name As String = "") As String
        If TestName IsNot Nothing Then Return Nothing
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Dim start As New ProcessStartInfo("mono", """" & IO.Path.Combine(folder, "CrawlNotes.Tests.exe") & """ " & arguments)
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        start.EnvironmentVariables("CRAWLNOTES_TEST") = test.GetType().FullName & "|" & name
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        start.EnvironmentVariables("http_proxy") = "http://127.0.0.1:9/"
        start.EnvironmentVariables("PATH") = folder & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH")
        Using program As Process = Process.Start(start)
            Dim output = program.StandardOutput.ReadToEndAsync()
            If Not program.WaitForExit(60000) Then program.Kill()
            program.WaitForExit()
            Assert.True(program.ExitCode = 0, name & " failed inside the program:" & vbLf & output.Result)
            Return output.Result
        End Using
    End Function

    ''' <summary>The program's main form, the canvas.</summary>
    Public ReadOnly Property Canvas() As frmMain
        Get
            Return Global.CrawlNotes.My.MyProject.Forms.frmMain
        End Get
    End Property

    ''' <summary>Calls a protected On... method of a control, as its window would on input.</summary>
    Public Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, New Object() {e})
    End Sub

    Public Function Mouse(ByVal button As MouseButtons, ByVal x As Integer, ByVal y As Integer) As MouseEventArgs
        Return New MouseEventArgs(button, 1, x, y, 0)
    End Function

    ''' <summary>Presses and releases the left button on the shape of a room, as a click does.</summary>
    Public Sub ClickShape(ByVal shapes As Control)
        Raise(shapes, "OnMouseDown", Mouse(MouseButtons.Left, 32, 32))
        Raise(shapes, "OnMouseUp", Mouse(MouseButtons.Left, 32, 32))
    End Sub

    ''' <summary>Lets the program's timers and messages run for the given time.</summary>
    Public Sub Pump(Optional ByVal milliseconds As Integer = 100)
        Dim stopAt As Date = Now.AddMilliseconds(milliseconds)
        Do While Now < stopAt
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>Chooses a shape as the toolbar does and creates a room centred on x, y.</summary>
    Public Function MakeRoom(ByVal shape As enumRoomShapes, ByVal x As Integer, ByVal y As Integer) As Control
        RoomShape = shape
        Canvas.RoomCreate(x, y)
        Return SelectedRoom
    End Function
End Module
