' READ_CAL pulls the stored calibration block from a probe over SerialPort1, checks it, and fills
' the form's calibration controls from it. It sends one command byte, reads a fixed number of
' bytes into CAL_DATES chosen from PROBE_SW and Probe_type, then compares their XOR with a
' trailing check byte. Each date is decoded through the shared Day, Month_Code and Decade fields
' and Convert_Month. Aux type codes go through CALC and GET_STD, which fill P1_STD to P3_STD. V9
' dual probes take their own branch with a different byte layout, and any serial or check failure
' ends in the shared error path that resets the connection state.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Byte positions in CAL_DATES are 1-based: the read loop fills index 1 first, so every offset
    ''' below counts from 1.
    ''' </summary>
    Private Sub READ_CAL()
        ' Cleared while the controls are filled. It is set back to 1 only at skip_aux and in the
        ' error path, so the V9 exits leave it at 0.
        AUX_CHANGE_FLAG = 0

        'READ CALIBRATION DATES
        On Error GoTo Comms_error2
        ' Opens the port if needed. Any error from here until the check byte passes, such as a
        ' failed open or a read timeout, jumps to Comms_error2.
        If SerialPort1.IsOpen = False Then
            SerialPort1.Open()
        End If
        ' Emptying both buffers stops stale bytes from an earlier exchange from shifting every
        ' byte position in the block read below.
        SerialPort1.DiscardInBuffer()
        SerialPort1.DiscardOutBuffer()

        ' A single command byte asks the probe to send its calibration block.
        Dim data(0) As Byte
        data(0) = &HD6
        SerialPort1.Write(data, 0, 1)

        ' Sets the block length. The default is 79, AquaPlus (PROBE_SW 2) is 100 and PROBE_SW
        ' above 2 is 145. The V9 test comes last, so it wins: PROBE_SW 3 with Probe_type 7 reads
        ' 27 bytes.
        yy = 79

        If PROBE_SW = 2 Then
            yy = 100 'AquaPlus
        End If

        If PROBE_SW > 2 Then
            yy = 145 'V5
        End If

        If Probe_type > 6 Then 'if we are a V9 dual probe
            yy = 27
        End If

        ' The check is a running XOR of every data byte. For example, bytes &H12 and &H34 give
        ' &H26, which must equal the extra byte the probe sends after them.
        CRC = 0
        For xx = 1 To yy
            CAL_DATES(xx) = SerialPort1.ReadByte
            CRC = CRC Xor CAL_DATES(xx)
        Next
        ' This byte is read after exactly yy data bytes. A length that does not match the probe's
        ' block makes the check fail, or makes the read time out.
        CHK = SerialPort1.ReadByte
        If CRC <> CHK Then
            GoTo Comms_error2
        End If

        ' The block is now complete and verified, so the port is closed before the UI work starts.
        If SerialPort1.IsOpen = True Then
            SerialPort1.Close()
        End If

        Me.Cursor = Cursors.Arrow
        ' Marks the probe as connected. The error path sets this back to 0.
        Comms_Valid = 1

        ' From here on, a failing statement is skipped and the next one runs, so errors in the UI
        ' code no longer reach the comms handlers. For example, an out-of-range SelectedIndex or
        ' NumericUpDown value just leaves that control unchanged.
        On Error Resume Next

        ' V9 dual probes use a different byte layout, which is handled after skip_aqua_cal_dates.
        If Probe_type > 6 Then 'if we are a V9 dual probe
            GoTo skip_aqua_cal_dates
        End If

        ' Each date takes three bytes: day, month code and decade. Convert_Month has to run after
        ' Month_Code is loaded and before Month is read. The pH4 and pH10 boxes share this first
        ' date.
        Day = CAL_DATES(1)
        Month_Code = CAL_DATES(2)
        Decade = CAL_DATES(3)
        Convert_Month()
        PH4_CAL_BOX.Text = Day & "/" & Month & "/" & Decade
        PH10_CAL_BOX.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(4)
        Month_Code = CAL_DATES(5)
        Decade = CAL_DATES(6)
        Convert_Month()
        PH7_CAL_BOX.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(7)
        Month_Code = CAL_DATES(8)
        Decade = CAL_DATES(9)

        ' On the ORP date, the month byte carries an extra flag in its top bit. For example, 133
        ' becomes month code 5 with ORP_FLAG 1, and the flag then picks the V5 ORP value entry.
        ORP_FLAG = 0
        If Month_Code > 127 Then
            Month_Code = Month_Code - 128
            ORP_FLAG = 1
        End If

        Convert_Month()
        ORP_CAL_BOX.Text = Day & "/" & Month & "/" & Decade
        ' The ORP value selector is hidden by default and shown only for PROBE_SW 3.
        ORP_CAL_VALUE_Label.Visible = False
        ORP_CAL_VALUE_BOX.Visible = False
        If PROBE_SW = 3 Then 'if we are a V5 aquaCal II probe
            ORP_CAL_VALUE_Label.Visible = True
            ORP_CAL_VALUE_BOX.Visible = True
            ORP_CAL_VALUE_BOX.SelectedIndex = ORP_FLAG
        End If

        ' Byte 10 is the EC standard code. For PROBE_SW below 3, code 1 maps to index 0, 2 to 1, 4
        ' to 2, and anything above 4 to index 3 with SC_35_FLAG set. Code 3 or 0 leaves the
        ' selection as it was.
        If PROBE_SW < 3 Then
            EC_STD_BOX.Visible = True
            EC_STD_BOX_V5.Visible = False
            EC_CAL_VALUE_BOX_V5.Visible = False
            Label2.Visible = False

            ' SC_35_FLAG is cleared only in this branch. For PROBE_SW 3 it keeps its earlier value
            ' unless byte 10 is above 4.
            SC_35_FLAG = 0
            If CAL_DATES(10) = 1 Then
                EC_STD_BOX.SelectedIndex = 0
            End If


            If CAL_DATES(10) = 2 Then
                EC_STD_BOX.SelectedIndex = 1
            End If


            If CAL_DATES(10) = 4 Then
                EC_STD_BOX.SelectedIndex = 2
            End If

            If CAL_DATES(10) > 4 Then 'SC35 cal
                EC_STD_BOX.SelectedIndex = 3
            End If
            If CAL_DATES(10) > 4 Then
                SC_35_FLAG = 1
            End If
        End If


        ' The V5 list has no entry for code 4. Codes 1 and 2 map to 0 and 1, and codes above 4 map
        ' to 2. PROBE_SW above 3 matches neither branch, so both EC lists keep their earlier
        ' state.
        If PROBE_SW = 3 Then 'if we are a V5
            EC_STD_BOX.Visible = False
            EC_STD_BOX_V5.Visible = True

            If CAL_DATES(10) = 1 Then
                EC_STD_BOX_V5.SelectedIndex = 0
            End If


            If CAL_DATES(10) = 2 Then
                EC_STD_BOX_V5.SelectedIndex = 1
            End If

            If CAL_DATES(10) > 4 Then 'SC35 cal
                EC_STD_BOX_V5.SelectedIndex = 2
            End If
            If CAL_DATES(10) > 4 Then
                SC_35_FLAG = 1
            End If
        End If

        ' Bytes 11 to 73 hold 21 more three-byte dates in a fixed order: DO 100%, DO zero, EC,
        ' then three points for each of aux channels 1 to 6.
        Day = CAL_DATES(11)
        Month_Code = CAL_DATES(12)
        Decade = CAL_DATES(13)
        Convert_Month()
        DO_CAL_100_BOX.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(14)
        Month_Code = CAL_DATES(15)
        Decade = CAL_DATES(16)
        Convert_Month()
        DO_CAL_ZERO_BOX.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(17)
        Month_Code = CAL_DATES(18)
        Decade = CAL_DATES(19)
        Convert_Month()
        EC_CAL_BOX.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(20)
        Month_Code = CAL_DATES(21)
        Decade = CAL_DATES(22)
        Convert_Month()
        AUX1_P1.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(23)
        Month_Code = CAL_DATES(24)
        Decade = CAL_DATES(25)
        Convert_Month()
        AUX1_P2.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(26)
        Month_Code = CAL_DATES(27)
        Decade = CAL_DATES(28)
        Convert_Month()
        AUX1_P3.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(29)
        Month_Code = CAL_DATES(30)
        Decade = CAL_DATES(31)
        Convert_Month()
        AUX2_P1.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(32)
        Month_Code = CAL_DATES(33)
        Decade = CAL_DATES(34)
        Convert_Month()
        AUX2_P2.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(35)
        Month_Code = CAL_DATES(36)
        Decade = CAL_DATES(37)
        Convert_Month()
        AUX2_P3.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(38)
        Month_Code = CAL_DATES(39)
        Decade = CAL_DATES(40)
        Convert_Month()
        AUX3_P1.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(41)
        Month_Code = CAL_DATES(42)
        Decade = CAL_DATES(43)
        Convert_Month()
        AUX3_P2.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(44)
        Month_Code = CAL_DATES(45)
        Decade = CAL_DATES(46)
        Convert_Month()
        AUX3_P3.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(47)
        Month_Code = CAL_DATES(48)
        Decade = CAL_DATES(49)
        Convert_Month()
        AUX4_P1.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(50)
        Month_Code = CAL_DATES(51)
        Decade = CAL_DATES(52)
        Convert_Month()
        AUX4_P2.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(53)
        Month_Code = CAL_DATES(54)
        Decade = CAL_DATES(55)
        Convert_Month()
        AUX4_P3.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(56)
        Month_Code = CAL_DATES(57)
        Decade = CAL_DATES(58)
        Convert_Month()
        AUX5_P1.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(59)
        Month_Code = CAL_DATES(60)
        Decade = CAL_DATES(61)
        Convert_Month()
        AUX5_P2.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(62)
        Month_Code = CAL_DATES(63)
        Decade = CAL_DATES(64)
        Convert_Month()
        AUX5_P3.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(65)
        Month_Code = CAL_DATES(66)
        Decade = CAL_DATES(67)
        Convert_Month()
        AUX6_P1.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(68)
        Month_Code = CAL_DATES(69)
        Decade = CAL_DATES(70)
        Convert_Month()
        AUX6_P2.Text = Day & "/" & Month & "/" & Decade


        Day = CAL_DATES(71)
        Month_Code = CAL_DATES(72)
        Decade = CAL_DATES(73)
        Convert_Month()
        AUX6_P3.Text = Day & "/" & Month & "/" & Decade

        ' Bytes 74 to 79 are the type codes for aux channels 1 to 6. Each one sets the type list,
        ' the standards from GET_STD, and whether the third point is shown. AUX7_ON is set if any
        ' of them equals 1.
        AUX7_ON = 0
        ' Codes of 16 or more are shifted down by 10 before use. For example, 17 becomes 7, which
        ' selects list entry 7 and hides point 3. The adjusted value is also written back into
        ' CAL_DATES.
        If CAL_DATES(74) >= 16 Then
            CAL_DATES(74) = CAL_DATES(74) - 10
        End If
        ' If this index is outside the list, the assignment is skipped, but AUX1_TYP below still
        ' takes the raw code.
        AUX1_TYPE.SelectedIndex = CAL_DATES(74)
        AUX1_TYP = CAL_DATES(74)
        CALC = AUX1_TYP
        ' GET_STD reads CALC and fills P1_STD, P2_STD and P3_STD. CALC must be set first, and the
        ' three results must be copied out before the next channel's call overwrites them.
        GET_STD()
        AUX1_P1_STD.Text = P1_STD
        AUX1_P2_STD.Text = P2_STD
        AUX1_P3_STD.Text = P3_STD

        ' The value box starts hidden and is shown again later only for types above 6. Types above
        ' 6 also hide the label, date, standard and button of the third point.
        AUX1_CAL_VALUE_BOX.Visible = False
        If AUX1_TYP > 6 Then
            AUX1_P3_Label.Visible = False
        Else
            AUX1_P3_Label.Visible = True
        End If

        If AUX1_TYP > 6 Then
            AUX1_P3.Visible = False
        Else
            AUX1_P3.Visible = True
        End If
        If AUX1_TYP > 6 Then
            AUX1_P3_STD.Visible = False
        Else
            AUX1_P3_STD.Visible = True
        End If

        If AUX1_TYP > 6 Then
            CAL_A1_P3.Visible = False
        Else
            CAL_A1_P3.Visible = True
        End If

        If CAL_DATES(74) = 1 Then
            AUX7_ON = 1
        End If

        ' Channel 2 repeats the same steps as channel 1, using byte 75.
        If CAL_DATES(75) >= 16 Then
            CAL_DATES(75) = CAL_DATES(75) - 10
        End If
        AUX2_TYPE.SelectedIndex = CAL_DATES(75)
        AUX2_TYP = CAL_DATES(75)
        CALC = AUX2_TYP
        GET_STD()
        AUX2_P1_STD.Text = P1_STD
        AUX2_P2_STD.Text = P2_STD
        AUX2_P3_STD.Text = P3_STD

        AUX2_CAL_VALUE_BOX.Visible = False
        If AUX2_TYP > 6 Then
            AUX2_P3_LABEL.Visible = False
        Else
            AUX2_P3_LABEL.Visible = True
        End If

        If AUX2_TYP > 6 Then
            AUX2_P3.Visible = False
        Else
            AUX2_P3.Visible = True
        End If
        If AUX2_TYP > 6 Then
            AUX2_P3_STD.Visible = False
        Else
            AUX2_P3_STD.Visible = True
        End If
        If AUX2_TYP > 6 Then
            CAL_A2_P3.Visible = False
        Else
            CAL_A2_P3.Visible = True
        End If
        If CAL_DATES(75) = 1 Then
            AUX7_ON = 1
        End If

        ' Channel 3 uses byte 76, with the same shift, standards lookup and point-3 visibility.
        If CAL_DATES(76) >= 16 Then
            CAL_DATES(76) = CAL_DATES(76) - 10
        End If
        AUX3_TYPE.SelectedIndex = CAL_DATES(76)
        AUX3_TYP = CAL_DATES(76)
        CALC = AUX3_TYP
        GET_STD()
        AUX3_P1_STD.Text = P1_STD
        AUX3_P2_STD.Text = P2_STD
        AUX3_P3_STD.Text = P3_STD

        AUX3_CAL_VALUE_BOX.Visible = False
        If AUX3_TYP > 6 Then
            AUX3_P3_LABEL.Visible = False
        Else
            AUX3_P3_LABEL.Visible = True
        End If

        If AUX3_TYP > 6 Then
            AUX3_P3.Visible = False
        Else
            AUX3_P3.Visible = True
        End If
        If AUX3_TYP > 6 Then
            AUX3_P3_STD.Visible = False
        Else
            AUX3_P3_STD.Visible = True
        End If
        If AUX3_TYP > 6 Then
            CAL_A3_P3.Visible = False
        Else
            CAL_A3_P3.Visible = True
        End If

        If CAL_DATES(76) = 1 Then
            AUX7_ON = 1
        End If

        ' Channel 4 uses byte 77.
        If CAL_DATES(77) >= 16 Then
            CAL_DATES(77) = CAL_DATES(77) - 10
        End If
        AUX4_TYPE.SelectedIndex = CAL_DATES(77)
        AUX4_TYP = CAL_DATES(77)
        CALC = AUX4_TYP
        GET_STD()
        AUX4_P1_STD.Text = P1_STD
        AUX4_P2_STD.Text = P2_STD
        AUX4_P3_STD.Text = P3_STD

        AUX4_CAL_VALUE_BOX.Visible = False
        If AUX4_TYP > 6 Then
            AUX4_P3_LABEL.Visible = False
        Else
            AUX4_P3_LABEL.Visible = True
        End If

        If AUX4_TYP > 6 Then
            AUX4_P3.Visible = False
        Else
            AUX4_P3.Visible = True
        End If
        If AUX4_TYP > 6 Then
            AUX4_P3_STD.Visible = False
        Else
            AUX4_P3_STD.Visible = True
        End If
        If AUX4_TYP > 6 Then
            CAL_A4_p3.Visible = False
        Else
            CAL_A4_p3.Visible = True
        End If

        If CAL_DATES(77) = 1 Then
            AUX7_ON = 1
        End If

        ' Channel 5 uses byte 78.
        If CAL_DATES(78) >= 16 Then
            CAL_DATES(78) = CAL_DATES(78) - 10
        End If
        AUX5_TYPE.SelectedIndex = CAL_DATES(78)
        AUX5_TYP = CAL_DATES(78)
        CALC = AUX5_TYP
        GET_STD()
        AUX5_P1_STD.Text = P1_STD
        AUX5_P2_STD.Text = P2_STD
        AUX5_P3_STD.Text = P3_STD

        AUX5_CAL_VALUE_BOX.Visible = False
        If AUX5_TYP > 6 Then
            AUX5_P3_LABEL.Visible = False
        Else
            AUX5_P3_LABEL.Visible = True
        End If

        If AUX5_TYP > 6 Then
            AUX5_P3.Visible = False
        Else
            AUX5_P3.Visible = True
        End If
        If AUX5_TYP > 6 Then
            AUX5_P3_STD.Visible = False
        Else
            AUX5_P3_STD.Visible = True
        End If
        If AUX5_TYP > 6 Then
            CAL_A5_P3.Visible = False
        Else
            CAL_A5_P3.Visible = True
        End If

        If CAL_DATES(78) = 1 Then
            AUX7_ON = 1
        End If

        ' Channel 6 uses byte 79, the last byte of the 79-byte default block. Shorter probes stop
        ' decoding after this.
        If CAL_DATES(79) >= 16 Then
            CAL_DATES(79) = CAL_DATES(79) - 10
        End If
        AUX6_TYPE.SelectedIndex = CAL_DATES(79)
        AUX6_TYP = CAL_DATES(79)
        CALC = AUX6_TYP
        GET_STD()
        AUX6_P1_STD.Text = P1_STD
        AUX6_P2_STD.Text = P2_STD
        AUX6_P3_STD.Text = P3_STD

        AUX6_CAL_VALUE_BOX.Visible = False
        If AUX6_TYP > 6 Then
            AUX6_P3_LABEL.Visible = False
        Else
            AUX6_P3_LABEL.Visible = True
        End If

        If AUX6_TYP > 6 Then
            AUX6_P3.Visible = False
        Else
            AUX6_P3.Visible = True
        End If
        If AUX6_TYP > 6 Then
            AUX6_P3_STD.Visible = False
        Else
            AUX6_P3_STD.Visible = True
        End If
        If AUX6_TYP > 6 Then
            CAL_A6_P3.Visible = False
        Else
            CAL_A6_P3.Visible = True
        End If

        If CAL_DATES(79) = 1 Then
            AUX7_ON = 1
        End If

        ' Probes with PROBE_SW below 2 sent only 79 bytes, so nothing after byte 79 is read for
        ' them.
        If PROBE_SW < 2 Then
            GoTo skip_aux
        End If


        ' This is the AquaPlus (PROBE_SW 2) layout, a 100-byte block. Each aux channel with a type
        ' above 6 gets a three-byte value at bytes 80 to 97, shown as the second-point standard.
        If PROBE_SW < 3 Then
            If AUX1_TYP > 6 Then 'aquaPlus EC
                AUX1_P2_STD.Visible = False
                AUX1_P3_Label.Visible = True
                AUX1_P3_Label.Text = "Point 2 Std:"
                AUX1_CAL_VALUE_BOX.Visible = True
                ' The value is a big-endian 24-bit number. For example, bytes 1, 134 and 160 give
                ' 65536 + 34304 + 160 = 100000.
                CALC = CAL_DATES(80) * 65536 + CAL_DATES(81) * 256 + CAL_DATES(82)
                AUX1_CAL_VALUE_BOX.Value = CALC
            End If

            If AUX2_TYP > 6 Then 'aquaPlus EC
                AUX2_P2_STD.Visible = False
                AUX2_P3_LABEL.Visible = True
                AUX2_P3_LABEL.Text = "Point 2 Std:"
                AUX2_CAL_VALUE_BOX.Visible = True
                CALC = CAL_DATES(83) * 65536 + CAL_DATES(84) * 256 + CAL_DATES(85)
                AUX2_CAL_VALUE_BOX.Value = CALC
            End If
            If AUX3_TYP > 6 Then 'aquaPlus EC
                AUX3_P2_STD.Visible = False
                AUX3_P3_LABEL.Visible = True
                AUX3_P3_LABEL.Text = "Point 2 Std:"
                AUX3_CAL_VALUE_BOX.Visible = True
                CALC = CAL_DATES(86) * 65536 + CAL_DATES(87) * 256 + CAL_DATES(88)
                AUX3_CAL_VALUE_BOX.Value = CALC
            End If
            If AUX4_TYP > 6 Then 'aquaPlus EC
                AUX4_P2_STD.Visible = False
                AUX4_P3_LABEL.Visible = True
                AUX4_P3_LABEL.Text = "Point 2 Std:"
                AUX4_CAL_VALUE_BOX.Visible = True
                CALC = CAL_DATES(89) * 65536 + CAL_DATES(90) * 256 + CAL_DATES(91)
                AUX4_CAL_VALUE_BOX.Value = CALC
            End If
            If AUX5_TYP > 6 Then 'aquaPlus EC
                AUX5_P2_STD.Visible = False
                AUX5_P3_LABEL.Visible = True
                AUX5_P3_LABEL.Text = "Point 2 Std:"
                AUX5_CAL_VALUE_BOX.Visible = True
                CALC = CAL_DATES(92) * 65536 + CAL_DATES(93) * 256 + CAL_DATES(94)
                AUX5_CAL_VALUE_BOX.Value = CALC
            End If
            If AUX6_TYP > 6 Then 'aquaPlus EC
                AUX6_P2_STD.Visible = False
                AUX6_P3_LABEL.Visible = True
                AUX6_P3_LABEL.Text = "Point 2 Std:"
                AUX6_CAL_VALUE_BOX.Visible = True
                CALC = CAL_DATES(95) * 65536 + CAL_DATES(96) * 256 + CAL_DATES(97)
                AUX6_CAL_VALUE_BOX.Value = CALC
            End If


            ' This condition holds for every probe that reaches it, so the AquaPlus path always
            ' ends at skip_aux here.
            If PROBE_SW < 3 Then
                GoTo skip_aux
            End If
        End If

        ' This is the V5 layout (PROBE_SW 3 and above). The same bytes from 80 are read as
        ' two-byte GS factors for aux channels 1 to 6: bytes 80-81 for channel 1, through bytes
        ' 90-91 for channel 6.
        If AUX1_TYP > 6 Then 'aquaPlus EC GS FACTOR
            AUX1_GS_LSB = CAL_DATES(80)
            AUX1_GS_MSB = CAL_DATES(81)
            ' The GS factor is little-endian in hundredths. For example, byte 81 = 1 and byte 80 =
            ' 44 give 300 / 100 = 3.00. The raw bytes are kept in the LSB and MSB fields as well.
            AUX1_GS = (CAL_DATES(81) * 256 + CAL_DATES(80)) / 100
            AUX1_P3_Label.Visible = True
            AUX1_P3_Label.Text = "GS Factor:"
            AUX1_CAL_VALUE_BOX.Visible = True
            AUX1_CAL_VALUE_BOX.DecimalPlaces = 2
            AUX1_CAL_VALUE_BOX.Increment = 0.01
            AUX1_CAL_VALUE_BOX.Minimum = 0.01
            ' Format returns text that is converted to the box's Decimal Value. A factor of 0 is
            ' below the 0.01 Minimum set just above, so the assignment is skipped under Resume
            ' Next.
            AUX1_CAL_VALUE_BOX.Value = Format(AUX1_GS, "#0.00")
        End If

        If AUX2_TYP > 6 Then 'aquaPlus EC GS FACTOR
            AUX2_GS_LSB = CAL_DATES(82)
            AUX2_GS_MSB = CAL_DATES(83)
            AUX2_GS = (CAL_DATES(83) * 256 + CAL_DATES(82)) / 100
            AUX2_P3_LABEL.Visible = True
            AUX2_P3_LABEL.Text = "GS Factor:"
            AUX2_CAL_VALUE_BOX.Visible = True
            AUX2_CAL_VALUE_BOX.DecimalPlaces = 2
            AUX2_CAL_VALUE_BOX.Increment = 0.01
            AUX2_CAL_VALUE_BOX.Minimum = 0.01
            AUX2_CAL_VALUE_BOX.Value = Format(AUX2_GS, "#0.00")
        End If

        If AUX3_TYP > 6 Then 'aquaPlus EC GS FACTOR
            AUX3_GS_LSB = CAL_DATES(84)
            AUX3_GS_MSB = CAL_DATES(85)
            AUX3_GS = (CAL_DATES(85) * 256 + CAL_DATES(84)) / 100
            AUX3_P3_LABEL.Visible = True
            AUX3_P3_LABEL.Text = "GS Factor:"
            AUX3_CAL_VALUE_BOX.Visible = True
            AUX3_CAL_VALUE_BOX.DecimalPlaces = 2
            AUX3_CAL_VALUE_BOX.Increment = 0.01
            AUX3_CAL_VALUE_BOX.Minimum = 0.01
            AUX3_CAL_VALUE_BOX.Value = Format(AUX3_GS, "#0.00")


        End If

        If AUX4_TYP > 6 Then 'aquaPlus EC GS FACTOR
            AUX4_GS_LSB = CAL_DATES(86)
            AUX4_GS_MSB = CAL_DATES(87)
            AUX4_GS = (CAL_DATES(87) * 256 + CAL_DATES(86)) / 100
            AUX4_P3_LABEL.Visible = True
            AUX4_P3_LABEL.Text = "GS Factor:"
            AUX4_CAL_VALUE_BOX.Visible = True
            AUX4_CAL_VALUE_BOX.DecimalPlaces = 2
            AUX4_CAL_VALUE_BOX.Increment = 0.01
            AUX4_CAL_VALUE_BOX.Minimum = 0.01
            AUX4_CAL_VALUE_BOX.Value = Format(AUX4_GS, "#0.00")
        End If

        If AUX5_TYP > 6 Then 'aquaPlus EC GS FACTOR
            AUX5_GS_LSB = CAL_DATES(88)
            AUX5_GS_MSB = CAL_DATES(89)
            AUX5_GS = (CAL_DATES(89) * 256 + CAL_DATES(88)) / 100
            AUX5_P3_LABEL.Visible = True
            AUX5_P3_LABEL.Text = "GS Factor:"
            AUX5_CAL_VALUE_BOX.Visible = True
            AUX5_CAL_VALUE_BOX.DecimalPlaces = 2
            AUX5_CAL_VALUE_BOX.Increment = 0.01
            AUX5_CAL_VALUE_BOX.Minimum = 0.01
            AUX5_CAL_VALUE_BOX.Value = Format(AUX5_GS, "#0.00")
        End If

        If AUX6_TYP > 6 Then 'aquaPlus EC GS FACTOR
            AUX6_GS_LSB = CAL_DATES(90)
            AUX6_GS_MSB = CAL_DATES(91)
            AUX6_GS = (CAL_DATES(91) * 256 + CAL_DATES(90)) / 100
            AUX6_P3_LABEL.Visible = True
            AUX6_P3_LABEL.Text = "GS Factor:"
            AUX6_CAL_VALUE_BOX.Visible = True
            AUX6_CAL_VALUE_BOX.DecimalPlaces = 2
            AUX6_CAL_VALUE_BOX.Increment = 0.01
            AUX6_CAL_VALUE_BOX.Minimum = 0.01
            AUX6_CAL_VALUE_BOX.Value = Format(AUX6_GS, "#0.00")
        End If

        ' Bytes 92 and 93 hold the ORP reading in sign-magnitude form, low byte first, in tenths.
        ' For example, 129 and 44 give -((1 * 256 + 44) / 10) = -30. The reading is appended after
        ' the date.
        If CAL_DATES(93) > 127 Then
            ORP_CAL_REP = ((CAL_DATES(93) - 128) * 256 + CAL_DATES(92)) / -10
        Else
            ORP_CAL_REP = (CAL_DATES(93) * 256 + CAL_DATES(92)) / 10
        End If
        ORP_CAL_BOX.Text = ORP_CAL_BOX.Text & "  " & ORP_CAL_REP & "mV"

        ' pH7 uses the same signed tenths layout at bytes 94 and 95.
        If CAL_DATES(95) > 127 Then
            PH7_CAL_REP = ((CAL_DATES(95) - 128) * 256 + CAL_DATES(94)) / -10
        Else
            PH7_CAL_REP = (CAL_DATES(95) * 256 + CAL_DATES(94)) / 10
        End If
        PH7_CAL_BOX.Text = PH7_CAL_BOX.Text & "  " & PH7_CAL_REP & "mV"

        ' The pH4 and pH10 slopes are unsigned, in tenths. For example, bytes 96 = 18 and 97 = 2
        ' give 530 / 10 = 53.
        PH4_CAL_REP = (CAL_DATES(97) * 256 + CAL_DATES(96)) / 10
        PH4_CAL_BOX.Text = PH4_CAL_BOX.Text & "  " & PH4_CAL_REP & "mV/pH"

        PH10_CAL_REP = (CAL_DATES(99) * 256 + CAL_DATES(98)) / 10
        PH10_CAL_BOX.Text = PH10_CAL_BOX.Text & "  " & PH10_CAL_REP & "mV/pH"

        ' The EC cell constant is unsigned, in hundredths, at bytes 100 and 101.
        EC_CAL_REP = (CAL_DATES(101) * 256 + CAL_DATES(100)) / 100
        EC_CAL_BOX.Text = EC_CAL_BOX.Text & "  Cell:" & EC_CAL_REP

        ' Both DO readings are unsigned tenths, at bytes 102-103 for zero and 104-105 for 100%.
        DO_Z_CAL_REP = (CAL_DATES(103) * 256 + CAL_DATES(102)) / 10
        DO_CAL_ZERO_BOX.Text = DO_CAL_ZERO_BOX.Text & "  " & DO_Z_CAL_REP & "V"

        DO_100_CAL_REP = (CAL_DATES(105) * 256 + CAL_DATES(104)) / 10
        DO_CAL_100_BOX.Text = DO_CAL_100_BOX.Text & "  " & DO_100_CAL_REP & "V"

        ' Each aux point's millivolt reading takes two bytes in sign-magnitude form with no
        ' scaling, low byte first, starting at byte 106. For example, 130 and 16 give -(2 * 256 +
        ' 16) = -528.
        If CAL_DATES(107) > 127 Then
            AUX1_P1_CAL_REP = ((CAL_DATES(107) - 128) * 256 + CAL_DATES(106)) * -1
        Else
            AUX1_P1_CAL_REP = CAL_DATES(107) * 256 + CAL_DATES(106)
        End If

        AUX1_P1.Text = AUX1_P1.Text & "  " & AUX1_P1_CAL_REP & "mV"

        If CAL_DATES(109) > 127 Then
            AUX1_P2_CAL_REP = ((CAL_DATES(109) - 128) * 256 + CAL_DATES(108)) * -1
        Else
            AUX1_P2_CAL_REP = CAL_DATES(109) * 256 + CAL_DATES(108)
        End If

        AUX1_P2.Text = AUX1_P2.Text & "  " & AUX1_P2_CAL_REP & "mV"

        If CAL_DATES(111) > 127 Then
            AUX1_P3_CAL_REP = ((CAL_DATES(111) - 128) * 256 + CAL_DATES(110)) * -1
        Else
            AUX1_P3_CAL_REP = CAL_DATES(111) * 256 + CAL_DATES(110)
        End If

        AUX1_P3.Text = AUX1_P3.Text & "  " & AUX1_P3_CAL_REP & "mV"

        ' This continues the same pattern: two bytes per point, three points per channel, in
        ' channel order up to byte 141.
        If CAL_DATES(113) > 127 Then
            AUX2_P1_CAL_REP = ((CAL_DATES(113) - 128) * 256 + CAL_DATES(112)) * -1
        Else
            AUX2_P1_CAL_REP = CAL_DATES(113) * 256 + CAL_DATES(112)
        End If

        AUX2_P1.Text = AUX2_P1.Text & "  " & AUX2_P1_CAL_REP & "mV"

        If CAL_DATES(115) > 127 Then
            AUX2_P2_CAL_REP = ((CAL_DATES(115) - 128) * 256 + CAL_DATES(114)) * -1
        Else
            AUX2_P2_CAL_REP = CAL_DATES(115) * 256 + CAL_DATES(114)
        End If

        AUX2_P2.Text = AUX2_P2.Text & "  " & AUX2_P2_CAL_REP & "mV"

        If CAL_DATES(117) > 127 Then
            AUX2_P3_CAL_REP = ((CAL_DATES(117) - 128) * 256 + CAL_DATES(116)) * -1
        Else
            AUX2_P3_CAL_REP = CAL_DATES(117) * 256 + CAL_DATES(116)
        End If

        AUX2_P3.Text = AUX2_P3.Text & "  " & AUX2_P3_CAL_REP & "mV"

        If CAL_DATES(119) > 127 Then
            AUX3_P1_CAL_REP = ((CAL_DATES(119) - 128) * 256 + CAL_DATES(118)) * -1
        Else
            AUX3_P1_CAL_REP = CAL_DATES(119) * 256 + CAL_DATES(118)
        End If

        AUX3_P1.Text = AUX3_P1.Text & "  " & AUX3_P1_CAL_REP & "mV"

        If CAL_DATES(121) > 127 Then
            AUX3_P2_CAL_REP = ((CAL_DATES(121) - 128) * 256 + CAL_DATES(120)) * -1
        Else
            AUX3_P2_CAL_REP = CAL_DATES(121) * 256 + CAL_DATES(120)
        End If

        AUX3_P2.Text = AUX3_P2.Text & "  " & AUX3_P2_CAL_REP & "mV"


        If CAL_DATES(123) > 127 Then
            AUX3_P3_CAL_REP = ((CAL_DATES(123) - 128) * 256 + CAL_DATES(122)) * -1
        Else
            AUX3_P3_CAL_REP = CAL_DATES(123) * 256 + CAL_DATES(122)
        End If

        AUX3_P3.Text = AUX3_P3.Text & "  " & AUX3_P3_CAL_REP & "mV"

        If CAL_DATES(125) > 127 Then
            AUX4_P1_CAL_REP = ((CAL_DATES(125) - 128) * 256 + CAL_DATES(124)) * -1
        Else
            AUX4_P1_CAL_REP = CAL_DATES(125) * 256 + CAL_DATES(124)
        End If

        AUX4_P1.Text = AUX4_P1.Text & "  " & AUX4_P1_CAL_REP & "mV"


        If CAL_DATES(127) > 127 Then
            AUX4_P2_CAL_REP = ((CAL_DATES(127) - 128) * 256 + CAL_DATES(126)) * -1
        Else
            AUX4_P2_CAL_REP = CAL_DATES(127) * 256 + CAL_DATES(126)
        End If

        AUX4_P2.Text = AUX4_P2.Text & "  " & AUX4_P2_CAL_REP & "mV"

        If CAL_DATES(129) > 127 Then
            AUX4_P3_CAL_REP = ((CAL_DATES(129) - 128) * 256 + CAL_DATES(128)) * -1
        Else
            AUX4_P3_CAL_REP = CAL_DATES(129) * 256 + CAL_DATES(128)
        End If

        AUX4_P3.Text = AUX4_P3.Text & "  " & AUX4_P3_CAL_REP & "mV"

        If CAL_DATES(131) > 127 Then
            AUX5_P1_CAL_REP = ((CAL_DATES(131) - 128) * 256 + CAL_DATES(130)) * -1
        Else
            AUX5_P1_CAL_REP = CAL_DATES(131) * 256 + CAL_DATES(130)
        End If

        AUX5_P1.Text = AUX5_P1.Text & "  " & AUX5_P1_CAL_REP & "mV"


        If CAL_DATES(133) > 127 Then
            AUX5_P2_CAL_REP = ((CAL_DATES(133) - 128) * 256 + CAL_DATES(132)) * -1
        Else
            AUX5_P2_CAL_REP = CAL_DATES(133) * 256 + CAL_DATES(132)
        End If

        AUX5_P2.Text = AUX5_P2.Text & "  " & AUX5_P2_CAL_REP & "mV"

        If CAL_DATES(135) > 127 Then
            AUX5_P3_CAL_REP = ((CAL_DATES(135) - 128) * 256 + CAL_DATES(134)) * -1
        Else
            AUX5_P3_CAL_REP = CAL_DATES(135) * 256 + CAL_DATES(134)
        End If

        AUX5_P3.Text = AUX5_P3.Text & "  " & AUX5_P3_CAL_REP & "mV"

        If CAL_DATES(137) > 127 Then
            AUX6_P1_CAL_REP = ((CAL_DATES(137) - 128) * 256 + CAL_DATES(136)) * -1
        Else
            AUX6_P1_CAL_REP = CAL_DATES(137) * 256 + CAL_DATES(136)
        End If

        AUX6_P1.Text = AUX6_P1.Text & "  " & AUX6_P1_CAL_REP & "mV"


        If CAL_DATES(139) > 127 Then
            AUX6_P2_CAL_REP = ((CAL_DATES(139) - 128) * 256 + CAL_DATES(138)) * -1
        Else
            AUX6_P2_CAL_REP = CAL_DATES(139) * 256 + CAL_DATES(138)
        End If

        AUX6_P2.Text = AUX6_P2.Text & "  " & AUX6_P2_CAL_REP & "mV"

        If CAL_DATES(141) > 127 Then
            AUX6_P3_CAL_REP = ((CAL_DATES(141) - 128) * 256 + CAL_DATES(140)) * -1
        Else
            AUX6_P3_CAL_REP = CAL_DATES(141) * 256 + CAL_DATES(140)
        End If

        AUX6_P3.Text = AUX6_P3.Text & "  " & AUX6_P3_CAL_REP & "mV"

        ' The V5 EC calibration value is three bytes, little-endian, at bytes 142 to 144. That is
        ' the opposite byte order from the AquaPlus values above.
        EC_CAL_VAL = CAL_DATES(144) * 65536 + CAL_DATES(143) * 256 + CAL_DATES(142)
        ' SEND_DATE_V5 sends these back, so the probe keeps its EC value.
        EC_CAL_LSB = CAL_DATES(142)
        ' These fields keep the raw bytes as received, before the clamp below.
        EC_CAL_MSB = CAL_DATES(143)
        EC_CAL_HSB = CAL_DATES(144)
        ' The displayed value is clamped to 100 to 99999. For example, bytes 160, 134 and 1 give
        ' 100000, which is shown as 99999.
        If EC_CAL_VAL < 100 Then
            EC_CAL_VAL = 100
        End If
        If EC_CAL_VAL > 99999 Then
            EC_CAL_VAL = 99999
        End If
        EC_CAL_VALUE_BOX_V5.Value = EC_CAL_VAL
        ' The value box and its label are shown only when the V5 EC list is at index 1.
        If EC_STD_BOX_V5.SelectedIndex = 1 Then
            EC_CAL_VALUE_BOX_V5.Visible = True
        Else
            EC_CAL_VALUE_BOX_V5.Visible = False
        End If
        If EC_STD_BOX_V5.SelectedIndex = 1 Then
            Label2.Visible = True
        Else
            Label2.Visible = False
        End If


        ' Only the V5 path reaches this focus call. The AquaPlus and short-block paths jump past
        ' it.
        Connect_button.Focus()


' Shared exit for every non-V9 probe.
skip_aux:

        ' Enables the group if any aux type code was 1. It is never disabled here.
        If AUX7_ON = 1 Then
            GroupBox6.Enabled = True
        End If

        ' Marks the UI filling as finished.
        AUX_CHANGE_FLAG = 1


        Exit Sub

' Layout for V9 dual probes, in a 27-byte block.
skip_aqua_cal_dates:
        'V9 dual probe
        SC_35_FLAG = 0
        EC_STD_BOX.Visible = True
        AQUAPLUS_EC_BOX.Visible = False
        ' Byte 13 is the EC standard code here: 1, 2 and 4 map to indices 0, 1 and 2. SC_35_FLAG
        ' is set only for code 4, and only in the AquaPlus list branch below.
        If CAL_DATES(13) = 1 Then
            EC_STD_BOX.SelectedIndex = 0
        End If
        If CAL_DATES(13) = 2 Then
            EC_STD_BOX.SelectedIndex = 1
        End If
        If CAL_DATES(13) = 4 Then
            EC_STD_BOX.SelectedIndex = 2
        End If

        ' The AquaPlus EC list replaces the standard list only when PSW1 is at least 3 and PSW2 is
        ' at least 1.
        If PSW1 >= 3 And PSW2 >= 1 Then
            EC_STD_BOX.Visible = False
            AQUAPLUS_EC_BOX.Visible = True
            If CAL_DATES(13) = 1 Then
                AQUAPLUS_EC_BOX.SelectedIndex = 0
            End If
            If CAL_DATES(13) = 2 Then
                AQUAPLUS_EC_BOX.SelectedIndex = 1
            End If
            If CAL_DATES(13) = 4 Then
                AQUAPLUS_EC_BOX.SelectedIndex = 2
            End If
            If CAL_DATES(13) = 4 Then
                SC_35_FLAG = 1
            End If
        End If

        ' Bytes 19 to 27 hold the DO 100%, DO zero and EC dates, which every V9 probe shows.
        Day = CAL_DATES(19)
        Month_Code = CAL_DATES(20)
        Decade = CAL_DATES(21)
        Convert_Month()
        DO_CAL_100_BOX.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(22)
        Month_Code = CAL_DATES(23)
        Decade = CAL_DATES(24)
        Convert_Month()
        DO_CAL_ZERO_BOX.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(25)
        Month_Code = CAL_DATES(26)
        Decade = CAL_DATES(27)
        Convert_Month()
        EC_CAL_BOX.Text = Day & "/" & Month & "/" & Decade

        ' Probe_type 7 stops here, after the DO and EC dates.
        If Probe_type = 7 Then
            Exit Sub
        End If

        ' The pH4, pH7 and ORP dates come from bytes 1-3, 7-9 and 10-12 of this layout.
        Day = CAL_DATES(1)
        Month_Code = CAL_DATES(2)
        Decade = CAL_DATES(3)
        Convert_Month()
        PH4_CAL_BOX.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(7)
        Month_Code = CAL_DATES(8)
        Decade = CAL_DATES(9)
        Convert_Month()
        PH7_CAL_BOX.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(10)
        Month_Code = CAL_DATES(11)
        Decade = CAL_DATES(12)
        Convert_Month()
        ORP_CAL_BOX.Text = Day & "/" & Month & "/" & Decade

        ' Probe_type 8 stops after the pH and ORP dates.
        If Probe_type = 8 Then
            Exit Sub
        End If

        ' Higher V9 types always treat aux channel 1 as type 6, so all three points stay in use.
        ' Their dates come from bytes 4-6, 16-18 and 13-15, in that order.
        AUX1_TYPE.SelectedIndex = 6
        AUX1_TYP = 6
        CALC = AUX1_TYP
        GET_STD()
        AUX1_P1_STD.Text = P1_STD
        AUX1_P2_STD.Text = P2_STD
        AUX1_P3_STD.Text = P3_STD
        AUX1_CAL_VALUE_BOX.Visible = False

        Day = CAL_DATES(4)
        Month_Code = CAL_DATES(5)
        Decade = CAL_DATES(6)
        Convert_Month()
        AUX1_P1.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(16)
        Month_Code = CAL_DATES(17)
        Decade = CAL_DATES(18)
        Convert_Month()
        AUX1_P2.Text = Day & "/" & Month & "/" & Decade

        Day = CAL_DATES(13)
        Month_Code = CAL_DATES(14)
        Decade = CAL_DATES(15)
        Convert_Month()
        AUX1_P3.Text = Day & "/" & Month & "/" & Decade

        Exit Sub

' Reached only through the jump at the end of Comms_error2. It shows the error dialog, closes the
' port, and resets the connect button, Comms_Valid and every box, so the form is left
' disconnected.
comms_error:

        Me.Cursor = Cursors.Arrow
        Beep()
        My.Forms.Error_box.ShowDialog()
        If SerialPort1.IsOpen = True Then
            SerialPort1.Close()
        End If

        Connect_button.Text = "Connect to Probe"
        Comms_Valid = 0
        Clear_all_boxes()
        AUX_CHANGE_FLAG = 1
        Exit Sub


' Entry point for serial errors and a failed check byte. It may run with the port still open.
Comms_error2:
        ' Errors inside the handler are skipped, so cleanup still reaches the dialog.
        On Error Resume Next
        Me.Cursor = Cursors.Arrow
        My.Forms.Error_box.Text = "Communications Error!"
        My.Forms.Error_box.Label1.Text = "There was a problem with the data transfer" & vbCrLf & vbCrLf & "Please try again"
        Connect_button.Text = "Connect to Probe"


        If SerialPort1.IsOpen = True Then
            SerialPort1.Close()
        End If

        ' Jumps on to the shared reset after the error dialog's title and message are set.
        GoTo comms_error

    End Sub

End Class
