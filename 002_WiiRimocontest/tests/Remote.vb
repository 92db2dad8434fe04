' Test helpers shared by the parts' tests: RemoteFeed drives a form in this process through the
' remote stand-in, ChildProgram runs a built program as a child process.
Imports System.Collections.Concurrent
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Becomes standard input and output, so the remote stand-in reads its report lines from here and
''' what it prints lands in Printed.
''' </summary>
Public Class RemoteFeed
    Inherits IO.TextReader

    Private ReadOnly reports As New BlockingCollection(Of String)
    Private ReadOnly reading As New SemaphoreSlim(0)
    Public ReadOnly Printed As New IO.StringWriter

    Public Sub New()
        Console.SetIn(Me)
        Console.SetOut(Printed)
    End Sub

    Public Overrides Function ReadLine() As String
        reading.Release()
        Return reports.Take()
    End Function

    ''' <summary>
    ''' Hands the lines to the remote one at a time and returns once the form has handled them.
    ''' </summary>
    Public Sub Send(ByVal form As Form, ByVal ParamArray lines() As String)
        For Each line As String In lines
            Assert.True(reading.Wait(5000), "the remote does not read")
            reports.Add(line)
        Next
        Assert.True(reading.Wait(5000), "the remote does not read")
        reading.Release()
        Dim handled As IAsyncResult = form.BeginInvoke(New MethodInvoker(Sub() Return))
        While Not handled.IsCompleted
            Application.DoEvents()
        End While
    End Sub
End Class

''' <summary>
''' Runs a program of this test's output folder under mono, with its standard streams redirected.
''' </summary>
Public Class ChildProgram
    Implements IDisposable

    Public ReadOnly Process As New Process
    Private ReadOnly printed As New List(Of String)

    Public Sub New(ByVal exe As String, Optional ByVal keysFile As String = "")
        exe = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, exe)
        Dim info As ProcessStartInfo = Process.StartInfo
        info.FileName = "mono"
        info.Arguments = exe
        info.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory
        info.UseShellExecute = False
        info.RedirectStandardInput = True
        info.RedirectStandardOutput = True
        info.RedirectStandardError = True
        info.EnvironmentVariables("KDL_KEYS") = keysFile
        AddHandler Process.OutputDataReceived, AddressOf Received
        AddHandler Process.ErrorDataReceived, AddressOf Received
        Process.Start()
        Process.BeginOutputReadLine()
        Process.BeginErrorReadLine()
    End Sub

    ''' <summary>
    ''' Clicks the shown button with this text through xdotool, waiting up to 20 seconds for it.
    ''' xdotool's own search cannot match the names that Mono gives in UTF-8 alone, so each
    ''' window's name is read in turn.
    ''' </summary>
    Public Shared Sub Press(ByVal text As String)
        ' The windows of forms that this process has closed go away only once it talks to X again.
        Application.DoEvents()
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While watch.ElapsedMilliseconds < 20000
            For Each window As String In Xdotool("search --onlyvisible --name .").Split(CChar(vbLf))
                If window <> "" AndAlso Xdotool("getwindowname " & window).TrimEnd() = text Then
                    Xdotool("mousemove --window " & window & " 5 5 click 1")
                    Return
                End If
            Next
            Thread.Sleep(200)
        End While
        Assert.Fail("no button " & text)
    End Sub

    Private Shared Function Xdotool(ByVal arguments As String) As String
        Dim info As New ProcessStartInfo("xdotool", arguments)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Using run As Process = Process.Start(info)
            Dim output As String = run.StandardOutput.ReadToEnd()
            run.WaitForExit()
            Return output
        End Using
    End Function

    Public Sub Send(ByVal ParamArray reports() As String)
        For Each line As String In reports
            Process.StandardInput.WriteLine(line)
        Next
        Process.StandardInput.Flush()
    End Sub

    Private Sub Received(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
        If e.Data Is Nothing Then Return
        SyncLock printed
            printed.Add(e.Data)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Waits up to 20 seconds for a line after the first "after" lines that starts with text, and
    ''' gives its index.
    ''' </summary>
    Public Function WaitFor(ByVal text As String, Optional ByVal after As Integer = 0) As Integer
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While watch.ElapsedMilliseconds < 20000
            SyncLock printed
                For i As Integer = after To printed.Count - 1
                    If printed(i).StartsWith(text) Then Return i
                Next
            End SyncLock
            Thread.Sleep(50)
        End While
        Assert.Fail("no line " & text & " in:" & vbLf & String.Join(vbLf, Lines(0)))
        Return -1
    End Function

    ''' <summary>
    ''' The lines printed so far after the first "after" ones.
    ''' </summary>
    Public Function Lines(ByVal after As Integer) As List(Of String)
        SyncLock printed
            Return printed.Skip(after).ToList()
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Process.HasExited Then Process.Kill()
        Process.Dispose()
    End Sub
End Class
