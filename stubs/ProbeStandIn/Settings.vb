' Stand-in for the water-quality probe (a device, not rebuilt). It speaks the probe's serial
' protocol on standard input/output, for running and testing the program without hardware.
' This file reads the settings file (probe.ini): Key=value lines, # comments, keys in any case,
' lists separated by commas. See stubs/probe.ini for every key.

Public Class AuxReading
    Public Value As Double
    Public Places As Integer   ' 0-2 decimal places; 3 = no reading
    Public Trend As Integer    ' 0 = steady, 1-3 = moving
End Class

Public Class Settings
    ' Identity
    Public PSN As Byte() = {1, 2, 3, 4, 5, 6, 7, 2, 9}
    Public PSW As Byte() = {4, 1, 0}

    ' Readings, in their own units
    Public Temperature As Double = 20.5
    Public EC As Double = 1413          ' negative = no reading
    Public DOmg As Double = 8.5
    Public DOSat As Double = 95.0
    Public DOCap As Boolean = False
    Public pH As Double = 7.0
    Public pHRange As Boolean = False
    Public pHmV As Double = -12.3
    Public ORP As Double = 230.5
    Public Turbidity As Double = 12.3
    Public TurbidityRange As Boolean = False
    Public Depth As Double = 1013
    Public Aux(6) As AuxReading

    ' Initial calibration block
    Public Sockets As Integer() = {1, 6, 0, 0, 0, 0}
    Public CalDate As Integer() = {1, 6, 26}
    Public ECStd As Integer = 1
    Public ECValue As Integer = 12880
    Public GS As Double() = {1, 1, 1, 1, 1, 1}
    Public Point2Std As Integer() = {500, 500, 500, 500, 500, 500}

    ' Behaviour
    Public CalReply As Char = "D"c
    Public Clean As String = "done"
    Public Silent As Boolean = False
    Public BadChecksum As Boolean = False

    Public Sub New()
        For i As Integer = 0 To 6
            Aux(i) = New AuxReading()
            Aux(i).Value = 0
            Aux(i).Places = 3
            Aux(i).Trend = 0
        Next
    End Sub

    ' Reads the file. Returns Nothing when it cannot be read; a bad value keeps its default and is
    ' reported on standard error.
    Public Shared Function Load(path As String) As Settings
        Dim lines As String()
        Try
            lines = File.ReadAllLines(path)
        Catch ex As Exception
            Program.Log("cannot read " & path & ": " & ex.Message)
            Return Nothing
        End Try

        Dim s As New Settings()
        For Each raw As String In lines
            Dim line As String = raw
            Dim hash As Integer = line.IndexOf("#"c)
            If hash >= 0 Then line = line.Substring(0, hash)
            line = line.Trim()
            If line.Length = 0 Then Continue For
            Dim eq As Integer = line.IndexOf("="c)
            If eq <= 0 Then
                Program.Log("ignored line: " & raw)
                Continue For
            End If
            Dim key As String = line.Substring(0, eq).Trim().ToLowerInvariant()
            Dim value As String = line.Substring(eq + 1).Trim()
            Try
                s.SetValue(key, value)
            Catch ex As Exception
                Program.Log("bad value for " & key & ": " & value & " (" & ex.Message & ")")
            End Try
        Next
        Return s
    End Function

    Private Sub SetValue(key As String, value As String)
        Select Case key
            Case "psn" : PSN = ByteList(value, 9)
            Case "psw" : PSW = ByteList(value, 3)
            Case "temperature" : Temperature = Num(value)
            Case "ec" : EC = Num(value)
            Case "do" : DOmg = Num(value)
            Case "dosat" : DOSat = Num(value)
            Case "docap" : DOCap = Flag(value)
            Case "ph" : pH = Num(value)
            Case "phrange" : pHRange = Flag(value)
            Case "phmv" : pHmV = Num(value)
            Case "orp" : ORP = Num(value)
            Case "turbidity" : Turbidity = Num(value)
            Case "turbidityrange" : TurbidityRange = Flag(value)
            Case "depth" : Depth = Num(value)
            Case "aux1", "aux2", "aux3", "aux4", "aux5", "aux6", "aux7"
                Dim n As Integer = CInt(key.Substring(3)) - 1
                Dim parts As String() = Split(value)
                Dim a As New AuxReading()
                a.Value = Num(parts(0))
                a.Places = If(parts.Length > 1, CInt(Num(parts(1))), 1)
                a.Trend = If(parts.Length > 2, CInt(Num(parts(2))), 0)
                If a.Places < 0 Or a.Places > 3 Then Throw New FormatException("decimal places must be 0-3")
                If a.Trend < 0 Or a.Trend > 3 Then Throw New FormatException("trend must be 0-3")
                Aux(n) = a
            Case "sockets"
                Dim v As Integer() = IntList(value, 6)
                For Each t As Integer In v
                    If t < 0 Or t > 15 Then Throw New FormatException("socket types are 0-15")
                Next
                Sockets = v
            Case "caldate" : CalDate = IntList(value, 3)
            Case "ecstd" : ECStd = CInt(Num(value)) And &HFF
            Case "ecvalue" : ECValue = CInt(Num(value))
            Case "gs"
                Dim parts As String() = Split(value)
                If parts.Length <> 6 Then Throw New FormatException("six values expected")
                Dim v(5) As Double
                For i As Integer = 0 To 5
                    v(i) = Num(parts(i))
                Next
                GS = v
            Case "point2std" : Point2Std = IntList(value, 6)
            Case "calreply"
                Dim c As String = value.ToUpperInvariant()
                If c <> "D" And c <> "R" And c <> "T" And c <> "U" Then Throw New FormatException("D, R, T or U")
                CalReply = c(0)
            Case "clean"
                Dim c As String = value.ToLowerInvariant()
                If c <> "done" And c <> "jammed" Then Throw New FormatException("done or jammed")
                Clean = c
            Case "silent" : Silent = Flag(value)
            Case "badchecksum" : BadChecksum = Flag(value)
            Case Else
                Program.Log("unknown key: " & key)
        End Select
    End Sub

    Private Shared Function Split(value As String) As String()
        Dim parts As String() = value.Split(","c)
        For i As Integer = 0 To parts.Length - 1
            parts(i) = parts(i).Trim()
        Next
        Return parts
    End Function

    Private Shared Function Num(text As String) As Double
        Return Double.Parse(text, NumberStyles.Float, CultureInfo.InvariantCulture)
    End Function

    Private Shared Function Flag(text As String) As Boolean
        Return Num(text) <> 0
    End Function

    Private Shared Function IntList(value As String, count As Integer) As Integer()
        Dim parts As String() = Split(value)
        If parts.Length <> count Then Throw New FormatException(count & " values expected")
        Dim v(count - 1) As Integer
        For i As Integer = 0 To count - 1
            v(i) = CInt(Num(parts(i)))
        Next
        Return v
    End Function

    Private Shared Function ByteList(value As String, count As Integer) As Byte()
        Dim ints As Integer() = IntList(value, count)
        Dim v(count - 1) As Byte
        For i As Integer = 0 To count - 1
            If ints(i) < 0 Or ints(i) > 255 Then Throw New FormatException("bytes are 0-255")
            v(i) = CByte(ints(i))
        Next
        Return v
    End Function
End Class
