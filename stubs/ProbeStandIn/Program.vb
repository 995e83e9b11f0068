' Stand-in for the water-quality probe (a device, not rebuilt). It speaks the probe's serial
' protocol on standard input/output, for running and testing the program without hardware:
'   socat PTY,link=/dev/ttyUSB0,raw,echo=0 EXEC:"mono ProbeStandIn.exe probe.ini"
' Every byte on stdin is a command from the program; replies go to stdout as raw bytes, flushed
' after each reply. Nothing else is ever written to stdout: diagnostics go to stderr (set
' PROBE_STANDIN_VERBOSE=1 to log every command). It runs until stdin closes.
' The protocol is the one in shared/probe-protocol.md, checked against the program's code.

Module Program
    Private Const ACK As Byte = 221
    Private Const WORKING As Byte = &H43   ' "C"
    Private Const DONE As Byte = &H44      ' "D"

    Private ReadOnly Factory_Slope As Integer = 592     ' pH slope x10 after a restore (59.2 mV/pH)
    Private ReadOnly Factory_Cell As Integer = 100      ' EC cell constant x100 after a restore

    Private input As Stream
    Private output As Stream
    Private errors As StreamWriter
    Private verbose As Boolean
    Private ReadOnly logged As New HashSet(Of String)()

    Private iniPath As String
    Private cfg As Settings

    ' Identity as last announced by 209; layouts follow it until the next identify.
    Private probeType As Integer
    Private probeSw As Integer
    Private appliedKey As String

    ' The calibration block, bytes 1..145 (index 0 unused).
    Private block(145) As Byte
    ' The probe's date (the system date until the program sends one with 225).
    Private dateDay, dateMonth, dateYear As Integer
    ' EC standard value used for the cell constant (block bytes 142-144 on PROBE_SW 3).
    Private ecValue As Integer
    Private tempOffset As Integer

    Private Class InputClosed
        Inherits Exception
    End Class

    Function Main(args As String()) As Integer
        errors = New StreamWriter(Console.OpenStandardError())
        errors.AutoFlush = True
        If args.Length < 1 Then
            errors.WriteLine("usage: mono ProbeStandIn.exe <probe.ini>")
            Return 2
        End If
        iniPath = args(0)
        verbose = Environment.GetEnvironmentVariable("PROBE_STANDIN_VERBOSE") = "1"

        input = Console.OpenStandardInput()
        output = Console.OpenStandardOutput()

        Dim today As DateTime = DateTime.Now
        dateDay = today.Day
        dateMonth = today.Month
        dateYear = today.Year Mod 100

        cfg = Settings.Load(iniPath)
        If cfg Is Nothing Then cfg = New Settings()
        Identify(False)

        Try
            Do
                Dim b As Integer = input.ReadByte()
                If b < 0 Then Exit Do
                Dim fresh As Settings = Settings.Load(iniPath)
                If fresh IsNot Nothing Then cfg = fresh
                If cfg.Silent Then
                    If verbose Then Log("silent, ignored " & b)
                    Continue Do
                End If
                If verbose Then Log("command " & b)
                Try
                    Handle(b)
                Catch ex As InputClosed
                    Exit Do
                Catch ex As IOException
                    Throw
                Catch ex As Exception
                    Log("error on command " & b & ": " & ex.ToString())
                End Try
            Loop
        Catch ex As IOException
            Log("i/o error: " & ex.Message)
            Return 1
        End Try
        Return 0
    End Function

    Public Sub Log(message As String)
        ' Each distinct message once, so a bad line in the file is not repeated at every re-read.
        If verbose OrElse logged.Add(message) Then errors.WriteLine("ProbeStandIn: " & message)
    End Sub

    Private ReadOnly Property Dual As Boolean
        Get
            Return probeType > 6
        End Get
    End Property

    Private Sub Handle(b As Integer)
        Select Case b
            Case Is < 208 : SendReading()
            Case 208
                ReadFollow()                       ' mode byte (PROBE_SW)
                Send(ACK)
            Case 209 : Identify(True)
            Case 210
                If Dual Then
                    RestoreAux(0)
                Else
                    SetEcStandard(5)               ' SC35
                End If
                Send(ACK)
            Case 211, 213, 227, 228, 234, 235, 236
                Restore(b)
                Send(ACK)
            Case 212 : CleanProbe()
            Case 214 : SendBlock()
            Case 216, 217, 219 To 224, 226, 233, 237 To 254 : Calibrate(b)
            Case 218 : SetSockets()
            Case 225 : SetDate()
            Case 229 : SetEcStandard(2) : Send(ACK)
            Case 230 : SetEcStandard(4) : Send(ACK)
            Case 231 : SetEcStandard(1) : Send(ACK)
            Case 232
                If Not Dual Then Restore(232)      ' single probes: AUX3 restore; dual: busy check
                Send(ACK)
            Case 255
                If Dual Then Send(ACK)             ' backdoor off
            Case Else
                If verbose Then Log("ignored " & b)
        End Select
    End Sub

    ' ---------------------------------------------------------------- identify and block

    ' Takes the identity from the settings; rebuilds the block when PSN, PSW or Sockets changed
    ' since it was last built. With reply True, answers 209.
    Private Sub Identify(reply As Boolean)
        Dim psn As Byte() = cfg.PSN
        Dim psw As Byte() = cfg.PSW
        probeType = ModelOf(psn(7), psn(8))
        probeSw = FirmwareOf(psw(0), psw(1), psw(2))
        Dim key As String = String.Join(",", psn) & "|" & String.Join(",", psw) & "|" & String.Join(",", cfg.Sockets)
        If key <> appliedKey Then
            BuildBlock()
            appliedKey = key
            If verbose Then Log("block built for Probe_type " & probeType & ", PROBE_SW " & probeSw)
        End If
        If Not reply Then Exit Sub
        Dim r(12) As Byte
        Array.Copy(psn, 0, r, 0, 9)
        Array.Copy(psw, 0, r, 9, 3)
        r(12) = Xor8(r, 0, 12)
        Send(r)
    End Sub

    Private Function ModelOf(p8 As Integer, p9 As Integer) As Integer
        Select Case p8 * 16 + p9
            Case &H30 : Return 1
            Case &H40, &H60 : Return 2
            Case &H50, &H70 : Return 3
            Case &H10, &H20 : Return 4
            Case &H59 : Return 5
            Case &H29 : Return 6
            Case &H53 : Return 7
            Case &H17, &H27 : Return 8
            Case &H8, &H28 : Return 9
        End Select
        Return 0
    End Function

    Private Function FirmwareOf(a As Integer, b As Integer, c As Integer) As Integer
        If a = 3 And b >= 5 Then Return 1
        If a = 4 And b = 0 And c < 7 Then Return 1
        If a = 4 And b = 0 Then Return 3
        If a = 4 And b >= 1 Then Return 2
        If a = 5 Then Return 3
        Return 0
    End Function

    Private Function BlockLength() As Integer
        If Dual Then Return 27
        If probeSw = 2 Then Return 100
        If probeSw = 3 Then Return 145
        Return 79
    End Function

    Private Sub BuildBlock()
        Array.Clear(block, 0, block.Length)
        ecValue = cfg.ECValue
        Dim d As Integer = cfg.CalDate(0), m As Integer = cfg.CalDate(1), y As Integer = cfg.CalDate(2)
        If m = 0 Then d = 0 : y = 0

        If Dual Then
            For Each i As Integer In New Integer() {1, 4, 7, 10, 16, 19, 22, 25}
                PutDate(i, d, m, y)
            Next
            block(13) = CByte(cfg.ECStd)
            block(14) = CByte(m And &HFF)
            block(15) = CByte(y And &HFF)
            Exit Sub
        End If

        PutDate(1, d, m, y)                        ' pH 4 / pH 10
        PutDate(4, d, m, y)                        ' pH 7
        PutDate(7, d, m, y)                        ' ORP
        For i As Integer = 11 To 71 Step 3         ' DO 100%, DO zero, EC, AUX1-6 points 1-3
            PutDate(i, d, m, y)
        Next
        block(10) = CByte(cfg.ECStd)
        For k As Integer = 0 To 5
            Dim t As Integer = cfg.Sockets(k)
            If t > 5 Then t += 10
            block(74 + k) = CByte(t)
        Next
        If probeSw = 2 Then
            For k As Integer = 0 To 5
                Dim v As Integer = cfg.Point2Std(k) And &HFFFFFF
                block(80 + 3 * k) = CByte(v >> 16)
                block(81 + 3 * k) = CByte((v >> 8) And &HFF)
                block(82 + 3 * k) = CByte(v And &HFF)
            Next
        End If
        If probeSw = 3 Then
            For k As Integer = 0 To 5
                PutU16(80 + 2 * k, Scaled(cfg.GS(k), 100, 65535))
            Next
            FactoryPh()
            FactoryDoEc()
            PutEcValue()
        End If
    End Sub

    Private Sub FactoryPh()
        PutSigned(92, 0)
        PutSigned(94, 0)
        PutU16(96, Factory_Slope)
        PutU16(98, Factory_Slope)
    End Sub

    Private Sub FactoryDoEc()
        PutU16(100, Factory_Cell)
        PutU16(102, 0)
        PutU16(104, 0)
    End Sub

    Private Sub PutEcValue()
        Dim v As Integer = ecValue And &HFFFFFF
        block(142) = CByte(v And &HFF)
        block(143) = CByte((v >> 8) And &HFF)
        block(144) = CByte(v >> 16)
    End Sub

    Private Sub PutDate(i As Integer, d As Integer, m As Integer, y As Integer)
        block(i) = CByte(d And &HFF)
        block(i + 1) = CByte(m And &HFF)
        block(i + 2) = CByte(y And &HFF)
    End Sub

    Private Sub Stamp(i As Integer)
        PutDate(i, dateDay, dateMonth, dateYear)
    End Sub

    Private Sub PutU16(i As Integer, v As Integer)
        block(i) = CByte(v And &HFF)
        block(i + 1) = CByte((v >> 8) And &HFF)
    End Sub

    ' Sign-magnitude, low byte first, sign in bit 7 of the high byte.
    Private Sub PutSigned(i As Integer, v As Integer)
        Dim m As Integer = Math.Min(Math.Abs(v), &H7FFF)
        block(i) = CByte(m And &HFF)
        block(i + 1) = CByte((m >> 8) Or If(v < 0, &H80, 0))
    End Sub

    Private Sub SendBlock()
        Dim n As Integer = BlockLength()
        Dim r(n) As Byte
        Array.Copy(block, 1, r, 0, n)
        r(n) = Xor8(r, 0, n)
        Send(r)
    End Sub

    ' ---------------------------------------------------------------- readings

    Private Sub SendReading()
        Dim r As Byte() = Frame(If(Dual, DualData(), SingleData()))
        If cfg.BadChecksum Then r(r.Length - 1) = CByte(r(r.Length - 1) Xor &HFF)
        Send(r)
    End Sub

    ' Data bytes D1..Dn (index 0 unused) plus their XOR.
    Private Function Frame(d As Integer()) As Byte()
        Dim n As Integer = d.Length - 1
        Dim r(n) As Byte
        For i As Integer = 1 To n
            r(i - 1) = CByte(d(i) And &HFF)
        Next
        r(n) = Xor8(r, 0, n)
        Return r
    End Function

    Private Function SingleData() As Integer()
        Dim d(38) As Integer
        Dim c As Settings = cfg
        Dim neg As Integer = If(c.Temperature < 0, 1, 0)
        Dim ec As Integer = Scaled(c.EC, 1, &H7FFFFF)
        Dim noEc As Integer = If(c.EC < 0, 1, 0)
        If noEc = 1 Then ec = 0

        If probeSw = 0 Then
            ' Temperature in tenths, sign in bit 2 of D8; D8 keeps only two EC bits.
            Dim t As Integer = Scaled(c.Temperature, 10, &HFFFF)
            d(7) = t >> 8
            d(2) = t And &HFF
            ec = NearestWithLowBits(ec, 3)
            d(8) = (ec And 3) Or (neg << 2)
        Else
            Dim t As Integer = Scaled(c.Temperature, 100, &H7FFF)
            d(7) = (t >> 8) Or (neg << 7)
            d(2) = t And &HFF
            d(8) = ec And &HFF
        End If
        d(1) = ((ec >> 16) And &H7F) Or (noEc << 7)
        d(3) = (ec >> 8) And &HFF

        Dim dox As Integer = Scaled(c.DOmg, 100, &H7FFF)
        d(9) = (dox >> 8) Or (If(c.DOCap, 1, 0) << 7)
        d(6) = dox And &HFF
        Dim sat As Integer = Scaled(c.DOSat, 10, &HFFFF)
        d(13) = sat >> 8
        d(12) = sat And &HFF

        Dim ph As Integer = Scaled(c.pH, 100, &H3FFF)
        d(4) = (ph >> 8) Or (If(c.pHRange, 1, 0) << 7)
        d(10) = ph And &HFF
        Dim mv As Integer = Scaled(c.pHmV, 10, &H7FFF)
        d(11) = (mv >> 8) Or (If(c.pHmV < 0, 1, 0) << 7)
        d(5) = mv And &HFF
        Dim orp As Integer = Scaled(c.ORP, 10, &H7FFF)
        d(14) = (orp >> 8) Or (If(c.ORP < 0, 1, 0) << 7)
        d(15) = orp And &HFF

        Dim depth As Integer = Scaled(c.Depth, 1, &HFFFF)
        d(16) = depth >> 8
        d(17) = depth And &HFF

        For k As Integer = 0 To 6
            Dim a As AuxReading = c.Aux(k)
            Dim i As Integer = 18 + 3 * k
            Dim v As Integer = 0
            Dim sign As Integer = 0
            If a.Places < 3 Then
                v = Scaled(a.Value, Math.Pow(10, a.Places), &H7FFFF)
                If a.Value < 0 And v > 0 Then sign = 1
            End If
            d(i) = (a.Trend << 6) Or (a.Places << 4) Or (sign << 3) Or (v >> 16)
            d(i + 1) = (v >> 8) And &HFF
            d(i + 2) = v And &HFF
        Next
        Return d
    End Function

    Private Function DualData() As Integer()
        Dim d(19) As Integer
        Dim c As Settings = cfg
        Dim neg As Integer = If(c.Temperature < 0, 1, 0)

        ' Temperature: D8 (high) and D2, in tenths on PROBE_SW 0, hundredths otherwise.
        Dim t As Integer
        If probeSw = 0 Then
            t = Scaled(c.Temperature, 10, &H3FF)
            d(8) = (t >> 8) Or (neg << 2)
        Else
            t = Scaled(c.Temperature, 100, &HFFF)
            d(8) = (t >> 8) Or (neg << 7) Or (If(c.Turbidity < 0, 1, 0) << 6)
        End If
        d(2) = t And &HFF

        Dim ec As Integer = Scaled(c.EC, 1, &H7FFFFF)
        Dim noEc As Integer = If(c.EC < 0, 1, 0)
        If noEc = 1 Then ec = 0
        d(1) = ((ec >> 16) And &H7F) Or (noEc << 7)
        d(3) = (ec >> 8) And &HFF
        d(9) = ec And &HFF

        Dim dox As Integer = Scaled(c.DOmg, 100, &H7FFF)
        d(7) = dox And &HFF
        d(11) = (dox >> 8) Or (If(c.DOCap, 1, 0) << 7)
        Dim sat As Integer = Scaled(c.DOSat, 10, &HFFFF)
        d(15) = sat >> 8
        d(14) = sat And &HFF

        Dim ph As Integer = Scaled(c.pH, 100, &H3FFF)
        d(4) = (ph >> 8) Or (If(c.pHRange, 1, 0) << 7)
        d(12) = ph And &HFF
        Dim mv As Integer = Scaled(c.pHmV, 10, &H7FFF)
        d(13) = (mv >> 8) Or (If(c.pHmV < 0, 1, 0) << 7)
        d(5) = mv And &HFF
        Dim orp As Integer = Scaled(c.ORP, 10, &H7FFF)
        d(16) = (orp >> 8) Or (If(c.ORP < 0, 1, 0) << 7)
        d(17) = orp And &HFF

        Dim turb As Integer = Scaled(c.Turbidity, 10, &H3FFF)
        d(6) = (turb >> 8) Or (If(c.TurbidityRange, 1, 0) << 7)
        d(10) = turb And &HFF

        Dim depth As Integer = Scaled(c.Depth, 1, &HFFFF)
        d(18) = depth >> 8
        d(19) = depth And &HFF

        For Each i As Integer In New Integer() {1, 3, 4, 6, 8, 11, 13, 16}
            d(i) = ((d(i) >> 4) Or (d(i) << 4)) And &HFF
        Next
        Return d
    End Function

    ' |x| * scale rounded, limited to 0..max.
    Private Function Scaled(x As Double, scale As Double, max As Integer) As Integer
        Dim v As Double = Math.Round(Math.Abs(x) * scale, MidpointRounding.AwayFromZero)
        If Double.IsNaN(v) Then Return 0
        If v > max Then Return max
        Return CInt(v)
    End Function

    ' The nearest value whose low byte has only the bits in mask (the decoder drops the others).
    Private Function NearestWithLowBits(v As Integer, mask As Integer) As Integer
        Dim low As Integer = v And &HFF
        If (low And Not mask) = 0 Then Return v
        Dim down As Integer = (v And Not &HFF) + mask
        Dim up As Integer = (v And Not &HFF) + &H100
        If v - down <= up - v Then Return down
        Return up
    End Function

    ' ---------------------------------------------------------------- calibration

    Private Sub Calibrate(cmd As Integer)
        Dim reply As Char = cfg.CalReply
        Dim ok As Boolean = (reply = "D"c)

        ' PROBE_SW 2, point 2 of a socket: one "C", then the standard value LSB, MSB, HSB.
        Dim k As Integer = (cmd - 237) \ 3
        If probeSw = 2 And cmd >= 238 And cmd <= 253 And (cmd - 238) Mod 3 = 0 Then
            Send(WORKING)
            Dim lsb As Integer = ReadFollow()
            Dim msb As Integer = ReadFollow()
            Dim hsb As Integer = ReadFollow()
            If ok And Not Dual Then
                block(80 + 3 * k) = CByte(hsb)
                block(81 + 3 * k) = CByte(msb)
                block(82 + 3 * k) = CByte(lsb)
            End If
            Thread.Sleep(100)
        End If

        Send(WORKING)
        Thread.Sleep(100)
        Send(WORKING)
        Thread.Sleep(100)

        If Not ok Then
            Send(CByte(AscW(reply)))
            Exit Sub
        End If

        If cmd = 226 Then
            ' RapidCal: pH 7 and EC dates, "D" alone.
            If Dual Then
                Stamp(7) : Stamp(25)
            Else
                Stamp(4) : Stamp(17)
            End If
            Send(DONE)
            Exit Sub
        End If

        Dim result As Integer = CalResult(cmd)
        If Dual Then
            StoreDual(cmd)
        Else
            StoreSingle(cmd, result)
        End If
        Dim m As Integer = Math.Min(Math.Abs(result), &H7FFF)
        Send(DONE, CByte(m And &HFF), CByte((m >> 8) Or If(result < 0, &H80, 0)))
    End Sub

    Private Function CalResult(cmd As Integer) As Integer
        Dim c As Settings = cfg
        Select Case cmd
            Case 221 : Return Whole(c.pHmV * 10)
            Case 220 : Return Slope()
            Case 219 : If Dual Then Return Whole(c.Turbidity) Else Return Slope()
            Case 217 : Return Whole(c.ORP * 10)
            Case 216 : If Dual Then Return Whole(c.Turbidity) Else Return Whole(c.ORP)   ' electrode mV
            Case 222 : Return Whole(c.DOmg * 10)
            Case 223 : Return Whole(c.DOSat * 10)
            Case 224 : If c.EC > 0 Then Return Whole(100.0 * ecValue / c.EC) Else Return 0
            Case 233 : Return Whole((c.Depth - 1000) * 10)
            Case Else
                If Dual And cmd <= 239 Then Return Whole(c.Turbidity)
                Return Whole(c.Aux((cmd - 237) \ 3).Value)
        End Select
    End Function

    Private Function Slope() As Integer
        If cfg.pH = 7 Then Return 0
        Return Whole(Math.Abs(cfg.pHmV) / Math.Abs(cfg.pH - 7) * 10)
    End Function

    Private Function Whole(x As Double) As Integer
        Dim v As Double = Math.Round(x, MidpointRounding.AwayFromZero)
        If Double.IsNaN(v) Then Return 0
        Return CInt(Math.Max(-&H7FFF, Math.Min(&H7FFF, v)))
    End Function

    Private Sub StoreSingle(cmd As Integer, result As Integer)
        Dim v3 As Boolean = (probeSw = 3)
        Select Case cmd
            Case 221
                Stamp(4)
                If v3 Then PutSigned(94, result)
            Case 220
                Stamp(1)
                If v3 Then PutU16(96, Math.Abs(result))
            Case 219
                Stamp(1)
                If v3 Then PutU16(98, Math.Abs(result))
            Case 217, 216
                Stamp(7)
                If cmd = 216 Then block(8) = CByte(block(8) Or &H80) : result = Whole(cfg.ORP * 10)
                If v3 Then PutSigned(92, result)
            Case 223
                Stamp(11)
                If v3 Then PutU16(104, Math.Abs(result))
            Case 222
                Stamp(14)
                If v3 Then PutU16(102, Math.Abs(result))
            Case 224
                Stamp(17)
                If v3 Then PutU16(100, Math.Abs(result))
            Case 233
                ' depth: no date
            Case 237 To 254
                Dim k As Integer = (cmd - 237) \ 3, p As Integer = (cmd - 237) Mod 3
                Stamp(20 + 9 * k + 3 * p)
                If v3 Then PutSigned(106 + 6 * k + 2 * p, result)
        End Select
    End Sub

    Private Sub StoreDual(cmd As Integer)
        Select Case cmd
            Case 220 : Stamp(1)
            Case 216, 237 : Stamp(4)                ' AUX1 point 1
            Case 221 : Stamp(7)
            Case 217 : Stamp(10)
            Case 219, 238 : Stamp(16)               ' AUX1 point 2
            Case 239                                ' AUX1 point 3: byte 13 is the EC code
                block(14) = CByte(dateMonth)
                block(15) = CByte(dateYear)
            Case 223 : Stamp(19)
            Case 222 : Stamp(22)
            Case 224 : Stamp(25)
        End Select
    End Sub

    Private Sub SetEcStandard(code As Integer)
        If Dual Then block(13) = CByte(code) Else block(10) = CByte(code)
    End Sub

    ' ---------------------------------------------------------------- restores

    Private Sub Restore(cmd As Integer)
        Select Case cmd
            Case 211
                If Dual Then
                    Clear(1) : Clear(7) : Clear(10)
                Else
                    Clear(1) : Clear(4) : Clear(7)
                    If probeSw = 3 Then FactoryPh()
                End If
            Case 213
                If Dual Then
                    Clear(19) : Clear(22) : Clear(25)
                Else
                    Clear(11) : Clear(14) : Clear(17)
                    If probeSw = 3 Then FactoryDoEc()
                End If
            Case 227 : RestoreAux(0)
            Case 228 : RestoreAux(1)
            Case 232 : RestoreAux(2)
            Case 234 : RestoreAux(3)
            Case 235 : RestoreAux(4)
            Case 236 : RestoreAux(5)
        End Select
    End Sub

    Private Sub RestoreAux(k As Integer)
        If Dual Then
            If k = 0 Then
                Clear(4) : Clear(16)
                block(14) = 0 : block(15) = 0
            End If
            Exit Sub
        End If
        For p As Integer = 0 To 2
            Clear(20 + 9 * k + 3 * p)
            If probeSw = 3 Then PutSigned(106 + 6 * k + 2 * p, 0)
        Next
    End Sub

    Private Sub Clear(i As Integer)
        PutDate(i, 0, 0, 0)
    End Sub

    ' ---------------------------------------------------------------- date, sockets, clean

    Private Sub SetDate()
        Dim d(18) As Integer
        If probeType = 1 And probeSw < 3 Then
            For i As Integer = 0 To 2
                d(i) = ReadFollow()
            Next
        Else
            Send(225)
            Dim n As Integer = If(probeSw = 3, 19, 3)
            For i As Integer = 0 To n - 1
                d(i) = ReadFollow()
            Next
            If probeSw = 3 Then
                ecValue = d(3) Or (d(4) << 8) Or (d(5) << 16)
                tempOffset = d(18)
                If Not Dual Then
                    PutEcValue()
                    For k As Integer = 0 To 11
                        block(80 + k) = CByte(d(6 + k))
                    Next
                End If
            End If
        End If
        dateDay = d(0)
        dateMonth = d(1)
        dateYear = d(2)
        Send(225)
    End Sub

    Private Sub SetSockets()
        If probeType <> 1 Then Send(218)
        Dim t(5) As Integer
        For k As Integer = 0 To 5
            t(k) = ReadFollow()
        Next
        If Not Dual Then
            For k As Integer = 0 To 5
                block(74 + k) = CByte(t(k))
            Next
        End If
        Send(218)
    End Sub

    Private Sub CleanProbe()
        If cfg.Clean = "jammed" Then
            Send(WORKING)
            Thread.Sleep(200)
            Send(&H52)           ' "R"
            Exit Sub
        End If
        For i As Integer = 1 To 3
            Send(WORKING)
            Thread.Sleep(200)
        Next
        Send(DONE)
    End Sub

    ' ---------------------------------------------------------------- i/o

    ' A follow-on byte of a command: waits for it.
    Private Function ReadFollow() As Integer
        Dim b As Integer = input.ReadByte()
        If b < 0 Then Throw New InputClosed()
        Return b
    End Function

    Private Sub Send(ParamArray bytes As Byte())
        output.Write(bytes, 0, bytes.Length)
        output.Flush()
    End Sub

    Private Function Xor8(bytes As Byte(), start As Integer, count As Integer) As Byte
        Dim x As Integer = 0
        For i As Integer = start To start + count - 1
            x = x Xor bytes(i)
        Next
        Return CByte(x)
    End Function
End Module
