''' <summary>
''' Runs the shared remote-form tests against 004's Llabel and adds tests of its IR tracking. In
''' this process, one IR point drags the image, two points zoom it by their distance, and the labels
''' show scaled and raw positions. In the child program, the viewer draws that image and uses the
''' remote's buttons to switch images, run a movie and toggle an inertial mode.
''' </summary>
Public Class LlabelTests
    Inherits RemoteFormTests

    Protected Overrides Function NewForm() As Form
        Return New Llabel
    End Function

    Protected Overrides ReadOnly Property Leds As String()
        Get
            ' Load clears all four lamps; each step then lights a single lamp, moving left to
            ' right.
            Return {"LEDs 0000", "LEDs 1000", "LEDs 0100", "LEDs 0010", "LEDs 0001"}
        End Get
    End Property

    <Fact>
    Public Sub IRPointsMoveAndZoomTheImageAndShowInTheLabels()
        Dim remote As New RemoteFeed
        Using form As New Llabel
            form.Show()
            Dim pbIR As PictureBox = CType(form.Controls("pbIR"), PictureBox)
            ' The move of +30,-20 puts the image, starting from 400,300, at 430,280; 530/1023 and
            ' 380/767 give 0.518 and 0.495. pbIR stays empty while RealTimeCheck is off.
            remote.Send(form, "ir1=500,400", "ir1=530,380")
            Assert.Equal("{X=430,Y=280}", form.Controls("IRPosLabel").Text)
            Assert.Equal("0.518, 0.495", form.Controls("lblIR1").Text)
            Assert.Equal("530, 380", form.Controls("lblIR1Raw").Text)
            Assert.Equal("未検出", form.Controls("lblIR2").Text)
            Assert.Equal("未検出", form.Controls("lblIR2Raw").Text)
            Assert.Null(pbIR.Image)

            ' A lost point starts again from where the image stands.
            remote.Send(form, "ir1=-", "ir1=100,100", "ir1=110,100")
            Assert.Equal("{X=440,Y=280}", form.Controls("IRPosLabel").Text)

            CType(form.Controls("RealTimeCheck"), CheckBox).Checked = True
            ' The points are 100 apart, then 200, so the zoom is 200 / 100 = 2. The dots are
            ' checked at the raw positions scaled to the bitmap by 1023 and 767.
            remote.Send(form, "ir1=300,400 ir2=400,400", "ir1=300,400 ir2=500,400")
            Assert.Equal("200", form.Controls("LenLabel").Text)
            Assert.Equal("2", form.Controls("ImageZoomLabel").Text)
            Assert.Equal("300, 400", form.Controls("lblIR1Raw").Text)
            Assert.Equal("500, 400", form.Controls("lblIR2Raw").Text)
            Dim points As Bitmap = CType(pbIR.Image, Bitmap)
            Assert.Equal(Color.Red.ToArgb(), points.GetPixel(CInt(300 / 1023 * points.Width), CInt(400 / 767 * points.Height)).ToArgb())
            Assert.Equal(Color.Blue.ToArgb(), points.GetPixel(CInt(500 / 1023 * points.Width), CInt(400 / 767 * points.Height)).ToArgb())

            ' Losing the second point ends the zoom: seen again, it zooms from 2.
            remote.Send(form, "ir2=-", "ir2=500,400", "ir2=400,400")
            Assert.Equal("1", form.Controls("ImageZoomLabel").Text)
        End Using
    End Sub

    <Fact>
    Public Sub Button2RunsTheViewerWithTheTrackedImageUntilQ()
        Dim keys As String = IO.Path.GetTempFileName()
        Using program As New ChildProgram("WiiRimocontest.exe", keys)
            program.WaitFor("LEDs 0000")
            ChildProgram.Press("起動")
            Dim frame As Integer = program.WaitFor("SetGraphMode 800 600 32")
            For Each file As String In {"img2.png", "mov.wmv", "spr.jpg", "inertial.png"}
                frame = program.WaitFor("LoadGraph " & file, frame)
            Next
            ' In DxLib's DrawRotaGraph order the fields are x, y, scale, angle, image handle and
            ' two flags. Plus+B+A then draws handle 0, Minus draws 2 again, and Home draws 1 with
            ' PlayMovieToGraph 1.
            frame = program.WaitFor("DrawRotaGraph 400 300 1 0 2 0 0", frame)

            program.Send("buttons=Plus+B+A")
            frame = program.WaitFor("DrawRotaGraph 400 300 1 0 0 0 0", frame)
            program.WaitFor("DrawString 20 20 ただいま 00 度♪ 16777215", frame)
            program.WaitFor("DrawString 20 50 巫女♪ 16728128", frame)
            program.Send("buttons=Minus")
            frame = program.WaitFor("DrawRotaGraph 400 300 1 0 2 0 0", frame)
            program.Send("buttons=Home")
            frame = program.WaitFor("DrawRotaGraph 400 300 1 0 1 0 0", program.WaitFor("PlayMovieToGraph 1", frame))
            program.Send("buttons=Two")
            frame = program.WaitFor("PauseMovieToGraph 1", frame)

            program.Send("buttons= ir1=500,400 ir2=600,400", "ir1=500,400 ir2=500,600")
            ' Points 100 then 200 apart, turned from level to upright, draw at scale 2 and angle
            ' 1.571, which is 90 degrees in radians.
            frame = program.WaitFor("DrawRotaGraph 400 300 2 1.571 1 0 0", frame)

            ' Inertial mode on; once tracking is lost the image coasts on, slows down and comes to rest.
            program.Send("ir1=- ir2=-", "buttons=One", "buttons=")
            ' The DrawGraph at 0,20 marks inertial mode as on; its absence after the second One
            ' marks it as off.
            frame = program.WaitFor("DrawGraph 0 20 3 -1", frame)
            program.Send("ir1=500,400", "ir1=540,400", "ir1=-")
            Threading.Thread.Sleep(1500)
            ' xs holds the x positions drawn once the image leaves 400. An early step must exceed
            ' a later one while still moving right, and the last five must agree at a rest between
            ' 400 and 800.
            Dim xs As List(Of Integer) = (From line In program.Lines(frame) Where line.StartsWith("DrawRotaGraph")
                                          Select CInt(line.Split(" "c)(1))).SkipWhile(Function(x) x = 400).ToList()
            Assert.True(xs(1) - xs(0) > xs(7) - xs(6) AndAlso xs(7) > xs(6), String.Join(" ", xs))
            Dim rest As Integer = xs.Last()
            Assert.True(xs.Skip(xs.Count - 5).All(Function(x) x = rest) AndAlso rest > 400 AndAlso rest < 800, String.Join(" ", xs))

            program.Send("buttons=One", "buttons=")
            Threading.Thread.Sleep(500)
            ' Searching from the current line count takes only a ScreenFlip drawn after the
            ' toggle.
            frame = program.WaitFor("ScreenFlip", program.Lines(0).Count)
            Threading.Thread.Sleep(200)
            Assert.DoesNotContain("DrawGraph 0 20 3 -1", program.Lines(frame))

            PlayStopAndQuit(program, keys, frame)
        End Using
        IO.File.Delete(keys)
    End Sub
End Class
