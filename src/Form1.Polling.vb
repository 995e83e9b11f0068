' Polls a probe over SerialPort1 on each Timer1 tick. Each poll opens the port, sends one request
' byte derived from Baro_Box, reads a fixed-length frame and checks it with an XOR checksum before
' passing it to CONVERT_DATA and LOG_DATA. Connection errors and checksum mismatches are counted
' across ticks, and polling only stops with an error dialog after several failures in a row. Ticks
' also count toward an automatic probe clean, which sets Cleaning_Flag so ticks skip until the
' clean's reply stream ends. Changing the AUX3 socket type stops polling, resets that socket's
' calibration and resends settings before polling restarts.
Imports System.IO.Ports
Imports System.Math
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Consecutive ticks that ended in the L1 handler; a tick whose frame is fully read resets it
    ''' to 0, and reaching 5 stops polling.
    ''' </summary>
    Dim RETRY_COUNT As Single
    Dim AUX3_CAL_FLAG As Integer
    Dim AUX3P2_CAL_FLAG As Integer
    Dim Logging_Flag As Integer
    ''' <summary>
    ''' While 0, AUX3_TYPE_SelectedIndexChanged returns at once; it is cleared around a programmatic
    ''' revert.
    ''' </summary>
    Dim AUX_CHANGE_FLAG As Integer
    ''' <summary>
    ''' Ticks since the last completed clean; above 21600 a tick starts an automatic clean.
    ''' </summary>
    Dim Clean_count As Integer
    Dim CALC As Double
    ''' <summary>
    ''' Consecutive checksum mismatches, zeroed by any matching frame.
    ''' </summary>
    Dim CRC_FAIL As Integer
    Dim Cleaning_Flag As Integer
    Dim Month_Code As Single
    ''' <summary>
    ''' Last applied AUX3_TYPE index, used to revert a cancelled change.
    ''' </summary>
    Dim AUX3_TYP As Integer
    Dim AUX3_GS As Single
    Dim Decade As String
    Dim Warning_Answer As DialogResult
    Dim xx As Single
    Dim yy As Single
    Dim Depth_Cal_Active As Integer

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Checked first, so ticks that fire while a clean is in progress, such as during its
        ' dialogs, neither touch the port nor advance Clean_count.
        If Cleaning_Flag = 1 Then
            Exit Sub
        End If

        Clean_count = Clean_count + 1

        Connect_button.Text = "Reading"
        ' A red "Comms Error" button means earlier ticks failed but the retry limit has not been
        ' reached.
        If RETRY_COUNT > 0 Then
            Connect_button.BackColor = Color.Red
        Else
            Connect_button.BackColor = SystemColors.Control
        End If
        If RETRY_COUNT > 0 Then Connect_button.Text = "Comms Error"
        Connect_button.Refresh()

        busy_flag = 1

        ' From here, a failed Open, a Byte overflow in the request calculation or a ReadByte
        ' timeout after 500 ms all jump to L1.
        On Error GoTo L1
        If SerialPort1.IsOpen = False Then SerialPort1.Open()
        SerialPort1.ReadTimeout = 500
        If SerialPort1.IsOpen = True Then SerialPort1.DiscardInBuffer()
        If SerialPort1.IsOpen = True Then SerialPort1.DiscardOutBuffer()
        CRC = 0

        ' If Depth_Cal_Active is neither 0 nor 1, no request byte is sent before the reply is
        ' read.
        If Depth_Cal_Active = 0 Then
            Dim data1(0) As Byte
            ' For example, 1010 gives (1010 - 650) / 2 = 180; values below 650 or above 1160 fall
            ' outside 0..255 and overflow into L1.
            data1(0) = (Baro_Box.Value - 650) / 2
            SerialPort1.Write(data1, 0, 1)
        End If

        If Depth_Cal_Active = 1 Then
            If Baro_Box.Value > 899 Then
                Dim data1(0) As Byte
                ' For example, 1013 gives 113; values above 1155 overflow into L1.
                data1(0) = Baro_Box.Value - 900
                SerialPort1.Write(data1, 0, 1)
            End If

            If Baro_Box.Value < 900 Then
                Dim data1(0) As Byte
                data1(0) = 0
                SerialPort1.Write(data1, 0, 1)
            End If
        End If

        'Establish the number of data bytes for the current probe:
        yy = 38
        If Probe_type >= 7 Then
            yy = 19
        End If

        For xx = 1 To yy
            ' Each byte is XORed into CRC, so bytes &H0F and &H05 leave &H0A.
            Data(xx) = SerialPort1.ReadByte
            CRC = CRC Xor Data(xx)   'Performs a checksum calculation for the data bytes
        Next

        'CRC calculation complete - result held by CRC

        CHK = SerialPort1.ReadByte
        ' This parses as (CRC = CHK) = False, so it tests for a mismatch.
        If CRC = CHK = False Then
            CRC_FAIL = CRC_FAIL + 1
        End If

        If CRC = CHK = True Then
            CRC_FAIL = 0
        End If

        ' It takes six mismatches in a row to get here. Until then a bad frame is only skipped.
        ' This branch sets the message and then falls through to L0, which shows it.
        If CRC_FAIL > 5 Then

            Me.Cursor = Cursors.Arrow
            With Error_box
                .Text = "Communications Error!"
                .Label1.Text = "There was a problem with the data transfer" & vbCrLf & vbCrLf & _
                                "Please reconnect"
            End With
            Timer1.Stop()
            Connect_button.Text = "Connect"
            Connect_button.Refresh()
            On Error Resume Next
            If SerialPort1.IsOpen = True Then SerialPort1.Close()

        Else

            ' The port is closed after every good read, and the next tick reopens it.
            If SerialPort1.IsOpen = True Then SerialPort1.Close()
            Connect_button.Text = "Disconnect"
            Connect_button.Refresh()
            busy_flag = 0

            ' From here errors are ignored, so a failure in conversion, logging or cleaning never
            ' reaches L1.
            On Error Resume Next

            ' CRC_FAIL is 0 only when this frame matched, so mismatched frames are never
            ' converted.
            If CRC_FAIL = 0 Then
                CONVERT_DATA()
                If Logging_Flag = 1 Then
                    LOG_DATA()
                End If
            End If

            ' CLEAN_PROBE acts only for Probe_type 6, so for other probes this test passes on
            ' every later tick.
            If Clean_count > 21600 Then
                CLEAN_PROBE()
            End If

            RETRY_COUNT = 0

            Exit Sub
        End If

' Reached by falling through from the checksum limit, or by GoTo from L1 after five retries; it
' shows whichever Error_box message that path prepared.
L0:
        On Error Resume Next
        Timer1.Stop()
        Me.Cursor = Cursors.Arrow
        Beep()
        Error_box.ShowDialog()
        Connect_button.Enabled = True
        busy_flag = 0
        Clear_all_boxes()

        Connect_button.BackColor = SystemColors.Control

        Exit Sub
L1:
        Me.Cursor = Cursors.Arrow

        With Error_box
            .Text = "Communications Error!"
            .Label1.Text = "There was a problem with the connection" & vbCrLf & vbCrLf & _
                            "Please reconnect"
        End With

        Connect_button.Refresh()

        If SerialPort1.IsOpen = True Then SerialPort1.Close()
        ' Below five, the tick exits quietly and the next tick retries.
        RETRY_COUNT = RETRY_COUNT + 1
        If RETRY_COUNT >= 5 Then
            Connect_button.Text = "Connect"
            GoTo L0
        End If
        Exit Sub

    End Sub
    Private Sub Convert_Month()
        ' A Month_Code of 0 sets all date parts to placeholders. A value above 12 leaves Month as it
        ' was before.
        If Month_Code = 0 Then Month = "---"
        If Month_Code = 0 Then Decade = "--"
        If Month_Code = 0 Then Day = "--"
        ' Each test is separate, so a fractional Month_Code such as 3.5 matches nothing and leaves
        ' Month unchanged.
        If Month_Code = 1 Then Month = "Jan"
        If Month_Code = 2 Then Month = "Feb"
        If Month_Code = 3 Then Month = "Mar"
        If Month_Code = 4 Then Month = "Apr"
        If Month_Code = 5 Then Month = "May"
        If Month_Code = 6 Then Month = "Jun"
        If Month_Code = 7 Then Month = "Jul"
        If Month_Code = 8 Then Month = "Aug"
        If Month_Code = 9 Then Month = "Sep"
        If Month_Code = 10 Then Month = "Oct"
        If Month_Code = 11 Then Month = "Nov"
        If Month_Code = 12 Then Month = "Dec"

    End Sub

    Private Sub Restore_A3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Restore_A3.Click

        AUX3_CAL_FLAG = 0
        AUX3P2_CAL_FLAG = 0
        ' CALC is set before RESET_CAL, so the value is already in place when that call runs.
        CALC = 232
        RESET_CAL()

    End Sub

    Private Sub AUX3_TYPE_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AUX3_TYPE.SelectedIndexChanged

        If AUX_CHANGE_FLAG = 0 Then
            Exit Sub
        End If

        With Warning_Box
            .Text = "AUX Assignment warning!"
            .Label1.Text = "You are about to change this Socket Assignment" & vbCrLf & _
            "which will also reset the calibration for this socket" & vbCrLf & _
            "and halt the logging function." & vbCrLf & vbCrLf & _
            "Are you sure?"

        End With

        Me.Cursor = Cursors.Arrow
        Beep()
        Warning_Box.ShowDialog()
        Warning_Answer = Warning_Box.DialogResult
        ' Any result other than Cancel goes on to apply the change.
        If Warning_Answer = DialogResult.Cancel Then
            'Cancel selected: change back to previous
            AUX_CHANGE_FLAG = 0
            AUX3_TYPE.SelectedIndex = AUX3_TYP

            AUX_CHANGE_FLAG = 1
            Exit Sub
        End If

        'see if port is open and close if required
        On Error Resume Next

        ' Polling is stopped and the port closed before the send and read calls below, and Timer1
        ' is restarted at the end even if one of them failed.
        Timer1.Stop()
        If SerialPort1.IsOpen = True Then SerialPort1.Close()
        Comms_Valid = 0

        AUX3_TYP = AUX3_TYPE.SelectedIndex '(change AUX_TYPES)
        AUX3_OUT.Text = ""
        ' These reset values are set before SEND_AUX and READ_CAL run.
        AUX3_GS = 1 '(change AUX_TYPES)
        AUX3_CAL_VALUE_BOX.Value = 1
        AUX3_GS_MSB = 0 '(change AUX_TYPES)
        AUX3_GS_LSB = 100 '(change AUX_TYPES)

        ' The date goes first, only for PROBE_SW above 2, then the AUX assignment, then the
        ' calibration read.
        If PROBE_SW > 2 Then
            SEND_DATE_V5()
        End If

        SEND_AUX() '(change AUX_TYPES)

        READ_CAL() '(change AUX_TYPES)

        'change cal buttons and labels

        If AUX3_TYPE.SelectedIndex < 7 Then

            ' Selections below index 7 restore the Point 3 controls to the plain Cal state.
            AUX3_P3_LABEL.Text = "Point 3 Cal:"
            CAL_A3_P3.BackColor = SystemColors.Control
            CAL_A3_P3.Text = "Cal"

        End If

        Timer1.Start()

    End Sub
    Private Sub CLEAN_PROBE_BUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CLEAN_PROBE_BUTTON.Click

        CLEAN_PROBE()
        Exit Sub

    End Sub
    ''' <summary>
    ''' Does nothing unless Probe_type is 6. It is called from the button and also from Timer1_Tick
    ''' once Clean_count passes 21600.
    ''' </summary>
    Private Sub CLEAN_PROBE()
        If Probe_type = 6 Then
            Cleaning_Flag = 1
            Me.Cursor = Cursors.WaitCursor
            If SerialPort1.IsOpen = True Then SerialPort1.Close()
            CLEAN_PROBE_BUTTON.Text = "Cleaning Probe"
            CLEAN_PROBE_BUTTON.BackColor = Color.Red
            CLEAN_PROBE_BUTTON.Refresh()
            On Error GoTo L1
            If SerialPort1.IsOpen = False Then SerialPort1.Open()
            ' Discarding both buffers keeps leftover polling bytes from being read as clean
            ' replies.
            SerialPort1.DiscardInBuffer()
            SerialPort1.DiscardOutBuffer()
            ' Each status byte must arrive within 10 seconds, or ReadByte raises and control goes
            ' to L1.
            SerialPort1.ReadTimeout = 10000

            Dim dataout(0) As Byte
            dataout(0) = &HD4
            SerialPort1.Write(dataout, 0, 1)
L0:
            ' The button colour toggles once per status byte, so it flashes while the clean runs.
            If CLEAN_PROBE_BUTTON.BackColor = SystemColors.Control Then
                CLEAN_PROBE_BUTTON.BackColor = Color.Red
                CLEAN_PROBE_BUTTON.Refresh()
            Else
                If CLEAN_PROBE_BUTTON.BackColor = Color.Red Then
                    CLEAN_PROBE_BUTTON.BackColor = SystemColors.Control
                    CLEAN_PROBE_BUTTON.Refresh()
                End If

            End If

            CHK = SerialPort1.ReadByte
            ' &H43 keeps waiting, &H44 goes to completion and &H52 or &H53 go to the jam message;
            ' any other byte falls into L1.
            If CHK = &H43 Then GoTo L0
            If CHK = &H44 Then GoTo L3
            If CHK = &H52 Then GoTo L2
            If CHK = &H53 Then GoTo L2
L1:
            On Error Resume Next
            Me.Cursor = Cursors.Arrow
            With Error_box
                .Text = "Communications Error!"
                .Label1.Text = "There was a problem with the clean request" & vbCrLf & vbCrLf & _
                                "Please try again"
            End With

            If SerialPort1.IsOpen = True Then SerialPort1.Close()
            Beep()
            Error_box.ShowDialog()
            ' Cleaning_Flag stays 1 while the dialog is open, so ticks keep skipping until it
            ' closes.
            Cleaning_Flag = 0
            CLEAN_PROBE_BUTTON.Text = "Clean Probe"
            CLEAN_PROBE_BUTTON.BackColor = SystemColors.Control
            Timer1.Start()
            Exit Sub
L2:
            On Error Resume Next
            Me.Cursor = Cursors.Arrow
            With Error_box
                .Text = "Cleaning Error!"
                .Label1.Text = "The cleaning wiper has jammed" & vbCrLf & vbCrLf & _
                                "Please investigate and try again"
            End With

            If SerialPort1.IsOpen = True Then SerialPort1.Close()
            Beep()
            Error_box.ShowDialog()
            Cleaning_Flag = 0
            CLEAN_PROBE_BUTTON.Text = "Clean Probe"
            CLEAN_PROBE_BUTTON.BackColor = SystemColors.Control
            Timer1.Start()
            Exit Sub
L3:
            On Error Resume Next
            ' A count above 21600 means the tick started this clean, so no dialog appears and the
            ' port stays open. Timer1_Tick opens the port only when it is closed.
            If Clean_count > 21600 Then
            Else
                CLEAN_PROBE_BUTTON.Text = "Clean Probe"
                CLEAN_PROBE_BUTTON.BackColor = SystemColors.Control
                Me.Cursor = Cursors.Arrow

                With Error_box
                    .Text = "Cleaning Complete!"
                    .Label1.Text = "Cleaning operation complete."
                End With
                If SerialPort1.IsOpen = True Then SerialPort1.Close()
                Error_box.ShowDialog()
            End If

            CLEAN_PROBE_BUTTON.Text = "Clean Probe"
            CLEAN_PROBE_BUTTON.BackColor = SystemColors.Control

            Me.Cursor = Cursors.Arrow
            Cleaning_Flag = 0
            ' Resetting here restarts the countdown to the next automatic clean, after manual
            ' cleans too.
            Clean_count = 0
            Timer1.Start()
        End If

    End Sub

End Class
