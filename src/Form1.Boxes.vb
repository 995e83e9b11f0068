' Manages the main form's probe connection and which readout and calibration controls are shown,
' enabled or blank. Connect_button_Click switches between connecting and disconnecting, and treats
' a running Timer1 as the connected state. Both directions pass through Clear_all_boxes, which
' blanks every readout, resets the calibration flags and report values, and disables the sensor
' group boxes. ENABLE_BOXES only switches controls on, chosen by the PSN8/PSN9 pair, so it relies
' on Clear_all_boxes or Disable_all_boxes having run first. Closing the form saves the report when
' Cal_Saved is 1 and closes the log file when Logging_Flag is 1.
Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    
    ''' <summary>
    ''' WithEvents lets Handles clauses bind directly to these controls' events.
    ''' </summary>
    Friend WithEvents STAB_BUTTON As System.Windows.Forms.Button
    Friend WithEvents AQUAPLUS_EC_BOX As System.Windows.Forms.ComboBox
    Friend WithEvents EC_CAL_VALUE_BOX_V5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents ORP_CAL_VALUE_BOX As System.Windows.Forms.ComboBox
    Friend WithEvents ORP_CAL_VALUE_Label As System.Windows.Forms.Label
    Protected WithEvents EC_STD_BOX_V5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cal_depth As System.Windows.Forms.Button
    Friend WithEvents Logging_rate As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label

    ''' <summary>
    ''' Cal_Saved = 1 is the same condition under which Connect_button_Click warns that calibration
    ''' data is unsaved; on close the report is written instead of asking.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' CALC is set to -10000 before any report save or file close below.
        CALC = -10000

        If Cal_Saved = 1 Then
            SAVE_REPORT()
        End If


        ' File number 1 is the logging file, so it is only closed while logging is active.
        If Logging_Flag = 1 Then
            FileClose(1)

        End If


    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' port_flag starts at 0 before any connection attempt.
        port_flag = 0
        Clear_all_boxes()
        On Error Resume Next 'I got sick of pop up error boxes when I turned the probe OFF

    End Sub

    ''' <summary>
    ''' Puts the form into its blank, unconnected state and forgets all calibration progress. It is
    ''' called on load and on both connect and disconnect, so any new per-probe flag or readout must
    ''' also be reset here or it will carry over to the next probe.
    ''' </summary>
    Private Sub Clear_all_boxes()

        AUX7_ON = 0

        RAPIDCAL_BUTTON.Enabled = False
        SAVE_REPORT_BUTTON.Enabled = False
        START_LOGGING_BUTTON.Enabled = False
        START_LOGGING_BUTTON.Text = "Start Logging"
        START_LOGGING_BUTTON.BackColor = SystemColors.Control


        STAB_BOX.Visible = False

        AQUAPLUS_EC_BOX.Visible = False
        EC_STD_BOX.MaxDropDownItems = 4 'Default, for menu
        SC_35_FLAG = 0
        ' Closes file number 1 whether or not logging was running; Logging_Flag is reset to 0
        ' further down to match.
        FileClose(1)

        ' Point-1 and point-2 calibration flags for all six AUX channels are cleared so no partial
        ' calibration survives a reconnect.
        AUX1_CAL_FLAG = 0
        AUX2_CAL_FLAG = 0
        AUX3_CAL_FLAG = 0
        AUX4_CAL_FLAG = 0
        AUX5_CAL_FLAG = 0
        AUX6_CAL_FLAG = 0

        AUX1P2_CAL_FLAG = 0
        AUX2P2_CAL_FLAG = 0
        AUX3P2_CAL_FLAG = 0
        AUX4P2_CAL_FLAG = 0
        AUX5P2_CAL_FLAG = 0
        AUX6P2_CAL_FLAG = 0
        
        AUX_CHANGE_FLAG = 0
        depth_cal_flag = 0
        Cal_Saved = 0
        ISE_Flag = 0
        P2_Flag = 0
        P3_Flag = 0
        Logging_Flag = 0
        Depth_Flag = 0
        Probe_type = 0
        Depth_Offset = 0
        Clean_count = 0
        Cal_Flag = 0
        Cal_Count = 0

        ' Temperature and depth unit choices return to these buttons on every reset.
        C_TEMP_BUTTON.Checked = True
        M_DEPTH_BUTTON.Checked = True
        Baro_set_flag = 0

        PROBE_TYPE_BOX.Text = ""
        PROBE_SN_BOX.Text = ""
        PROBE_SW_BOX.Text = ""
        CLEAN_PROBE_BUTTON.Enabled = False

        TEMP_BOX.Text = ""
        TEMP_BOX.BackColor = Color.White
        DEPTH_BOX.Text = ""
        DEPTH_BOX.BackColor = Color.White
        PH_BOX.Text = ""
        PH_BOX.BackColor = Color.White
        MV_BOX.Text = ""
        MV_BOX.BackColor = Color.White
        PH7_CAL_BOX.Text = ""
        PH4_CAL_BOX.Text = ""
        PH10_CAL_BOX.Text = ""

        ORP_BOX.Text = ""
        ORP_BOX.BackColor = Color.White
        ORP_CAL_BOX.Text = ""
        ORP_CAL_VALUE_BOX.Visible = False
        ORP_CAL_VALUE_Label.Visible = False
        GroupBox3.Enabled = False


        DO_BOX.Text = ""
        DO_BOX.BackColor = Color.White
        DO_PC_BOX.Text = ""
        DO_PC_BOX.BackColor = Color.White
        DO_CAL_ZERO_BOX.Text = ""
        DO_CAL_100_BOX.Text = ""

        EC_BOX.Text = ""
        EC_BOX.BackColor = Color.White
        SSG_BOX.BackColor = Color.White
        SAL_BOX.BackColor = Color.White
        EC_CAL_BOX.Text = ""
        EC_STD_BOX_V5.Visible = False
        EC_CAL_VALUE_BOX_V5.Visible = False
        Label2.Visible = False
        EC_TEMP.SelectedIndex = 0 'Degrees C
        SAL_BOX.Text = ""
        SSG_BOX.Text = ""


        ' The barometer prompt and entry box are restored, matching Baro_set_flag being reset to 0
        ' above.
        BARO_LABEL.Text = "Set Current Baro:"
        Baro_Box.Enabled = True

        ' Each AUX block below follows one pattern: disable its group, clear the output and the
        ' three point boxes, and reset the point-3 label and Cal button. Groups map as AUX1 to
        ' GroupBox4, AUX2 to GroupBox10, AUX3 to GroupBox2, AUX4 to GroupBox7, AUX5 to GroupBox8,
        ' AUX6 to GroupBox11 and AUX7 to GroupBox12.
        GroupBox4.Enabled = False
        AUX1_OUT.Text = ""
        AUX1_OUT.BackColor = Color.White
        AUX1_P1_STD.Text = ""
        AUX1_P2_STD.Text = ""
        AUX1_P3_STD.Text = ""

        AUX1_P1.Text = ""
        AUX1_P2.Text = ""
        AUX1_P3.Text = ""
        AUX1_CAL_VALUE_BOX.Text = ""
        AUX1_P3_Label.Text = "Point 3 Cal:"
        CAL_A1_P3.BackColor = SystemColors.Control
        CAL_A1_P3.Text = "Cal"
        AUX1_CAL_VALUE_BOX.BackColor = Color.White

        GroupBox10.Enabled = False
        AUX2_OUT.Text = ""
        AUX2_OUT.BackColor = Color.White
        AUX2_P1.Text = ""
        AUX2_P2.Text = ""
        AUX2_P3.Text = ""
        AUX2_P1_STD.Text = ""
        AUX2_P2_STD.Text = ""
        AUX2_P3_STD.Text = ""
        AUX2_CAL_VALUE_BOX.Text = ""
        AUX2_P3_LABEL.Text = "Point 3 Cal:"
        CAL_A2_P3.BackColor = SystemColors.Control
        CAL_A2_P3.Text = "Cal"
        AUX2_CAL_VALUE_BOX.BackColor = Color.White

        GroupBox2.Enabled = False
        AUX3_OUT.Text = ""
        AUX3_OUT.BackColor = Color.White
        AUX3_P1.Text = ""
        AUX3_P2.Text = ""
        AUX3_P3.Text = ""
        AUX3_P1_STD.Text = ""
        AUX3_P2_STD.Text = ""
        AUX3_P3_STD.Text = ""
        AUX3_CAL_VALUE_BOX.Text = ""
        AUX3_P3_LABEL.Text = "Point 3 Cal:"
        CAL_A3_P3.BackColor = SystemColors.Control
        CAL_A3_P3.Text = "Cal"
        AUX3_CAL_VALUE_BOX.BackColor = Color.White

        GroupBox7.Enabled = False
        AUX4_OUT.Text = ""
        AUX4_OUT.BackColor = Color.White
        AUX4_P1.Text = ""
        AUX4_P2.Text = ""
        AUX4_P3.Text = ""
        AUX4_P1_STD.Text = ""
        AUX4_P2_STD.Text = ""
        AUX4_P3_STD.Text = ""
        AUX4_CAL_VALUE_BOX.Text = ""
        AUX4_P3_LABEL.Text = "Point 3 Cal:"
        CAL_A4_p3.BackColor = SystemColors.Control
        CAL_A4_p3.Text = "Cal"
        AUX4_CAL_VALUE_BOX.BackColor = Color.White

        GroupBox8.Enabled = False
        AUX5_OUT.Text = ""
        AUX5_OUT.BackColor = Color.White
        AUX5_P1.Text = ""
        AUX5_P2.Text = ""
        AUX5_P3.Text = ""
        AUX5_P1_STD.Text = ""
        AUX5_P2_STD.Text = ""
        AUX5_P3_STD.Text = ""
        AUX5_CAL_VALUE_BOX.Text = ""
        AUX5_P3_LABEL.Text = "Point 3 Cal:"
        CAL_A5_P3.BackColor = SystemColors.Control
        CAL_A5_P3.Text = "Cal"
        AUX5_CAL_VALUE_BOX.BackColor = Color.White

        GroupBox11.Enabled = False
        AUX6_OUT.Text = ""
        AUX6_OUT.BackColor = Color.White
        AUX6_P1.Text = ""
        AUX6_P2.Text = ""
        AUX6_P3.Text = ""
        AUX6_P1_STD.Text = ""
        AUX6_P2_STD.Text = ""
        AUX6_P3_STD.Text = ""
        AUX6_CAL_VALUE_BOX.Text = ""
        AUX6_P3_LABEL.Text = "Point 3 Cal:"
        CAL_A6_P3.BackColor = SystemColors.Control
        CAL_A6_P3.Text = "Cal"
        AUX6_CAL_VALUE_BOX.BackColor = Color.White

        ' AUX7 has only an output box, with no calibration points to clear.
        GroupBox12.Enabled = False
        AUX7_OUT.Text = ""
        AUX7_OUT.BackColor = Color.White


        GroupBox6.Enabled = False
        ' ENABLE_BOXES disables the pH 10 label, box and button for some probe types, and it never
        ' turns them back on, so they are re-enabled here before the next probe is identified.
        Label1.Enabled = True
        PH10_CAL_BOX.Enabled = True
        Cal_pH_10.Enabled = True
        AUX1_P3_STD.Enabled = True
        AUX1_P3.Enabled = True
        AUX1_P3_Label.Enabled = True
        CAL_A1_P3.Enabled = True
        AUX1_TYPE.Enabled = True

        ' Every calibration report value is reset to -9999, which differs from a genuine zero, so
        ' a cleared point is not confused with a zero calibration.
        PH7_CAL_REPORT = -9999
        PH4_CAL_REPORT = -9999
        PH10_CAL_REPORT = -9999
        ORP_CAL_REPORT = -9999
        EC_CAL_REPORT = -9999
        DOZ_CAL_REPORT = -9999
        DO_CAL_REPORT = -9999
        depth_zero_cal_report = -9999
        depth_1M_cal_report = -9999
        AUX1_P1_CAL_REPORT = -9999
        AUX1_P2_CAL_REPORT = -9999
        AUX1_P3_CAL_REPORT = -9999
        AUX2_P1_CAL_REPORT = -9999
        AUX2_P2_CAL_REPORT = -9999
        AUX2_P3_CAL_REPORT = -9999
        AUX3_P1_CAL_REPORT = -9999
        AUX3_P2_CAL_REPORT = -9999
        AUX3_P3_CAL_REPORT = -9999
        AUX4_P1_CAL_REPORT = -9999
        AUX4_P2_CAL_REPORT = -9999
        AUX4_P3_CAL_REPORT = -9999
        AUX5_P1_CAL_REPORT = -9999
        AUX5_P2_CAL_REPORT = -9999
        AUX5_P3_CAL_REPORT = -9999
        AUX6_P1_CAL_REPORT = -9999
        AUX6_P2_CAL_REPORT = -9999
        AUX6_P3_CAL_REPORT = -9999
        ' xx is not declared locally, so the shared value is overwritten here and is left at 101
        ' afterwards.
        xx = 0

        ' Do...Loop While tests after the body, so with xx starting at 0 it clears indices 0
        ' through 100, that is 101 entries.
        Do
            CAL_DATES(xx) = 0
            xx = xx + 1
        Loop While xx <= 100
        ' Forces a repaint now, because callers go straight on to setup_comms and the blank form
        ' must show first.
        Me.Refresh()


    End Sub


    ''' <summary>
    ''' Unlike Clear_all_boxes, this also disables GroupBox1 but leaves all readouts, flags and
    ''' report values untouched.
    ''' </summary>
    Private Sub Disable_all_boxes()
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        GroupBox10.Enabled = False
        GroupBox2.Enabled = False
        GroupBox7.Enabled = False
        GroupBox8.Enabled = False
        GroupBox11.Enabled = False
        GroupBox12.Enabled = False
        GroupBox6.Enabled = False
        RAPIDCAL_BUTTON.Enabled = False
        START_LOGGING_BUTTON.Enabled = False
        CLEAN_PROBE_BUTTON.Enabled = False
        SAVE_REPORT_BUTTON.Enabled = False
        Me.Refresh()


    End Sub


    ''' <summary>
    ''' Each If tests a distinct PSN8/PSN9 pair, so at most one block runs; with any other pair only
    ''' GroupBox1 is enabled. Nothing here disables what is already enabled, except the pH 10
    ''' controls.
    ''' </summary>
    Private Sub ENABLE_BOXES()

        GroupBox1.Enabled = True
        ' Pair 3/0 enables only GroupBox10 and logging, with no rapid calibration.
        If PSN8 = 3 And PSN9 = 0 Then
            GroupBox10.Enabled = True
            START_LOGGING_BUTTON.Enabled = True

        End If

        ' Pairs 1/0, 2/0 and 4/0 through 7/0 all give the same set: GroupBox10, 2, 3 and 4 plus
        ' rapid calibration and logging.
        If PSN8 = 4 And PSN9 = 0 Then
            GroupBox10.Enabled = True
            GroupBox2.Enabled = True
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            RAPIDCAL_BUTTON.Enabled = True
            START_LOGGING_BUTTON.Enabled = True
        End If
        If PSN8 = 5 And PSN9 = 0 Then
            GroupBox10.Enabled = True
            GroupBox2.Enabled = True
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            RAPIDCAL_BUTTON.Enabled = True
            START_LOGGING_BUTTON.Enabled = True
        End If

        If PSN8 = 6 And PSN9 = 0 Then
            GroupBox10.Enabled = True
            GroupBox2.Enabled = True
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            RAPIDCAL_BUTTON.Enabled = True
            START_LOGGING_BUTTON.Enabled = True
        End If
        If PSN8 = 7 And PSN9 = 0 Then
            GroupBox10.Enabled = True
            GroupBox2.Enabled = True
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            RAPIDCAL_BUTTON.Enabled = True
            START_LOGGING_BUTTON.Enabled = True
        End If
        If PSN8 = 1 And PSN9 = 0 Then
            GroupBox10.Enabled = True
            GroupBox2.Enabled = True
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            START_LOGGING_BUTTON.Enabled = True
            RAPIDCAL_BUTTON.Enabled = True
        End If
        If PSN8 = 2 And PSN9 = 0 Then
            GroupBox10.Enabled = True
            GroupBox2.Enabled = True
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            RAPIDCAL_BUTTON.Enabled = True
            START_LOGGING_BUTTON.Enabled = True
        End If
        ' Pair 5/9 adds GroupBox7 and GroupBox8 to the common set.
        If PSN8 = 5 And PSN9 = 9 Then
            GroupBox10.Enabled = True
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            GroupBox8.Enabled = True
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            RAPIDCAL_BUTTON.Enabled = True
            START_LOGGING_BUTTON.Enabled = True
        End If
        ' Pair 2/9 enables the widest set, every AUX group from GroupBox4 to GroupBox12, and is
        ' the only pair that enables the clean button.
        If PSN8 = 2 And PSN9 = 9 Then
            GroupBox10.Enabled = True
            GroupBox2.Enabled = True
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            GroupBox7.Enabled = True
            GroupBox8.Enabled = True
            GroupBox11.Enabled = True
            GroupBox12.Enabled = True
            CLEAN_PROBE_BUTTON.Enabled = True
            RAPIDCAL_BUTTON.Enabled = True
            START_LOGGING_BUTTON.Enabled = True
        End If
        ' Pairs 1/7 and 0/8 enable GroupBox10, 3 and 4, disable the pH 10 controls and set
        ' Probe_type to 8 or 9 respectively; Clear_all_boxes resets Probe_type to 0.
        If PSN8 = 1 And PSN9 = 7 Then
            GroupBox10.Enabled = True
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            Label1.Enabled = False
            PH10_CAL_BOX.Enabled = False
            Cal_pH_10.Enabled = False
            RAPIDCAL_BUTTON.Enabled = True
            START_LOGGING_BUTTON.Enabled = True
            Probe_type = 8
        End If
        If PSN8 = 0 And PSN9 = 8 Then
            GroupBox10.Enabled = True
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            Label1.Enabled = False
            PH10_CAL_BOX.Enabled = False
            Cal_pH_10.Enabled = False
            RAPIDCAL_BUTTON.Enabled = True
            START_LOGGING_BUTTON.Enabled = True
            Probe_type = 9
        End If
        ' Pairs 2/7 and 2/8 match 1/7 and 0/8 but also set Depth_Flag to 1.
        If PSN8 = 2 And PSN9 = 7 Then
            GroupBox10.Enabled = True
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            Label1.Enabled = False
            PH10_CAL_BOX.Enabled = False
            Cal_pH_10.Enabled = False
            RAPIDCAL_BUTTON.Enabled = True
            Depth_Flag = 1
            START_LOGGING_BUTTON.Enabled = True
            Probe_type = 8
        End If
        If PSN8 = 2 And PSN9 = 8 Then
            GroupBox10.Enabled = True
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            Label1.Enabled = False
            PH10_CAL_BOX.Enabled = False
            Cal_pH_10.Enabled = False
            RAPIDCAL_BUTTON.Enabled = True
            Depth_Flag = 1
            START_LOGGING_BUTTON.Enabled = True
            Probe_type = 9
        End If
        ' Pair 5/3 enables only GroupBox4 and logging, and leaves rapid calibration off.
        If PSN8 = 5 And PSN9 = 3 Then
            GroupBox4.Enabled = True
            RAPIDCAL_BUTTON.Enabled = False
            START_LOGGING_BUTTON.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' While busy_flag is 1, clicks are ignored entirely, so neither connect nor disconnect can
    ''' interrupt a running operation.
    ''' </summary>
    Private Sub Connect_button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Connect_button.Click
        If busy_flag = 1 Then
            Exit Sub
        End If
        

        ' A stopped Timer1 means not connected, so this branch connects and the Else branch
        ' disconnects.
        If Timer1.Enabled = False Then
            Clear_all_boxes()
            Me.Refresh()
            setup_comms()
            ' On a failed setup the timer stays stopped and the button text is unchanged, so the
            ' next click tries to connect again.
            If Comms_Valid = 0 Then Exit Sub

            Timer1.Start()
            Connect_button.Text = "Disconnect Probe"
        Else

            On Error Resume Next 'for disconnected port
            ' The warning appears only when Cal_Saved is 1; Cancel leaves the probe connected with
            ' the timer still running.
            If Timer1.Enabled = True And Cal_Saved = 1 Then

                Warning_Box.Text = "Calibration data not saved!"
                Warning_Box.Label1.Text = "You are about to disconnect the probe without" & vbCrLf & "saving the calibration information." & vbCrLf & vbCrLf & "Are you sure?"
                Cursor = Cursors.Arrow
                Beep()
                Warning_Box.ShowDialog()
                Warning_Answer = Warning_Box.DialogResult
                If Warning_Answer = DialogResult.Cancel Then
                    'CANCEL, no dont go
                    Exit Sub
                End If

            End If

            If Timer1.Enabled = True Then
                ' Comms_Valid is cleared before the boxes and timer so that nothing sees a valid
                ' link during teardown.
                Comms_Valid = 0
                Clear_all_boxes()
                Timer1.Stop()
                Connect_button.Text = "Connect to Probe"
                ' The port is closed only if open, and the timer is stopped first so no tick uses
                ' the port as it closes.
                If SerialPort1.IsOpen Then SerialPort1.Close()
            End If


        End If

    End Sub

End Class
