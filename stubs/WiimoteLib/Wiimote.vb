' Stand-in for the WiimoteLib library and the Wii Remote, which these machines cannot have.
' After Connect, and until Disconnect, a background thread reads report lines from standard
' input, each holding space-separated optional fields (accel=X,Y,Z buttons=A+B battery=N ir1=X,Y
' ir2=X,Y ext=1).
' SetLEDs, SetRumble and SetReportType print what the remote would show on standard output.
Imports System.Globalization
Imports System.Threading

Namespace WiimoteLib

    Public Class Wiimote
        Public Enum InputReport
            IRAccel
            IRExtensionAccel
        End Enum

        Public Event WiimoteChanged As EventHandler(Of WiimoteChangedEventArgs)
        Public Event WiimoteExtensionChanged As EventHandler(Of WiimoteExtensionChangedEventArgs)

        Private mState As New WiimoteState
        Private mConnected As Boolean

        Public ReadOnly Property WiimoteState As WiimoteState
            Get
                Return mState
            End Get
        End Property

        ''' <summary>
        ''' Never fails and needs no device, whereas the real WiimoteLib Connect looks for a Wii
        ''' Remote over HID and throws when none is found.
        ''' </summary>
        Public Sub Connect()
            mConnected = True
            Dim reader As New Thread(AddressOf ReadReports)
            reader.IsBackground = True
            reader.Start()
        End Sub

        ' The line read after this ends the reading; no more reports are raised.
        Public Sub Disconnect()
            mConnected = False
        End Sub

        ''' <summary>
        ''' The continuous argument is ignored here. The real library sends it to the remote, where
        ''' it chooses between reports on every interval and reports only when data changes.
        ''' </summary>
        Public Sub SetReportType(ByVal type As InputReport, ByVal continuous As Boolean)
            Console.WriteLine("ReportType " & type.ToString())
        End Sub

        Public Sub SetLEDs(ByVal led1 As Boolean, ByVal led2 As Boolean, ByVal led3 As Boolean, ByVal led4 As Boolean)
            SyncLock Me
                mState.LEDs = Bit(led1) & Bit(led2) & Bit(led3) & Bit(led4)
                Console.WriteLine("LEDs " & mState.LEDs)
            End SyncLock
        End Sub

        Public Sub SetRumble(ByVal rumble As Boolean)
            SyncLock Me
                mState.Rumble = rumble
                Console.WriteLine("Rumble " & Bit(rumble))
            End SyncLock
        End Sub

        ' Each line becomes a new WiimoteState, so a handler queued for one report sees that report.
        Private Sub ReadReports()
            Dim line As String = Console.In.ReadLine()
            While line IsNot Nothing AndAlso mConnected
                Dim ws As WiimoteState
                Dim changed As Boolean = False
                Dim extension As WiimoteExtensionChangedEventArgs = Nothing
                SyncLock Me
                    ws = mState.Copy()
                End SyncLock
                For Each field As String In line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                    Dim pair() As String = field.Split(New Char() {"="c}, 2)
                    Dim value As String = If(pair.Length > 1, pair(1), "")
                    Select Case pair(0)
                        Case "ext"
                            extension = New WiimoteExtensionChangedEventArgs(value = "1")
                            Continue For
                        Case "accel"
                            Dim parts() As String = value.Split(","c)
                            ws.AccelState.X = Number(parts(0))
                            ws.AccelState.Y = Number(parts(1))
                            ws.AccelState.Z = Number(parts(2))
                        Case "buttons"
                            Dim held() As String = value.Split("+"c)
                            ws.ButtonState.A = held.Contains("A")
                            ws.ButtonState.B = held.Contains("B")
                            ws.ButtonState.Home = held.Contains("Home")
                            ws.ButtonState.Plus = held.Contains("Plus")
                            ws.ButtonState.Minus = held.Contains("Minus")
                            ws.ButtonState.One = held.Contains("One")
                            ws.ButtonState.Two = held.Contains("Two")
                        Case "battery"
                            ws.Battery = Number(value)
                        Case "ir1"
                            ReadPoint(value, ws.IRState.Found1, ws.IRState.RawX1, ws.IRState.RawY1, ws.IRState.X1, ws.IRState.Y1)
                        Case "ir2"
                            ReadPoint(value, ws.IRState.Found2, ws.IRState.RawX2, ws.IRState.RawY2, ws.IRState.X2, ws.IRState.Y2)
                    End Select
                    changed = True
                Next
                If extension IsNot Nothing Then RaiseEvent WiimoteExtensionChanged(Me, extension)
                If changed Then
                    SyncLock Me
                        ws.LEDs = mState.LEDs
                        ws.Rumble = mState.Rumble
                        mState = ws
                    End SyncLock
                    RaiseEvent WiimoteChanged(Me, New WiimoteChangedEventArgs(ws))
                End If
                line = Console.In.ReadLine()
            End While
        End Sub

        ' An IR point: "-" when not found, else its raw camera position, also scaled to 0-1.
        Private Shared Sub ReadPoint(ByVal value As String, ByRef found As Boolean, ByRef rawX As Integer, ByRef rawY As Integer, ByRef x As Single, ByRef y As Single)
            found = value <> "-"
            If found Then
                Dim parts() As String = value.Split(","c)
                rawX = CInt(parts(0))
                rawY = CInt(parts(1))
                x = rawX / 1023.0F
                y = rawY / 767.0F
            End If
        End Sub

        Private Shared Function Bit(ByVal lit As Boolean) As String
            Return If(lit, "1", "0")
        End Function

        Private Shared Function Number(ByVal text As String) As Single
            Return Single.Parse(text, CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class WiimoteState
        Public ButtonState As ButtonState
        Public AccelState As AccelState
        Public IRState As IRState
        Public Battery As Single
        Friend LEDs As String = "0000"
        Friend Rumble As Boolean

        Friend Function Copy() As WiimoteState
            Return CType(MemberwiseClone(), WiimoteState)
        End Function
    End Class

    Public Structure ButtonState
        Public A, B, Home, Plus, Minus, One, Two As Boolean
    End Structure

    Public Structure AccelState
        Public X, Y, Z As Single
    End Structure

    Public Structure IRState
        Public Found1, Found2 As Boolean
        Public RawX1, RawY1, RawX2, RawY2 As Integer
        Public X1, Y1, X2, Y2 As Single
    End Structure

    Public Class WiimoteChangedEventArgs
        Inherits EventArgs
        Public ReadOnly WiimoteState As WiimoteState

        Public Sub New(ByVal state As WiimoteState)
            WiimoteState = state
        End Sub
    End Class

    Public Class WiimoteExtensionChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Inserted As Boolean

        Public Sub New(ByVal inserted As Boolean)
            Me.Inserted = inserted
        End Sub
    End Class

End Namespace
