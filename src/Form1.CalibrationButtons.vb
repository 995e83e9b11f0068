' Handles the calibration and factory-restore buttons for the connected electrode. Each button
' stores a command code in the shared CALC field. Restore buttons pass that code to RESET_CAL,
' which asks the user to confirm, stops Timer1, reopens SerialPort1, writes CALC as one byte and
' expects 221 back. Calibration buttons pass their code to STAB instead. Multi-point aux channels
' enforce an order through per-channel flags: point 2 needs the point 1 flag and point 3 needs
' both, and GET_STD turns CALC 1 to 15 into the three labels P1_STD to P3_STD.
Option Strict Off
Option Explicit On

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the logging button to its idle look, clears Logging_Flag and closes file number 1, so
    ''' the log must have been opened under that number; the serial routines below call this only
    ''' while Logging_Flag is 1.
    ''' </summary>
    Private Sub CLOSE_LOG()

        START_LOGGING_BUTTON.Text = "Start Logging"
        START_LOGGING_BUTTON.BackColor = System.Drawing.SystemColors.Control
        Logging_Flag = 0
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Fills the three standard labels from CALC. All three are cleared first, so any CALC outside
    ''' 1 to 15 leaves them empty; each If tests a single value, so at most one block applies.
    ''' </summary>
    Private Sub GET_STD()

        P1_STD = ""
        P2_STD = ""
        P3_STD = ""
        ' Codes 1, 2, 4 and 5 give identical labels, while 3 uses the 0.5/5ppm set; codes 7 to 15
        ' leave P3_STD empty, and 14 and 15 also leave P2_STD empty.
        If CALC = 1 Then
            P1_STD = "10ppm T1"
            P2_STD = "100ppm T1±1C"
            P3_STD = "10ppm T1-10C"
        End If
        If CALC = 2 Then
            P1_STD = "10ppm T1"
            P2_STD = "100ppm T1±1C"
            P3_STD = "10ppm T1-10C"
        End If
        If CALC = 3 Then
            P1_STD = "0.5ppm T1"
            P2_STD = "5ppm T1±1C"
            P3_STD = "0.5ppm T1-10C"
        End If
        If CALC = 4 Then
            P1_STD = "10ppm T1"
            P2_STD = "100ppm T1±1C"
            P3_STD = "10ppm T1-10C"
        End If
        If CALC = 5 Then
            P1_STD = "10ppm T1"
            P2_STD = "100ppm T1±1C"
            P3_STD = "10ppm T1-10C"
        End If
        If CALC = 6 Then
            P1_STD = "Zero NTU"
            P2_STD = "1000 NTU"
            P3_STD = "20 NTU"
        End If
        If CALC = 7 Then
            P1_STD = "Clean water"
            P2_STD = "500ug/L Rhod"
            P3_STD = ""
        End If
        If CALC = 8 Then
            P1_STD = "Clean water"
            P2_STD = "100ug/L Rhod"
            P3_STD = ""
        End If
        If CALC = 9 Then
            P1_STD = "Clean water"
            P2_STD = "8ug/l Rhod"
            P3_STD = ""
        End If
        If CALC = 10 Then
            P1_STD = "Clean water"
            P2_STD = "100ug/L Rhod"
            P3_STD = ""
        End If
        If CALC = 11 Then
            P1_STD = "Clean water"
            P2_STD = "100ug/L Fscein"
            P3_STD = ""
        End If
        If CALC = 12 Then
            P1_STD = "Clean water"
            P2_STD = "10ppm Naphtha"
            P3_STD = ""
        End If
        If CALC = 13 Then
            P1_STD = "Clean water"
            P2_STD = "100ppb Quinine"
            P3_STD = ""
        End If
        If CALC = 14 Then
            P1_STD = "Clean water"
            P2_STD = ""
            P3_STD = ""
        End If
        If CALC = 15 Then
            P1_STD = "Clean water"
            P2_STD = ""
            P3_STD = ""
        End If

    End Sub

    '************************************************************************************
    '*************************Restore Calibration Routines*******************************
    '************************************************************************************
    Private Sub Restore_pH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Restore_pH.Click
        ' The command byte for this restore, which RESET_CAL writes to the port after the user
        ' confirms.
        CALC = 211
        RESET_CAL()

    End Sub
    Private Sub Restore_DO_EC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Restore_DO_EC.Click
        CALC = 213
        RESET_CAL()

    End Sub

    ''' <summary>
    ''' The aux 1 point flags are cleared before RESET_CAL asks for confirmation, so they stay
    ''' cleared even if the user cancels.
    ''' </summary>
    Private Sub Restore_A1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Restore_A1.Click

        AUX1_CAL_FLAG = 0
        AUX1P2_CAL_FLAG = 0
        CALC = 227
        ' Probe_type 9 uses command 210 instead of 227 for this channel.
        If Probe_type = 9 Then CALC = 210
        RESET_CAL()

    End Sub

    Private Sub Restore_A2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Restore_A2.Click

        AUX2_CAL_FLAG = 0
        AUX2P2_CAL_FLAG = 0
        CALC = 228
        RESET_CAL()

    End Sub

    Private Sub Restore_A4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Restore_A4.Click
        ' Same pattern as Restore_A2 with command 234; channels 5 and 6 follow with 235 and 236.
        AUX4_CAL_FLAG = 0
        AUX4P2_CAL_FLAG = 0
        CALC = 234
        RESET_CAL()

    End Sub
    Private Sub Restore_A5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Restore_A5.Click
        AUX5_CAL_FLAG = 0
        AUX5P2_CAL_FLAG = 0
        CALC = 235
        RESET_CAL()

    End Sub

    Private Sub Restore_A6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Restore_A6.Click
        AUX6_CAL_FLAG = 0
        AUX6P2_CAL_FLAG = 0
        CALC = 236
        RESET_CAL()

    End Sub

    ''' <summary>
    ''' Factory-restore handshake shared by every Restore_* button. CALC must already hold the
    ''' command and must fit in a byte (0 to 255) because it is sent as PC_SEND(0). The flow is:
    ''' confirm, stop polling, reopen the port, send one byte, expect 221, then show the dialog, run
    ''' READ_CAL and restart Timer1. Any failure ends in io_error, which also restarts Timer1.
    ''' </summary>
    Private Sub RESET_CAL()
        Warning_Box.Text = "Calibration Restore warning!"
        Warning_Box.Label1.Text = "    You are about to restore the calibration of this" & vbCrLf _
        + "electrode to factory defaults." & vbCrLf _
        + "" & vbCrLf _
        + "Are you sure?"
        Me.Cursor = Cursors.Arrow
        Beep()
        Warning_Box.ShowDialog()
        Warning_Answer = Warning_Box.DialogResult
        ' On Cancel nothing has been stopped or sent yet.
        If Warning_Answer = DialogResult.Cancel Then Exit Sub 'cancel pressed
        ' Errors while stopping Timer1, closing the port or closing the log are ignored, so the
        ' port is reopened from a closed state.
        On Error Resume Next 'shut up any errors
        Timer1.Stop()
        If SerialPort1.IsOpen Then SerialPort1.Close() 'if port is open close it
        Comms_Valid = 0
        If Logging_Flag = 1 Then
            CLOSE_LOG()
        End If
        ' From here any exception, such as a failed Open, a failed Write or a ReadByte timeout,
        ' jumps to io_error.
        On Error GoTo io_error
        If Not SerialPort1.IsOpen Then SerialPort1.Open()
        ' Stale bytes are dropped so that the byte read next is the reply to this command rather
        ' than leftover polling data.
        SerialPort1.DiscardInBuffer() 'empty the buffers before we start
        SerialPort1.DiscardOutBuffer()
        Dim PC_SEND(0) As Byte
        PC_SEND(0) = CALC
        SerialPort1.Write(PC_SEND, 0, 1)
        ' ReadByte blocks until one byte arrives or the port's read timeout raises an exception;
        ' 221 is the only reply taken as success.
        CHK = SerialPort1.ReadByte
        If CHK <> 221 Then
            GoTo io_error
        Else
            ' The port is closed and the completion dialog is dismissed before READ_CAL and
            ' Timer1.Start run.
            If SerialPort1.IsOpen Then SerialPort1.Close()
            Error_box.Text = "Restore Complete!"
            Error_box.Label1.Text = "The electrode has been restored to factory defaults." & vbCrLf _
            + "" & vbCrLf _
            + "Please re-calibrate."
            Beep()
            Error_box.ShowDialog()
            READ_CAL()
            Timer1.Start()

            Exit Sub
        End If
        'error handling if if things went wrong with the calibration
io_error:
        ' Errors are ignored inside the handler so the dialog still appears and Timer1 still
        ' restarts even if closing the port fails.
        On Error Resume Next
        Me.Cursor = Cursors.Arrow
        Error_box.Text = "Communications Error!"
        Error_box.Label1.Text = "There was a problem with the restore request" + vbCrLf + vbCrLf + "Please try again"
        If SerialPort1.IsOpen Then SerialPort1.Close()
        Beep()
        Error_box.ShowDialog()
        Timer1.Start()

    End Sub


    ''' <summary>
    ''' Forces the first entry of EC_STD_BOX before STAB runs with command 226.
    ''' </summary>
    Private Sub RAPIDCAL_BUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RAPIDCAL_BUTTON.Click
        EC_STD_BOX.SelectedIndex = 0 'always set default to nacl
        CALC = 226
        STAB()

    End Sub

    '************************************************************************************
    '******************************Calibration Routines**********************************
    '************************************************************************************
    Private Sub Cal_pH_7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cal_pH_7.Click
        ' pH 7 point; Cal_pH_4 and Cal_pH_10 refuse to run until PH7_CAL_FLAG is non-zero.
        CALC = 221
        STAB()

    End Sub


    Private Sub Cal_pH_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cal_pH_4.Click
        ' Without the pH 7 point in this session, only an error dialog is shown and CALC is left
        ' unchanged.
        If PH7_CAL_FLAG = 0 Then
            Error_box.Text = "Calibration error!"
            Error_box.Label1.Text = "You must calibrate the pH7.00 point first within this session"
            Beep()
            Error_box.ShowDialog()
        Else : CALC = 220
            STAB()
        End If

    End Sub
    Private Sub Cal_pH_10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cal_pH_10.Click
        ' Same pH 7 guard as Cal_pH_4, with command 219.
        If PH7_CAL_FLAG = 0 Then
            Error_box.Text = "Calibration error!"
            Error_box.Label1.Text = "You must calibrate the pH7.00 point first within this session"
            Beep()
            Error_box.ShowDialog()
        Else : CALC = 219
            STAB()
        End If

    End Sub
    Private Sub Cal_ORP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cal_ORP.Click
        ' ORP is 217; on PROBE_SW 3 the chosen standard picks 217 or 216.
        CALC = 217
        ' Any other selection, including -1 for nothing chosen, keeps 217.
        If PROBE_SW = 3 Then
            If ORP_CAL_VALUE_BOX.SelectedIndex = 0 Then CALC = 217
            If ORP_CAL_VALUE_BOX.SelectedIndex = 1 Then CALC = 216

        End If

        STAB()

    End Sub
    Private Sub Cal_DO_Zero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cal_DO_Zero.Click
        CALC = 222
        STAB()

    End Sub
    Private Sub Cal_DO_100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cal_DO_100.Click
        CALC = 223
        STAB()

    End Sub
    ''' <summary>
    ''' Sends the chosen EC standard as its own command byte, then falls through to STAB with CALC
    ''' reset to 224. The selection blocks run in order and a later match overwrites CALC, so on
    ''' PROBE_SW 3 the EC_STD_BOX_V5 choice wins over AQUAPLUS_EC_BOX.
    ''' </summary>
    Private Sub CAL_EC_BUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAL_EC_BUTTON.Click
        CALC = 224
        ' Probe_type 1 skips both the standard selection and the serial send, going straight to
        ' STAB with 224.
        If Probe_type = 1 Then GoTo skipECcal

        If PROBE_SW < 3 Then
            ' READ_CAL runs when nothing is selected; if the box is still unselected afterwards,
            ' CALC keeps its earlier value, 224 at this point.
            If EC_STD_BOX.SelectedIndex = -1 Then
                READ_CAL()
            End If
            If EC_STD_BOX.SelectedIndex = 0 Then CALC = 231
            If EC_STD_BOX.SelectedIndex = 1 Then CALC = 229
            If EC_STD_BOX.SelectedIndex = 2 Then CALC = 230
            If EC_STD_BOX.SelectedIndex = 3 Then CALC = 210
        End If

        ' This block can also match when PROBE_SW is below 3, and then it overrides the EC_STD_BOX
        ' choice.
        If Probe_type = 7 And PSW1 >= 3 And PSW2 >= 1 Then
            If AQUAPLUS_EC_BOX.SelectedIndex = -1 Then
                READ_CAL()
            End If
            If AQUAPLUS_EC_BOX.SelectedIndex = 0 Then CALC = 231
            If AQUAPLUS_EC_BOX.SelectedIndex = 1 Then CALC = 229
            If AQUAPLUS_EC_BOX.SelectedIndex = 2 Then CALC = 230
            AQUAPLUS_EC_BOX.Refresh()
        End If
        If PROBE_SW = 3 Then
            If EC_STD_BOX_V5.SelectedIndex = -1 Then
                READ_CAL()
            End If
            If EC_STD_BOX_V5.SelectedIndex = 0 Then CALC = 231
            If EC_STD_BOX_V5.SelectedIndex = 1 Then CALC = 229
            If EC_STD_BOX_V5.SelectedIndex = 2 Then CALC = 210
            EC_STD_BOX_V5.Refresh()
            'get the value from the cal box if EC cal command and send the value 
            CALC2 = EC_CAL_VALUE_BOX_V5.Value
            ' Splits the cal value into three bytes. For example, 70000 gives HSB = Int(70000 /
            ' 65536) = 1, MSB = Int((70000 - 65536) / 256) = 17 and LSB = 70000 - 65536 - 17 * 256
            ' = 112.
            EC_CAL_HSB = Int(CALC2 / &H10000)
            EC_CAL_MSB = Int((CALC2 - (EC_CAL_HSB * &H10000)) / 256)
            EC_CAL_LSB = Int(CALC2 - (EC_CAL_HSB * &H10000) - (EC_CAL_MSB * &H100))
            ' SEND_DATE_V5 runs after the three EC_CAL bytes are set and before the port is
            ' reopened below.
            SEND_DATE_V5()
        End If

        ' Same send sequence as RESET_CAL, but with no confirmation dialog and no port close on
        ' success.
        On Error Resume Next 'shut up any errors
        Timer1.Stop()
        If SerialPort1.IsOpen Then SerialPort1.Close() 'if port is open close it
        Comms_Valid = 0
        If Logging_Flag = 1 Then
            CLOSE_LOG()
        End If
        On Error GoTo io_error
        If Not SerialPort1.IsOpen Then SerialPort1.Open()
        SerialPort1.DiscardInBuffer() 'empty the buffers before we start
        SerialPort1.DiscardOutBuffer()
        Dim PC_SEND(0) As Byte
        PC_SEND(0) = CALC
        SerialPort1.Write(PC_SEND, 0, 1)
        CHK = SerialPort1.ReadByte
        ' On a 221 reply, execution falls through into skipECcal.
        If CHK <> 221 Then GoTo io_error

skipECcal:
        On Error Resume Next
        Timer1.Start()
        ' CALC is reset to 224 whatever standard byte was just sent, so STAB runs with 224 on
        ' every successful path.
        CALC = 224
        STAB()

        Exit Sub
        'error handling if if things went wrong with the calibration
io_error:
        ' Unlike the success path, a communication failure does not reach STAB.
        On Error Resume Next
        Me.Cursor = Cursors.Arrow
        Error_box.Text = "Communications Error!"
        Error_box.Label1.Text = "There was a problem with the calibration" + vbCrLf + vbCrLf + "Please try again"
        If SerialPort1.IsOpen Then SerialPort1.Close()
        Beep()
        Error_box.ShowDialog()
        Timer1.Start()

    End Sub
    ''' <summary>
    ''' Command 237, or 216 when Probe_type is 9. AUX1_CAL_FLAG is cleared before STAB, so point 2
    ''' is refused until the flag becomes non-zero again.
    ''' </summary>
    Private Sub Cal_A1_P1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cal_A1_P1.Click
        ' A channel type of 0 makes all three point buttons for this channel return at once.
        If AUX1_TYP = 0 Then Exit Sub
        'the AUX1 TYP incices match the config file indices 
        AUX1_CAL_FLAG = 0
        CALC = 237
        If Probe_type = 9 Then CALC = 216
        STAB()
    End Sub

    Private Sub CAL_A1_P2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAL_A1_P2.Click
        If AUX1_TYP = 0 Then Exit Sub
        If AUX1_CAL_FLAG = 0 Then
            Error_box.Text = "Calibration error!"
            Error_box.Label1.Text = "   You must calibrate Point 1 first within this session"
            Beep()
            Error_box.ShowDialog()
        Else
            ' For types above 6 on PROBE_SW above 2, the gain bytes are preset to MSB 0 and LSB
            ' 100, i.e. 0 * 256 + 100 = 100, which under the x100 scaling used by point 3
            ' corresponds to 1.00.
            If AUX1_TYP > 6 And PROBE_SW > 2 Then
                AUX1_GS_MSB = 0
                AUX1_GS_LSB = 100
            End If
            P2_Flag = 1
            CALC = 238
            ' Probe_type 9 sends 219 for point 2 instead of 238.
            If Probe_type = 9 Then CALC = 219
            STAB()
        End If
    End Sub

    Private Sub CAL_A1_P3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAL_A1_P3.Click
        If AUX1_TYP = 0 Then Exit Sub
        ' This path sends the scaled value at once through SEND_DATE_V5 and reloads with READ_CAL,
        ' skipping the point-order checks and STAB. For example, 12.34 becomes 1234, with MSB =
        ' Int(1234 / 256) = 4 and LSB = 1234 - 4 * 256 = 210.
        If AUX1_TYP > 6 And PROBE_SW > 2 Then ' for the auxes and V5 we always calibrate in ppb or other g/L
            AUX1_GS = AUX1_CAL_VALUE_BOX.Value * 100 ' x 100
            AUX1_GS_MSB = Int(AUX1_GS / 256)
            AUX1_GS_LSB = Int(AUX1_GS - (AUX1_GS_MSB * 256))
            SEND_DATE_V5()
            READ_CAL()
            AUX1_CAL_VALUE_BOX.BackColor = Color.White
            Exit Sub
        End If
        ' Type 6 channels, and channel 1 on Probe_type 9, treat point 2 as done, so only the point
        ' 1 flag is checked below.
        If AUX1_TYP = 6 Then
            AUX1P2_CAL_FLAG = 1
        End If
        If Probe_type = 9 Then
            AUX1P2_CAL_FLAG = 1
        End If
        If AUX1_CAL_FLAG = 0 Or AUX1P2_CAL_FLAG = 0 Then
            Error_box.Text = "Calibration error!"
            Error_box.Label1.Text = "   You must calibrate Points 1 and 2 first within this session"
            ' The message is switched to match the single required point for those cases.
            If Probe_type = 9 Or AUX1_TYP = 6 Then Error_box.Label1.Text = "   You must calibrate Point 1 first within this session"
            Beep()
            Error_box.ShowDialog()
        Else

            ' P3_Flag is raised just before STAB runs with command 239.
            P3_Flag = 1
            CALC = 239
            STAB()

        End If
    End Sub

    ''' <summary>
    ''' Channels 2 to 6 follow the channel 1 pattern with three consecutive codes each: 240 to 242
    ''' here, then 243 to 245, 246 to 248, 249 to 251 and 252 to 254, with no Probe_type 9 variants.
    ''' </summary>
    Private Sub CAL_A2_P1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAL_A2_P1.Click
        If AUX2_TYP = 0 Then Exit Sub

        AUX2_CAL_FLAG = 0
        CALC = 240
        STAB()
    End Sub

    ''' <summary>
    ''' Point 2 needs AUX2_CAL_FLAG non-zero, which CAL_A2_P1 clears.
    ''' </summary>
    Private Sub CAL_A2_P2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAL_A2_P2.Click
        If AUX2_TYP = 0 Then Exit Sub
        If AUX2_CAL_FLAG = 0 Then
            Error_box.Text = "Calibration error!"
            Error_box.Label1.Text = "   You must calibrate Point 1 first within this session"
            Beep()
            Error_box.ShowDialog()
        Else
            If AUX2_TYP > 6 And PROBE_SW > 2 Then ' for the auxes and V5 we always calibrate in ppb or other g/L
                AUX2_GS_MSB = 0
                AUX2_GS_LSB = 100
            End If
            P2_Flag = 1
            CALC = 241
            STAB()
        End If
    End Sub

    ''' <summary>
    ''' Same two paths as CAL_A1_P3: a direct scaled-value send for types above 6 on PROBE_SW above
    ''' 2, otherwise the point-order check, where type 6 needs only point 1.
    ''' </summary>
    Private Sub CAL_A2_P3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAL_A2_P3.Click
        If AUX2_TYP = 0 Then Exit Sub
        If AUX2_TYP > 6 And PROBE_SW > 2 Then ' for the auxes and V5 we always calibrate in ppb or other g/L
            AUX2_GS = AUX2_CAL_VALUE_BOX.Value * 100 ' x 100
            AUX2_GS_MSB = Int(AUX2_GS / 256)
            AUX2_GS_LSB = Int(AUX2_GS - (AUX2_GS_MSB * 256))
            SEND_DATE_V5()
            READ_CAL()
            AUX2_CAL_VALUE_BOX.BackColor = Color.White
            Exit Sub
        End If

        If AUX2_TYP = 6 Then
            AUX2P2_CAL_FLAG = 1
        End If
        If AUX2_CAL_FLAG = 0 Or AUX2P2_CAL_FLAG = 0 Then
            Error_box.Text = "Calibration error!"
            Error_box.Label1.Text = "   You must calibrate Points 1 and 2 first within this session"
            If AUX2_TYP = 6 Then Error_box.Label1.Text = "   You must calibrate Point 1 first within this session"
            Beep()
            Error_box.ShowDialog()
        Else
            P3_Flag = 1
            CALC = 242
            STAB()

        End If
    End Sub

    ''' <summary>
    ''' Clearing AUX3_CAL_FLAG here makes CAL_A3_P2 and the flag-checked path of CAL_A3_P3 refuse
    ''' until the flag is set again.
    ''' </summary>
    Private Sub CAL_A3_P1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAL_A3_P1.Click
        If AUX3_TYP = 0 Then Exit Sub
        AUX3_CAL_FLAG = 0
        CALC = 243
        STAB()
    End Sub

    Private Sub CAL_A3_P2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAL_A3_P2.Click
        If AUX3_TYP = 0 Then Exit Sub
        If AUX3_CAL_FLAG = 0 Then
            Error_box.Text = "Calibration error!"
            Error_box.Label1.Text = "   You must calibrate Point 1 first within this session"
            Beep()
            Error_box.ShowDialog()
        Else
            If AUX3_TYP > 6 And PROBE_SW > 2 Then ' for the auxes and V5 we always calibrate in ppb or other g/L
                AUX3_GS_MSB = 0
                AUX3_GS_LSB = 100
            End If
            P2_Flag = 1
            CALC = 244
            STAB()
        End If

    End Sub

    ''' <summary>
    ''' Same structure as CAL_A2_P3 for channel 3, using AUX3_CAL_VALUE_BOX and command 245.
    ''' </summary>
    Private Sub CAL_A3_P3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAL_A3_P3.Click
        If AUX3_TYP = 0 Then Exit Sub
        If AUX3_TYP > 6 And PROBE_SW > 2 Then ' for the auxes and V5 we always calibrate in ppb or other g/L
            AUX3_GS = AUX3_CAL_VALUE_BOX.Value * 100 ' x 100
            AUX3_GS_MSB = Int(AUX3_GS / 256)
            AUX3_GS_LSB = Int(AUX3_GS - (AUX3_GS_MSB * 256))
            SEND_DATE_V5()
            READ_CAL()
            AUX3_CAL_VALUE_BOX.BackColor = Color.White
            Exit Sub
        End If

        If AUX3_TYP = 6 Then
            AUX3P2_CAL_FLAG = 1
        End If
        If AUX3_CAL_FLAG = 0 Or AUX3P2_CAL_FLAG = 0 Then
            Error_box.Text = "Calibration error!"
            Error_box.Label1.Text = "   You must calibrate Points 1 and 2 first within this session"
            If AUX3_TYP = 6 Then Error_box.Label1.Text = "   You must calibrate Point 1 first within this session"
            Beep()
            Error_box.ShowDialog()
        Else
            P3_Flag = 1
            CALC = 245
            STAB()

        End If
    End Sub

    ''' <summary>
    ''' Channel 4 point 1 uses command 246 and clears AUX4_CAL_FLAG, which Restore_A4 also clears.
    ''' </summary>
    Private Sub CAL_A4_P1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAL_A4_P1.Click
        If AUX4_TYP = 0 Then Exit Sub
        AUX4_CAL_FLAG = 0
        CALC = 246
        STAB()
    End Sub

    Private Sub CAL_A4_P2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAL_A4_P2.Click
        If AUX4_TYP = 0 Then Exit Sub
        If AUX4_CAL_FLAG = 0 Then
            Error_box.Text = "Calibration error!"
            Error_box.Label1.Text = "   You must calibrate Point 1 first within this session"
            Beep()
            Error_box.ShowDialog()
        Else
            If AUX4_TYP > 6 And PROBE_SW > 2 Then ' for the auxes and V5 we always calibrate in ppb or other g/L
                AUX4_GS_MSB = 0
                AUX4_GS_LSB = 100
            End If
            P2_Flag = 1
            CALC = 247
            STAB()
        End If
    End Sub

    ''' <summary>
    ''' Same structure as CAL_A2_P3 for channel 4, using AUX4_CAL_VALUE_BOX and command 248.
    ''' </summary>
    Private Sub CAL_A4_p3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAL_A4_p3.Click
        If AUX4_TYP = 0 Then Exit Sub
        If AUX4_TYP > 6 And PROBE_SW > 2 Then ' for the auxes and V5 we always calibrate in ppb or other g/L
            AUX4_GS = AUX4_CAL_VALUE_BOX.Value * 100 ' x 100
            AUX4_GS_MSB = Int(AUX4_GS / 256)
            AUX4_GS_LSB = Int(AUX4_GS - (AUX4_GS_MSB * 256))
            SEND_DATE_V5()
            READ_CAL()
            AUX4_CAL_VALUE_BOX.BackColor = Color.White
            Exit Sub
        End If

        If AUX4_TYP = 6 Then
            AUX4P2_CAL_FLAG = 1
        End If
        If AUX4_CAL_FLAG = 0 Or AUX4P2_CAL_FLAG = 0 Then
            Error_box.Text = "Calibration error!"
            Error_box.Label1.Text = "   You must calibrate Points 1 and 2 first within this session"
            If AUX4_TYP = 6 Then Error_box.Label1.Text = "   You must calibrate Point 1 first within this session"
            Beep()
            Error_box.ShowDialog()
        Else
            P3_Flag = 1
            CALC = 248
            STAB()
        End If
    End Sub

    ''' <summary>
    ''' Channel 5 point 1 uses command 249 and clears AUX5_CAL_FLAG, which Restore_A5 also clears.
    ''' </summary>
    Private Sub CAL_A5_P1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAL_A5_P1.Click
        If AUX5_TYP = 0 Then Exit Sub
        AUX5_CAL_FLAG = 0
        CALC = 249
        STAB()
    End Sub


    Private Sub CAL_A5_P2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAL_A5_P2.Click
        If AUX5_TYP = 0 Then Exit Sub
        If AUX5_CAL_FLAG = 0 Then
            Error_box.Text = "Calibration error!"
            Error_box.Label1.Text = "   You must calibrate Point 1 first within this session"
            Beep()
            Error_box.ShowDialog()
        Else
            If AUX5_TYP > 6 And PROBE_SW > 2 Then ' for the auxes and V5 we always calibrate in ppb or other g/L
                AUX5_GS_MSB = 0
                AUX5_GS_LSB = 100
            End If
            P2_Flag = 1
            CALC = 250
            STAB()
        End If

    End Sub

    ''' <summary>
    ''' Same structure as CAL_A2_P3 for channel 5, using AUX5_CAL_VALUE_BOX and command 251.
    ''' </summary>
    Private Sub CAL_A5_P3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAL_A5_P3.Click
        If AUX5_TYP = 0 Then Exit Sub
        If AUX5_TYP > 6 And PROBE_SW > 2 Then ' for the auxes and V5 we always calibrate in ppb or other g/L
            AUX5_GS = AUX5_CAL_VALUE_BOX.Value * 100 ' x 100
            AUX5_GS_MSB = Int(AUX5_GS / 256)
            AUX5_GS_LSB = Int(AUX5_GS - (AUX5_GS_MSB * 256))
            SEND_DATE_V5()
            READ_CAL()
            AUX5_CAL_VALUE_BOX.BackColor = Color.White
            Exit Sub
        End If

        If AUX5_TYP = 6 Then
            AUX5P2_CAL_FLAG = 1
        End If
        If AUX5_CAL_FLAG = 0 Or AUX5P2_CAL_FLAG = 0 Then
            Error_box.Text = "Calibration error!"
            Error_box.Label1.Text = "   You must calibrate Points 1 and 2 first within this session"
            If AUX5_TYP = 6 Then Error_box.Label1.Text = "   You must calibrate Point 1 first within this session"
            Beep()
            Error_box.ShowDialog()
        Else
            P3_Flag = 1
            CALC = 251
            STAB()

        End If
    End Sub
    ''' <summary>
    ''' Channel 6 point 1 uses command 252 and clears AUX6_CAL_FLAG, which Restore_A6 also clears.
    ''' </summary>
    Private Sub CAL_A6_P1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAL_A6_P1.Click
        If AUX6_TYP = 0 Then Exit Sub
        AUX6_CAL_FLAG = 0
        CALC = 252
        STAB()
    End Sub

    Private Sub CAL_A6_P2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAL_A6_P2.Click
        If AUX6_TYP = 0 Then Exit Sub
        If AUX6_CAL_FLAG = 0 Then
            Error_box.Text = "Calibration error!"
            Error_box.Label1.Text = "   You must calibrate Point 1 first within this session"
            Beep()
            Error_box.ShowDialog()
        Else
            If AUX6_TYP > 6 And PROBE_SW > 2 Then ' for the auxes and V5 we always calibrate in ppb or other g/L
                AUX6_GS_MSB = 0
                AUX6_GS_LSB = 100
            End If
            P2_Flag = 1
            CALC = 253
            STAB()
        End If
    End Sub

    ''' <summary>
    ''' Same structure as CAL_A2_P3 for channel 6, using AUX6_CAL_VALUE_BOX and command 254, the
    ''' highest code a single byte in this file carries.
    ''' </summary>
    Private Sub CAL_A6_P3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAL_A6_P3.Click
        If AUX6_TYP = 0 Then Exit Sub
        If AUX6_TYP > 6 And PROBE_SW > 2 Then ' for the auxes and V5 we always calibrate in ppb or other g/L
            AUX6_GS = AUX6_CAL_VALUE_BOX.Value * 100 ' x 100
            AUX6_GS_MSB = Int(AUX6_GS / 256)
            AUX6_GS_LSB = Int(AUX6_GS - (AUX6_GS_MSB * 256))
            SEND_DATE_V5()
            READ_CAL()
            AUX6_CAL_VALUE_BOX.BackColor = Color.White
            Exit Sub
        End If

        If AUX6_TYP = 6 Then
            AUX6P2_CAL_FLAG = 1
        End If
        If AUX6_CAL_FLAG = 0 Or AUX6P2_CAL_FLAG = 0 Then
            Error_box.Text = "Calibration error!"
            Error_box.Label1.Text = "   You must calibrate Points 1 and 2 first within this session"
            If AUX6_TYP = 6 Then Error_box.Label1.Text = "   You must calibrate Point 1 first within this session"
            Beep()
            Error_box.ShowDialog()
        Else
            P3_Flag = 1
            CALC = 254
            STAB()

        End If
    End Sub

End Class
