' Decodes one raw probe frame held in the shared Data byte array into temperature, conductivity,
' salinity, density, depth, dissolved oxygen, pH, mV, ORP, turbidity and auxiliary readings, and
' writes each to its form control and form-level fields. The routine runs top to bottom.
' Probe_type and PROBE_SW pick which bytes hold each value, and GoTo labels and early Exit Sub
' statements skip the sections a probe type does not report. Flag bits are read and then masked
' off in place, so after the call the Data bytes no longer hold their received values. Each
' quantity keeps its last four readings in form fields, and the current reading is compared with
' the one from three calls earlier to colour its box light green when steady and white when
' changing. READ_CAL is called whenever a calibration or type list the code reads has no
' selection.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'PROCEDURE TO SCREEN AND CONVERT DATA DEPENDING ON THE TYPE OF PROBE
    Private Sub CONVERT_DATA()

        ' A, B and C are scratch terms of the density equation further down. C ends as the
        ' density, which also divides the depth calculation, and SAL_ratio is the 25 C
        ' conductivity over the seawater reference.
        Dim A As Double
        Dim B As Double
        Dim C As Double
        Dim SAL_ratio As Double

        ' Probe type 1 skips the list defaults, calibration loading and byte swap. At the EC
        ' section it jumps straight to the auxiliary channels, so only temperature and AUX outputs
        ' are produced for it.
        If Probe_type = 1 Then
        Else
            ' Defaults the compensation choice to index 0, so the EC section later replaces EC
            ' with its 25 C value instead of leaving it raw.
            If EC_TEMP.SelectedIndex = -1 Then 'MAKE SURE EC_TEMP IS NOT BLANK
                EC_TEMP.SelectedIndex = 0
                EC_TEMP.Update()
            End If

            'GET CALIBRATION DATES IF THEY NEED TO BE UPDATED
            'GET EC STANDARDS
            If Probe_type <> 7 And PROBE_SW < 3 And EC_STD_BOX.SelectedIndex = -1 Then
                ' Each of these four tests can call READ_CAL on its own, so a pass that finds
                ' several empty lists loads calibration more than once. The PROBE_SW, PSW1 and
                ' PSW2 tests choose which list is checked.
                READ_CAL()
            End If

            'EC STANDARDS OLD PROBES
            If Probe_type <> 7 And PROBE_SW = 3 And EC_STD_BOX_V5.SelectedIndex = -1 Then
                READ_CAL()
            End If

            'ORP STANDARD
            If Probe_type <> 7 And PROBE_SW = 3 And ORP_CAL_VALUE_BOX.SelectedIndex = -1 Then
                READ_CAL()
            End If

            'EC STANDARDS FOR AQUAPLUS IN µS
            If Probe_type = 7 And PSW1 >= 3 And PSW2 >= 1 And AQUAPLUS_EC_BOX.SelectedIndex = -1 Then
                READ_CAL()
            End If

            If Probe_type > 6 Then
                ' For types above 6 these eight bytes have their nibbles swapped in place, e.g.
                ' &H3A becomes &HA3. The sign, range and cap bits read further down are taken from
                ' the swapped bytes, so this must run first.
                Data(8) = ((Data(8) >> 4) Or ((Data(8) << 4) And &HF0))
                Data(6) = ((Data(6) >> 4) Or ((Data(6) << 4) And &HF0))
                Data(4) = ((Data(4) >> 4) Or ((Data(4) << 4) And &HF0))
                Data(13) = ((Data(13) >> 4) Or ((Data(13) << 4) And &HF0))
                Data(11) = ((Data(11) >> 4) Or ((Data(11) << 4) And &HF0))
                Data(3) = ((Data(3) >> 4) Or ((Data(3) << 4) And &HF0))
                Data(1) = ((Data(1) >> 4) Or ((Data(1) << 4) And &HF0))
                Data(16) = ((Data(16) >> 4) Or ((Data(16) << 4) And &HF0))
            End If
        End If

        ' Where the sign bit sits depends on the probe. PROBE_SW 0 uses bit 2 of Data(8). Types
        ' above 6 use bit 7 of Data(8) for temperature and bit 6 for turbidity. Otherwise bit 7 of
        ' Data(7) is used. Each flag bit is cleared so it does not enter the value.
        Neg_Flag = 0
        TURB_NEG = 0
        ' When PROBE_SW is 0 this branch wins even for types above 6. TURB_NEG then stays 0, and
        ' Data(8) keeps only two bits as the temperature high byte instead of four.
        If PROBE_SW = 0 Then
            If ((Data(8) And &H4) <> 0) Then Neg_Flag = 1
            Data(8) = Data(8) And &H3
        ElseIf (Probe_type > 6) Then
            If ((Data(8) And &H80) <> 0) Then Neg_Flag = 1
            If ((Data(8) And &H40) <> 0) Then TURB_NEG = 1
            Data(8) = Data(8) And &HF
        ElseIf (PROBE_SW > 0) Then
            If ((Data(7) And &H80) <> 0) Then Neg_Flag = 1
            Data(7) = Data(7) And &H7F
        End If

        If (Probe_type < 7) Then
            ' Temperature is a 16-bit count in tenths, or hundredths when PROBE_SW is above 0.
            ' E.g. Data(7)=9 and Data(2)=196 give 2500/10 = 250, then 25.0 after the second
            ' division.
            Temp = (Data(7) * 256 + Data(2)) / 10
            'DIVIDE AGAIN IF SW9 IS ON
            If (PROBE_SW > 0) Then Temp = Temp / 10
            If (Neg_Flag = 1) Then Temp = Temp * (-1)
        End If

        'IF THIS IS VERSION 5.0 OR HIGHER - THEN DIVIDE THE TEMP REGISTER BY 10
        If Probe_type > 6 Then
            ' Same decoding, but the high byte comes from Data(8), already cut to its low four
            ' bits (two when PROBE_SW is 0).
            Temp = (Data(8) * 256 + Data(2)) / 10
            'DIVIDE AGAIN IF SW9 IS ON
            If (PROBE_SW > 0) Then Temp = Temp / 10
            If (Neg_Flag = 1) Then Temp = Temp * (-1)
        End If

        'PUT IN A DELAY BEFORE SHOWING THE DATA TO SMOOTH IT OUT
        Temp_T4 = Temp_T3
        Temp_T3 = Temp_T2
        Temp_T2 = Temp_T1
        Temp_T1 = Temp

        ' After the shift, Temp_T4 holds the reading from three calls earlier. The trend is 0 only
        ' when the current reading equals it exactly, so any change turns the box white; the
        ' displayed temperature is the current reading, not an average.
        Temp_trend = 0
        If (Temp_T4 - Temp < 0.0) Then Temp_trend = 1
        If (Temp_T4 - Temp > 0.0) Then Temp_trend = -1

        'CONVERT C-F FOR TEMP BOX
        If (C_TEMP_BUTTON.Checked = True) Then TEMP_BOX.Text = Format(Temp, "0.00") + " C"
        ' If neither unit button is checked, TEMP_BOX keeps its previous text; 25 C is shown as
        ' 77.00 F.
        If (F_TEMP_BUTTON.Checked = True) Then TEMP_BOX.Text = Format(((Temp * 1.8) + 32), "0.00") + " F"

        'CONVERT C-F FOR ALOG OUTPUT
        TEMP_OUT = Temp

        ' TEMP_OUT follows the same unit choice, so it stays in Celsius unless the F button is
        ' checked.
        If (F_TEMP_BUTTON.Checked = True) Then TEMP_OUT = (Temp * 1.8) + 32.0

        'SHOW TEMP TREND ON THE SCREEN
        If (Temp_trend = 0) Then TEMP_BOX.BackColor = Color.LightGreen
        If (Temp_trend <> 0) Then TEMP_BOX.BackColor = Color.White
        ' With no depth sensor, the depth box and calibration button are cleared here, and again
        ' before the depth calculation.
        If (Depth_Flag = 0) Then DEPTH_BOX.Text = "N/A" : cal_depth.Enabled = False

        'CONVERT EC STUFF
        If Probe_type = 1 Then GoTo JUMP4

        ' Neg_Flag is reused here to mark a negative conductivity reading instead of a negative
        ' temperature.
        Neg_Flag = 0
        'NOTE: IF SW6 IS ON (USE OLD EC STANDARDS - FORMAT IS DIFFERENT
        If (Probe_type < 7) Then
            If ((Data(1) And &H80) <> 0) Then Neg_Flag = 1
            Data(1) = Data(1) And &H7F
            ' EC is 23 bits: the top byte without its sign bit, then two more bytes. E.g.
            ' Data(1)=0, Data(3)=5 and Data(8)=220 give 5*256+220 = 1500.
            EC = Data(1) * 65536 + Data(3) * 256 + Data(8)
            EC_trend = 0 : EC_25 = 0
            'IF H45, .. OR PROBE_TYPE > 6 THEN THE EC DATA IS IN A DIFFERENT BYTE BECAUSE OF THE ADDITION OF TURBIDITY
            If EC = 0 Then GoTo JUMP1
            ' A zero or negative reading jumps past the history, trend and compensation. EC_trend
            ' and EC_25 stay 0, so the boxes show steady and salinity starts from a zero ratio.
            If Neg_Flag = 1 Then GoTo JUMP1
        End If

        If Probe_type > 6 Then
            If ((Data(1) And &H80) <> 0) Then Neg_Flag = 1
            Data(1) = Data(1) And &H7F
            ' Types above 6 take the low byte from Data(9), since Data(8) carries their
            ' temperature high bits and sign flags.
            EC = Data(1) * 65536 + Data(3) * 256 + Data(9)
            EC_trend = 0 : EC_25 = 0
            If EC = 0 Then GoTo JUMP1
            If Neg_Flag = 1 Then GoTo JUMP1

        End If

        'GOT THE DATA NOW DAMP THE EC SIGNAL
        EC_T4 = EC_T3
        EC_T3 = EC_T2
        EC_T2 = EC_T1
        EC_T1 = EC

        EC_trend = 0

        ' From 500 up, the band is plus or minus 1% of the reading three calls before; below 500
        ' it is a fixed plus or minus 5. EC_T4=1000 with EC=1015 exceeds 1010 and gives 1, while
        ' EC_T4=303 with EC=300 stays 0.
        If (EC >= 500) Then
            If (EC > (EC_T4 * 1.01)) Then EC_trend = 1
            If (EC < (EC_T4 * 0.99)) Then EC_trend = -1
        End If

        If (EC < 500) Then
            If (EC > (EC_T4 + 5)) Then EC_trend = 1
            If (EC < (EC_T4 - 5)) Then EC_trend = -1
        End If

        ' Linear compensation at 1.91% per degree: a raw 1191 at 35 C is divided by 1 + 10*0.0191
        ' = 1.191 to give 1000 at 25 C, and by 1.2865 to give about 925.7 at 20 C. SC_35_FLAG
        ' changes the 25 C slope to 1.81%.
        EC_25 = EC / (((Temp - 25.0) * 0.0191) + 1.0)
        EC_20 = EC / (((Temp - 20.0) * 0.0191) + 1.0)
        If (SC_35_FLAG = 1) Then EC_25 = EC / (((Temp - 25.0) * 0.0181) + 1.0)
        ' Index 0 swaps in the 25 C value and index 1 the 20 C value; any other index leaves EC
        ' raw. Salinity below always uses EC_25.
        If (EC_TEMP.SelectedIndex = 0) Then EC = EC_25
        If (EC_TEMP.SelectedIndex = 1) Then EC = EC_20
JUMP1:
        ' CHECK_EC_STD runs only for the fourth entry of EC_STD_BOX. It sees EC as it stands here:
        ' compensated, or raw when the reading was zero or negative.
        If (EC_STD_BOX.SelectedIndex = 3) Then CHECK_EC_STD()
        If (Neg_Flag = 0) Then EC_BOX.Text = Format(EC, "###,##0") + " uS/cm"
        If (Neg_Flag = 1) Then EC_BOX.Text = "------"
        ' -9999 marks a negative reading. Being below zero, it fails every later EC = 0 and EC > 0
        ' test.
        If (Neg_Flag = 1) Then EC = -9999


        If (EC_trend = 0) Then EC_BOX.BackColor = Color.LightGreen
        If (EC_trend = 0) Then SAL_BOX.BackColor = Color.LightGreen

        If (EC_trend <> 0) Then EC_BOX.BackColor = Color.White
        If (EC_trend <> 0) Then SAL_BOX.BackColor = Color.White

        ' Specific gravity depends on both conductivity and temperature, so its box is green only
        ' when both are steady.
        If (EC_trend = 0 And Temp_trend = 0) Then SSG_BOX.BackColor = Color.LightGreen
        If (EC_trend <> 0 Or Temp_trend <> 0) Then SSG_BOX.BackColor = Color.White

        ' Without a depth sensor, the raw depth read and barometer auto-set are skipped, but Baro
        ' is still taken from Baro_Box at JUMP6.
        If (Depth_Flag = 0) Then GoTo JUMP6

        If Probe_type < 7 Then Raw_Depth = Data(16) * 256 + Data(17)
        ' Type 7 matches neither line, so Raw_Depth keeps the value it last held.
        If Probe_type > 7 Then Raw_Depth = Data(18) * 256 + Data(19)

        ' A raw value between 650 and 1060, with zero conductivity and CAL_DATES(11) above 0, is
        ' taken once as the barometric reading. It is copied to Baro_Box, Depth_Offset is cleared,
        ' and Baro_set_flag blocks any repeat.
        If (Raw_Depth < 1060) And (Raw_Depth > 650) And (CAL_DATES(11) > 0) And (Baro_set_flag = 0) Then
            If EC = 0 Then Baro_Box.Value = Raw_Depth
            If EC = 0 Then Depth_Offset = 0 : Baro_set_flag = 1
        End If

        ' Once conductivity is positive and no depth calibration is running, the barometer box is
        ' opened for manual entry.
        If (EC > 0) And (depth_cal_flag = 0) Then BARO_LABEL.Text = "Set Current Baro:" : Baro_Box.Enabled = True
JUMP6:
        Baro = Baro_Box.Value
        ' Salinity is a polynomial in the square root of EC_25 over the seawater reference, with
        ' powers 0 to 2.5 in half steps and coefficients Sal_K0 to Sal_K5.
        SAL_ratio = EC_25 / Sal_Sea_EC25
        SAL = Sal_K0 + (Sal_K1 * ((SAL_ratio) ^ (0.5))) + (Sal_K2 * (SAL_ratio)) + (Sal_K3 * ((SAL_ratio) ^ (1.5))) + (Sal_K4 * ((SAL_ratio) ^ 2)) + (Sal_K5 * ((SAL_ratio) ^ (2.5)))
        ' Only an EC of exactly 0 forces salinity to 0. With a zero ratio the polynomial alone
        ' would still return Sal_K0.
        If EC = 0 Then SAL = 0
        SAL_BOX.Text = Format(SAL, "0.000") + " PSU"
        'DENSITY AND DEPTH ARE LINKED
        C = 1000 - ((Temp - Den_R0) ^ 2) * (Temp + Den_R1) / (Temp + Den_R2) / Den_R3
        A = (Den_K00 + (Den_K01 * Temp) + (Den_K02 * (Temp ^ 2)) + (Den_K03 * (Temp ^ 3)) + (Den_K04 * (Temp ^ 4)))
        B = Den_K10 + (Den_K11 * Temp) + (Den_K12 * (Temp ^ 2))
        C = C + (A * SAL) + (B * (SAL ^ 1.5)) + (Den_K20 * (SAL ^ 2))
        ' SSG is the density minus 1000, forced to 0 when EC is 0, like salinity.
        SSG = C - 1000
        If EC = 0 Then SSG = 0
        SSG_BOX.Text = Format(SSG, "0.000") + " δt"

        'BAROMETRIC PRESSURE RANGE IS 650-1060 - IF NOT IS SENSOR NOT CONNECTED
        If Depth_Flag = 0 Then DEPTH_BOX.Text = "N/A" : cal_depth.Enabled = False : GoTo JUMP5

        ' Hydrostatic depth: the pressure above barometer, times 100, divided by gravity and the
        ' density C. E.g. Raw_Depth 1100, offset 0, Baro 1000 and C near 1000 give 10000/9810,
        ' about 1.02.
        Depth = ((Raw_Depth - Depth_Offset - Baro) * 100) / (9.81 * C)
        D_T4 = D_T3
        D_T3 = D_T2
        D_T2 = D_T1
        ' The history stores hundredths plus 10, made positive. A depth of 0 stores 10, so the 1%
        ' band is 9.9 to 10.1, and 0.01 (stored 11) already counts as rising.
        D_T1 = Int(Depth * 100) + 10

        If D_T1 < 0 Then D_T1 = D_T1 * (-1)
        Depth_trend = 0

        If (D_T1 > (D_T4 * 1.01)) Then Depth_trend = 1
        If (D_T1 < (D_T4 * 0.99)) Then Depth_trend = -1
        If (Depth_trend = 0) Then DEPTH_BOX.BackColor = Color.LightGreen
        If (Depth_trend <> 0) Then DEPTH_BOX.BackColor = Color.White

        'LOOK FOR DEPTH SENSOR EXPIRATION
        cal_depth.Enabled = False
        ' Zero calibration is offered only when the sensor is present, no calibration is in
        ' progress and conductivity is exactly 0; otherwise the button is disabled.
        If (EC = 0 And Depth_Flag = 1 And depth_cal_flag = 0) Then cal_depth.Text = "Cal Zero"
        If (EC = 0 And Depth_Flag = 1 And depth_cal_flag = 0) Then
            cal_depth.Enabled = True
        Else
            cal_depth.Enabled = False
        End If

        'SHOW THE 1 METER CAL BUTTON
        If (Probe_type <> 6 And depth_cal_flag = 1 And Depth_Flag = 1) Then
            ' During calibration on types other than 6, the button becomes the 1 m step. It is
            ' enabled only with positive conductivity and a depth of 0.7 to 1.3, tested before the
            ' feet conversion, so the limits are metres.
            cal_depth.Text = "Cal 1m"
            'IF NOT VERSION6 - BUT CALIBRATING SHOW THE BUTTON
            If EC > 0 And Depth > 0.7 And Depth < 1.3 Then
                cal_depth.Enabled = True
            Else
                cal_depth.Enabled = False
            End If

        End If

        ' Depth itself is overwritten in feet when that button is checked; 1.000 m becomes 3.281.
        If F_DEPTH_BUTTON.Checked = True Then Depth = Depth * 3.28083
        If M_DEPTH_BUTTON.Checked = True Then DEPTH_BOX.Text = Format(Depth, "0.000") + " m"
        If F_DEPTH_BUTTON.Checked = True Then DEPTH_BOX.Text = Format(Depth, "0.000") + " f"

JUMP5:
        ' Bit 7 of the DO high byte marks a capped reading, and the other 15 bits are hundredths.
        ' E.g. Data(9)=3 and Data(6)=32 give 800/100 = 8.00 mg/L.
        DO_Cap_Flag = 0
        If (Probe_type < 7) Then
            If ((Data(9) And &H80) <> 0) Then DO_Cap_Flag = 1
            Data(9) = Data(9) And &H7F
            DOX = (Data(9) * 256 + Data(6)) / 100
        End If

        If Probe_type > 6 Then
            If ((Data(11) And &H80) <> 0) Then DO_Cap_Flag = 1
            Data(11) = Data(11) And &H7F
            ' Types above 6 use Data(11) and Data(7) for the same fields.
            DOX = (Data(11) * 256 + Data(7)) / 100
        End If


        ' Percent saturation is a 16-bit count in tenths, with no flag bits masked.
        If (Probe_type < 7) Then DOPC = ((Data(13) * 256 + Data(12)) / 10)
        If (Probe_type > 6) Then DOPC = ((Data(15) * 256 + Data(14)) / 10)

        DO_T4 = DO_T3
        DO_T3 = DO_T2
        DO_T2 = DO_T1
        DO_T1 = DOPC

        DO_trend = 0
        ' The DO trend comes from percent saturation only, using a plus or minus 1 band against
        ' the reading three calls before.
        If (DOPC > DO_T4 + 1) Then DO_trend = 1
        If (DOPC < DO_T4 - 1) Then DO_trend = -1

        DO_BOX.Text = Format(DOX, "0.00") + " mg/L"
        DO_PC_BOX.Text = Format(DOPC, "0.0") + " %Sat"

        If (DO_trend = 0) Then DO_BOX.BackColor = Color.LightGreen
        If (DO_trend = 0) Then DO_PC_BOX.BackColor = Color.LightGreen
        If (DO_trend <> 0) Then DO_BOX.BackColor = Color.White
        If (DO_trend <> 0) Then DO_PC_BOX.BackColor = Color.White

        ' The cap colour is applied after the trend colour, so a capped reading shows pink
        ' whatever its trend.
        If (DO_Cap_Flag > 0) Then DO_BOX.BackColor = Color.LightPink
        If (DO_Cap_Flag > 0) Then DO_PC_BOX.BackColor = Color.LightPink

        'AQUAPLUS DOES NOT USE PH
JUMP2:
        ' Type 7 ends here; its pH, mV, ORP, turbidity and auxiliary channels are never decoded.
        If Probe_type = 7 Then Exit Sub

        If (Probe_type < 7) Then
            PH_RANGE_FLAG = 0
            ' PH_trend starts at 1, so an out-of-range reading, which skips the history below,
            ' shows white.
            PH_trend = 1
            If ((Data(4) And &H80) <> 0) Then PH_RANGE_FLAG = 1
            ' &H3F clears bits 7 and 6, leaving a 14-bit count in hundredths. E.g. Data(4)=2 with
            ' a low byte of 188 gives 700/100 = 7.00.
            Data(4) = Data(4) And &H3F
            PH = (Data(4) * 256 + Data(10)) / 100
        End If

        If Probe_type > 6 Then
            PH_RANGE_FLAG = 0
            PH_trend = 1
            If ((Data(4) And &H80) <> 0) Then PH_RANGE_FLAG = 1
            Data(4) = Data(4) And &H3F
            ' Types above 6 take the pH low byte from Data(12).
            PH = (Data(4) * 256 + Data(12)) / 100
        End If


        'CONVERT MV DATA
        If (Probe_type < 7) Then
            Neg_Flag = 0
            ' Type 7 has already left, so the below-7 and above-7 tests cover every type that
            ' reaches the mV and ORP decoding.
            If ((Data(11) And &H80) <> 0) Then Neg_Flag = 1
            Data(11) = Data(11) And &H7F
            ' mV is a signed 15-bit count in tenths. E.g. Data(11)=&H81 and Data(5)=44 give
            ' -(256+44)/10 = -30.0.
            MV = (Data(11) * 256 + Data(5)) / 10
            If (Neg_Flag = 1) Then MV = MV * (-1)

        End If


        If (Probe_type > 7) Then
            Neg_Flag = 0
            If ((Data(13) And &H80) <> 0) Then Neg_Flag = 1
            Data(13) = Data(13) And &H7F
            MV = (Data(13) * 256 + Data(5)) / 10
            If (Neg_Flag = 1) Then MV = MV * (-1)

        End If

        'CONVERT ORP DATA
        If (Probe_type < 7) Then
            Neg_Flag = 0
            If ((Data(14) And &H80) <> 0) Then Neg_Flag = 1
            Data(14) = Data(14) And &H7F
            ' ORP uses the same signed tenths format: Data(14)/Data(15) below type 7,
            ' Data(16)/Data(17) above it.
            ORP = ((Data(14) * 256 + Data(15)) / 10)
            If (Neg_Flag = 1) Then ORP = ORP * (-1)

        End If


        If (Probe_type > 7) Then
            Neg_Flag = 0
            If ((Data(16) And &H80) <> 0) Then Neg_Flag = 1
            Data(16) = Data(16) And &H7F
            ORP = ((Data(16) * 256 + Data(17)) / 10)
            If (Neg_Flag = 1) Then ORP = ORP * (-1)
        End If

        ' An out-of-range pH is kept out of the pH history, so it cannot affect later trend
        ' checks.
        If (PH_RANGE_FLAG = 1) Then GoTo JUMP3

        PH_T4 = PH_T3
        PH_T3 = PH_T2
        PH_T2 = PH_T1
        PH_T1 = PH

        PH_trend = 0
        If (PH_T4 - PH < 0.0) Then PH_trend = 1
        If (PH_T4 - PH > 0.0) Then PH_trend = -1

JUMP3:

        ORP_T4 = ORP_T3
        ORP_T3 = ORP_T2
        ORP_T2 = ORP_T1
        ' ORP history is stored with 2000 added. The comparisons add the same offset to the
        ' current reading, so the plus or minus 1 band is unchanged.
        ORP_T1 = ORP + 2000

        ORP_trend = 0

        If (ORP + 2000 > ORP_T4 + 1) Then ORP_trend = 1
        If (ORP + 2000 < ORP_T4 - 1) Then ORP_trend = -1

        If (PH_RANGE_FLAG = 0) Then PH_BOX.Text = Format(PH, "0.00")

        If (PH_RANGE_FLAG = 1) Then PH_BOX.Text = "--.--"
        ' When the range flag is set, mV is blanked and marked -9999 along with pH.
        If (PH_RANGE_FLAG = 1) Then PH = -9999

        If (PH_RANGE_FLAG = 0) Then MV_BOX.Text = Format(MV, "0.0") + "mV"

        If (PH_RANGE_FLAG = 1) Then MV_BOX.Text = "--.--"
        If (PH_RANGE_FLAG = 1) Then MV = -9999

        ORP_BOX.Text = Format(ORP, "0.0") + "mV"

        If (PH_trend = 0) Then PH_BOX.BackColor = Color.LightGreen
        If (PH_trend = 0) Then MV_BOX.BackColor = Color.LightGreen
        If (PH_trend <> 0) Then PH_BOX.BackColor = Color.White
        If (PH_trend <> 0) Then MV_BOX.BackColor = Color.White

        If (ORP_trend = 0) Then ORP_BOX.BackColor = Color.LightGreen
        If (ORP_trend <> 0) Then ORP_BOX.BackColor = Color.White
        ' Type 8 stops after ORP, so types 1, 7 and 8 never decode turbidity.
        If Probe_type = 8 Then Exit Sub

        turb_range_flag = 0
        If ((Data(6) And &H80) <> 0) Then turb_range_flag = 1
        Data(6) = Data(6) And &H3F

        ' Turbidity is 14 bits in tenths after &H3F, e.g. Data(6)=1 and Data(10)=44 give 30.0 NTU.
        ' Its sign comes from TURB_NEG, set only for types above 6.
        TURB = (Data(6) * 256 + Data(10)) / 10
        If TURB_NEG = 1 Then TURB = TURB * (-1)

        TURB_T4 = TURB_T3
        TURB_T3 = TURB_T2
        TURB_T2 = TURB_T1
        TURB_T1 = TURB

        Turb_Trend = 0.0
        If TURB > TURB_T4 + 1.0 Then Turb_Trend = 1.0
        If TURB < TURB_T4 - 1.0 Then Turb_Trend = -1.0
        If turb_range_flag = 0 Then AUX1_OUT.Text = Format(TURB, "0.0") + " NTU"
        If turb_range_flag = 1 Then AUX1_OUT.Text = "----.-"
        ' An out-of-range value is shown as dashes, then marked -9999 before being copied to AUX1.
        If turb_range_flag = 1 Then TURB = -9999
        If Turb_Trend = 0.0 Then AUX1_OUT.BackColor = Color.LightGreen
        If Turb_Trend <> 0.0 Then AUX1_OUT.BackColor = Color.White

        AUX1_Units = "NTU"
        AUX1 = TURB
        AUX1_TREND = Turb_Trend
        ' Turbidity is published through AUX1. Type 9 stops here; any other type that continues
        ' has AUX1, its trend and AUX1_OUT overwritten by the first auxiliary channel below.
        AUX_CHANGE_FLAG = 1

        'AND DO NOT PROCESS AUXILIARY INPUTS
        If Probe_type = 9 Then Exit Sub

' Each auxiliary channel is three bytes. In the first byte, bits 7-6 are a trend code used
' directly for the colour, bits 5-4 a decimal-place code, bit 3 the sign, and bits 2-0 the top of
' a 19-bit magnitude.
JUMP4:
        'IF NO AUX CAL DATA - THEN READ IN THE AUX CAL ARRAYS
        If AUX1_TYPE.SelectedIndex = -1 Then READ_CAL()

        ''MAKE SURE TYPES ARE CURRENT
        ISE_Flag = 0
        ''CONVERT AUX1 EXTENDED REGISTERS
        Neg_Flag = 0

        'USE 2 MSB FOR TREND ARROW
        AUX1_TREND = (Data(18) And &HC0) >> 6
        AUX_DP = (Data(18) And &H30) >> 4
        If (Data(18) And &H8) <> 0 Then Neg_Flag = 1

        Data(18) = Data(18) And &H7
        ' E.g. Data(18)=&H5A gives trend 1, decimal code 1, negative sign and top bits 2. With
        ' Data(19)=0 and Data(20)=100 the magnitude is 131172, shown as -13,117.2.
        AUX1 = Data(18) * 65536 + Data(19) * 256 + Data(20)

        If (Neg_Flag = 1) Then AUX1 = AUX1 * (-1.0)
        ' An index still -1 after READ_CAL falls under the first test and gives mg/L; indexes 8
        ' and 9 both give C/mL.
        If (AUX1_TYPE.SelectedIndex < 6) Then AUX1_Units = "mg/L"
        If (AUX1_TYPE.SelectedIndex = 6) Then AUX1_Units = "NTU"
        If (AUX1_TYPE.SelectedIndex = 7) Then AUX1_Units = "ug/L"
        If (AUX1_TYPE.SelectedIndex = 8) Then AUX1_Units = "C/mL"
        If (AUX1_TYPE.SelectedIndex = 9) Then AUX1_Units = "C/mL"
        If (AUX1_TYPE.SelectedIndex > 9) Then AUX1_Units = "ug/L"

        If (AUX_DP = 0) Then AUX1_OUT.Text = Format(AUX1, "###,##0") + " " + AUX1_Units
        ' Decimal code 1 or 2 divides by 10 or 100; code 3 marks the channel invalid with -9999
        ' and dashes.
        If (AUX_DP = 1) Then AUX1 = AUX1 / 10.0 : AUX1_OUT.Text = Format(AUX1, "###,##0.0") + " " + AUX1_Units
        If (AUX_DP = 2) Then AUX1 = AUX1 / 100.0 : AUX1_OUT.Text = Format(AUX1, "###,##0.00") + " " + AUX1_Units
        If (AUX_DP = 3) Then AUX1 = -9999 : AUX1_OUT.Text = "---- " + AUX1_Units
        If (AUX1_TREND = 0) Then AUX1_OUT.BackColor = Color.LightGreen
        If (AUX1_TREND <> 0) Then AUX1_OUT.BackColor = Color.White

        'IF NO TYPE - THEN HIDE IT
        If (AUX1_TYP = 0) Then AUX1_OUT.BackColor = Color.White
        ' A channel of type 0 is blanked only after decoding, so AUX1 still holds its number.
        If (AUX1_TYP = 0) Then AUX1_OUT.Text = ""

        ' AUX2 to AUX6 repeat the same layout on Data(21) to Data(35), three bytes each. They
        ' share the AUX_DP and Neg_Flag fields, which are recomputed or reset per channel.
        If AUX2_TYPE.SelectedIndex = -1 Then READ_CAL()

        Neg_Flag = 0


        'USE 2 MSB FOR TREND ARROW
        AUX2_TREND = (Data(21) And &HC0) >> 6

        AUX_DP = (Data(21) And &H30) >> 4
        If (Data(21) And &H8) <> 0 Then Neg_Flag = 1
        Data(21) = Data(21) And &H7
        AUX2 = Data(21) * 65536 + Data(22) * 256 + Data(23)
        If (Neg_Flag = 1) Then AUX2 = AUX2 * (-1.0)

        If (AUX2_TYPE.SelectedIndex < 6) Then AUX2_Units = "mg/L"
        If (AUX2_TYPE.SelectedIndex = 6) Then AUX2_Units = "NTU"
        If (AUX2_TYPE.SelectedIndex = 7) Then AUX2_Units = "ug/L"
        If (AUX2_TYPE.SelectedIndex = 8) Then AUX2_Units = "C/mL"
        If (AUX2_TYPE.SelectedIndex = 9) Then AUX2_Units = "C/mL"
        If (AUX2_TYPE.SelectedIndex > 9) Then AUX2_Units = "ug/L"
        If AUX_DP = 0 Then AUX2_OUT.Text = Format(AUX2, "###,##0") + " " + AUX2_Units
        If AUX_DP = 1 Then AUX2 = AUX2 / 10.0 : AUX2_OUT.Text = Format(AUX2, "###,##0.0") + " " + AUX2_Units
        If AUX_DP = 2 Then AUX2 = AUX2 / 100.0 : AUX2_OUT.Text = Format(AUX2, "###,##0.00") + " " + AUX2_Units
        If AUX_DP = 3 Then AUX2 = -9999 : AUX2_OUT.Text = "---- " + AUX2_Units
        If AUX2_TREND = 0 Then AUX2_OUT.BackColor = Color.LightGreen
        If AUX2_TREND <> 0 Then AUX2_OUT.BackColor = Color.White

        'IF NO TYPE - THEN HIDE IT
        If AUX2_TYP = 0 Then AUX2_OUT.BackColor = Color.White
        If AUX2_TYP = 0 Then AUX2_OUT.Text = ""

        If AUX3_TYPE.SelectedIndex = -1 Then READ_CAL()

        Neg_Flag = 0

        ' AUX3 reads Data(24) to Data(26), taking its trend code straight from the frame.
        AUX3_TREND = (Data(24) And &HC0) >> 6

        AUX_DP = (Data(24) And &H30) >> 4
        If (Data(24) And &H8) <> 0 Then Neg_Flag = 1
        Data(24) = Data(24) And &H7
        AUX3 = Data(24) * 65536 + Data(25) * 256 + Data(26)
        If (Neg_Flag = 1) Then AUX3 = AUX3 * (-1.0)

        If (AUX3_TYPE.SelectedIndex < 6) Then AUX3_Units = "mg/L"
        If (AUX3_TYPE.SelectedIndex = 6) Then AUX3_Units = "NTU"
        If (AUX3_TYPE.SelectedIndex = 7) Then AUX3_Units = "ug/L"
        If (AUX3_TYPE.SelectedIndex = 8) Then AUX3_Units = "C/mL"
        If (AUX3_TYPE.SelectedIndex = 9) Then AUX3_Units = "C/mL"
        If (AUX3_TYPE.SelectedIndex > 9) Then AUX3_Units = "ug/L"

        If AUX_DP = 0 Then AUX3_OUT.Text = Format(AUX3, "###,##0") + " " + AUX3_Units
        If AUX_DP = 1 Then AUX3 = AUX3 / 10.0 : AUX3_OUT.Text = Format(AUX3, "###,##0.0") + " " + AUX3_Units
        If AUX_DP = 2 Then AUX3 = AUX3 / 100.0 : AUX3_OUT.Text = Format(AUX3, "###,##0.00") + " " + AUX3_Units
        If AUX_DP = 3 Then AUX3 = -9999 : AUX3_OUT.Text = "---- " + AUX3_Units
        If AUX3_TREND = 0 Then AUX3_OUT.BackColor = Color.LightGreen
        If AUX3_TREND <> 0 Then AUX3_OUT.BackColor = Color.White

        'IF NO TYPE - THEN HIDE IT
        If AUX3_TYP = 0 Then AUX3_OUT.BackColor = Color.White
        If AUX3_TYP = 0 Then AUX3_OUT.Text = ""

        If AUX4_TYPE.SelectedIndex = -1 Then READ_CAL()

        Neg_Flag = 0

        ' AUX4 reads Data(27) to Data(29).
        AUX4_TREND = (Data(27) And &HC0) >> 6

        AUX_DP = (Data(27) And &H30) >> 4
        If (Data(27) And &H8) <> 0 Then Neg_Flag = 1
        Data(27) = Data(27) And &H7
        AUX4 = Data(27) * 65536 + Data(28) * 256 + Data(29)
        If (Neg_Flag = 1) Then AUX4 = AUX4 * (-1.0)

        If (AUX4_TYPE.SelectedIndex < 6) Then AUX4_Units = "mg/L"
        If (AUX4_TYPE.SelectedIndex = 6) Then AUX4_Units = "NTU"
        If (AUX4_TYPE.SelectedIndex = 7) Then AUX4_Units = "ug/L"
        If (AUX4_TYPE.SelectedIndex = 8) Then AUX4_Units = "C/mL"
        If (AUX4_TYPE.SelectedIndex = 9) Then AUX4_Units = "C/mL"
        If (AUX4_TYPE.SelectedIndex > 9) Then AUX4_Units = "ug/L"

        If AUX_DP = 0 Then AUX4_OUT.Text = Format(AUX4, "###,##0") + " " + AUX4_Units
        If AUX_DP = 1 Then AUX4 = AUX4 / 10.0 : AUX4_OUT.Text = Format(AUX4, "###,##0.0") + " " + AUX4_Units
        If AUX_DP = 2 Then AUX4 = AUX4 / 100.0 : AUX4_OUT.Text = Format(AUX4, "###,##0.00") + " " + AUX4_Units
        If AUX_DP = 3 Then AUX4 = -9999 : AUX4_OUT.Text = "---- " + AUX4_Units
        If AUX4_TREND = 0 Then AUX4_OUT.BackColor = Color.LightGreen
        If AUX4_TREND <> 0 Then AUX4_OUT.BackColor = Color.White

        'IF NO TYPE - THEN HIDE IT
        If AUX4_TYP = 0 Then AUX4_OUT.BackColor = Color.White
        If AUX4_TYP = 0 Then AUX4_OUT.Text = ""

        If AUX5_TYPE.SelectedIndex = -1 Then READ_CAL()

        Neg_Flag = 0

        ' AUX5 reads Data(30) to Data(32).
        AUX5_TREND = (Data(30) And &HC0) >> 6

        AUX_DP = (Data(30) And &H30) >> 4
        If (Data(30) And &H8) <> 0 Then Neg_Flag = 1
        Data(30) = Data(30) And &H7
        AUX5 = Data(30) * 65536 + Data(31) * 256 + Data(32)
        If (Neg_Flag = 1) Then AUX5 = AUX5 * (-1.0)

        If (AUX5_TYPE.SelectedIndex < 6) Then AUX5_Units = "mg/L"
        If (AUX5_TYPE.SelectedIndex = 6) Then AUX5_Units = "NTU"
        If (AUX5_TYPE.SelectedIndex = 7) Then AUX5_Units = "ug/L"
        If (AUX5_TYPE.SelectedIndex = 8) Then AUX5_Units = "C/mL"
        If (AUX5_TYPE.SelectedIndex = 9) Then AUX5_Units = "C/mL"
        If (AUX5_TYPE.SelectedIndex > 9) Then AUX5_Units = "ug/L"

        If AUX_DP = 0 Then AUX5_OUT.Text = Format(AUX5, "###,##0") + " " + AUX5_Units
        If AUX_DP = 1 Then AUX5 = AUX5 / 10.0 : AUX5_OUT.Text = Format(AUX5, "###,##0.0") + " " + AUX5_Units
        If AUX_DP = 2 Then AUX5 = AUX5 / 100.0 : AUX5_OUT.Text = Format(AUX5, "###,##0.00") + " " + AUX5_Units
        If AUX_DP = 3 Then AUX5 = -9999 : AUX5_OUT.Text = "---- " + AUX5_Units
        If AUX5_TREND = 0 Then AUX5_OUT.BackColor = Color.LightGreen
        If AUX5_TREND <> 0 Then AUX5_OUT.BackColor = Color.White

        'IF NO TYPE - THEN HIDE IT
        If AUX5_TYP = 0 Then AUX5_OUT.BackColor = Color.White
        If AUX5_TYP = 0 Then AUX5_OUT.Text = ""

        If AUX6_TYPE.SelectedIndex = -1 Then READ_CAL()

        Neg_Flag = 0

        ' AUX6 reads Data(33) to Data(35), the last channel checked against READ_CAL.
        AUX6_TREND = (Data(33) And &HC0) >> 6

        AUX_DP = (Data(33) And &H30) >> 4
        If (Data(33) And &H8) <> 0 Then Neg_Flag = 1
        Data(33) = Data(33) And &H7
        AUX6 = Data(33) * 65536 + Data(34) * 256 + Data(35)
        If (Neg_Flag = 1) Then AUX6 = AUX6 * (-1.0)

        If (AUX6_TYPE.SelectedIndex < 6) Then AUX6_Units = "mg/L"
        If (AUX6_TYPE.SelectedIndex = 6) Then AUX6_Units = "NTU"
        If (AUX6_TYPE.SelectedIndex = 7) Then AUX6_Units = "ug/L"
        If (AUX6_TYPE.SelectedIndex = 8) Then AUX6_Units = "C/mL"
        If (AUX6_TYPE.SelectedIndex = 9) Then AUX6_Units = "C/mL"
        If (AUX6_TYPE.SelectedIndex > 9) Then AUX6_Units = "ug/L"

        If AUX_DP = 0 Then AUX6_OUT.Text = Format(AUX6, "###,##0") + " " + AUX6_Units
        If AUX_DP = 1 Then AUX6 = AUX6 / 10.0 : AUX6_OUT.Text = Format(AUX6, "###,##0.0") + " " + AUX6_Units
        If AUX_DP = 2 Then AUX6 = AUX6 / 100.0 : AUX6_OUT.Text = Format(AUX6, "###,##0.00") + " " + AUX6_Units
        If AUX_DP = 3 Then AUX6 = -9999 : AUX6_OUT.Text = "---- " + AUX6_Units
        If AUX6_TREND = 0 Then AUX6_OUT.BackColor = Color.LightGreen
        If AUX6_TREND <> 0 Then AUX6_OUT.BackColor = Color.White

        'IF NO TYPE - THEN HIDE IT
        If AUX6_TYP = 0 Then AUX6_OUT.BackColor = Color.White
        If AUX6_TYP = 0 Then AUX6_OUT.Text = ""

        ' AUX7 is decoded only when AUX7_ON is non-zero; otherwise its box is blanked, GroupBox6
        ' disabled and the routine ends. AUX7 has no type list to check.
        If AUX7_ON = 0 Then AUX7_OUT.BackColor = Color.White : AUX7_OUT.Text = "" : GroupBox6.Enabled = False : Exit Sub
        Neg_Flag = 0

        AUX7_TREND = (Data(36) And &HC0) >> 6

        AUX_DP = (Data(36) And &H30) >> 4
        If (Data(36) And &H8) <> 0 Then Neg_Flag = 1
        Data(36) = Data(36) And &H7
        ' Same three-byte layout, on Data(36) to Data(38).
        AUX7 = Data(36) * 65536 + Data(37) * 256 + Data(38)
        If (Neg_Flag = 1) Then AUX7 = AUX7 * (-1.0)

        'AUX 7 IS ONLY USED FOR DISSOLVED CO2 OUTPUT - THE UNITS ARE ALWAYS MG/L
        AUX7_Units = "mg/L"

        If AUX_DP = 0 Then AUX7_OUT.Text = Format(AUX7, "###,##0") + " " + AUX7_Units
        If AUX_DP = 1 Then AUX7 = AUX7 / 10.0 : AUX7_OUT.Text = Format(AUX7, "###,##0.0") + " " + AUX7_Units
        If AUX_DP = 2 Then AUX7 = AUX7 / 100.0 : AUX7_OUT.Text = Format(AUX7, "###,##0.00") + " " + AUX7_Units
        ' Code 3 marks AUX7 invalid with -9999, as for the other channels.
        If AUX_DP = 3 Then AUX7 = -9999 : AUX7_OUT.Text = "---- " + AUX7_Units
        If AUX7_TREND = 0 Then AUX7_OUT.BackColor = Color.LightGreen
        If AUX7_TREND <> 0 Then AUX7_OUT.BackColor = Color.White

    End Sub
End Class
