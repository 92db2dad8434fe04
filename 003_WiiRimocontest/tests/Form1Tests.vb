''' <summary>
''' Runs the shared remote-form tests against 003's Form1, whose LEDs start at 0110. It also starts
''' the built program, opens the viewer with Button2, feeds it tilted reports and follows its
''' drawing calls until the keys file quits it.
''' </summary>
Public Class Form1Tests
    Inherits RemoteFormTests

    Protected Overrides Function NewForm() As Form
        Return New Form1
    End Function

    Protected Overrides ReadOnly Property Leds As String()
        Get
            Return {"LEDs 0110", "LEDs 0100", "LEDs 0010", "LEDs 0001", "LEDs 1000"}
        End Get
    End Property

    <Fact>
    Public Sub Button2RunsTheViewerUntilQ()
        Dim keys As String = IO.Path.GetTempFileName()
        Using program As New ChildProgram("WiiRimocontest.exe", keys)
            program.WaitFor("LEDs 0110")
            ChildProgram.Press("Button2")
            ' The nested WaitFor calls require the four images to load in the order bg2, body2,
            ' front, side.
            program.WaitFor("LoadGraph side.png", program.WaitFor("LoadGraph front.png", program.WaitFor("LoadGraph body2.png", program.WaitFor("LoadGraph bg2.png"))))

            program.Send(Enumerable.Repeat("accel=0,-0.49,0.98 buttons=B", 10).ToArray())
            Dim frame As Integer = program.WaitFor("DrawString 20 20 ただいま 30 度♪ 16777215")
            frame = program.WaitFor("DrawGraph 0 0 0 0", frame)
            frame = program.WaitFor("DrawRotaGraph 200 198 1 0.5236 3 -1 0", frame)
            program.WaitFor("DrawRotaGraph 500 200 1 0 2 -1 0", frame)
            program.Send("buttons=A")
            program.WaitFor("DrawString 20 50 巫女♪ 16728128", frame)

            PlayStopAndQuit(program, keys, frame)
        End Using
        IO.File.Delete(keys)
    End Sub
End Class
