''' <summary>
''' Checks the swing-counting form of 002. One test starts the built program as a child process and
''' waits for its setup lines. The others show a Form1 in this process, feed it report lines through
''' RemoteFeed, and then read its labels by control name along with the printed LEDs, ReportType and
''' Rumble lines. Send returns only once the form has handled the lines, so each assert sees every
''' report sent before it.
''' </summary>
Public Class Form1Tests

    <Fact>
    Public Sub StartConnectsAndLightsLeds2And3()
        Using program As New ChildProgram("WiiRimocontest.exe")
            ' The inner WaitFor gives the index of the ReportType line, so the LEDs line must come
            ' after it.
            program.WaitFor("LEDs 0110", program.WaitFor("ReportType IRAccel"))
        End Using
    End Sub

    <Fact>
    Public Sub ReportsShowButtonSwingAngleAndBattery()
        Dim remote As New RemoteFeed
        Using form As New Form1
            form.Show()
            remote.Send(form, "accel=0,0,0.49 buttons=A battery=96")
            Assert.Equal("A+", form.Controls("Label1").Text)
            Assert.Equal("60", form.Controls("Label6").Text)
            Assert.Equal("96", form.Controls("Label4").Text)
            Assert.Equal("50.00", form.Controls("Label5").Text)

            ' Label1 keeps A+ with no button held, and the Y of 3 counts one swing that steps the
            ' LEDs from 0110 to 0100 with a rumble on and off.
            remote.Send(form, "accel=0,3,0.49 buttons=")
            Assert.Equal("A+", form.Controls("Label1").Text)
            Assert.Equal("60", form.Controls("Label6").Text)
            Assert.Equal("1", form.Controls("Label3").Text)
            Assert.Equal("最高加速度:3", form.Controls("Label2").Text)
            Assert.EndsWith("LEDs 0110" & vbLf & "LEDs 0100" & vbLf & "Rumble 1" & vbLf & "Rumble 0" & vbLf, remote.Printed.ToString())
        End Using
    End Sub

    <Fact>
    Public Sub SwingCountsOnceUntilYDropsOrZRisesAndLedsWrap()
        Dim remote As New RemoteFeed
        Using form As New Form1
            form.Show()
            remote.Send(form, "accel=0,3,0.49", "accel=0,3.5,0.49")
            Assert.Equal("1", form.Controls("Label3").Text)
            remote.Send(form, "accel=0,1,0.49", "accel=0,4,0.49")
            Assert.Equal("2", form.Controls("Label3").Text)
            Assert.Equal("最高加速度:4", form.Controls("Label2").Text)
            ' Y never falls below 3 in this pair, so only the Z of 2.6 lets it add a swing.
            remote.Send(form, "accel=0,3,2.6", "accel=0,3,0.49")
            Assert.Equal("3", form.Controls("Label3").Text)
            remote.Send(form, "accel=0,0,0.49", "accel=0,3,0.49")
            Assert.Equal("4", form.Controls("Label3").Text)
            Dim leds = From line In remote.Printed.ToString().Split(CChar(vbLf)) Where line.StartsWith("LEDs")
            ' Four swings after the 0110 lit at start walk one lamp from 0100 to 0001 and then
            ' wrap to 1000.
            Assert.Equal({"LEDs 0110", "LEDs 0100", "LEDs 0010", "LEDs 0001", "LEDs 1000"}, leds)
        End Using
    End Sub

    <Fact>
    Public Sub AngleTakesZeroZAsNinetyAndImpossibleZAsZero()
        Dim remote As New RemoteFeed
        Using form As New Form1
            form.Show()
            remote.Send(form, "accel=0,0,0", "accel=0,0,0")
            Assert.Equal("90", form.Controls("Label6").Text)
            ' A Z above 1 is impossible; 45 lies halfway between the 90 of the earlier readings
            ' and the 0 it counts as.
            remote.Send(form, "accel=0,0,1.2")
            Assert.Equal("45", form.Controls("Label6").Text)
        End Using
    End Sub

    <Fact>
    Public Sub BatteryIsCappedAt200()
        Dim remote As New RemoteFeed
        Using form As New Form1
            form.Show()
            remote.Send(form, "battery=240")
            Assert.Equal("200", form.Controls("Label4").Text)
            Assert.Equal("125.00", form.Controls("Label5").Text)
        End Using
    End Sub

    <Fact>
    Public Sub ExtensionSwitchesTheReportType()
        Dim remote As New RemoteFeed
        Using form As New Form1
            form.Show()
            remote.Send(form, "ext=1", "ext=0")
            Assert.EndsWith("ReportType IRExtensionAccel" & vbLf & "ReportType IRAccel" & vbLf, remote.Printed.ToString())
        End Using
    End Sub

    <Fact>
    Public Sub Button1MakesTheCurrentZLevel()
        Dim remote As New RemoteFeed
        Using form As New Form1
            form.Show()
            remote.Send(form, "accel=0,0,0.49", "accel=0,0,0.49")
            Assert.Equal("60", form.Controls("Label6").Text)
            CType(form.Controls("Button1"), Button).PerformClick()
            remote.Send(form, "accel=0,0,0.49", "accel=0,0,0.49")
            Assert.Equal("0", form.Controls("Label6").Text)
        End Using
    End Sub
End Class
