' Connects a Wii Remote through WiimoteLib and turns its readings into a swing counter and
' smoothed tilt angles. The library raises its events on its own thread, so the handlers pass them
' to UpdateWiimoteState and UpdateExtensionChanged on the UI thread with BeginInvoke.
' UpdateWiimoteState updates the labels and the shared fields rP, rR, rotateDeg and dSize. Button2
' runs a drawing loop on the same UI thread that calls DoEvents each frame, so queued updates run
' between frames and move the drawn arms. Button1 recalibrates gX, and closing the form unhooks
' the handlers before disconnecting.
Imports WiimoteLib

''' <summary>
''' WiiRimocontestデモクラス　Form1
''' </summary>
''' <remarks></remarks>
Partial Public Class Form1


    ''' <summary>
    ''' The one remote this form uses, shared by every handler and by the drawing loop.
    ''' </summary>
    Dim wm As New Wiimote()

    ''' <summary>
    ''' The value each acceleration is divided by before Asin; Button1 replaces it with the last Z
    ''' reading. With Y=0.49 and gX=0.98, Asin(0.5) gives 30 degrees; a reading larger than gX makes
    ''' Asin return NaN.
    ''' </summary>
    Dim gX As Double = 0.98
    Dim Ymax As Double = 0  'Yの最高加速度
    ''' <summary>
    ''' Set on the first sample at or above the swing threshold, so one swing is counted once. It is
    ''' cleared only when Y drops to 2.8 or less or Z goes above 2.5.
    ''' </summary>
    Dim SwingFlip As Boolean = False '連続かかった場合防止のためのフラグ
    ''' <summary>
    ''' Stays in 1..4 and indexes five-slot flag arrays whose slot 0 is never read.
    ''' </summary>
    Dim LEDState As Integer = 1 '現在のLEDの点灯状況
    Dim ZAccel As Single
    Dim SQ As New ArrayList 'サンプリングキュー
    ''' <summary>
    ''' Caps all four sample queues, so each average covers at most the last ten reports.
    ''' </summary>
    Const SAMPLE_MAX As Integer = 10  'キューサイズ
    Dim rotateRad As Double
    Dim rotateDeg As Integer
    Dim dSize As Double = 0
    Dim dSQ As New ArrayList


    'Delegate宣言（別スレッドからのコントロール変更用）
    Private Delegate Sub UpdateWiimoteStateDelegate(ByVal args As WiimoteChangedEventArgs)
    Private Delegate Sub UpdateExtensionChangedDelegate(ByVal args As WiimoteExtensionChangedEventArgs)

    '/*************************ここから*****wiimote**二軸*****************************************/
    Dim avPA As New ArrayList  '平均傾き程制御
    ''' <summary>
    ''' Hold the last ten pitch and roll angles in degrees for the averages that produce rP and rR.
    ''' </summary>
    Dim avRA As New ArrayList
    Dim rP As Integer
    Dim rR As Integer
    '直接制御
    Dim outputFlag(4) As Boolean
    ''' <summary>
    ''' Slots 1..4 mark roll below -5, pitch above 5, pitch below -5 and roll above 5; bupFlag keeps
    ''' a copy of the last set.
    ''' </summary>
    Dim bupFlag(4) As Boolean


    '/************************ここまで******Wiimote*****二軸*****************************************/

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '初期化
        AddHandler wm.WiimoteChanged, AddressOf wm_WiimoteChanged '非同期用コールバック登録
        ' The handlers are attached before Connect so reports that arrive right after connecting
        ' reach the form.
        AddHandler wm.WiimoteExtensionChanged, AddressOf wm_WiimoteExtensionChanged
        wm.Connect() 'Wiimote検出

        '加速度データ取得　二軸使用 
        wm.SetReportType(Wiimote.InputReport.IRAccel, True)
        'Lv3 
        wm.SetLEDs(False, True, True, False)
    End Sub

    Private Sub Form1_FormClosed(ByVal sender As System.Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        '閉じたフォームにレポートを渡さない
        RemoveHandler wm.WiimoteChanged, AddressOf wm_WiimoteChanged
        RemoveHandler wm.WiimoteExtensionChanged, AddressOf wm_WiimoteExtensionChanged
        ' The handlers are removed first so the library does not BeginInvoke onto a form that is
        ' closing.
        wm.Disconnect()
    End Sub


    ''' <summary>
    ''' エクステンションが取り付けられたら、レポートタイプを変更する
    ''' </summary>
    ''' <param name="args">変更後のエクステンションの情報が入っている</param>
    Private Sub UpdateExtensionChanged(ByVal args As WiimoteExtensionChangedEventArgs)
        If args.Inserted Then
            ' When an extension is inserted, the remote switches to the report that also carries
            ' extension data, and it switches back when the extension is removed.
            wm.SetReportType(Wiimote.InputReport.IRExtensionAccel, True)
        Else
            wm.SetReportType(Wiimote.InputReport.IRAccel, True)
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through BeginInvoke, so it can set the labels directly.
    ''' </summary>
    Private Sub UpdateWiimoteState(ByVal args As WiimoteChangedEventArgs)
        '渡されたデータ
        Dim ws As WiimoteState = args.WiimoteState

        If ws.ButtonState.A Then
            Label1.Text &= "+"

        End If


        If ws.AccelState.Y >= 2.8 And SwingFlip = False Then
            Ymax = ws.AccelState.Y
            Label2.Text = "最高加速度:" & Ymax
            ' Label3 must already hold integer text or CInt throws.
            Label3.Text = CInt(Label3.Text) + 1
            SwingFlip = True
            ' SwingFlip is already True here, so an update that DoEvents runs now cannot count
            ' this swing again.
            Application.DoEvents()
            ' Cycles 1→2→3→4→1; for example, 4 goes back to 1.
            If LEDState = 4 Then
                LEDState = 1
            Else
                LEDState += 1
            End If

            Dim LEDFlag(4) As Boolean
            ' The new array is all False, so exactly one LED is lit.
            LEDFlag(LEDState) = True
            wm.SetLEDs(LEDFlag(1), LEDFlag(2), LEDFlag(3), LEDFlag(4))

            '振動
            wm.SetRumble(True)
            ' The remote rumbles for 25 ms, blocking the UI thread, and then returns to the
            ' checkbox setting.
            System.Threading.Thread.Sleep(25)
            wm.SetRumble(CheckBox1.Checked)
        ElseIf ws.AccelState.Y <= 2.8 Or ws.AccelState.Z > 2.5 Then
            Ymax = 0
            SwingFlip = False
        End If

        '角度変換（傾き）
        '0除算対策
        Dim Y As Double
        If ws.AccelState.Y = 0 Then
            Y = 0.00000001
        Else
            Y = ws.AccelState.Y
        End If
        ' The result is in radians. Y=0.49 with gX=0.98 gives 0.5236 rad, which becomes -30
        ' degrees after the negation below.
        Y = Math.Asin(Y / gX)
        rotateRad = -Y

        '角度へ変換
        Y = -Y * (180 / 3.141592)
        'エラー対策
        If Not (Y > -200000000) Then '大きい値や計算できない値だとエラーになるので強制的に0へ変換
            ' Any comparison with NaN is false, so an Asin of an out-of-range value ends up as 0
            ' here.
            Y = 0
        End If

        '移動平均処理
        SQ.Add(CInt(Y))
        ' The newest value is added and the oldest dropped, keeping ten samples.
        If SQ.Count > SAMPLE_MAX Then SQ.RemoveAt(0)
        Dim AV As Integer = 0
        For Each sample As Integer In SQ
            AV = AV + sample
        Next
        ' The result is rounded into the Integer.
        AV = AV / SQ.Count

        ' Only the upper side is clamped; negative averages pass unchanged.
        If AV > 90 Then
            AV = 90
        End If

        rotateDeg = AV
        Label6.Text = AV.ToString


        'end
        '/**************************** ここまでY軸二軸程制御 ****************************/

        ZAccel = ws.AccelState.Z

        '奥行値
        dSize = ws.AccelState.X

        '移動平均処理
        dSQ.Add(ws.AccelState.X)
        ' dSize ends as the mean of the last ten raw X values; the raw value set above is
        ' overwritten.
        If dSQ.Count > SAMPLE_MAX Then dSQ.RemoveAt(0)
        Dim AVV As Double = 0
        For Each dSample As Double In dSQ
            AVV = AVV + dSample
        Next
        AVV = AVV / dSQ.Count
        dSize = AVV


        '/*********************************ここから********************旧二軸*****************************/
        Dim DAnglePitch As Double = 0
        Dim DAngleRoll As Double = 0
        Dim AnglePitch As Double = 0
        Dim AngleRoll As Double = 0
        Dim i As Integer
        Dim y0 As Double = ws.AccelState.Y
        Dim x0 As Double = ws.AccelState.X
        For i = 1 To 4
            outputFlag(i) = False
        Next

        Dim zeroAngleAcc As Integer = 0
        Dim yDirAngle As Integer = 45
        Dim yDirTh As Integer = 5
        '0割対策
        If y0 = 0 Then y0 = zeroAngleAcc
        If x0 = 0 Then x0 = zeroAngleAcc

        '軸の傾き角を求める
        DAnglePitch = -Math.Asin(y0 / gX)
        ' Roll divides by gX·cos(pitch). With y0=0 and x0=0.49, pitch is 0 and roll is Asin(0.5) =
        ' 30 degrees.
        DAngleRoll = Math.Asin(x0 / (gX * Math.Cos(DAnglePitch)))

        AnglePitch = (180 / Math.PI) * DAnglePitch
        AngleRoll = (180 / Math.PI) * DAngleRoll

        '配列追加
        avPA.Add(AnglePitch)
        avRA.Add(AngleRoll)

        'なんか貯まったら古いの消す.今回10固定
        If avPA.Count > SAMPLE_MAX Then avPA.RemoveAt(0)
        If avRA.Count > SAMPLE_MAX Then avRA.RemoveAt(0)

        ' Each stored Double is converted to Integer by For Each. A NaN angle throws on that
        ' conversion, and the empty Catch then leaves rP and rR at their previous values until the
        ' NaN leaves the ten-sample queue.
        Try
            '+値がバウンドした時対策
            Dim tmpiia As Double = zeroAngleAcc
            Dim tmpii As Integer

            'ピッチについて
            For Each tmpii In avPA
                tmpiia = tmpiia + tmpii
            Next
            tmpiia = CInt(tmpiia / avPA.Count)

            ' The average is clamped to ±45, and beyond ±5 a direction flag is set. An average of
            ' 12 sets flag 2; an average of 60 becomes 45.
            If tmpiia > yDirAngle Then
                tmpiia = yDirAngle
            ElseIf tmpiia < -yDirAngle Then
                tmpiia = -yDirAngle
            End If
            If tmpiia > yDirTh Then
                outputFlag(2) = True
            ElseIf tmpiia < -yDirTh Then
                outputFlag(3) = True
            End If

            rP = CInt(tmpiia)

            'ロールについて
            tmpiia = zeroAngleAcc
            For Each tmpii In avRA
                tmpiia = tmpiia + tmpii
            Next
            tmpiia = CInt(tmpiia / avRA.Count)

            If tmpiia > yDirAngle Then
                tmpiia = yDirAngle
            ElseIf tmpiia < -yDirAngle Then
                tmpiia = -yDirAngle
            End If
            If tmpiia > yDirTh Then
                outputFlag(4) = True
            ElseIf tmpiia < -yDirTh Then
                outputFlag(1) = True
            End If

            rR = CInt(tmpiia)

        Catch ex As Exception
        End Try
        ' The labels are always set, showing the old values if the Try block failed.
        Rlabel.Text = rR
        Plabel.Text = rP

        bupFlag(1) = outputFlag(1)
        bupFlag(2) = outputFlag(2)
        bupFlag(3) = outputFlag(3)
        bupFlag(4) = outputFlag(4)

        '/*********************************ここまで******旧二軸*****************************/


        'バッテリー
        If ws.Battery > &HC8 Then
            Label4.Text = &HC8
        Else
            Label4.Text = Fix(ws.Battery)
        End If

        'バッテリー(mA)に変換 
        Dim batteryLevel As Single = 4800.0F * (ws.Battery / 48.0F) / 192.0F
        Label5.Text = batteryLevel.ToString("F")

    End Sub
    ''' <summary>
    ''' Wiimoteの状態が変わったときに呼ばれる
    ''' </summary>
    ''' <param name="sender">イベントの発生源</param>
    ''' <param name="args">変更後のWiimoteの状態</param>
    ''' <remarks></remarks>
    Private Sub wm_WiimoteChanged(ByVal sender As Object, ByVal args As WiimoteChangedEventArgs)
        '別スレッド対策
        BeginInvoke(New UpdateWiimoteStateDelegate(AddressOf UpdateWiimoteState), New Object() {args})
    End Sub

    ''' <summary>
    ''' エクステンションが変わったときに呼ばれる
    ''' </summary>
    ''' <param name="sender">イベントの発生源</param>
    ''' <param name="args">変更後のエクステンションの内容</param>
    ''' <remarks></remarks>
    Private Sub wm_WiimoteExtensionChanged(ByVal sender As Object, ByVal args As WiimoteExtensionChangedEventArgs)
        ' BeginInvoke returns at once, so the library's thread does not wait for the UI.
        BeginInvoke(New UpdateExtensionChangedDelegate(AddressOf UpdateExtensionChanged), New Object() {args})
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Meant to be pressed while the remote is held still, so later Asin divisions use the
        ' measured Z.
        gX = ZAccel
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        '初期化
        Button2.Enabled = False
        Dx_Init()
        Dx_ChangeWindowMode(0)
        ' Drawing goes to the back buffer, and Dx_ScreenFlip shows it once per frame.
        Dx_SetDrawScreen(DX_SCREEN_BACK)
        Dx_SetDrawBlendMode(DX_BLENDMODE_NOBLEND, 128)


        '画像ロード

        Dim bg As Integer = Dx_LoadGraph("bg2.png")
        Dim body As Integer = Dx_LoadGraph("body2.png")
        Dim Frontarm As Integer = Dx_LoadGraph("front.png")
        Dim Sidearm As Integer = Dx_LoadGraph("side.png")

        Dx_ChangeFontType(DX_FONTTYPE_ANTIALIASING_EDGE)
        Dx_SetFontSize(25)

        While Not IsDisposed
            ' The loop runs until the form is closed. This call lets queued BeginInvoke updates run
            ' and change rP, rR and rotateDeg while drawing.
            Application.DoEvents()

            '描画初期化
            Dx_SetDrawBright(255)
            Dx_ClsDrawScreen(0)

            '背景描画
            Dx_DrawGraph(0, 0, bg, False)

            'こっち向いてアームクラッシャー
            Dx_DrawRotaGraph(200, CInt(100 + wm.WiimoteState.AccelState.Z * 100), 1.0, rP * (3.141592 / 180), Sidearm, True, False)
            Dx_DrawRotaGraph(500, 200, 1.0, rR * (3.141592 / 180), Frontarm, True, False)

            If wm.WiimoteState.ButtonState.B Then
                ' rotateDeg is shown with two digits, for example 07.
                Dx_DrawString(20, 20, "ただいま " & rotateDeg.ToString("00") & " 度♪", Dx_RGB(255, 255, 255))
            End If
            If wm.WiimoteState.ButtonState.A Then
                Dx_DrawString(20, 50, "巫女♪", Dx_RGB(255, 64, 64))

            End If
            Dx_ScreenFlip()
            ' Waits 25 ms each frame, on top of the drawing time.
            Dx_WaitTimer(25)

            'キー操作
            If Dx_CheckHitKey(DX_KEY_INPUT_Q) = 1 Then
                End
            End If

            '音楽操作
            If Dx_CheckHitKey(DX_KEY_INPUT_P) = 1 Then
                ' P starts the music in the background and S stops it; both are checked once per
                ' frame.
                Dx_PlayMusic("test.mp3", DX_PLAYTYPE_BACK)
            End If

            If Dx_CheckHitKey(DX_KEY_INPUT_S) = 1 Then
                Dx_StopMusic()
            End If
        End While
        ' The form is closed. DoEvents may have taken the message that ends the program, so it
        ' ends here, as on Q.
        End

    End Sub

    ''' <summary>
    ''' 振動のON OFF
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        'チェック状態によって
        wm.SetRumble(CheckBox1.Checked)
    End Sub

    ''' <summary>
    ''' LED変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The loop body runs only once because of Exit Sub, advancing the LED with the same 1→4
        ' cycle used for swings.
        While (True)
            'LED状態変更
            If LEDState = 4 Then
                LEDState = 1
            Else
                LEDState += 1
            End If
            Dim LEDFlag(4) As Boolean
            ' Every slot is set explicitly, so only the LEDState LED is on.
            For i As Integer = 1 To 4
                If i = LEDState Then
                    LEDFlag(i) = True
                Else
                    LEDFlag(i) = False
                End If
            Next

            wm.SetLEDs(LEDFlag(1), LEDFlag(2), LEDFlag(3), LEDFlag(4))
            Application.DoEvents()
            Exit Sub
        End While
    End Sub
End Class
