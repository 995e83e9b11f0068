' Runs a probe calibration over the serial port in two stages. STAB starts Timer2, whose ticks
' wait until the readings for the request code in CALC stop changing; CALIBRATE then hands off to
' RUN_CAL, which sends CALC as one byte and reads status bytes until the probe accepts or rejects
' it. On acceptance RUN_CAL decodes a two-byte signed report into Cal_Rep and shows it. CALIBRATE
' then files Cal_Rep, with the current temperature (and barometric reading for some codes), into
' that code's report field and point flags, and calls READ_CAL. Each of RUN_CAL's error handlers
' sets CALC to -9999, the only failure signal CALIBRATE checks.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region "Variables"
    ''' <summary>
    ''' Trend for the turbidity-style points (codes 216, 219 and 239); Timer2_Tick treats zero as
    ''' steady, like the Integer trends below.
    ''' </summary>
    Dim Turb_Trend As Single

    ''' <summary>
    ''' Set to 1 after any successful calibration other than code 226; nothing here clears it.
    ''' </summary>
    Dim Cal_Saved As Integer
    ''' <summary>
    ''' When set, BAD_TEMP in RUN_CAL replaces its generic message with the point-2 or point-3
    ''' temperature rule; P3_Flag wins if both are set because it is tested last. CALIBRATE clears
    ''' both after a successful run.
    ''' </summary>
    Dim P2_Flag As Integer
    Dim P3_Flag As Integer
    ''' <summary>
    ''' Signed report decoded from the probe's two reply bytes in RUN_CAL, then scaled per code;
    ''' CALIBRATE copies it into the matching *_CAL_REPORT field.
    ''' </summary>
    Dim Cal_Rep As Single
    Dim Cal_Text As String
    ''' <summary>
    ''' Three bytes of CALC2 built by SEND_CAL and sent low byte first.
    ''' </summary>
    Dim HSB_Cal_Value As Integer
    Dim MSB_Cal_Value As Integer
    Dim LSB_Cal_Value As Integer

    ''' <summary>
    ''' Per-point results, each written by CALIBRATE from Cal_Rep only when its code succeeds; the
    ''' matching *_CAL_temp and *_baro fields below record Temp and Baro at that same moment.
    ''' </summary>
    Dim PH7_CAL_REPORT As Single
    Dim PH4_CAL_REPORT As Single
    Dim PH10_CAL_REPORT As Single
    Dim ORP_CAL_REPORT As Single
    Dim EC_CAL_REPORT As Single

    Dim DOZ_CAL_REPORT As Single
    Dim DO_CAL_REPORT As Single
    Dim depth_zero_cal_report As Single
    Dim depth_1M_cal_report As Single
    Dim depth_zero_cal_temp As Single
    Dim depth_1M_cal_temp As Single
    Dim depth_zero_cal_baro As Single
    Dim depth_1M_cal_baro As Single
    Dim PH7_CAL_temp As Single
    Dim PH4_CAL_temp As Single
    Dim PH10_CAL_temp As Single
    Dim ORP_CAL_temp As Single
    Dim EC_CAL_temp As Single


    Dim DOZ_CAL_temp As Single
    Dim DO_CAL_temp As Single


    Dim AUX1_P1_CAL_temp As Single
    Dim AUX1_P2_CAL_temp As Single
    Dim AUX1_P3_CAL_temp As Single


    Dim AUX2_P1_CAL_temp As Single
    Dim AUX2_P2_CAL_temp As Single
    Dim AUX2_P3_CAL_temp As Single

    Dim AUX3_P1_CAL_temp As Single
    Dim AUX3_P2_CAL_temp As Single
    Dim AUX3_P3_CAL_temp As Single


    Dim AUX4_P1_CAL_temp As Single
    Dim AUX4_P2_CAL_temp As Single
    Dim AUX4_P3_CAL_temp As Single

    Dim AUX5_P1_CAL_temp As Single
    Dim AUX5_P2_CAL_temp As Single
    Dim AUX5_P3_CAL_temp As Single

    Dim AUX6_P1_CAL_temp As Single
    Dim AUX6_P2_CAL_temp As Single
    Dim AUX6_P3_CAL_temp As Single

    Dim DOZ_CAL_baro As Single
    Dim DO_CAL_baro As Single

    ''' <summary>
    ''' Point value taken from an AUX value box and split into three bytes by SEND_CAL.
    ''' </summary>
    Dim CALC2 As Double

    ''' <summary>
    ''' 1 while STAB's stabilisation wait runs; clearing it through STAB_BUTTON makes the next
    ''' Timer2 tick end the wait and restore the form.
    ''' </summary>
    Dim Cal_Flag As Integer
    ''' <summary>
    ''' Counts successful code 233 replies; RUN_CAL adds 1 for each, so a zero point and a 1 m point
    ''' that both succeed give 2.
    ''' </summary>
    Dim depth_cal_flag As Integer

    ''' <summary>
    ''' Timer2 ticks since STAB; stability is accepted only after tick 30, and the wait gives up at
    ''' tick 120.
    ''' </summary>
    Dim Cal_Count As Integer
    ''' <summary>
    ''' Recomputed from zero on each tick; 1 means the readings for CALC are steady and calibration
    ''' should run now.
    ''' </summary>
    Dim Cal_Start As Integer
    Dim AUX1_P1_CAL_REPORT As Single
    Dim AUX1_P2_CAL_REPORT As Single
    Dim AUX1_P3_CAL_REPORT As Single
    Dim AUX2_P1_CAL_REPORT As Single
    Dim AUX2_P2_CAL_REPORT As Single
    Dim AUX2_P3_CAL_REPORT As Single
    Dim AUX3_P1_CAL_REPORT As Single
    Dim AUX3_P2_CAL_REPORT As Single
    Dim AUX3_P3_CAL_REPORT As Single
    Dim AUX4_P1_CAL_REPORT As Single
    Dim AUX4_P2_CAL_REPORT As Single
    Dim AUX4_P3_CAL_REPORT As Single
    Dim AUX5_P1_CAL_REPORT As Single
    Dim AUX5_P2_CAL_REPORT As Single
    Dim AUX5_P3_CAL_REPORT As Single
    Dim AUX6_P1_CAL_REPORT As Single
    Dim AUX6_P2_CAL_REPORT As Single
    Dim AUX6_P3_CAL_REPORT As Single


    ''' <summary>
    ''' Point-1 flags: the AUX point-1 codes set theirs in CALIBRATE, code 226 sets pH 7 and each
    ''' AUX channel of type above 5, and RUN_CAL also sets pH 7 on a code 221 reply.
    ''' </summary>
    Dim PH7_CAL_FLAG As Integer
    Dim AUX1_CAL_FLAG As Integer
    Dim AUX2_CAL_FLAG As Integer
    Dim AUX4_CAL_FLAG As Integer
    Dim AUX5_CAL_FLAG As Integer
    Dim AUX6_CAL_FLAG As Integer

    ''' <summary>
    ''' Point-2 flags, set by CALIBRATE after codes 238, 241, 247, 250 and 253, and after 244 for
    ''' AUX3.
    ''' </summary>
    Dim AUX1P2_CAL_FLAG As Integer
    Dim AUX2P2_CAL_FLAG As Integer
    Dim AUX4P2_CAL_FLAG As Integer
    Dim AUX5P2_CAL_FLAG As Integer
    Dim AUX6P2_CAL_FLAG As Integer

    ''' <summary>
    ''' Timer2_Tick compares these trends with zero: zero counts as steady, anything else holds off
    ''' calibration.
    ''' </summary>
    Dim ORP_trend As Integer
    Dim PH_trend As Integer
    Dim DO_trend As Integer
    Dim Depth_trend As Integer
    ''' <summary>
    ''' Set from bit 7 of the report's high byte; the reply is sign and magnitude, not two's
    ''' complement.
    ''' </summary>
    Dim Neg_Flag As Integer

    Dim Temp As Single
    Dim Temp_trend As Integer
    Dim EC As Single
    Dim EC_trend As Integer
    ''' <summary>
    ''' High byte of the calibration report as read from the port; RUN_CAL masks off its sign bit
    ''' before use.
    ''' </summary>
    Dim CAL As Byte
    Dim Baro As Single
    Dim Depth As Single
    Dim ORP As Double
    Dim AUX1_TREND As Integer
    Dim AUX2_TREND As Integer
    Dim AUX3_TREND As Integer
    Dim AUX4_TREND As Integer
    Dim AUX5_TREND As Integer
    Dim AUX6_TREND As Integer
    ''' <summary>
    ''' A type above 5 makes that AUX channel part of a code 226 calibration: its trend must be
    ''' steady, and CALIBRATE sets its point-1 flag.
    ''' </summary>
    Dim AUX1_TYP As Integer
    Dim AUX2_TYP As Integer
    Dim AUX4_TYP As Integer
    Dim AUX5_TYP As Integer
    Dim AUX6_TYP As Integer


    Dim AUX_DP As Integer
    Dim P1_STD As String
    Dim P2_STD As String
    Dim P3_STD As String
    Dim AUX1 As Double
    Dim AUX2 As Double
    Dim AUX3 As Double
    Dim AUX4 As Double
    Dim AUX5 As Double
    Dim AUX6 As Double
    Dim AUX7 As Double
    Dim AUX1_Units As String
    Dim AUX2_Units As String
    Dim AUX3_Units As String
    Dim AUX4_Units As String
    Dim AUX5_Units As String
    Dim AUX6_Units As String
    Dim AUX7_Units As String
    Dim AUX7_ON As Integer
    Dim AUX7_TREND As Integer
    Dim PH As Single
    Dim MV As Single
    Dim PH_RANGE_FLAG As Integer
    Dim SAL As Double
    Dim SSG As Double
    Dim DOX As Double
    Dim DOPC As Double
    Dim TURB As Single
    Dim TURB_NEG As Integer
    Dim turb_range_flag As Integer
    Dim EC_20 As Double
    Dim EC_25 As Double
    Dim TEMP_OUT As Single
    Dim DO_Cap_Flag As Integer
    Dim ISE_Flag As Integer
    Dim SC_35_FLAG As Integer
    Dim ORP_FLAG As Integer
    Dim Raw_Depth As Single
    Dim Depth_Offset As Single
    Dim Baro_set_flag As Integer
    Dim log_count As Integer
    Dim log_rate As Integer
    Dim Filename As String

    Dim Temp_T1 As Single
    Dim Temp_T2 As Single
    Dim Temp_T3 As Single
    Dim Temp_T4 As Single
    Dim EC_T1 As Single
    Dim EC_T2 As Single
    Dim EC_T3 As Single
    Dim EC_T4 As Single
    Dim PH_T1 As Single
    Dim PH_T2 As Single
    Dim PH_T3 As Single
    Dim PH_T4 As Single
    Dim ORP_T1 As Single
    Dim ORP_T2 As Single
    Dim ORP_T3 As Single
    Dim ORP_T4 As Single
    Dim DO_T1 As Single
    Dim DO_T2 As Single
    Dim DO_T3 As Single
    Dim DO_T4 As Single
    Dim D_T1 As Single
    Dim D_T2 As Single
    Dim D_T3 As Single
    Dim D_T4 As Single
    Dim TURB_T1 As Single
    Dim TURB_T2 As Single
    Dim TURB_T3 As Single
    Dim TURB_T4 As Single

    ''' <summary>
    ''' Values read back from a PROBE_SW 3 calibration block by READ_CAL.
    ''' </summary>
    Dim PH7_CAL_REP As Single
    Dim PH4_CAL_REP As Single
    Dim PH10_CAL_REP As Single
    Dim ORP_CAL_REP As Single
    Dim EC_CAL_REP As Single
    Dim DO_Z_CAL_REP As Single
    Dim DO_100_CAL_REP As Single
    Dim AUX1_P1_CAL_REP As Single
    Dim AUX1_P2_CAL_REP As Single
    Dim AUX1_P3_CAL_REP As Single
    Dim AUX2_P1_CAL_REP As Single
    Dim AUX2_P2_CAL_REP As Single
    Dim AUX2_P3_CAL_REP As Single
    Dim AUX3_P1_CAL_REP As Single
    Dim AUX3_P2_CAL_REP As Single
    Dim AUX3_P3_CAL_REP As Single
    Dim AUX4_P1_CAL_REP As Single
    Dim AUX4_P2_CAL_REP As Single
    Dim AUX4_P3_CAL_REP As Single
    Dim AUX5_P1_CAL_REP As Single
    Dim AUX5_P2_CAL_REP As Single
    Dim AUX5_P3_CAL_REP As Single
    Dim AUX6_P1_CAL_REP As Single
    Dim AUX6_P2_CAL_REP As Single
    Dim AUX6_P3_CAL_REP As Single

    ''' <summary>
    ''' Practical Salinity Scale 1978: coefficients a0 to a5, and the conductivity of standard
    ''' sea water (S = 35) at 25 C in uS/cm.
    ''' </summary>
    Const Sal_K0 As Double = 0.008
    Const Sal_K1 As Double = -0.1692
    Const Sal_K2 As Double = 25.3851
    Const Sal_K3 As Double = 14.0941
    Const Sal_K4 As Double = -7.0261
    Const Sal_K5 As Double = 2.7081
    Const Sal_Sea_EC25 As Double = 53087.0
    ''' <summary>
    ''' Pure water density, 1000 - (t - R0)^2 (t + R1) / (t + R2) / R3 in kg/m3.
    ''' </summary>
    Const Den_R0 As Double = 3.9863
    Const Den_R1 As Double = 288.9414
    Const Den_R2 As Double = 68.12963
    Const Den_R3 As Double = 508.9292
    ''' <summary>
    ''' One-atmosphere A, B and C coefficients of the UNESCO 1980 equation of state of sea water.
    ''' </summary>
    Const Den_K00 As Double = 0.824493
    Const Den_K01 As Double = -0.0040899
    Const Den_K02 As Double = 0.000076438
    Const Den_K03 As Double = -0.00000082467
    Const Den_K04 As Double = 0.0000000053875
    Const Den_K10 As Double = -0.00572466
    Const Den_K11 As Double = 0.00010227
    Const Den_K12 As Double = -0.0000016546
    Const Den_K20 As Double = 0.00048314

#End Region

#Region "Calibrate"


    ''' <summary>
    ''' Runs once Timer2_Tick has judged the readings steady. The bar is reset to 0 of 9 so
    ''' RUN_CAL's per-byte steps show progress through the exchange. After RUN_CAL returns, each If
    ''' block below is tested on its own: one code can match both a report block and a flag block.
    ''' An unknown code matches none, but still clears the run state and refreshes the stored
    ''' values.
    ''' </summary>
    Private Sub CALIBRATE()

        STAB_BOX.BackColor = Color.Lime
        STAB_LABEL.Text = "Calibrating, please wait..."
        STAB_ProgressBar.Maximum = 9
        STAB_ProgressBar.Value = 0

        ' Refresh paints the colour and text change now, because RUN_CAL blocks the UI thread on
        ' serial reads until the probe replies.
        STAB_BOX.Refresh()
        RUN_CAL()


        ' RUN_CAL has already shown its error, restarted Timer1 and hidden the box, so nothing is
        ' filed and all flags keep their previous values.
        If CALC = -9999 Then
            Exit Sub
        End If

        If CALC = 221 Then

            PH7_CAL_REPORT = Cal_Rep
            PH7_CAL_temp = Temp

        End If

        If CALC = 220 Then

            PH4_CAL_REPORT = Cal_Rep
            PH4_CAL_temp = Temp

        End If

        ' Code 219 is shared: below type 7 it is the pH 10 point, otherwise an AUX1 point-2
        ' reading filed further down.
        If CALC = 219 And Probe_type < 7 Then

            PH10_CAL_REPORT = Cal_Rep
            PH10_CAL_temp = Temp

        End If
        If CALC = 217 Then

            ORP_CAL_REPORT = Cal_Rep
            ORP_CAL_temp = Temp

        End If
        If CALC = 222 Then

            DOZ_CAL_REPORT = Cal_Rep
            DOZ_CAL_temp = Temp
            DOZ_CAL_baro = Baro
        End If


        If CALC = 223 Then

            DO_CAL_REPORT = Cal_Rep
            DO_CAL_temp = Temp
            DO_CAL_baro = Baro
        End If


        If CALC = 224 Then

            EC_CAL_REPORT = Cal_Rep
            EC_CAL_temp = Temp
        End If
        ' Code 233 covers both depth points, and the caption on cal_depth picks which one is
        ' filed. It must still read exactly "Cal Zero" or "Cal 1m" when the reply arrives, or the
        ' result is shown but not filed.
        If CALC = 233 And cal_depth.Text = "Cal Zero" Then

            depth_zero_cal_report = Cal_Rep
            depth_zero_cal_temp = Temp
            depth_zero_cal_baro = Baro
        End If
        If CALC = 233 And cal_depth.Text = "Cal 1m" Then

            depth_1M_cal_report = Cal_Rep
            depth_1M_cal_temp = Temp
            depth_1M_cal_baro = Baro
        End If



        ' Codes 237 and 216 both file AUX1 point 1 and set AUX1_CAL_FLAG; 216 is the one whose
        ' stability check uses Turb_Trend.
        If CALC = 237 Then

            AUX1_P1_CAL_REPORT = Cal_Rep
            AUX1_P1_CAL_temp = Temp


        End If

        If CALC = 237 Then

            AUX1_CAL_FLAG = 1

        End If

        If CALC = 216 Then

            AUX1_P1_CAL_REPORT = Cal_Rep
            AUX1_P1_CAL_temp = Temp


        End If

        If CALC = 216 Then

            AUX1_CAL_FLAG = 1

        End If


        If CALC = 238 Then

            AUX1_P2_CAL_REPORT = Cal_Rep
            AUX1_P2_CAL_temp = Temp


        End If

        If CALC = 238 Then

            AUX1P2_CAL_FLAG = 1

        End If

        ' 219 is the AUX1 point 2 only where it is not pH 10, as above.
        If CALC = 219 And Probe_type > 6 Then

            AUX1_P2_CAL_REPORT = Cal_Rep
            AUX1_P2_CAL_temp = Temp


        End If

        ' Third points file a report and temperature only; no point-3 flag is set.
        If CALC = 239 Then

            AUX1_P3_CAL_REPORT = Cal_Rep
            AUX1_P3_CAL_temp = Temp


        End If

        If CALC = 240 Then

            AUX2_P1_CAL_REPORT = Cal_Rep
            AUX2_P1_CAL_temp = Temp


        End If

        If CALC = 240 Then

            AUX2_CAL_FLAG = 1

        End If

        If CALC = 241 Then

            AUX2_P2_CAL_REPORT = Cal_Rep
            AUX2_P2_CAL_temp = Temp


        End If

        If CALC = 241 Then

            AUX2P2_CAL_FLAG = 1

        End If

        If CALC = 242 Then

            AUX2_P3_CAL_REPORT = Cal_Rep
            AUX2_P3_CAL_temp = Temp


        End If

        If CALC = 243 Then

            AUX3_P1_CAL_REPORT = Cal_Rep
            AUX3_P1_CAL_temp = Temp


        End If

        If CALC = 243 Then

            AUX3_CAL_FLAG = 1

        End If
        If CALC = 244 Then

            AUX3_P2_CAL_REPORT = Cal_Rep
            AUX3_P2_CAL_temp = Temp


        End If

        If CALC = 244 Then

            AUX3P2_CAL_FLAG = 1

        End If
        If CALC = 245 Then

            AUX3_P3_CAL_REPORT = Cal_Rep
            AUX3_P3_CAL_temp = Temp


        End If


        If CALC = 246 Then

            AUX4_P1_CAL_REPORT = Cal_Rep
            AUX4_P1_CAL_temp = Temp


        End If

        If CALC = 246 Then

            AUX4_CAL_FLAG = 1

        End If
        If CALC = 247 Then

            AUX4_P2_CAL_REPORT = Cal_Rep
            AUX4_P2_CAL_temp = Temp


        End If

        If CALC = 247 Then

            AUX4P2_CAL_FLAG = 1

        End If
        If CALC = 248 Then

            AUX4_P3_CAL_REPORT = Cal_Rep
            AUX4_P3_CAL_temp = Temp


        End If


        If CALC = 249 Then

            AUX5_P1_CAL_REPORT = Cal_Rep
            AUX5_P1_CAL_temp = Temp


        End If

        If CALC = 249 Then

            AUX5_CAL_FLAG = 1

        End If
        If CALC = 250 Then

            AUX5_P2_CAL_REPORT = Cal_Rep
            AUX5_P2_CAL_temp = Temp


        End If

        If CALC = 250 Then

            AUX5P2_CAL_FLAG = 1

        End If
        If CALC = 251 Then

            AUX5_P3_CAL_REPORT = Cal_Rep
            AUX5_P3_CAL_temp = Temp


        End If


        If CALC = 252 Then

            AUX6_P1_CAL_REPORT = Cal_Rep
            AUX6_P1_CAL_temp = Temp


        End If

        If CALC = 252 Then

            AUX6_CAL_FLAG = 1

        End If
        If CALC = 253 Then

            AUX6_P2_CAL_REPORT = Cal_Rep
            AUX6_P2_CAL_temp = Temp


        End If

        If CALC = 253 Then

            AUX6P2_CAL_FLAG = 1

        End If
        If CALC = 254 Then

            AUX6_P3_CAL_REPORT = Cal_Rep
            AUX6_P3_CAL_temp = Temp

        End If
        ' Code 226 carries no report value. It marks pH 7, plus each AUX channel whose type is
        ' above 5, as point-1 calibrated: the same channels Timer2_Tick required to be steady.
        If CALC = 226 Then
            PH7_CAL_FLAG = 1
        End If


        If CALC = 226 And AUX1_TYP > 5 Then

            AUX1_CAL_FLAG = 1

        End If

        If CALC = 226 And AUX2_TYP > 5 Then

            AUX2_CAL_FLAG = 1

        End If

        If CALC = 226 And AUX3_TYP > 5 Then

            AUX3_CAL_FLAG = 1

        End If

        If CALC = 226 And AUX4_TYP > 5 Then

            AUX4_CAL_FLAG = 1

        End If

        If CALC = 226 And AUX5_TYP > 5 Then

            AUX5_CAL_FLAG = 1

        End If

        If CALC = 226 And AUX6_TYP > 5 Then

            AUX6_CAL_FLAG = 1

        End If

        ' P2_Flag and P3_Flag only steer BAD_TEMP's message, so they are cleared here and do not
        ' carry into the next request.
        Cal_Flag = 0
        P2_Flag = 0
        P3_Flag = 0
        Depth_Cal_Active = 0
        ENABLE_BOXES()
        READ_CAL()

        Timer1.Start()
    End Sub


    ''' <summary>
    ''' Entry point for a calibration request. The caller must already have put the request code in
    ''' CALC, because Timer2_Tick and RUN_CAL read it from there. Logging is stopped first and file
    ''' number 1 is closed, so logging does not continue during calibration.
    ''' </summary>
    Private Sub STAB()

        If Logging_Flag = 1 Then
            START_LOGGING_BUTTON.Text = "Start Logging"
            START_LOGGING_BUTTON.BackColor = SystemColors.Control
            Logging_Flag = 0
            FileClose(1)
        End If
        Cal_Flag = 1
        Cal_Count = 0
        Cal_Start = 0

        ' The bar tracks Cal_Count (Timer2_Tick stops it at 38) and jumps to 40 only when
        ' stability is found.
        STAB_ProgressBar.Maximum = 40 'to improve time response

        STAB_ProgressBar.Value = Cal_Count

        STAB_BOX.BackColor = Color.Gold
        STAB_LABEL.Text = "Stabilising, please wait..."
        STAB_BOX.Visible = True

        Disable_all_boxes()
        Timer2.Start()

    End Sub

    ''' <summary>
    ''' One stability check per tick. The order matters: cancellation first, then the 5.1 to 39.9 C
    ''' window, then the counter, then the stability tests. So an out-of-range temperature aborts
    ''' even when the readings are steady.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        If Cal_Flag = 0 Then
            Timer2.Stop()
            STAB_BOX.Visible = False
            ENABLE_BOXES()
            Exit Sub
        End If


        ' Exactly 5.1 or 39.9 passes, while 5.0 or 40.0 aborts; the second message replaces the
        ' first only when the probe is too warm.
        If Temp < 5.1 Or Temp > 39.9 Then
            Timer2.Stop()
            Cal_Flag = 0
            Cal_Start = 0
            Error_box.Text = "Calibration error!"
            Error_box.Label1.Text = " Temperature must be above 5C" & vbCrLf & "Please warm and start again"

            If Temp > 39.9 Then
                Error_box.Label1.Text = " Temperature must be below 40C" & vbCrLf & "Please cool and start again"
            End If

            Beep()
            Error_box.ShowDialog()
            STAB_BOX.Visible = False
            ENABLE_BOXES()
            Exit Sub
        End If

        Cal_Count = Cal_Count + 1


        'Stability
        If Cal_Count < 39 Then
            ' Stops short of the maximum of 40, so the bar is full only once stability is
            ' confirmed; from tick 39 it stays at 38.
            STAB_ProgressBar.Value = Cal_Count
        End If
        ' Each group below can only raise Cal_Start, and each needs Cal_Count above 30, so at
        ' least 31 ticks pass before any calibration. Codes 219 and 239 appear in two groups, and
        ' either group alone is enough: for 219, a steady Turb_Trend starts calibration even while
        ' PH_trend is non-zero.
        Cal_Start = 0

        If CALC = 217 And Temp_trend = 0 And ORP_trend = 0 And Cal_Count > 30 Then
            Cal_Start = 1
        End If

        If (CALC = 219 Or CALC = 220 Or CALC = 221) And Temp_trend = 0 And PH_trend = 0 And Cal_Count > 30 Then
            Cal_Start = 1
        End If

        If (CALC = 222 Or CALC = 223) And Temp_trend = 0 And DO_trend = 0 And Cal_Count > 30 Then
            Cal_Start = 1
        End If
        If CALC = 224 And Temp_trend = 0 And EC_trend = 0 And Cal_Count > 30 Then
            Cal_Start = 1

        End If

        If (CALC = 237 Or CALC = 238 Or CALC = 239) And Temp_trend = 0 And AUX1_TREND = 0 And Cal_Count > 30 Then
            Cal_Start = 1
        End If

        If (CALC = 216 Or CALC = 219 Or CALC = 239) And Temp_trend = 0 And Turb_Trend = 0 And Cal_Count > 30 Then
            Cal_Start = 1
        End If

        If (CALC = 240 Or CALC = 241 Or CALC = 242) And Temp_trend = 0 And AUX2_TREND = 0 And Cal_Count > 30 Then
            Cal_Start = 1
        End If

        If (CALC = 243 Or CALC = 244 Or CALC = 245) And Temp_trend = 0 And AUX3_TREND = 0 And Cal_Count > 30 Then
            Cal_Start = 1
        End If

        If (CALC = 246 Or CALC = 247 Or CALC = 248) And Temp_trend = 0 And AUX4_TREND = 0 And Cal_Count > 30 Then
            Cal_Start = 1
        End If
        If (CALC = 249 Or CALC = 250 Or CALC = 251) And Temp_trend = 0 And AUX5_TREND = 0 And Cal_Count > 30 Then
            Cal_Start = 1
        End If
        If (CALC = 252 Or CALC = 253 Or CALC = 254) And Temp_trend = 0 And AUX6_TREND = 0 And Cal_Count > 30 Then
            Cal_Start = 1
        End If

        If CALC = 233 And Temp_trend = 0 And Depth_trend = 0 And Cal_Count > 30 Then
            Cal_Start = 1
        End If

        ' Code 226 needs steady EC, pH and temperature. The vetoes that follow cancel it while any
        ' AUX channel of type above 5 is still moving, so they must stay after every block that
        ' raises Cal_Start.
        If CALC = 226 And EC_trend = 0 And Temp_trend = 0 And PH_trend = 0 And Cal_Count > 30 Then
            Cal_Start = 1
        End If

        If CALC = 226 And AUX1_TYP > 5 And AUX1_TREND <> 0 Then
            Cal_Start = 0
        End If

        If CALC = 216 And AUX1_TYP = 6 And Turb_Trend <> 0 Then
            Cal_Start = 0
        End If

        If CALC = 226 And AUX2_TYP > 5 And AUX2_TREND <> 0 Then
            Cal_Start = 0
        End If

        If CALC = 226 And AUX3_TYP > 5 And AUX3_TREND <> 0 Then
            Cal_Start = 0
        End If

        If CALC = 226 And AUX4_TYP > 5 And AUX4_TREND <> 0 Then
            Cal_Start = 0
        End If

        If CALC = 226 And AUX5_TYP > 5 And AUX5_TREND <> 0 Then
            Cal_Start = 0
        End If

        If CALC = 226 And AUX6_TYP > 5 And AUX6_TREND <> 0 Then
            Cal_Start = 0
        End If

        ' Timer2 is stopped before CALIBRATE, so no tick can arrive while the blocking exchange
        ' and its modal dialogs run.
        If Cal_Start = 1 Then
            STAB_ProgressBar.Value = 40
            Timer2.Stop()
            CALIBRATE()
            STAB_BOX.Visible = False
            ENABLE_BOXES()
        End If

        ' The timeout fires only on exactly tick 120. A successful start on that same tick skips
        ' it, because Cal_Start is then 1.
        If Cal_Count = 120 And Cal_Start = 0 Then
            Timer2.Stop()
            Cal_Flag = 0
            Cal_Start = 0
            Error_box.Text = "Calibration error!"
            Error_box.Label1.Text = " The readings will not stabilise" & vbCrLf & "Please investigate and try again"
            Beep()
            Error_box.ShowDialog()
            STAB_BOX.Visible = False
            ENABLE_BOXES()
            Exit Sub
        Else

        End If


    End Sub

    ''' <summary>
    ''' Sends the request byte in CALC and waits for the probe's verdict. Errors raised after the
    ''' port setup, including a ReadByte timeout, land in ERR. Every exit closes the port, restarts
    ''' Timer1 and hides STAB_BOX, and each failure path also sets CALC to -9999 for CALIBRATE.
    ''' </summary>
    Private Sub RUN_CAL()
        Dim PARAMETER() As Byte

        ' Stopping timers and closing a port that may be half-open must not abort the request, so
        ' errors are ignored for this part only.
        On Error Resume Next

        'Kill timers
        Timer1.Stop()
        Timer2.Stop()

        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If


        'OPEN PORT FOR SENDING

        On Error GoTo ERR

        ' For PROBE_SW 3 the date goes out before the port is opened below; any error it lets
        ' through goes to ERR.
        If PROBE_SW = 3 Then
            SEND_DATE_V5()
        End If

        If SerialPort1.IsOpen = False Then
            SerialPort1.Open()
        End If

        ' Stale bytes are discarded, so the first byte read below is the probe's reply to this
        ' request.
        SerialPort1.DiscardInBuffer()
        SerialPort1.DiscardOutBuffer()

        ' Each ReadByte below waits at most 10000 ms; a timeout throws and is routed to ERR.
        SerialPort1.ReadTimeout = 10000

        ReDim PARAMETER(0)
        ' The whole request is this single byte, so CALC must fit in a byte here.
        PARAMETER(0) = CALC

        SerialPort1.Write(PARAMETER, 0, 1)


        ' For PROBE_SW 2, the AUX point-2 codes are followed by the user's standard value as three
        ' bytes; SEND_CAL first waits for the probe's &H43 acknowledgement.
        If CALC = 238 And PROBE_SW = 2 Then
            SEND_AUX1_CAL()
        End If

        If CALC = 241 And PROBE_SW = 2 Then
            SEND_AUX2_CAL()
        End If

        If CALC = 244 And PROBE_SW = 2 Then
            SEND_AUX3_CAL()
        End If

        If CALC = 247 And PROBE_SW = 2 Then
            SEND_AUX4_CAL()
        End If

        If CALC = 250 And PROBE_SW = 2 Then
            SEND_AUX5_CAL()
        End If

        If CALC = 253 And PROBE_SW = 2 Then
            SEND_AUX6_CAL()
        End If


' Reply loop: &H43 or any unrecognised byte means keep reading, &H44 is success, and &H52, &H54
' and &H55 select the range, temperature and DO error paths. Each read steps the bar by one.
' Setting it past the Maximum of 9 from CALIBRATE throws into ERR, so at most nine bytes can be
' read.
RESTART:

        STAB_ProgressBar.Value = STAB_ProgressBar.Value + 1

        CHK = SerialPort1.ReadByte


        If CHK = &H43 Then
            GoTo RESTART
        ElseIf CHK = &H44 Then
            GoTo NEXT_BIT

        ElseIf CHK = &H52 Then
            GoTo BAD_RANGE
        ElseIf CHK = &H54 Then
            GoTo BAD_TEMP
        ElseIf CHK = &H55 Then
            GoTo DO_BAD
        End If
        GoTo RESTART

' Communications failure, such as a read timeout or a port that will not open. CALC = -9999 tells
' CALIBRATE to file nothing, and clearing Depth_Cal_Active leaves no depth calibration marked
' active.
ERR:
        On Error Resume Next
        Me.Cursor = Cursors.Arrow
        Error_box.Text = "Communications Error!"
        Error_box.Label1.Text = "There was a problem with the calibration request" & vbCrLf & vbCrLf & "Please try again"

        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If

        Beep()

        Error_box.ShowDialog()
        CALC = -9999
        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If
        Timer1.Start()
        STAB_BOX.Visible = False
        Depth_Cal_Active = 0
        Exit Sub

BAD_RANGE:
        On Error Resume Next
        Me.Cursor = Cursors.Arrow
        Error_box.Text = "Calibration error!"
        Error_box.Label1.Text = "The readings are outside the calibration limits" & vbCrLf & vbCrLf & "Check you are using the correct standard and try again"

        ' Code 226 gets its own message because several electrodes are checked at once.
        If CALC = 226 Then
            Error_box.Label1.Text = "One or more of the readings are outside the calibration limits" & vbCrLf & vbCrLf & "Check you are using fresh RapidCal and that all electrodes are covered"
        End If

        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If

        Beep()
        Error_box.ShowDialog()
        CALC = -9999
        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If
        Timer1.Start()
        STAB_BOX.Visible = False
        Depth_Cal_Active = 0
        Exit Sub

BAD_TEMP:
        On Error Resume Next
        Me.Cursor = Cursors.Arrow
        Error_box.Text = "Calibration error!"
        Error_box.Label1.Text = "The temperature is outside the calibration limits" & vbCrLf & vbCrLf & "Please investigate and try again"

        ' The temperature message depends on the point flags set by the caller; with both set, the
        ' point-3 text is shown.
        If P2_Flag = 1 Then
            Error_box.Label1.Text = "The temperature of Point 2 must be within 1C of Point 1" & vbCrLf & vbCrLf & "Please correct and try again"

        End If
        If P3_Flag = 1 Then
            Error_box.Label1.Text = "The temperature of Point 3 must be at least 10C cooler than Point 1" & vbCrLf & vbCrLf & "Please correct and try again"

        End If

        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If
        Beep()
        Error_box.ShowDialog()
        CALC = -9999
        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If
        Timer1.Start()
        STAB_BOX.Visible = False
        Depth_Cal_Active = 0
        Exit Sub


DO_BAD:
        On Error Resume Next
        Me.Cursor = Cursors.Arrow
        Error_box.Text = "Calibration error!"
        Error_box.Label1.Text = "There is a problem with the DO sensor." & vbCrLf & vbCrLf & "Please investigate and try again"
        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If
        Beep()
        Error_box.ShowDialog()
        CALC = -9999
        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If
        Timer1.Start()
        STAB_BOX.Visible = False
        Depth_Cal_Active = 0
        Exit Sub

' Success. These flags are set before the report bytes are read, so they stand even though the
' report is still to be decoded.
NEXT_BIT:
        If CALC = 221 Then
            PH7_CAL_FLAG = 1

        End If

        If CALC = 233 Then
            depth_cal_flag = depth_cal_flag + 1
        End If
        Depth_Cal_Active = 0
        ' Code 226 sends no report bytes, so the reads are skipped. CHK still holds &H44 and CAL
        ' its previous value, and the value built from them is never filed or shown for 226.
        If CALC = 226 Then GoTo HARDCODE
        ' The report arrives low byte first, then high byte.
        CHK = SerialPort1.ReadByte
        CAL = SerialPort1.ReadByte
HARDCODE:

        On Error Resume Next
        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If
        Timer1.Start()
        STAB_BOX.Visible = False
        Neg_Flag = 0

        ' The high byte is sign and magnitude: bit 7 is the sign and bits 0 to 6 are the top of
        ' the 15-bit magnitude. Example: CHK = &H2C and CAL = &H81 give Neg_Flag 1 and CAL 1, so
        ' Cal_Rep = -(1 * 256 + 44) = -300. Code 221 scales that to "pH offset = -30.0 mV".
        If CAL And &H80 Then
            Neg_Flag = 1
        End If

        CAL = CAL And &H7F

        ' The magnitude is at most 127 * 256 + 255 = 32767 before per-code scaling.
        Cal_Rep = CAL * 256 + CHK
        If Neg_Flag = 1 Then Cal_Rep = -1 * Cal_Rep

        ' Fallback text for any code that matches none of the blocks below.
        Cal_Text = "No calibration report available"

        If CALC = 221 Then
            Cal_Rep = Cal_Rep / 10
            Cal_Text = "pH offset = " & Format(Cal_Rep, "0.0") & " mV"
        End If

        If CALC = 233 Then
            Cal_Rep = Cal_Rep / 10
            Cal_Text = "Depth Sensor Output = " & Format(Cal_Rep, "0.0") & " mV"
            Depth_Cal_Active = 0
        End If

        If CALC = 220 Then
            Cal_Rep = Cal_Rep / 10
            Cal_Text = "pH slope = " & Format(Cal_Rep, "0.0") & " mV/pH"
        End If
        If CALC = 219 And Probe_type < 7 Then
            Cal_Rep = Cal_Rep / 10
            Cal_Text = "pH slope = " & Format(Cal_Rep, "0.0") & " mV/pH"
        End If
        If CALC = 217 Then
            Cal_Rep = Cal_Rep / 10
            Cal_Text = "ORP offset = " & Format(Cal_Rep, "0.0") & " mV"
        End If
        ' The EC cell constant uses two decimals: a raw 105 becomes 1.05.
        If CALC = 224 Then
            Cal_Rep = Cal_Rep / 100
            Cal_Text = "EC cell constant = " & Format(Cal_Rep, "0.00")
        End If
        ' DO scaling depends on Probe_type: below 7 the raw count is multiplied by 100, above 7 it
        ' is in tenths, and exactly 7 shows it raw. Example: raw 12 reads 1200mV on a type 6 probe
        ' and 1.2mV on a type 8.
        If (CALC = 222 Or CALC = 223) And Probe_type < 7 Then
            Cal_Rep = Cal_Rep * 100
            Cal_Text = "DO output = " & Format(Cal_Rep, "0") & "mV"
        End If
        If (CALC = 222 Or CALC = 223) And Probe_type > 7 Then
            Cal_Rep = Cal_Rep / 10
            Cal_Text = "DO output = " & Format(Cal_Rep, "0.0") & "mV"
        End If
        If (CALC = 222 Or CALC = 223) And Probe_type = 7 Then

            Cal_Text = "DO output = " & Format(Cal_Rep, "0") & "mV"


        End If

        ' These codes show the raw count as mV without scaling; CALC > 236 covers every AUX point
        ' code from 237 to 254.
        If CALC = 216 Then
            Cal_Text = "Electrode output = " & Format(Cal_Rep, "0") & " mV"
        End If
        If CALC = 219 And Probe_type > 6 Then
            Cal_Text = "Electrode output = " & Format(Cal_Rep, "0") & " mV"
        End If
        If CALC > 236 Then
            Cal_Text = "Electrode output = " & Format(Cal_Rep, "0") & " mV"
        End If

        If CALC = 226 Then 'hardcoded for now


            Cal_Text = "No individual electrode calibration reports are generated when using RapidCal"
        End If

        Error_box.Text = "Calibration Complete!"
        Error_box.Label1.Text = "Calibration complete" & vbCrLf & vbCrLf & Cal_Text
        Beep()
        Error_box.ShowDialog()

        ' Only a reported point enables saving; a 226 run leaves Cal_Saved and the save button as
        ' they were.
        If CALC <> 226 Then
            Cal_Saved = 1
        End If

        If CALC <> 226 Then
            SAVE_REPORT_BUTTON.Enabled = True

        End If
        Depth_Cal_Active = 0
    End Sub

    ''' <summary>
    ''' Each SEND_AUXn_CAL copies its channel's value box into CALC2 and hands off to SEND_CAL.
    ''' RUN_CAL calls them only for PROBE_SW 2 point-2 codes, after the request byte is written.
    ''' </summary>
    Private Sub SEND_AUX1_CAL()

        CALC2 = AUX1_CAL_VALUE_BOX.Value
        SEND_CAL()

    End Sub

    Private Sub SEND_AUX2_CAL()

        CALC2 = AUX2_CAL_VALUE_BOX.Value
        SEND_CAL()

    End Sub


    Private Sub SEND_AUX3_CAL()

        CALC2 = AUX3_CAL_VALUE_BOX.Value
        SEND_CAL()

    End Sub
    Private Sub SEND_AUX4_CAL()

        CALC2 = AUX4_CAL_VALUE_BOX.Value
        SEND_CAL()

    End Sub
    Private Sub SEND_AUX5_CAL()

        CALC2 = AUX5_CAL_VALUE_BOX.Value
        SEND_CAL()

    End Sub
    Private Sub SEND_AUX6_CAL()

        CALC2 = AUX6_CAL_VALUE_BOX.Value
        SEND_CAL()

    End Sub
    ''' <summary>
    ''' Splits CALC2 into three bytes and, once the probe acknowledges, sends them low byte first.
    ''' CALC2 must lie between 0 and 16777215 for each part to fit a Byte, and fractions are
    ''' dropped. Example: 70000 gives HSB 1, MSB Int(4464 / 256) = 17 and LSB 4464 - 4352 = 112,
    ''' sent as 112, 17, 1.
    ''' </summary>
    Private Sub SEND_CAL()

        Dim PARAMETER() As Byte

        HSB_Cal_Value = Int(CALC2 / (2 ^ 16))

        MSB_Cal_Value = Int((CALC2 - (HSB_Cal_Value * 65536)) / (2 ^ 8))

        LSB_Cal_Value = Int(CALC2 - (HSB_Cal_Value * 65536) - (MSB_Cal_Value * 256))

        'Probe will return C
        CHK = SerialPort1.ReadByte

        ' Any other reply returns without sending the value, and RUN_CAL carries on reading
        ' replies as usual.
        If CHK = &H43 Then
        Else
            Exit Sub
        End If

        ' Bytes received after the acknowledgement are dropped here, before the three value bytes
        ' go out.
        If SerialPort1.IsOpen Then
            SerialPort1.DiscardInBuffer()
        End If
        If SerialPort1.IsOpen Then
            SerialPort1.DiscardOutBuffer()
        End If

        ReDim PARAMETER(0)

        PARAMETER(0) = LSB_Cal_Value

        SerialPort1.Write(PARAMETER, 0, 1)

        ReDim PARAMETER(0)

        PARAMETER(0) = MSB_Cal_Value

        SerialPort1.Write(PARAMETER, 0, 1)

        ReDim PARAMETER(0)

        PARAMETER(0) = HSB_Cal_Value


        SerialPort1.Write(PARAMETER, 0, 1)

    End Sub


    ''' <summary>
    ''' Cancels a stabilisation wait by clearing Cal_Flag; Timer2_Tick acts on it at its next tick
    ''' and restores the form.
    ''' </summary>
    Private Sub STAB_BUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles STAB_BUTTON.Click
        Cal_Flag = 0

    End Sub


    ''' <summary>
    ''' RUN_CAL enables this button only after a successful calibration other than code 226.
    ''' </summary>
    Private Sub SAVE_REPORT_BUTTON_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SAVE_REPORT_BUTTON.Click
        SAVE_REPORT()

    End Sub


#End Region


End Class
