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
    Private ReadOnly lines As New List(Of String)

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

    Public Sub Send(ByVal ParamArray lines() As String)
        For Each line As String In lines
            Process.StandardInput.WriteLine(line)
        Next
        Process.StandardInput.Flush()
    End Sub

    Private Sub Received(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
        If e.Data Is Nothing Then Return
        SyncLock lines
            lines.Add(e.Data)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Waits up to 20 seconds for a line after the first "after" lines that starts with text, and
    ''' gives its index.
    ''' </summary>
    Public Function WaitFor(ByVal text As String, Optional ByVal after As Integer = 0) As Integer
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While watch.ElapsedMilliseconds < 20000
            SyncLock lines
                For i As Integer = after To lines.Count - 1
                    If lines(i).StartsWith(text) Then Return i
                Next
            End SyncLock
            Thread.Sleep(50)
        End While
        SyncLock lines
            Assert.Fail("no line " & text & " in:" & vbLf & String.Join(vbLf, lines))
        End SyncLock
        Return -1
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Process.HasExited Then Process.Kill()
        Process.Dispose()
    End Sub
End Class
