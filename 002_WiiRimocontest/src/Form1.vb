' Connects to a Wii Remote through WiimoteLib and turns its reports into on-screen readings.
' Library events are forwarded with BeginInvoke so that UpdateWiimoteState and
' UpdateExtensionChanged run on the form's thread, where they can touch the labels. Each report
' can count one swing when Y crosses a threshold, which also moves the lit LED and pulses rumble.
' Each report then turns Z into a tilt angle averaged over the last two samples and shows battery
' figures. The angle divides by gX, which Button1 resets to the latest raw Z that each report
' stores in ZAccel.
Imports WiimoteLib
Public Class Form1
    'Delegate用サブの宣言
    Private Delegate Sub UpdateWiimoteStateDelegate(ByVal args As WiimoteChangedEventArgs)
    Private Delegate Sub UpdateExtensionChangedDelegate(ByVal args As WiimoteExtensionChangedEventArgs)

    'WiiRimote操作用オブジェクト
    Private wm As New Wiimote
    ''' <summary>
    ''' Divisor for the tilt angle: Z equal to gX gives 0 degrees, and Button1 replaces it.
    ''' </summary>
    Private gX As Double = 0.98
    Private Ymax As Double = 0
    ''' <summary>
    ''' True while a counted swing is still above the threshold, so one swing is counted once.
    ''' </summary>
    Private SwingFlip As Boolean = False
    ''' <summary>
    ''' Which of LEDs 1 to 4 was lit last; the first swing moves it to 2.
    ''' </summary>
    Private LEDState As Integer = 1
    Private ZAccel As Single                    'WiiRimoteの高さ
    Private SQ As New ArrayList()               '移動平均をとるための配列
    Const SAMPLE_MAX = 2                        'サンプル数

    ''' <summary>
    ''' Handlers are attached before Connect so that reports arriving right after connecting reach
    ''' the form.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' イベントハンドラの追加
        AddHandler wm.WiimoteChanged, AddressOf wm_WiimoteChanged
        AddHandler wm.WiimoteExtensionChanged, AddressOf wm_WiimoteExtensionChanged
        ' Wiiリモートとの接続
        wm.Connect()
        ' レポートの更新設定
        wm.SetReportType(Wiimote.InputReport.IRAccel, True)
        ' LED の点灯
        wm.SetLEDs(False, True, True, False)
    End Sub

    Private Sub Form1_FormClosed(ByVal sender As System.Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' 閉じたフォームにレポートを渡さない
        RemoveHandler wm.WiimoteChanged, AddressOf wm_WiimoteChanged
        RemoveHandler wm.WiimoteExtensionChanged, AddressOf wm_WiimoteExtensionChanged
        wm.Disconnect()
    End Sub


    'Wiiの拡張機器変更
    Private Sub UpdateExtensionChanged(ByVal args As WiimoteExtensionChangedEventArgs)
        ' With an extension inserted, the report type switches to one that includes extension
        ' data; on removal it returns to the type set at load.
        If args.Inserted Then
            ' Nunchuk の場合
            wm.SetReportType(Wiimote.InputReport.IRExtensionAccel, True)
        Else
            ' デフォルトにする
            wm.SetReportType(Wiimote.InputReport.IRAccel, True)
        End If
    End Sub
    Private Sub UpdateWiimoteState(ByVal args As WiimoteChangedEventArgs)
        Dim ws As WiimoteState = args.WiimoteState
        'A
        If ws.ButtonState.A = True Then
            Label1.Text &= "+"
        End If


        'Y軸の力速度
        If ws.AccelState.Y >= 2.8 And SwingFlip = False Then                        'Y軸の加速度2.8を超え かつ 1回の振動を捉えていた場合
            ' Entered only when Y is at least 2.8 and no swing is pending; later reports stay out
            ' until the ElseIf clears SwingFlip.
            Ymax = ws.AccelState.Y
            Label2.Text = "最高加速度:" & Ymax
            ' Label3 must already hold an integer, or CInt throws.
            Label3.Text = (CInt(Label3.Text) + 1).ToString
            SwingFlip = True

            '画面の更新だけするためのコード
            Application.DoEvents()

            'LED１～４の状態設定
            If LEDState = 4 Then
                LEDState = 1
            Else
                LEDState += 1
            End If

            ' Index 0 is never used, so LEDFlag(1) to LEDFlag(4) line up with LEDs 1 to 4.
            Dim LEDFlag(4) As Boolean
            For i As Integer = 1 To 4
                If i = LEDState Then
                    LEDFlag(i) = True
                Else
                    LEDFlag(i) = False
                End If
            Next i

            ' LED の点灯
            wm.SetLEDs(LEDFlag(1), LEDFlag(2), LEDFlag(3), LEDFlag(4))

            '振動の設定
            wm.SetRumble(True)
            ' The pause runs on the form's thread, so the UI stalls for about 25 ms per swing.
            System.Threading.Thread.Sleep(25)

            wm.SetRumble(False)


        ElseIf ws.AccelState.Y <= 2.8 Or ws.AccelState.Z > 2.5 Then             'Y軸が2.8を下回りました
            ' Y of 2.8 or less, or Z above 2.5, re-arms swing detection.
            Ymax = 0                                                            '元に戻る（初期化）
            SwingFlip = False
        End If

        '一度でもWリモコンが0になったら真値を求められないので真値変換アルゴリズムをここに挟む
        Dim Zt As Double                                                        'Wiiリモコンの真値を求めるための変数
        If ws.AccelState.Z = 0 Then                                             'WiiリモコンのZがゼロの場合
            ' A near-zero value makes the angle come out at about 90 degrees instead of the
            ' division using zero.
            Zt = 0.00000001
            Ymax = 0
        Else                                                                    'それ以外の場合はしっかり数を代入
            Zt = ws.AccelState.Z
        End If

        '俯角θを求めるアルゴリズム
        Zt = Math.Acos(Zt / gX)                                                 'ラジアン
        Zt = Zt * (180 / 3.141592)                                              '角度に変換θ=deg×(180/π)
        ' When Z/gX lies outside -1 to 1, Math.Acos returns NaN, and NaN fails this comparison, so
        ' it becomes 0.
        If Zt > -200000000 Then                                                 'マイナス二億以下なら
        Else
            Zt = 0                                                              'なんか出てはいけない数だった場合
        End If

        '移動平均フィルター
        SQ.Add(CInt(Zt))                                                        '移動平均フィルタ用配列にZtを代入
        ' Keeps only the newest SAMPLE_MAX angles.
        If SQ.Count > SAMPLE_MAX Then SQ.RemoveAt(0)                            'SQ配列のカウントが規定数を超えた場合、先頭の要素を削除（二つ目の要素を先頭へ移す）
        Dim Zsqt As Integer = 0
        For Each i As Integer In SQ
            Zsqt += i
        Next
        ' Assigning the Double quotient to an Integer rounds half to even, so 60 and 61 display as
        ' 60.
        Zsqt = Zsqt / SQ.Count                                                  '配列の合計を要素数で割る
        Label6.Text = Zsqt.ToString                                             'ラベルに平均値を代入

        '所在をグローバルに保管
        ZAccel = ws.AccelState.Z

        If ws.Battery > 200 Then
            Label4.Text = 200
        Else
            Label4.Text = Fix(ws.Battery)
        End If

        'バッテリーパーセンテージ
        Dim Vfloat As Single
        ' Works out to Battery × 100 / 192, so 96 shows "50.00".
        Vfloat = 4800 * (ws.Battery / 48.0F) / 192.0F
        Label5.Text = Vfloat.ToString("F")

    End Sub

    'Wiiコントロール
    Private Sub wm_WiimoteChanged(ByVal [sender] As Object, ByVal args As WiimoteChangedEventArgs)
        ' Raised on the library's thread; BeginInvoke queues the update without waiting for it.
        BeginInvoke(New UpdateWiimoteStateDelegate(AddressOf UpdateWiimoteState), New Object() {args})
    End Sub
    Private Sub wm_WiimoteExtensionChanged(ByVal sender As Object, ByVal args As WiimoteExtensionChangedEventArgs)
        BeginInvoke(New UpdateExtensionChangedDelegate(AddressOf UpdateExtensionChanged), New Object() {args})
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Uses the Z stored by the last report; if it is 0, every later angle becomes NaN and
        ' shows 0.
        gX = ZAccel
    End Sub
End Class
