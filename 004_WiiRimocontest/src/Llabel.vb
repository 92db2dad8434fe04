' A Windows form that reads a Wii Remote through WiimoteLib and uses it in two ways. The
' accelerometer counts swings, lights and rumbles the remote, and shows tilt angles on labels,
' while the IR camera's one or two points drag, zoom and turn an image drawn by DxLib. Remote
' events arrive on another thread and are posted with BeginInvoke to UpdateWiimoteState, which
' runs on the form's thread and writes the shared image fields. Button2 starts a render loop on
' that same thread, so those updates run only inside its DoEvents calls. Each frame reads the
' image fields, coasts them in inertial mode, draws, and then stores them as the previous frame's
' values.
Imports WiimoteLib

Public Class Llabel

    'Viiモート
    Dim wm As New Wiimote

    ''' <summary>
    ''' Treated as the reading of 1 g: each angle divides an acceleration by it before Asin, and
    ''' Button1 replaces it with the current Z reading.
    ''' </summary>
    Dim gX As Double = 0.98
    Dim Ymax As Double

    ''' <summary>
    ''' Set once a swing reaches 2.8 on Y, so one swing is counted once; cleared only through the
    ''' ElseIf in UpdateWiimoteState.
    ''' </summary>
    Dim SwingFlip As Boolean

    ''' <summary>
    ''' The lit LED, 1 to 4 once set; it starts at 0, so the first step lights LED 1. The swing code
    ''' and Button3 step it the same way.
    ''' </summary>
    Dim LEDState As Integer
    Dim ZAccel As Single

    ''' <summary>
    ''' The last SAMPLE_MAX angles from Y, oldest first; avPA and avRA hold pitch and roll the same
    ''' way.
    ''' </summary>
    Private SQ As New ArrayList
    Const SAMPLE_MAX As Integer = 10

    Dim rotateRad As Double
    Dim rotateDeg As Integer
    Dim dSize As Double
    Dim dSQ As ArrayList

    Dim avPA As New ArrayList
    Dim avRA As New ArrayList

    Dim rP As Integer
    Dim rR As Integer
    Dim outputFlag() As Boolean
    Dim bupFlag() As Boolean

    ''' <summary>
    ''' The IR preview: points in the remote's 0 to 1 range are scaled to these 256 by 177 pixels.
    ''' </summary>
    Dim b As New Bitmap(256, 177)
    Dim g As Graphics

    ''' <summary>
    ''' True while two points, or one point, have stayed in view since the previous update; when
    ''' false, the next sighting takes new start values instead of moving the image.
    ''' </summary>
    Dim DoubleIR_State As Boolean
    Dim SingleIR_State As Boolean
    Dim StartIRLen As Double
    Dim StartIRPos As Point
    Dim StartIRRotate As Double

    ''' <summary>
    ''' The Bup values are the image's state when tracking began; the IR code adds to them the
    ''' change since its start values, so the image does not jump when points reappear.
    ''' </summary>
    Dim imageZoom As Double = 1, imageZoomBup As Double
    Dim ImagePos As New Point(400, 300), ImagePosBup As Point
    Dim ImageRotate As Double, ImageRotateBup As Double

    Dim OldFlamePoint As Point
    Dim InertialDeltaPoint As Point
    ''' <summary>
    ''' Inertia multiplies a delta by this each frame; a delta whose size is at or under the
    ''' matching MIN value is set to 0.
    ''' </summary>
    Dim DECELERATION As Double = 0.9
    Dim MIN_DELTA As Integer = 4

    Dim OldFlameRotate As Double
    Dim InertialDeltaRotate As Double
    Dim ROTATE_DECELERATION As Double = 0.9
    Dim ROTATE_MIN_DELTA As Double = 0.001

    Dim OldFlameZoom As Double
    Dim InertialDeltaZoom As Double
    Dim ZOOM_DECELERATION As Double = 0.9
    Dim ZOOM_MIN_DELTA As Double = 0.001

    ''' <summary>
    ''' Toggled by the One button; InertialButton holds One's last state, so a held button toggles
    ''' only once.
    ''' </summary>
    Dim InertialMode As Boolean
    Dim InertialButton As Boolean

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler wm.WiimoteChanged, AddressOf wm_WiimoteChanged
        AddHandler wm.WiimoteExtensionChanged, AddressOf wm_WiimoteExtensionChanged

        g = Graphics.FromImage(b)

        ' Connect comes before the report type and LEDs are set; the report type asks for IR and
        ' accelerometer data together, which the state handler reads.
        wm.Connect()
        wm.SetReportType(Wiimote.InputReport.IRAccel, True)

        wm.SetLEDs(False, False, False, False)
    End Sub

    Private Sub Form1_FormClosed(ByVal sender As System.Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' no more updates for the closed form
        RemoveHandler wm.WiimoteChanged, AddressOf wm_WiimoteChanged
        RemoveHandler wm.WiimoteExtensionChanged, AddressOf wm_WiimoteExtensionChanged
        wm.Disconnect()
    End Sub
    ' update app for extension change
    Private Delegate Sub UpdateExtensionChangedDelegate(ByVal args As WiimoteExtensionChangedEventArgs)
    ''' <summary>
    ''' An inserted extension switches to the report type that also carries its data; removal goes
    ''' back to the one the form started with.
    ''' </summary>
    Private Sub UpdateExtensionChanged(ByVal args As WiimoteExtensionChangedEventArgs)
        If args.Inserted Then
            wm.SetReportType(Wiimote.InputReport.IRExtensionAccel, True)
        Else
            wm.SetReportType(Wiimote.InputReport.IRAccel, True)
        End If
    End Sub
    ' receive state changed updates
    Private Sub wm_WiimoteChanged(ByVal sender As Object, ByVal args As WiimoteChangedEventArgs)
        ' update UI
        BeginInvoke(New UpdateWiimoteStateDelegate(AddressOf UpdateWiimoteState), args)
    End Sub

    ' The accelerometer half keeps the rules of 003's Form1; the IR half moves, zooms and turns
    ' the viewer's image by the IR points.
    Private Sub UpdateWiimoteState(ByVal args As WiimoteChangedEventArgs)
        Dim ws As WiimoteState = args.WiimoteState

        If ws.ButtonState.A Then
            Label1.Text &= "+"
        End If

        ' A value of Y exactly 2.8, or a Z over 2.5, rearms the count even while Y stays high, so
        ' the next update can count again.
        If ws.AccelState.Y >= 2.8 And SwingFlip = False Then
            Ymax = ws.AccelState.Y
            Label2.Text = "最高加速度:" & Ymax
            ' Label3 must hold an integer string, as CInt parses it.
            Label3.Text = CInt(Label3.Text) + 1
            SwingFlip = True
            System.Windows.Forms.Application.DoEvents()
            ' Steps through 1, 2, 3, 4 and back to 1; LEDFlag has indices 0 to 4, and index 0 is
            ' not sent.
            If LEDState = 4 Then
                LEDState = 1
            Else
                LEDState += 1
            End If
            Dim LEDFlag(4) As Boolean
            LEDFlag(LEDState) = True
            wm.SetLEDs(LEDFlag(1), LEDFlag(2), LEDFlag(3), LEDFlag(4))
            ' A 25 ms buzz on each swing blocks the form's thread, then the rumble goes back to
            ' what CheckBox1 asks for.
            wm.SetRumble(True)
            System.Threading.Thread.Sleep(25)
            wm.SetRumble(CheckBox1.Checked)
        ElseIf ws.AccelState.Y <= 2.8 Or ws.AccelState.Z > 2.5 Then
            Ymax = 0
            SwingFlip = False
        End If

        ' The angle from Y in degrees, a NaN from Asin taken as 0, averaged over the last 10.
        Dim Y As Double = ws.AccelState.Y
        If Y = 0 Then Y = 0.00000001
        ' With gX at 0.98, a Y of 0.49 gives Asin(0.5), 30 degrees, stored as -30. A |Y| above gX
        ' makes Asin NaN.
        Y = -Math.Asin(Y / gX) * (180 / 3.141592)
        ' Every comparison with NaN is false, so this test sets a NaN angle to 0 and keeps any
        ' real one.
        If Not (Y > -200000000) Then Y = 0
        SQ.Add(CInt(Y))
        If SQ.Count > SAMPLE_MAX Then SQ.RemoveAt(0)
        Dim AV As Integer = AverageAngle(SQ)
        ' Only the upper end is capped; negative averages pass as they are.
        If AV > 90 Then AV = 90
        rotateDeg = AV
        Label6.Text = AV.ToString

        ' Kept for Button1, which reads it when the form's thread is free.
        ZAccel = ws.AccelState.Z

        Dim AnglePitch As Double = -Math.Asin(ws.AccelState.Y / gX)
        ' Roll divides X by the part of gX left after pitch. Both angles go NaN when the ratio
        ' leaves -1 to 1, and those NaN samples stay in the queues.
        Dim AngleRoll As Double = Math.Asin(ws.AccelState.X / (gX * Math.Cos(AnglePitch)))
        avPA.Add((180 / Math.PI) * AnglePitch)
        avRA.Add((180 / Math.PI) * AngleRoll)
        If avPA.Count > SAMPLE_MAX Then avPA.RemoveAt(0)
        If avRA.Count > SAMPLE_MAX Then avRA.RemoveAt(0)
        ' A NaN angle throws when it is turned into an Integer, so rP and rR keep their values
        ' until it leaves the queue.
        Try
            rP = Math.Max(-45, Math.Min(45, AverageAngle(avPA)))
            rR = Math.Max(-45, Math.Min(45, AverageAngle(avRA)))
        Catch ex As OverflowException
        End Try
        Rlabel.Text = rR
        Plabel.Text = rP

        ' &HC8 is 200; readings above it are shown as 200, and the rest are cut to their whole
        ' part.
        If ws.Battery > &HC8 Then
            Label4.Text = &HC8
        Else
            Label4.Text = Fix(ws.Battery)
        End If
        ' 4800 / 48 / 192 reduces to 100 / 192, so a reading of 192 shows 100.00 and 96 shows
        ' 50.00.
        Label5.Text = (4800.0F * (ws.Battery / 48.0F) / 192.0F).ToString("F")

        Dim ir As IRState = ws.IRState
        lblIR1.Text = If(ir.Found1, ir.X1.ToString("F3") & ", " & ir.Y1.ToString("F3"), "未検出")
        lblIR1Raw.Text = If(ir.Found1, ir.RawX1 & ", " & ir.RawY1, "未検出")
        lblIR2.Text = If(ir.Found2, ir.X2.ToString("F3") & ", " & ir.Y2.ToString("F3"), "未検出")
        lblIR2Raw.Text = If(ir.Found2, ir.RawX2 & ", " & ir.RawY2, "未検出")
        ' Each dot is a 6 by 6 ellipse centered by the -3 offsets; pbIR gets the same bitmap each
        ' time.
        If RealTimeCheck.Checked Then
            g.Clear(Color.Black)
            If ir.Found1 Then g.FillEllipse(Brushes.Red, ir.X1 * b.Width - 3, ir.Y1 * b.Height - 3, 6, 6)
            If ir.Found2 Then g.FillEllipse(Brushes.Blue, ir.X2 * b.Width - 3, ir.Y2 * b.Height - 3, 6, 6)
            pbIR.Image = b
        End If

        ' One point moves the image by as much as it moves from where it was first seen.
        If ir.Found1 Then
            ' Raw coordinates move the image one screen pixel per camera unit. For example, a
            ' point first seen at (500, 400) with the image at (400, 300), then moved to (520,
            ' 380), puts the image at (420, 280).
            Dim IRPos As New Point(ir.RawX1, ir.RawY1)
            If SingleIR_State Then
                ImagePos = ImagePosBup + (IRPos - StartIRPos)
                ' The change since the last render frame; it stays set for coasting once the point
                ' is gone.
                InertialDeltaPoint = ImagePos - OldFlamePoint
            Else
                StartIRPos = IRPos
                ImagePosBup = ImagePos
                SingleIR_State = True
            End If
            IRPosLabel.Text = ImagePos.ToString
        Else
            SingleIR_State = False
        End If

        ' Two points zoom the image by their distance and turn it by the angle of the line between
        ' them, both against the values when they were first seen together.
        If ir.Found1 And ir.Found2 Then
            ' When two points are seen, the one-point drag above still runs, so the image moves,
            ' zooms and turns together.
            Dim dx As Double = ir.RawX2 - ir.RawX1
            Dim dy As Double = ir.RawY2 - ir.RawY1
            Dim IRLen As Double = Math.Sqrt(dx * dx + dy * dy)
            Dim IRRotate As Double = Math.Atan2(dy, dx)
            If DoubleIR_State Then
                ' For example, if the points start 200 apart at zoom 1, a distance of 300 gives
                ' zoom 1.5 and a distance of 100 gives 0.5. The turn is the change of the Atan2
                ' angle, in radians.
                imageZoom = imageZoomBup * IRLen / StartIRLen
                ImageRotate = ImageRotateBup + (IRRotate - StartIRRotate)
                InertialDeltaZoom = imageZoom - OldFlameZoom
                InertialDeltaRotate = ImageRotate - OldFlameRotate
            Else
                StartIRLen = IRLen
                StartIRRotate = IRRotate
                imageZoomBup = imageZoom
                ImageRotateBup = ImageRotate
                DoubleIR_State = True
            End If
            LenLabel.Text = IRLen.ToString
            ImageZoomLabel.Text = imageZoom.ToString
        Else
            DoubleIR_State = False
        End If

        ' Each press of One switches inertial mode once.
        If ws.ButtonState.One And Not InertialButton Then
            InertialMode = Not InertialMode
        End If
        InertialButton = ws.ButtonState.One
    End Sub

    ' The average over the samples in the queue, as in 003.
    Private Function AverageAngle(ByVal angles As ArrayList) As Integer
        Dim sum As Double = 0
        For Each angle As Integer In angles
            sum += angle
        Next
        Return CInt(sum / angles.Count)
    End Function

    ' extension changed updates
    Private Delegate Sub UpdateWiimoteStateDelegate(ByVal args As WiimoteChangedEventArgs)
    Private Sub wm_WiimoteExtensionChanged(ByVal sender As Object, ByVal args As WiimoteExtensionChangedEventArgs)
        ' update UI
        BeginInvoke(New UpdateExtensionChangedDelegate(AddressOf UpdateExtensionChanged), args)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The Z reading from the last update becomes the 1 g divisor for all later angles; for
        ' example, a Z of 1.02 makes a Y of 0.51 read as -30 degrees.
        gX = ZAccel

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Disabled so the render loop can't be started a second time from inside its own DoEvents.
        Button2.Enabled = False
        DxLib_VB.Dx_Init()

        DxLib_VB.Dx_SetGraphMode(800, 600, 32)

        DxLib_VB.Dx_ChangeWindowMode(0)

        ' Drawing goes to the back screen and shows only at ScreenFlip, so each frame appears
        ' whole.
        DxLib_VB.Dx_SetDrawScreen(DxLib_VB.DX_SCREEN_BACK)

        DxLib_VB.Dx_SetDrawBlendMode(DxLib_VB.DX_BLENDMODE_NOBLEND, 128)

        '描画するグラフィックハンドル
        Dim HGraph
        Dim GraphHandle, MovHandle, SprHandle, InerHandle As Integer
        ' Each load gives a handle; HGraph holds the one that is drawn, starting with spr.jpg.
        GraphHandle = DxLib_VB.Dx_LoadGraph("img2.png")
        MovHandle = DxLib_VB.Dx_LoadGraph("mov.wmv")
        SprHandle = DxLib_VB.Dx_LoadGraph("spr.jpg")
        InerHandle = DxLib_VB.Dx_LoadGraph("inertial.png")

        '画像データを代入
        HGraph = SprHandle

        DxLib_VB.Dx_ChangeFontType(DxLib_VB.DX_FONTTYPE_ANTIALIASING_EDGE)
        DxLib_VB.Dx_SetFontSize(25)

        ' This loop runs on the form's thread until the form is closed. DoEvents keeps the form and
        ' the queued remote updates running between frames.
        Do While Not IsDisposed

            System.Windows.Forms.Application.DoEvents()

            '不透明度を255にする
            DxLib_VB.Dx_SetDrawBright(255)

            'ドロードスクリーンをクリア
            DxLib_VB.Dx_ClsDrawScreen(0)

            ' The move coasts only while no point is seen, and the turn and zoom coast while the
            ' second point is missing. Integer deltas round after each decay: an X of 6 becomes 5,
            ' then 4 (4.5 rounds to even), then 0, as 4 is not over MIN_DELTA.
            If InertialMode Then
                If Not wm.WiimoteState.IRState.Found1 And Not wm.WiimoteState.IRState.Found2 Then
                    ImagePos += InertialDeltaPoint
                    If Math.Abs(InertialDeltaPoint.X) > MIN_DELTA Then
                        InertialDeltaPoint.X = InertialDeltaPoint.X * DECELERATION
                    Else
                        InertialDeltaPoint.X = 0
                    End If
                    If Math.Abs(InertialDeltaPoint.Y) > MIN_DELTA Then
                        InertialDeltaPoint.Y = InertialDeltaPoint.Y * DECELERATION
                    Else
                        InertialDeltaPoint.Y = 0
                    End If
                End If

                If Not wm.WiimoteState.IRState.Found2 Then
                    ImageRotate += InertialDeltaRotate
                    ' Turn and zoom deltas decay by 0.9 a frame until their size is 0.001 or less.
                    If Math.Abs(InertialDeltaRotate) > ROTATE_MIN_DELTA Then
                        InertialDeltaRotate = InertialDeltaRotate * ROTATE_DECELERATION
                    Else
                        InertialDeltaRotate = 0.0
                    End If
                End If

                If Not wm.WiimoteState.IRState.Found2 Then
                    imageZoom += InertialDeltaZoom
                    If Math.Abs(InertialDeltaZoom) > ZOOM_MIN_DELTA Then
                        InertialDeltaZoom = InertialDeltaZoom * ZOOM_DECELERATION
                    Else
                        InertialDeltaZoom = 0.0
                    End If
                End If

            End If
            ' Draws the current handle centered at ImagePos, with imageZoom as the scale and
            ' ImageRotate as the angle.
            DxLib_VB.Dx_DrawRotaGraph(ImagePos.X, ImagePos.Y, imageZoom, ImageRotate, HGraph, 0, 0)

            ' Buttons are read from the remote's current state each frame, so this text shows only
            ' while the button is held.
            If wm.WiimoteState.ButtonState.B Then
                DxLib_VB.Dx_DrawString(20, 20, "ただいま " & rotateDeg.ToString("00") & " 度♪", DxLib_VB.Dx_RGB(255, 255, 255))
            End If

            If wm.WiimoteState.ButtonState.A Then
                DxLib_VB.Dx_DrawString(20, 50, "巫女♪", DxLib_VB.Dx_RGB(255, 64, 64))
            End If

            ' Home switches to the movie and starts it on each frame it is held; Two pauses
            ' whatever handle is current.
            If wm.WiimoteState.ButtonState.Home Then
                '表示するムービーをセット
                HGraph = MovHandle
                DxLib_VB.Dx_PlayMovieToGraph(HGraph)
            End If
            If wm.WiimoteState.ButtonState.Plus Then
                '画像データを代入
                HGraph = GraphHandle
            End If
            If wm.WiimoteState.ButtonState.Minus Then
                '画像データを代入
                HGraph = SprHandle
            End If
            If wm.WiimoteState.ButtonState.Two Then
                DxLib_VB.Dx_PauseMovieToGraph(HGraph)
            End If
            If InertialMode Then
                DxLib_VB.Dx_DrawGraph(0, 20, InerHandle, -1)
            End If

            '現在まで描画した内容を画面に反映
            DxLib_VB.Dx_ScreenFlip()

            ' Adds about 25 ms per frame on top of the drawing time.
            DxLib_VB.Dx_WaitTimer(25)

            If DxLib_VB.Dx_CheckHitKey(DxLib_VB.DX_KEY_INPUT_Q) = 1 Then
                End
            End If

            If DxLib_VB.Dx_CheckHitKey(DxLib_VB.DX_KEY_INPUT_P) = 1 Then
                DxLib_VB.Dx_PlayMusic("test.mp3", DxLib_VB.DX_PLAYTYPE_BACK)
            End If

            If DxLib_VB.Dx_CheckHitKey(DxLib_VB.DX_KEY_INPUT_S) = 1 Then
                DxLib_VB.Dx_StopMusic()
            End If

            ' Taken after drawing, so the deltas in the next update measure one frame of change.
            OldFlamePoint = ImagePos
            OldFlameRotate = ImageRotate
            OldFlameZoom = imageZoom

        Loop
        ' The form is closed. DoEvents may have taken the message that ends the program, so it
        ' ends here, as on Q.
        End


    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' The swing pulse also returns the rumble to this box's state.
        wm.SetRumble(CheckBox1.Checked)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Exit Do makes the loop run once; it steps the lit LED the same way the swing code does
        ' and lights only the new one.
        Do While True
            If LEDState = 4 Then
                LEDState = 1
            Else
                LEDState += 1
            End If

            Dim LEDFlag(4) As Boolean

            For i As Integer = 1 To 4
                If i = LEDState Then
                    LEDFlag(i) = True
                Else
                    LEDFlag(i) = False
                End If
            Next

            wm.SetLEDs(LEDFlag(1), LEDFlag(2), LEDFlag(3), LEDFlag(4))
            System.Windows.Forms.Application.DoEvents()
            Exit Do
        Loop

    End Sub

End Class
