''' <summary>
''' The jobs that 003's Form1 and 004's Llabel share, run against each of them.
''' </summary>
Public MustInherit Class RemoteFormTests

    ''' <summary>
    ''' Each derived class returns a new form of its part that has not yet been shown; every test
    ''' shows and disposes its own.
    ''' </summary>
    Protected MustOverride Function NewForm() As Form

    ''' <summary>
    ''' The LED lines from Load on: what Load lights, then each step of the swing and LED cycle.
    ''' </summary>
    Protected MustOverride ReadOnly Property Leds As String()

    ''' <summary>
    ''' Lists P, then S, then Q in the viewer's keys file: the music plays and stops, and the
    ''' program ends.
    ''' </summary>
    Protected Shared Sub PlayStopAndQuit(ByVal program As ChildProgram, ByVal keys As String, ByVal frame As Integer)
        ' Each write replaces the whole keys file, so the viewer sees one key at a time. Waiting
        ' for the printed effect before the next write keeps a key from being replaced before the
        ' program acts on it.
        IO.File.WriteAllText(keys, "25")
        ' frame moves to the PlayMusic line, so StopMusic has to come after it.
        frame = program.WaitFor("PlayMusic test.mp3 1", frame)
        IO.File.WriteAllText(keys, "31")
        program.WaitFor("StopMusic", frame)
        IO.File.WriteAllText(keys, "16")
        ' Quitting must end the process within ten seconds and with exit code 0.
        Assert.True(program.Process.WaitForExit(10000), "Q does not end the program")
        Assert.Equal(0, program.Process.ExitCode)
    End Sub

    <Fact>
    Public Sub StartConnectsAndSetsTheLeds()
        Using program As New ChildProgram("WiiRimocontest.exe")
            ' Leds(0), what Load lights, has to be printed after the ReportType line.
            program.WaitFor(Leds(0), program.WaitFor("ReportType IRAccel"))
        End Using
    End Sub

    <Fact>
    Public Sub ReportsShowButtonSwingAnglesAndBattery()
        Dim remote As New RemoteFeed
        Using form As Form = NewForm()
            form.Show()
            remote.Send(form, "accel=0,-0.49,0.98 buttons=A battery=96")
            Assert.Equal("A+", form.Controls("Label1").Text)
            ' One tilted reading already sets the angle, pitch and roll labels; the roll stays 0
            ' with an X of 0.
            Assert.Equal("30", form.Controls("Label6").Text)
            Assert.Equal("30", form.Controls("Plabel").Text)
            Assert.Equal("0", form.Controls("Rlabel").Text)
            Assert.Equal("96", form.Controls("Label4").Text)
            Assert.Equal("50.00", form.Controls("Label5").Text)

            ' A Y of 3 counts a swing, taking the LEDs from Leds(0) to Leds(1) with a rumble on
            ' and off.
            remote.Send(form, "accel=0,3,0.98 buttons=")
            Assert.Equal("A+", form.Controls("Label1").Text)
            Assert.Equal("1", form.Controls("Label3").Text)
            Assert.Equal("最高加速度:3", form.Controls("Label2").Text)
            Assert.EndsWith(Leds(0) & vbLf & Leds(1) & vbLf & "Rumble 1" & vbLf & "Rumble 0" & vbLf, remote.Printed.ToString())
        End Using
    End Sub

    <Fact>
    Public Sub AnglesAverageOverTenAndPitchAndRollStopAt45()
        Dim remote As New RemoteFeed
        Using form As Form = NewForm()
            form.Show()
            remote.Send(form, Enumerable.Repeat("accel=0.4,-0.8487,0.49", 3).ToArray())
            ' 60 after only three readings means the empty places of the ten do not pull the
            ' average toward 0.
            Assert.Equal("60", form.Controls("Label6").Text)
            Assert.Equal("45", form.Controls("Plabel").Text)
            remote.Send(form, Enumerable.Repeat("accel=0.4,-0.8487,0.49", 7).ToArray())
            Assert.Equal("60", form.Controls("Label6").Text)
            Assert.Equal("45", form.Controls("Plabel").Text)
            Assert.Equal("45", form.Controls("Rlabel").Text)
            ' Five opposite readings balance five of the earlier ones to 0 on all three labels;
            ' five more leave only opposite readings among the last ten.
            remote.Send(form, Enumerable.Repeat("accel=-0.4,0.8487,0.49", 5).ToArray())
            Assert.Equal("0", form.Controls("Label6").Text)
            Assert.Equal("0", form.Controls("Plabel").Text)
            Assert.Equal("0", form.Controls("Rlabel").Text)
            remote.Send(form, Enumerable.Repeat("accel=-0.4,0.8487,0.49", 5).ToArray())
            Assert.Equal("-60", form.Controls("Label6").Text)
            Assert.Equal("-45", form.Controls("Plabel").Text)
            Assert.Equal("-45", form.Controls("Rlabel").Text)
        End Using
    End Sub

    <Fact>
    Public Sub ImpossibleReadingCountsAsZeroAngleAndKeepsPitchAndRoll()
        Dim remote As New RemoteFeed
        Using form As Form = NewForm()
            form.Show()
            remote.Send(form, Enumerable.Repeat("accel=0,-0.49,0.98", 10).ToArray())
            Assert.Equal("30", form.Controls("Plabel").Text)
            ' A Y of 1.5 counts as an angle of 0, so nine readings of 30 and one of 0 average to
            ' 27. Pitch stays 30 because the reading is left out of it.
            remote.Send(form, "accel=0,1.5,0.98")
            Assert.Equal("27", form.Controls("Label6").Text)
            Assert.Equal("30", form.Controls("Plabel").Text)
            remote.Send(form, "accel=0,0,0.98")
            ' 24 = 8 × 30 / 10, which fits a second angle of 0 among the ten.
            Assert.Equal("24", form.Controls("Label6").Text)
            Assert.Equal("30", form.Controls("Plabel").Text)
        End Using
    End Sub

    <Fact>
    Public Sub ExtensionSwitchesTheReportType()
        Dim remote As New RemoteFeed
        Using form As Form = NewForm()
            form.Show()
            remote.Send(form, "ext=1", "ext=0")
            Assert.EndsWith("ReportType IRExtensionAccel" & vbLf & "ReportType IRAccel" & vbLf, remote.Printed.ToString())
        End Using
    End Sub

    <Fact>
    Public Sub Button1MakesTheCurrentZLevel()
        Dim remote As New RemoteFeed
        Using form As Form = NewForm()
            form.Show()
            remote.Send(form, "accel=0,-0.49,0.49", "accel=0,-0.49,0.49")
            Assert.Equal("30", form.Controls("Label6").Text)
            ' The click takes the Z of 0.49 as the level, so one further identical reading moves
            ' the angle from 30 to 50.
            CType(form.Controls("Button1"), Button).PerformClick()
            remote.Send(form, "accel=0,-0.49,0.49")
            Assert.Equal("50", form.Controls("Label6").Text)
        End Using
    End Sub

    <Fact>
    Public Sub CheckBox1SwitchesRumble()
        Dim remote As New RemoteFeed
        Using form As Form = NewForm()
            form.Show()
            Dim rumble As CheckBox = CType(form.Controls("CheckBox1"), CheckBox)
            ' No Send here: the Rumble line is expected as soon as Checked is set, so it must be
            ' printed while the setter runs.
            rumble.Checked = True
            Assert.EndsWith("Rumble 1" & vbLf, remote.Printed.ToString())
            rumble.Checked = False
            Assert.EndsWith("Rumble 0" & vbLf, remote.Printed.ToString())
        End Using
    End Sub

    <Fact>
    Public Sub Button3LightsTheNextLedOnTheSwingCycle()
        Dim remote As New RemoteFeed
        Using form As Form = NewForm()
            form.Show()
            Dim button3 As Button = CType(form.Controls("Button3"), Button)
            ' The three clicks and the swing each step the cycle once, so together with Load's
            ' lamp the printed LEDs match all five entries of Leds.
            button3.PerformClick()
            remote.Send(form, "accel=0,3,0.98")
            button3.PerformClick()
            button3.PerformClick()
            Dim lit = From line In remote.Printed.ToString().Split(CChar(vbLf)) Where line.StartsWith("LEDs")
            Assert.Equal(Leds, lit)
        End Using
    End Sub
End Class
