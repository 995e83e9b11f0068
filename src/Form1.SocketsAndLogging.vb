' Handles changes to the auxiliary socket assignments and the tab-delimited data log. Each
' socket's combo box handler asks for confirmation. It then stops Timer1, closes the serial port,
' resets that socket's gain fields and calls SEND_AUX to push all six assignments to the probe,
' followed by READ_CAL and a timer restart. SEND_AUX uses a byte exchange built around the 0xDA
' command byte, with the acknowledgement order depending on Probe_type. START_LOGGING_BUTTON_Click
' opens file number 1 and writes a header whose columns LOG_DATA must reproduce in the same order
' and under the same conditions. The shared flags Logging_Flag, log_count and AUX_CHANGE_FLAG tie
' these paths together, and SEND_AUX closes any open log before sending.
Option Strict Off
Option Explicit On
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Confirms and applies a new type for socket 1. The handler acts only while AUX_CHANGE_FLAG is
    ''' nonzero, so code that sets the selection itself clears the flag first to avoid triggering a
    ''' send.
    ''' </summary>
    Private Sub AUX1_TYPE_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AUX1_TYPE.SelectedIndexChanged
        If AUX_CHANGE_FLAG = 0 Then Exit Sub

        ' When Probe_type is 9, no dialog is shown and Warning_Answer is forced to Cancel, so
        ' the selection is always put back.
        If Probe_type = 9 Then
            Warning_Answer = DialogResult.Cancel
        Else
            Warning_Box.Text = "AUX Assignment warning!"
            Warning_Box.Label1.Text = "You are about to change this Socket Assignment" & vbCrLf & "which will also reset the calibration for this socket" & vbCrLf & "and halt the logging function." & vbCrLf & vbCrLf & "Are you sure?"
            Me.Cursor = Cursors.Arrow
            Beep()
            Warning_Box.ShowDialog()

            ' Any result other than Cancel goes on to apply the change.
            Warning_Answer = Warning_Box.DialogResult
        End If


        ' On cancel the flag is dropped while the old index AUX1_TYP is restored, because setting
        ' SelectedIndex raises this event again. With the flag at 0 that nested call exits at
        ' once, and the flag is then set back to 1.
        If Warning_Answer = DialogResult.Cancel Then
            AUX_CHANGE_FLAG = 0
            AUX1_TYPE.SelectedIndex = AUX1_TYP
            AUX_CHANGE_FLAG = 1

            Exit Sub
        End If
        ' From here errors are ignored, so a failure in any step still reaches Timer1.Start at the
        ' end.
        On Error Resume Next

        ' The timer is stopped and the port closed before the exchange, so SEND_AUX opens the port
        ' itself and no timer tick runs during the send.
        Timer1.Stop()
        If SerialPort1.IsOpen Then SerialPort1.Close()
        Comms_Valid = 0

        ' The new index is stored before SEND_AUX, which reads all six AUX*_TYP values. The
        ' socket's gain is reset to 1, with MSB 0 and LSB 100, in line with the warning that
        ' calibration is reset.
        AUX1_TYP = AUX1_TYPE.SelectedIndex
        AUX1_OUT.Text = ""
        AUX1_GS = 1
        AUX1_CAL_VALUE_BOX.Value = 1
        AUX1_GS_MSB = 0
        AUX1_GS_LSB = 100

        ' SEND_DATE_V5 is called before the assignments are sent only when PROBE_SW is above 2.
        If PROBE_SW > 2 Then SEND_DATE_V5()

        SEND_AUX()
        READ_CAL()

        ' For indexes 0 to 6 the point-3 calibration controls get back their default label, colour
        ' and caption. Indexes of 7 and up leave them as they are.
        If AUX1_TYPE.SelectedIndex < 7 Then
            AUX1_P3_Label.Text = "Point 3 Cal:"
            CAL_A1_P3.BackColor = System.Drawing.SystemColors.Control
            CAL_A1_P3.Text = "Cal"
        End If

        ' Polling restarts whether or not the send succeeded.
        Timer1.Start()

    End Sub
    ''' <summary>
    ''' Sends all six socket assignments to the probe over SerialPort1, closing any open log first
    ''' and closing the port on success. Success is only a 0xDA reply at the expected point. Every
    ''' other outcome goes to L2, which reports a communications error, closes the port and starts
    ''' Timer1. These outcomes include a Probe_type of 0 or below, a different reply byte, or a
    ''' raised error.
    ''' </summary>
    Private Sub SEND_AUX()
        If Logging_Flag = 1 Then CLOSE_LOG()

        'After the Aux1_typ is greater than 5 add 10 so that software indexing will take care of different socket assignments on a particular card.
        ' The offset goes only into the bytes sent, so AUX*_TYP keep the list indexes: index 6 is
        ' sent as 16. Types of 5 and below are sent unchanged.
        Dim AUX1_SEND As Integer = AUX1_TYP, AUX2_SEND As Integer = AUX2_TYP, AUX3_SEND As Integer = AUX3_TYP
        Dim AUX4_SEND As Integer = AUX4_TYP, AUX5_SEND As Integer = AUX5_TYP, AUX6_SEND As Integer = AUX6_TYP
        If AUX1_SEND > 5 Then AUX1_SEND = AUX1_SEND + 10
        If AUX2_SEND > 5 Then AUX2_SEND = AUX2_SEND + 10
        If AUX3_SEND > 5 Then AUX3_SEND = AUX3_SEND + 10
        If AUX4_SEND > 5 Then AUX4_SEND = AUX4_SEND + 10
        If AUX5_SEND > 5 Then AUX5_SEND = AUX5_SEND + 10
        If AUX6_SEND > 5 Then AUX6_SEND = AUX6_SEND + 10
        ' Errors from opening the port, writing or reading jump to L2.
        On Error GoTo L2
        If SerialPort1.IsOpen = False Then SerialPort1.Open()

        ' Pending bytes in both directions are discarded, so the byte read later comes after this
        ' command and is not left over from earlier traffic.
        SerialPort1.DiscardInBuffer()
        SerialPort1.DiscardOutBuffer()

        ' Type 1 probes get the 0xDA command and all six assignment bytes in one burst. Only then
        ' is a single acknowledgement byte read.
        If Probe_type = 1 Then
            Dim NAMEbuffer() As Byte
            Dim NAMEbuffer2() As Byte
            Dim NAMEbuffer3() As Byte
            Dim NAMEbuffer4() As Byte
            Dim NAMEbuffer5() As Byte
            Dim NAMEbuffer6() As Byte
            Dim NAMEbuffer7() As Byte


            ReDim NAMEbuffer7(0)
            NAMEbuffer7(0) = &HDA  'Change Aux
            SerialPort1.Write(NAMEbuffer7, 0, 1)

            ReDim NAMEbuffer(0)
            ' With Option Strict Off the Integer narrows to Byte implicitly. A value outside 0 to
            ' 255 raises an overflow, which the error handler sends to L2.
            NAMEbuffer(0) = AUX1_SEND 'RREMEMBER AUX SOCKET ASSIGNMENT BUTTON, SET TOO MANY
            SerialPort1.Write(NAMEbuffer, 0, 1)


            ReDim NAMEbuffer2(0)
            NAMEbuffer2(0) = AUX2_SEND 'RREMEMBER AUX SOCKET ASSIGNMENT BUTTON, SET TOO MANY
            SerialPort1.Write(NAMEbuffer2, 0, 1)

            ReDim NAMEbuffer3(0)
            NAMEbuffer3(0) = AUX3_SEND 'RREMEMBER AUX SOCKET ASSIGNMENT BUTTON, SET TOO MANY
            SerialPort1.Write(NAMEbuffer3, 0, 1)

            ReDim NAMEbuffer4(0)
            NAMEbuffer4(0) = AUX4_SEND 'RREMEMBER AUX SOCKET ASSIGNMENT BUTTON, SET TOO MANY

            SerialPort1.Write(NAMEbuffer4, 0, 1)

            ReDim NAMEbuffer5(0)
            NAMEbuffer5(0) = AUX5_SEND 'RREMEMBER AUX SOCKET ASSIGNMENT BU
            SerialPort1.Write(NAMEbuffer5, 0, 1)


            ReDim NAMEbuffer6(0)
            NAMEbuffer6(0) = AUX6_SEND 'RREMEMBER AUX SOCKET ASSIGNMENT BUTTON, SET TOO MANY
            SerialPort1.Write(NAMEbuffer6, 0, 1)


            ' ReadByte waits for one byte up to the port's ReadTimeout. A timeout raises an error
            ' that jumps to L2.
            CHK = SerialPort1.ReadByte


            ' A 0xDA reply is the only success for type 1. The port is closed and the sub leaves
            ' before reaching the error block.
            If CHK = &HDA Then
                If SerialPort1.IsOpen Then SerialPort1.Close()
                Exit Sub
            End If
        End If

        ' Probes above type 1 use a handshake. The command byte must be echoed as 0xDA before the
        ' six assignments are sent, and a second 0xDA must follow them.
        If Probe_type > 1 Then

            Dim NAMEbuffer7(0) As Byte
            Dim NAMEbuffer(0) As Byte
            Dim NAMEbuffer2(0) As Byte
            Dim NAMEbuffer3(0) As Byte
            Dim NAMEbuffer4(0) As Byte
            Dim NAMEbuffer5(0) As Byte
            Dim NAMEbuffer6(0) As Byte


            NAMEbuffer7(0) = &HDA  'Change Aux
            SerialPort1.Write(NAMEbuffer7, 0, 1)

            CHK = SerialPort1.ReadByte

            ' If the first echo is not 0xDA, nothing more is sent and control goes to L2.
            If CHK = &HDA Then

                ReDim NAMEbuffer(0)
                NAMEbuffer(0) = AUX1_SEND 'RREMEMBER AUX SOCKET ASSIGNMENT BUTTON, SET TOO MANY
                SerialPort1.Write(NAMEbuffer, 0, 1)


                ReDim NAMEbuffer2(0)
                NAMEbuffer2(0) = AUX2_SEND 'RREMEMBER AUX SOCKET ASSIGNMENT BUTTON, SET TOO MANY
                SerialPort1.Write(NAMEbuffer2, 0, 1)

                ReDim NAMEbuffer3(0)
                NAMEbuffer3(0) = AUX3_SEND 'RREMEMBER AUX SOCKET ASSIGNMENT BUTTON, SET TOO MANY
                SerialPort1.Write(NAMEbuffer3, 0, 1)

                ReDim NAMEbuffer4(0)
                NAMEbuffer4(0) = AUX4_SEND 'RREMEMBER AUX SOCKET ASSIGNMENT BUTTON, SET TOO MANY
                SerialPort1.Write(NAMEbuffer4, 0, 1)

                ReDim NAMEbuffer5(0)
                NAMEbuffer5(0) = AUX5_SEND 'RREMEMBER AUX SOCKET ASSIGNMENT BU
                SerialPort1.Write(NAMEbuffer5, 0, 1)

                ReDim NAMEbuffer6(0)
                NAMEbuffer6(0) = AUX6_SEND 'RREMEMBER AUX SOCKET ASSIGNMENT BUTTON, SET TOO MANY
                SerialPort1.Write(NAMEbuffer6, 0, 1)

                CHK = SerialPort1.ReadByte

                If CHK = &HDA Then
                    If SerialPort1.IsOpen Then SerialPort1.Close()
                    Exit Sub
                End If

            End If

            ' Reached whenever either echo fails, so a refused handshake is reported the same way
            ' as a transport error.
            GoTo L2
        End If
' L2 is also reached by falling through when neither probe type block returned, for example a type
' 1 probe whose reply was not 0xDA.
L2:
        ' Errors are ignored here so that a second failure while reporting does not stop Timer1
        ' from being restarted.
        On Error Resume Next
        Me.Cursor = Cursors.Arrow
        Error_box.Text = "Communications Error!"
        Error_box.Label1.Text = "There was a problem with the change request" + vbCrLf + vbCrLf + "Please try again"

        If SerialPort1.IsOpen Then SerialPort1.Close()
        Beep()
        Error_box.ShowDialog()

        Timer1.Start()
    End Sub
    ''' <summary>
    ''' Same confirm-and-apply sequence as socket 1, except the warning dialog is shown for every
    ''' Probe_type.
    ''' </summary>
    Private Sub AUX2_TYPE_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AUX2_TYPE.SelectedIndexChanged

        If AUX_CHANGE_FLAG = 0 Then Exit Sub

        Warning_Box.Text = "AUX Assignment warning!"
        Warning_Box.Label1.Text = "You are about to change this Socket Assignment" & vbCrLf & "which will also reset the calibration for this socket" & vbCrLf & "and halt the logging function." & vbCrLf & vbCrLf & "Are you sure?"
        Me.Cursor = Cursors.Arrow
        Beep()
        Warning_Box.ShowDialog()

        Warning_Answer = Warning_Box.DialogResult


        If Warning_Answer = DialogResult.Cancel Then
            AUX_CHANGE_FLAG = 0
            AUX2_TYPE.SelectedIndex = AUX2_TYP
            AUX_CHANGE_FLAG = 1

            Exit Sub
        End If
        On Error Resume Next

        Timer1.Stop()
        If SerialPort1.IsOpen Then SerialPort1.Close()
        Comms_Valid = 0

        AUX2_TYP = AUX2_TYPE.SelectedIndex
        AUX2_OUT.Text = ""
        AUX2_GS = 1
        AUX2_CAL_VALUE_BOX.Value = 1
        AUX2_GS_MSB = 0
        AUX2_GS_LSB = 100

        If PROBE_SW > 2 Then SEND_DATE_V5()

        SEND_AUX()
        READ_CAL()


        If AUX2_TYPE.SelectedIndex < 7 Then
            AUX2_P3_LABEL.Text = "Point 3 Cal:"
            CAL_A2_P3.BackColor = System.Drawing.SystemColors.Control
            CAL_A2_P3.Text = "Cal"
        End If

        Timer1.Start()

    End Sub
    ''' <summary>
    ''' Same confirm-and-apply sequence as socket 2, applied to socket 4's fields and controls.
    ''' </summary>
    Private Sub AUX4_TYPE_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AUX4_TYPE.SelectedIndexChanged

        If AUX_CHANGE_FLAG = 0 Then Exit Sub

        Warning_Box.Text = "AUX Assignment warning!"
        Warning_Box.Label1.Text = "You are about to change this Socket Assignment" & vbCrLf & "which will also reset the calibration for this socket" & vbCrLf & "and halt the logging function." & vbCrLf & vbCrLf & "Are you sure?"
        Me.Cursor = Cursors.Arrow
        Beep()
        Warning_Box.ShowDialog()

        Warning_Answer = Warning_Box.DialogResult


        If Warning_Answer = DialogResult.Cancel Then
            AUX_CHANGE_FLAG = 0
            AUX4_TYPE.SelectedIndex = AUX4_TYP
            AUX_CHANGE_FLAG = 1

            Exit Sub
        End If
        On Error Resume Next

        Timer1.Stop()
        If SerialPort1.IsOpen Then SerialPort1.Close()
        Comms_Valid = 0

        AUX4_TYP = AUX4_TYPE.SelectedIndex
        AUX4_OUT.Text = ""
        AUX4_GS = 1
        AUX4_CAL_VALUE_BOX.Value = 1
        AUX4_GS_MSB = 0
        AUX4_GS_LSB = 100

        If PROBE_SW > 2 Then SEND_DATE_V5()

        SEND_AUX()
        READ_CAL()

        If AUX4_TYPE.SelectedIndex < 7 Then
            AUX4_P3_LABEL.Text = "Point 3 Cal:"
            CAL_A4_p3.BackColor = System.Drawing.SystemColors.Control
            CAL_A4_p3.Text = "Cal"
        End If

        Timer1.Start()

    End Sub
    ''' <summary>
    ''' Same confirm-and-apply sequence as socket 2, applied to socket 5's fields and controls.
    ''' </summary>
    Private Sub AUX5_TYPE_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AUX5_TYPE.SelectedIndexChanged

        If AUX_CHANGE_FLAG = 0 Then Exit Sub

        Warning_Box.Text = "AUX Assignment warning!"
        Warning_Box.Label1.Text = "You are about to change this Socket Assignment" & vbCrLf & "which will also reset the calibration for this socket" & vbCrLf & "and halt the logging function." & vbCrLf & vbCrLf & "Are you sure?"
        Me.Cursor = Cursors.Arrow
        Beep()
        Warning_Box.ShowDialog()

        Warning_Answer = Warning_Box.DialogResult


        If Warning_Answer = DialogResult.Cancel Then
            AUX_CHANGE_FLAG = 0
            AUX5_TYPE.SelectedIndex = AUX5_TYP
            AUX_CHANGE_FLAG = 1

            Exit Sub
        End If
        On Error Resume Next

        Timer1.Stop()
        If SerialPort1.IsOpen Then SerialPort1.Close()
        Comms_Valid = 0

        AUX5_TYP = AUX5_TYPE.SelectedIndex
        AUX5_OUT.Text = ""
        AUX5_GS = 1
        AUX5_CAL_VALUE_BOX.Value = 1
        AUX5_GS_MSB = 0
        AUX5_GS_LSB = 100

        If PROBE_SW > 2 Then SEND_DATE_V5()

        SEND_AUX()
        READ_CAL()


        If AUX5_TYPE.SelectedIndex < 7 Then
            AUX5_P3_LABEL.Text = "Point 3 Cal:"
            CAL_A5_P3.BackColor = System.Drawing.SystemColors.Control
            CAL_A5_P3.Text = "Cal"
        End If

        Timer1.Start()

    End Sub
    ''' <summary>
    ''' Same confirm-and-apply sequence as socket 2, applied to socket 6's fields and controls.
    ''' </summary>
    Private Sub AUX6_TYPE_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AUX6_TYPE.SelectedIndexChanged

        If AUX_CHANGE_FLAG = 0 Then Exit Sub

        Warning_Box.Text = "AUX Assignment warning!"
        Warning_Box.Label1.Text = "You are about to change this Socket Assignment" & vbCrLf & "which will also reset the calibration for this socket" & vbCrLf & "and halt the logging function." & vbCrLf & vbCrLf & "Are you sure?"
        Me.Cursor = Cursors.Arrow
        Beep()
        Warning_Box.ShowDialog()

        Warning_Answer = Warning_Box.DialogResult


        If Warning_Answer = DialogResult.Cancel Then
            AUX_CHANGE_FLAG = 0
            AUX6_TYPE.SelectedIndex = AUX6_TYP
            AUX_CHANGE_FLAG = 1

            Exit Sub
        End If
        On Error Resume Next

        Timer1.Stop()
        If SerialPort1.IsOpen Then SerialPort1.Close()
        Comms_Valid = 0

        AUX6_TYP = AUX6_TYPE.SelectedIndex
        AUX6_OUT.Text = ""
        AUX6_GS = 1
        AUX6_CAL_VALUE_BOX.Value = 1
        AUX6_GS_MSB = 0
        AUX6_GS_LSB = 100

        If PROBE_SW > 2 Then SEND_DATE_V5()

        SEND_AUX()
        READ_CAL()


        If AUX6_TYPE.SelectedIndex < 7 Then
            AUX6_P3_LABEL.Text = "Point 3 Cal:"
            CAL_A6_P3.BackColor = System.Drawing.SystemColors.Control
            CAL_A6_P3.Text = "Cal"
        End If

        Timer1.Start()

    End Sub

    ''' <summary>
    ''' Toggles logging. When Logging_Flag is 1 it jumps to L1 to stop; otherwise it asks for a file
    ''' and starts a new log.
    ''' </summary>
    Private Sub START_LOGGING_BUTTON_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles START_LOGGING_BUTTON.Click
        If Logging_Flag = 1 Then GoTo L1

        ' Errors while choosing or opening the file go to L0, which shows file_open_error and
        ' leaves logging off.
        On Error GoTo L0
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.Title = "Log Data in Tab Delimited Text Format"
        SaveFileDialog1.Filter = "TAB Files (*.tab)|*.tab"
        SaveFileDialog1.AddExtension = True
        SaveFileDialog1.DefaultExt = "TAB Files (*.tab)|*.tab"
        SaveFileDialog1.FilterIndex = 2

        ' The suggested name joins the probe type text, " SN-", the serial number text and " Log".
        SaveFileDialog1.FileName = PROBE_TYPE_BOX.Text & " SN-" & PROBE_SN_BOX.Text & " Log"


        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

        If SaveFileDialog1.FileName = "" Then Exit Sub

        Filename = SaveFileDialog1.FileName
        ' File number 1 is opened for output, replacing any existing content. LOG_DATA and L1 use
        ' the same number, so file 1 must not be in other use while logging.
        FileOpen(1, Filename, OpenMode.Output, OpenAccess.Write)
        Me.Refresh()

        ' Header write errors are ignored from here, so a failed Print still leaves logging
        ' switched on.
        On Error Resume Next
        Print(1, "TAB delimited data file. Format the Date & Time column as dd/mm/yyyy hh:mm:ss to see the seconds values")
        Print(1, vbCrLf)
        Print(1, vbCrLf)
        ' The header columns and their conditions must match LOG_DATA. Temperature is always
        ' present and depth appears when Depth_Flag is 1. Barometer appears unless Probe_type is
        ' 1, pH, mV and ORP unless it is 1 or 7, and the five water-quality columns unless it is
        ' 1. Then come each AUX socket whose type is above 0, and ammonia when AUX7_ON is above 0.
        ' Changing a column in only one place misaligns every row.
        Print(1, "Date & Time" + vbTab)
        Print(1, "Temp (")
        If C_TEMP_BUTTON.Checked = True Then Print(1, "C)" & vbTab)
        If F_TEMP_BUTTON.Checked = True Then Print(1, "F)" & vbTab)
        If Depth_Flag = 1 Then
            Print(1, "Depth (")
            If M_DEPTH_BUTTON.Checked = True Then Print(1, "m)" & vbTab)
            If F_DEPTH_BUTTON.Checked = True Then Print(1, "f)" & vbTab)
        End If
        If Probe_type <> 1 Then Print(1, "Baro (mB)" + vbTab)
        If Probe_type <> 7 And Probe_type <> 1 Then
            Print(1, "pH" + vbTab)
            Print(1, "pHmV" + vbTab)
            Print(1, "ORP" + vbTab)
        End If

        If Probe_type <> 1 Then
            Print(1, "DO (mg/L)" + vbTab)
            Print(1, "DO (%Sat)" + vbTab)
            Print(1, "EC (uS/cm) " + vbTab)
            Print(1, "SAL (PSU)" + vbTab)
            Print(1, "SSG (δt)" + vbTab)
        End If

        ' AUX columns use the combo box text and units string, so the header records the
        ' assignments in effect when logging starts. A later socket change goes through SEND_AUX,
        ' which closes the log.
        If AUX1_TYP > 0 Then Print(1, AUX1_TYPE.Text + " (" + AUX1_Units + ")" + vbTab)
        If AUX2_TYP > 0 Then Print(1, AUX2_TYPE.Text + " (" + AUX2_Units + ")" + vbTab)
        If AUX3_TYP > 0 Then Print(1, AUX3_TYPE.Text + " (" + AUX3_Units + ")" + vbTab)
        If AUX4_TYP > 0 Then Print(1, AUX4_TYPE.Text + " (" + AUX4_Units + ")" + vbTab)
        If AUX5_TYP > 0 Then Print(1, AUX5_TYPE.Text + " (" + AUX5_Units + ")" + vbTab)
        If AUX6_TYP > 0 Then Print(1, AUX6_TYPE.Text + " (" + AUX6_Units + ")" + vbTab)
        If AUX7_ON > 0 Then Print(1, "Ammonia (mg/L)" + vbTab)

        Print(1, vbCrLf)
        ' A log_count of -1 makes the first LOG_DATA call write a row immediately instead of
        ' waiting out the rate count.
        Logging_Flag = 1
        log_count = -1
        START_LOGGING_BUTTON.Text = "Stop Logging"
        START_LOGGING_BUTTON.BackColor = System.Drawing.Color.Magenta

        Exit Sub


L0:     On Error Resume Next
        Me.Cursor = Cursors.Arrow
        Beep()
        file_open_error.ShowDialog()

        Exit Sub

' Stopping restores the button caption and colour, clears Logging_Flag and closes file 1.
L1:
        START_LOGGING_BUTTON.Text = "Start Logging"
        START_LOGGING_BUTTON.BackColor = System.Drawing.SystemColors.Control
        Logging_Flag = 0
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Writes one tab-delimited row to file 1 whenever its counter reaches the rate, and blinks the
    ''' button on every call. It relies on START_LOGGING_BUTTON_Click having opened file 1, and it
    ''' sets Logging_Flag to 1 itself.
    ''' </summary>
    Private Sub LOG_DATA()
        Logging_Flag = 1
        If log_count = -1 Then GoTo L0

        ' log_count rises by 2 per call, and a row is written once it reaches Logging_rate.Value.
        ' With a rate of 10, counts 2, 4, 6 and 8 skip and 10 writes, so one row is written per
        ' five calls. A rate of 5 writes at 6, one row per three calls. A rate of 2 or less writes
        ' on every call.
        log_count = log_count + 2

        ' The rate is read on every call, so a change to Logging_rate applies from the next call.
        log_rate = Logging_rate.Value

        If log_count < log_rate Then GoTo L1

' The counter restarts at 0 after each written row, including the first row forced by -1.
L0:     log_count = 0

        ' Date and time share one cell, separated by a space, in the current culture's short date
        ' and long time formats.
        d = Date.Now
        Print(1, d.ToShortDateString())
        Print(1, " ")
        Print(1, d.ToLongTimeString)
        Print(1, vbTab)

        Print(1, Format(TEMP_OUT, "0.00") & vbTab)

        If Depth_Flag = 1 Then Print(1, DEPTH_BOX.Text & vbTab)
        If Probe_type <> 1 Then Print(1, CStr(Baro_Box.Value) & vbTab)
        If Probe_type <> 7 And Probe_type <> 1 Then
            ' When PH_RANGE_FLAG is 1 the pH and mV cells are left empty, but their tabs are still
            ' written so later columns stay aligned.
            If PH_RANGE_FLAG = 1 Then
                Print(1, vbTab)
            Else
                Print(1, Format(PH, "00.00") & vbTab)
            End If

            If PH_RANGE_FLAG = 1 Then
                Print(1, vbTab)
            Else
                Print(1, Format(MV, "0.0") & vbTab)
            End If
            Print(1, CStr(ORP) & vbTab)
        End If

        If Probe_type <> 1 Then
            Print(1, Format(DOX, "0.00") & vbTab)
            Print(1, Format(DOPC, "0.0") & vbTab)
            Print(1, Format(EC, "0") & vbTab)
            Print(1, Format(SAL, "0.000") & vbTab)
            Print(1, Format(SSG, "0.000") & vbTab)
        End If

        ' An AUX reading of -9999 produces an empty cell with its tab. Any value above -9999 is
        ' written with two decimals.
        If AUX1_TYP > 0 And AUX1 > -9999 Then Print(1, Format(AUX1, "0.00") & vbTab)
        If AUX1_TYP > 0 And AUX1 = -9999 Then Print(1, vbTab)
        If AUX2_TYP > 0 And AUX2 > -9999 Then Print(1, Format(AUX2, "0.00") & vbTab)
        If AUX2_TYP > 0 And AUX2 = -9999 Then Print(1, vbTab)
        If AUX3_TYP > 0 And AUX3 > -9999 Then Print(1, Format(AUX3, "0.00") & vbTab)
        If AUX3_TYP > 0 And AUX3 = -9999 Then Print(1, vbTab)
        If AUX4_TYP > 0 And AUX4 > -9999 Then Print(1, Format(AUX4, "0.00") & vbTab)
        If AUX4_TYP > 0 And AUX4 = -9999 Then Print(1, vbTab)
        If AUX5_TYP > 0 And AUX5 > -9999 Then Print(1, Format(AUX5, "0.00") & vbTab)
        If AUX5_TYP > 0 And AUX5 = -9999 Then Print(1, vbTab)
        If AUX6_TYP > 0 And AUX6 > -9999 Then Print(1, Format(AUX6, "0.00") & vbTab)
        If AUX6_TYP > 0 And AUX6 = -9999 Then Print(1, vbTab)
        If AUX7_ON > 0 And AUX7 > -9999 Then Print(1, Format(AUX7, "0.00") & vbTab)
        If AUX7_ON > 0 And AUX7 = -9999 Then Print(1, vbTab)

        Print(1, vbCrLf)

' Reached on every call, writing or not, so the button alternates between Control and Magenta
' while logging. Any other colour is left unchanged.
L1:     If START_LOGGING_BUTTON.BackColor = System.Drawing.SystemColors.Control Then
            START_LOGGING_BUTTON.BackColor = System.Drawing.Color.Magenta
        ElseIf START_LOGGING_BUTTON.BackColor = System.Drawing.Color.Magenta Then
            START_LOGGING_BUTTON.BackColor = System.Drawing.SystemColors.Control
        End If

    End Sub

End Class
