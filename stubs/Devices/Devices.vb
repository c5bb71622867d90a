' Stand-in for the two serial devices of the test bench: the photometer (ComFotometro) and the
' rotary table's motor controller (ComMotor). One process plays both on the far ends of two pty
' pairs (start.sh makes them): Devices.exe <photometer far end> <table far end>.
'
' Shared state: the table's physical angle. The photometer reads a simulated lamp at that angle:
'   E(a) = 20 + 980 * exp(-(d / 15)^2) lx, d = angle in degrees between the table and its physical
'   zero (0..180). Maximum 1000 lx at 0 deg, minimum 20 lx at 180 deg, half maximum at about
'   +-12.5 deg (divergence about 25 deg).
' Speed: a move, home, jog or J runs at its ordered speed taken as deg/s and bounded to 5..90 deg/s
' (ramps ignored). 90 keeps two PFB reads ~20 ms apart under the 3 deg the program's position read
' accepts. After LOG ON the table also turns by itself at 10 deg/s and a "POS=<deg>" LF line is
' pushed every 100 ms; LOG OFF stops both.
' SERIALNO answers 700123456, none of the numbers the program accepts, so its licence check refuses
' this table. Replies come at once, end CR LF, carry no echo or prompt; set commands answer nothing.
Module Devices
    Private Const SERIAL_NUMBER As String = "700123456"
    Private Const MIN_DEG_S As Double = 5, MAX_DEG_S As Double = 90, MANUAL_DEG_S As Double = 10

    Private ReadOnly Gate As New Object
    Private ReadOnly Clock As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
    Private LastT As Double
    Private PosAbs As Double        ' physical angle in millidegrees, not wrapped
    Private Target As Double
    Private Rate As Double          ' millidegrees per second, signed for J and VJOG
    Private Mode As Integer         ' 0 at rest, 1 motion task or J, 2 homing, 3 jog
    Private Speed As Double         ' ordered speed, answered by V while moving
    Private Zero As Double          ' physical millidegrees of the relative zero (NREF 0)
    Private NrefMode As String = "1"
    Private Enabled As Boolean = True
    Private Manual As Boolean
    Private HomeSpeed As Double = 100
    Private OrderDist As Double, OrderVel As Double, OrderType As String = "8192"
    Private TableOut As FileStream

    Sub Main(args As String())
        Dim phoOut = New FileStream(args(0), FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        TableOut = New FileStream(args(1), FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        Dim t1 As New Thread(Sub() Serve(args(0), AddressOf Photometer, phoOut))
        Dim t2 As New Thread(Sub() Serve(args(1), AddressOf Table, TableOut))
        t1.Start()
        t2.Start()
        Console.WriteLine("Devices ready")
        Do
            Thread.Sleep(100)
            Dim line As String = Nothing
            SyncLock Gate
                Advance()
                If Manual Then line = "POS=" & (RelMilli() / 1000).ToString("0.0", CultureInfo.InvariantCulture) & vbLf
            End SyncLock
            If line IsNot Nothing Then Send(TableOut, line)
        Loop
    End Sub

    ' Reads lines ended by CR and/or LF and writes the handler's reply, if any.
    Private Sub Serve(path As String, handler As Func(Of String, String), output As FileStream)
        Try
            Dim input As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
            Dim line As New StringBuilder
            Dim buf(255) As Byte
            Do
                Dim n = input.Read(buf, 0, buf.Length)
                If n <= 0 Then Thread.Sleep(10)
                For i = 0 To n - 1
                    Dim c = ChrW(buf(i) And &H7F)
                    If c = vbCr OrElse c = vbLf Then
                        If line.Length > 0 Then
                            Dim reply = handler(line.ToString())
                            line.Clear()
                            If reply <> "" Then Send(output, reply)
                        End If
                    Else
                        line.Append(c)
                    End If
                Next
            Loop
        Catch ex As Exception
            Console.WriteLine("Devices: " & path & ": " & ex.Message)
            Environment.Exit(1)
        End Try
    End Sub

    Private Sub Send(output As FileStream, text As String)
        Dim b = Encoding.ASCII.GetBytes(text)
        SyncLock output
            output.Write(b, 0, b.Length)
            output.Flush()
        End SyncLock
    End Sub

    ' Photometer: the init frame (chars 4-5 "54") gets the ready frame, a measurement request
    ' (chars 4-5 "10") a measurement frame; nothing else is answered.
    Private Function Photometer(frame As String) As String
        Select Case Mid(frame, 4, 2)
            Case "54"
                Return PhotometerFrame("0054" & "1   ")
            Case "10"
                Dim lux As Double
                SyncLock Gate
                    Advance()
                    Dim a = (PosAbs / 1000) Mod 360
                    If a < 0 Then a += 360
                    Dim d = Math.Min(a, 360 - a)
                    lux = 20 + 980 * Math.Exp(-(d / 15) ^ 2)
                End SyncLock
                ' Four digits and exponent e: value = digits x 10^(e-4).
                Dim e = CInt(Math.Floor(Math.Log10(lux))) + 1
                Dim digits = CInt(Math.Round(lux / 10 ^ (e - 4)))
                If digits >= 10000 Then digits = CInt(Math.Round(digits / 10)) : e += 1
                ' Chars 6-9: origin, error (blank), lamp, battery; 10 sign; 11-14 digits; 15 exponent.
                Return PhotometerFrame("0010" & "0 00" & "+" & digits.ToString("0000") & e.ToString())
        End Select
        Return ""
    End Function

    Private Function PhotometerFrame(body As String) As String
        Dim bcc = 3
        For Each c In body
            bcc = bcc Xor AscW(c)
        Next
        Return Chr(2) & body & Chr(3) & bcc.ToString("X2") & vbCrLf
    End Function

    ' Table controller: one command per line; queries answer "<value>" CR LF.
    Private Function Table(command As String) As String
        Dim w = command.Trim().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        If w.Length = 0 Then Return ""
        Dim arg As Double = 0
        If w.Length > 1 Then Double.TryParse(w(1), NumberStyles.Float, CultureInfo.InvariantCulture, arg)
        SyncLock Gate
            Advance()
            Select Case w(0).ToUpperInvariant()
                Case "SERIALNO" : Return SERIAL_NUMBER & vbCrLf
                Case "VLIM" : Return "3000" & vbCrLf
                Case "V" : Return If(Mode = 0, 0, Speed).ToString(CultureInfo.InvariantCulture) & vbCrLf
                Case "PFB" : Return RelMilli().ToString() & vbCrLf
                Case "STAT" : Return If(Enabled, "H0000", "H0001") & vbCrLf
                Case "STATUS" : Return String.Format("H{0:X4} H0000 H0000 H0000 H{1:X4}", If(Enabled, 0, 2), (TrjBits() >> 16) Or If(Mode = 0, 0, 1)) & vbCrLf
                Case "TRJSTAT" : Return "H" & TrjBits().ToString("X8") & vbCrLf
                Case "STATIO" : Return "0 0 0 0 " & If(Enabled, "1", "0") & " 0 0" & vbCrLf
                Case "ERRCODE" : Return "no errors" & vbCrLf
                Case "STATCODE" : Return "no warnings" & vbCrLf
                Case "LOG"
                    ' "ok" satisfies both of the program's checks: ToUpper.Contains("OK") and Contains("ok").
                    Manual = w.Length > 1 AndAlso w(1).ToUpperInvariant() = "ON"
                    Return "ok" & vbCrLf
                Case "NREF"
                    If w.Length = 1 Then Return NrefMode & vbCrLf
                    NrefMode = w(1)
                    Zero = If(w(1) = "0", Math.Round(PosAbs), 0)
                Case "EN" : Enabled = True
                Case "DIS" : Halt() : Enabled = False
                Case "COLDSTART" : Halt() : Enabled = False : Manual = False
                Case "STOP" : Halt()
                Case "VREF" : HomeSpeed = arg
                Case "MH" : StartMove(2, Nearest(Zero), HomeSpeed)
                Case "ORDER"
                    If w.Length >= 5 Then
                        Double.TryParse(w(2), NumberStyles.Float, CultureInfo.InvariantCulture, OrderDist)
                        Double.TryParse(w(3), NumberStyles.Float, CultureInfo.InvariantCulture, OrderVel)
                        OrderType = w(4)
                    End If
                Case "MOVE"
                    If OrderType = "8195" Then
                        StartMove(1, PosAbs + OrderDist, OrderVel)
                    Else
                        StartMove(1, Nearest(Zero + OrderDist), OrderVel)
                    End If
                Case "VJOG" : Turn(3, arg)
                Case "J" : Turn(1, arg)
            End Select
        End SyncLock
        Return ""
    End Function

    ' Moves the table on to now. Called with Gate held.
    Private Sub Advance()
        Dim now = Clock.Elapsed.TotalSeconds
        Dim dt = now - LastT
        LastT = now
        If Mode = 0 Then
            If Manual Then PosAbs += MANUAL_DEG_S * 1000 * dt
        ElseIf Double.IsNaN(Target) Then
            PosAbs += Rate * dt
        ElseIf Math.Abs(Target - PosAbs) <= Rate * dt Then
            PosAbs = Target
            Mode = 0
        Else
            PosAbs += Math.Sign(Target - PosAbs) * Rate * dt
        End If
    End Sub

    Private Function Bound(v As Double) As Double
        Return Math.Max(MIN_DEG_S, Math.Min(MAX_DEG_S, Math.Abs(v))) * 1000
    End Function

    Private Sub StartMove(newMode As Integer, newTarget As Double, v As Double)
        If Not Enabled Then Return
        Target = newTarget
        Rate = Bound(v)
        Speed = Math.Abs(v)
        Mode = If(Target = PosAbs, 0, newMode)
    End Sub

    ' Continuous turn (J, or VJOG) until STOP; speed 0 stops.
    Private Sub Turn(newMode As Integer, v As Double)
        If Not Enabled Then Return
        If v = 0 Then Halt() : Return
        Target = Double.NaN
        Rate = Math.Sign(v) * Bound(v)
        Speed = v
        Mode = newMode
    End Sub

    Private Sub Halt()
        Mode = 0
        PosAbs = Math.Round(PosAbs)
    End Sub

    ' The same place as p (modulo a turn) reached the shorter way from here.
    Private Function Nearest(p As Double) As Double
        Dim d = (p - PosAbs) Mod 360000
        If d >= 180000 Then d -= 360000
        If d < -180000 Then d += 360000
        Return PosAbs + d
    End Function

    ' Position relative to the NREF zero, millidegrees 0..359999.
    Private Function RelMilli() As Long
        Dim r = CLng(Math.Round(PosAbs - Zero)) Mod 360000
        Return If(r < 0, r + 360000, r)
    End Function

    ' TRJSTAT bits: 2 finished, 16 motion task, 17 reference set, 18 home, 19 in position,
    ' 21 homing, 22 jog.
    Private Function TrjBits() As Integer
        Dim bits = 1 << 17
        Select Case Mode
            Case 0
                bits = bits Or (1 << 2) Or (1 << 19)
                If RelMilli() = 0 Then bits = bits Or (1 << 18)
            Case 1 : bits = bits Or (1 << 16)
            Case 2 : bits = bits Or (1 << 21)
            Case 3 : bits = bits Or (1 << 22)
        End Select
        Return bits
    End Function
End Module
