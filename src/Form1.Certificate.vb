' Writes a tab-delimited plain-text calibration certificate for the connected probe, taking its
' rows from form-level calibration results and from the probe text boxes. SAVE_REPORT first stops
' any running log, then asks for a path and writes a header, the probe details and one row per
' calibrated function. Probe_type decides which blocks are written, through GoTo jumps to labels
' 50 and 100. Each stored result equal to -9999 is printed as N/A.
Option Strict Off
Option Explicit On

Imports System
Imports System.Math
Imports System.IO
Imports System.IO.Ports
Imports System.ComponentModel

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Calibration Certificate"

    ''' <summary>
    ''' The whole certificate is written in one pass of Print calls on file number 1, with nothing
    ''' built in memory first. A failure partway through therefore leaves the rows written so far on
    ''' disk.
    ''' </summary>
    Private Sub SAVE_REPORT()

        ' Logging also writes through file number 1. It has to be closed, and its button and flag
        ' reset, before FileOpen below reuses that number; otherwise the open would fail because
        ' the file number is already open.
        If Logging_Flag = 1 Then
            START_LOGGING_BUTTON.Text = "Start Logging"
            START_LOGGING_BUTTON.BackColor = SystemColors.Control
            Logging_Flag = 0
            FileClose(1)
        End If

        ' Open File Dialog to create file
        On Error GoTo L1
        ' The name is cleared here and replaced further down by the suggested certificate name.
        SaveFileDialog1.FileName = ""
        ' CALC holding -10000 only changes the dialog title and adds a beep. The user can still
        ' save, and the same certificate is written.
        If CALC = -10000 Then
            SaveFileDialog1.Title = "CALIBRATION DATA NOT SAVED!"
        Else
            SaveFileDialog1.Title = "Save calibration certificate"
        End If

        If CALC = -10000 Then Beep()

        'Files of Type:
        SaveFileDialog1.Filter = "TXT Files (*.txt)|*.txt"
        SaveFileDialog1.AddExtension = True
        SaveFileDialog1.DefaultExt = "TXT Files (*.txt)|*.txt"
        SaveFileDialog1.FilterIndex = 2

        ' The suggested name joins the probe type and serial. For example, a type box reading "T1"
        ' and a serial box reading "123" give "T1 SN-123 Calibration Certificate".
        SaveFileDialog1.FileName = PROBE_TYPE_BOX.Text & " SN-" & PROBE_SN_BOX.Text & " Calibration Certificate"

        ' Cancel or an empty name leaves before anything is opened, so no file is touched and
        ' Cal_Saved keeps its value.
        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        If SaveFileDialog1.FileName = "" Then Exit Sub

        Filename = SaveFileDialog1.FileName
        ' OpenMode.Output creates the file or truncates an existing one, so choosing an existing
        ' certificate overwrites it from the start.
        FileOpen(1, Filename, OpenMode.Output, OpenAccess.Write)
        ' The wait cursor set here is put back to the arrow on both the normal end and the error
        ' path.
        Me.Cursor = Cursors.WaitCursor

        ' A failed Print goes to L1 too: the file is closed there and Cal_Saved stays as it was.
        On Error GoTo L1

        Print(1, "TAB delimited raw text file. Use the TAB key to align the columns in your word processor software.")
        Print(1, vbCrLf)
        Print(1, vbCrLf)
        Print(1, vbCrLf)

        Print(1, "Aquaprobe Calibration Certificate")
        Print(1, vbCrLf)
        Print(1, vbCrLf)

        ' Date and time come from the single captured value d, so the two lines always agree. Both
        ' use the current culture's short date and long time formats.
        d = Date.Now
        Print(1, "Date: ")
        Print(1, d.ToShortDateString)
        Print(1, vbCrLf)
        Print(1, "Time: ")
        Print(1, d.ToLongTimeString)
        Print(1, vbCrLf)

        ' Probe details are copied from the text boxes exactly as shown, with no checks, so an
        ' empty box gives an empty field.
        Print(1, "Probe Type: ")
        Print(1, PROBE_TYPE_BOX.Text)
        Print(1, vbCrLf)
        Print(1, "Probe S/N: ")
        Print(1, PROBE_SN_BOX.Text)
        Print(1, vbCrLf)
        Print(1, "Probe S/W Rev: ")
        Print(1, PROBE_SW_BOX.Text)
        Print(1, vbCrLf)
        Print(1, vbCrLf)

        Print(1, "Calibration Record")
        Print(1, vbCrLf)
        Print(1, vbCrLf)


        ' The header row has two tabs after Function, then Value, Temp and Baro separated by
        ' single tabs. Data rows below start with a line break instead of ending with one, so the
        ' last such row is finished by the leading line break of the next block.
        Print(1, "Function")
        Print(1, vbTab)
        Print(1, vbTab)
        Print(1, "Value")
        Print(1, vbTab)
        Print(1, "Temp")
        Print(1, vbTab)
        Print(1, "Baro")
        Print(1, vbCrLf)


        ' Probe_type 1 skips the depth, DO, EC, pH and ORP rows and goes straight to the AUX1 rows
        ' at label 50.
        If Probe_type = 1 Then GoTo 50

        ' Depth 1
        If Depth_Flag = 1 And depth_cal_flag = 1 Then
            Print(1, vbCrLf)
            Print(1, "Depth Sensor Zero Output")
            Print(1, vbTab)
            If depth_zero_cal_report = -9999 Then
                Print(1, "N/A")
            Else
                ' "0.0" rounds to one decimal, so a reading of 12.34 gives 12.3mV.
                Print(1, Format(depth_zero_cal_report, "0.0") & "mV")
            End If
            Print(1, vbTab)
            If depth_zero_cal_report = -9999 Then
                Print(1, "N/A")
            Else
                Print(1, Format(depth_zero_cal_temp, "0.00") & "C")
            End If
            Print(1, vbTab)
            If depth_zero_cal_report = -9999 Then
                Print(1, "N/A")
            Else
                ' "000" pads the pressure to at least three whole digits, so 987.6 gives 988mB and
                ' 95 gives 095mB.
                Print(1, Format(depth_zero_cal_baro, "000") & "mB")
            End If


        End If

        ' Depth 2 1 meter
        If Depth_Flag = 1 And depth_cal_flag = 1 And Probe_type <> 6 Then
            Print(1, vbCrLf)
            Print(1, "Depth Sensor 1 meter Output")
            Print(1, vbTab)


            If depth_1M_cal_report = -9999 Then
                Print(1, "N/A")
            Else
                Print(1, Format(depth_1M_cal_report, "0.0") & "mV")
            End If
            Print(1, vbTab)
            If depth_1M_cal_report = -9999 Then
                Print(1, "N/A")
            Else
                Print(1, Format(depth_1M_cal_temp, "0.00") & "C")
            End If
            Print(1, vbTab)
            If depth_1M_cal_report = -9999 Then
                Print(1, "N/A")
            Else
                Print(1, Format(depth_1M_cal_baro, "000") & "mB")
            End If

        End If

        ' DO Zero
        Print(1, vbCrLf)
        ' The DO zero and DO 100% rows are written for every Probe_type except 1, the only type
        ' that jumps away before this point.
        Print(1, "DO Zero Output")
        Print(1, vbTab)

        If DOZ_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(DOZ_CAL_REPORT, "0.0") & "mV")
        End If
        Print(1, vbTab)
        If DOZ_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(DOZ_CAL_temp, "0.00") & "C")
        End If

        Print(1, vbTab)

        If DOZ_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(DOZ_CAL_baro, "000") & "mB")
        End If


        Print(1, vbCrLf)
        Print(1, "DO 100% Output")
        Print(1, vbTab)
        If DO_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(DO_CAL_REPORT, "0.0") & "mV")
        End If
        Print(1, vbTab)
        If DO_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(DO_CAL_temp, "0.00") & "C")
        End If
        Print(1, vbTab)
        If DO_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(DO_CAL_baro, "000") & "mB")
        End If


        Print(1, vbCrLf)
        Print(1, "EC Cell Constant")
        Print(1, vbTab)
        ' The EC row prints a bare number with two decimals and no unit, and its pressure column
        ' is always N/A.
        If EC_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(EC_CAL_REPORT, "0.00"))
        End If
        Print(1, vbTab)
        If EC_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(EC_CAL_temp, "0.00") & "C")
        End If
        Print(1, vbTab)
        Print(1, "N/A")

        ' Probe_type 7 ends after the EC row, with no pH, ORP or AUX rows.
        If Probe_type = 7 Then GoTo 100

        Print(1, vbCrLf)
        Print(1, "pH 7.00 Offset")
        Print(1, vbTab)
        If PH7_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(PH7_CAL_REPORT, "0.0") & "mV")
        End If
        Print(1, vbTab)
        If PH7_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(PH7_CAL_temp, "0.00") & "C")
        End If
        Print(1, vbTab)
        Print(1, "N/A")

        Print(1, vbCrLf)
        Print(1, "pH 4.01 Swing")
        Print(1, vbTab)
        If PH4_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            ' "00.0" pads the swing to two whole digits, so 5.43 gives 05.4mV/pH and 58.16 gives
            ' 58.2mV/pH.
            Print(1, Format(PH4_CAL_REPORT, "00.0") & "mV/pH")
        End If
        Print(1, vbTab)
        If PH4_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(PH4_CAL_temp, "0.00") & "C")
        End If
        Print(1, vbTab)
        Print(1, "N/A")


        ' Any Probe_type above 7, such as 8 or 9, gets no pH 10.00 row. Types 1 and 7 never reach
        ' this test.
        If Probe_type <= 7 Then
            Print(1, vbCrLf)
            Print(1, "pH 10.00 Swing")
            Print(1, vbTab)
            If PH10_CAL_REPORT = -9999 Then
                Print(1, "N/A")
            Else
                Print(1, Format(PH10_CAL_REPORT, "0.0") & "mV/pH")
            End If
            Print(1, vbTab)
            If PH10_CAL_REPORT = -9999 Then
                Print(1, "N/A")
            Else
                Print(1, Format(PH10_CAL_temp, "0.00") & "C")
            End If
            Print(1, vbTab)
            Print(1, "N/A")
        End If

        Print(1, vbCrLf)
        Print(1, "ORP Offset")
        Print(1, vbTab)
        If ORP_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            ' This format string keeps two literal leading spaces, so 12.34 gives "  12.3mV". The
            ' temperature format below adds one leading space in the same way.
            Print(1, Format(ORP_CAL_REPORT, "  0.0") & "mV")
        End If
        Print(1, vbTab)
        If ORP_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(ORP_CAL_temp, " 0.00") & "C")
        End If
        Print(1, vbTab)
        Print(1, "N/A")

        ' Probe_type 2 and 8 stop after ORP. Every other type that gets this far continues into
        ' AUX1.
        If Probe_type = 2 Or Probe_type = 8 Then GoTo 100

        ' AUX1 ' 
50:     Print(1, vbCrLf)
        ' AUX1 is also where Probe_type 1 enters. Each AUX block has the same shape: a Point 1
        ' row, a second row and, for some type codes, a Point 3 row. Readings are rounded to whole
        ' millivolts by the format "0".
        Print(1, AUX1_TYPE.Text & " Point 1")
        Print(1, vbTab)
        If AUX1_P1_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(AUX1_P1_CAL_REPORT, "0") & "mV")
        End If
        Print(1, vbTab)
        If AUX1_P1_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(AUX1_P1_CAL_temp, "0.00") & "C")
        End If
        Print(1, vbTab)
        Print(1, "N/A")
        Print(1, vbCrLf)
        ' Type codes below 6 label the second row Swing and print P2 minus P1. For example, P1 of
        ' 12.4 and P2 of 177.8 give 165.4, printed as 165mV. Codes above 5 label it Point 2 and
        ' print the raw P2 reading.
        If AUX1_TYP < 6 Then Print(1, AUX1_TYPE.Text & " Swing") Else Print(1, AUX1_TYPE.Text & " Point 2")
        Print(1, vbTab)
        ' When P2 is missing, only N/A is printed, because both numeric branches below require P2
        ' to differ from -9999.
        If AUX1_P2_CAL_REPORT = -9999 Then Print(1, "N/A")
        If AUX1_P2_CAL_REPORT <> -9999 And AUX1_TYP < 6 Then
            ' CALC2 is not local to this method, so after the report it still holds the last swing
            ' written.
            CALC2 = AUX1_P2_CAL_REPORT - AUX1_P1_CAL_REPORT
            Print(1, Format(CALC2, "0") & "mV")
        End If
        If AUX1_P2_CAL_REPORT <> -9999 And AUX1_TYP > 5 Then
            Print(1, Format(AUX1_P2_CAL_REPORT, "0") & "mV")
        End If
        Print(1, vbTab)
        If AUX1_P2_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(AUX1_P2_CAL_temp, "0.00") & "C")
        End If
        Print(1, vbTab)
        Print(1, "N/A")
        Print(1, vbCrLf)
        ' Point 3 is written for codes below 7. Code 6 therefore gets both a Point 2 row and a
        ' Point 3 row, while codes 7 and up get only two rows.
        If AUX1_TYP < 7 Then
            Print(1, AUX1_TYPE.Text & " Point 3")
            Print(1, vbTab)
            If AUX1_P3_CAL_REPORT = -9999 Then
                Print(1, "N/A")
            Else
                Print(1, Format(AUX1_P3_CAL_REPORT, "0") & "mV")
            End If
            Print(1, vbTab)
            If AUX1_P3_CAL_REPORT = -9999 Then
                Print(1, "N/A")
            Else
                Print(1, Format(AUX1_P3_CAL_temp, "0.00") & "C")
            End If
            Print(1, vbTab)
            Print(1, "N/A")
            Print(1, vbCrLf)
        End If
        ' Probe_type 3 and 9 stop after AUX1. Type 1 is sent to the end by the next test, so it
        ' never reaches AUX2.
        If Probe_type = 3 Or Probe_type = 9 Then GoTo 100

        If Probe_type = 1 Then GoTo 100
        ' AUX2 
        Print(1, vbCrLf)
        ' AUX2 to AUX6 repeat the AUX1 layout, each with its own type box, type code and results.
        ' A change to the row format has to be made in every copy.
        Print(1, AUX2_TYPE.Text & " Point 1")
        Print(1, vbTab)
        If AUX2_P1_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(AUX2_P1_CAL_REPORT, "0") & "mV")
        End If
        Print(1, vbTab)
        If AUX2_P1_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(AUX2_P1_CAL_temp, "0.00") & "C")
        End If
        Print(1, vbTab)
        Print(1, "N/A")
        Print(1, vbCrLf)
        If AUX2_TYP < 6 Then Print(1, AUX2_TYPE.Text & " Swing") Else Print(1, AUX2_TYPE.Text & " Point 2")
        Print(1, vbTab)
        If AUX2_P2_CAL_REPORT = -9999 Then Print(1, "N/A")
        If AUX2_P2_CAL_REPORT <> -9999 And AUX2_TYP < 6 Then
            CALC2 = AUX2_P2_CAL_REPORT - AUX2_P1_CAL_REPORT
            Print(1, Format(CALC2, "0") & "mV")

        End If
        If AUX2_P2_CAL_REPORT <> -9999 And AUX2_TYP > 5 Then
            Print(1, Format(AUX2_P2_CAL_REPORT, "0") & "mV")
        End If
        Print(1, vbTab)
        If AUX2_P2_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(AUX2_P2_CAL_temp, "0.00") & "C")
        End If
        Print(1, vbTab)
        Print(1, "N/A")
        Print(1, vbCrLf)
        If AUX2_TYP < 7 Then
            Print(1, AUX2_TYPE.Text & " Point 3")
            Print(1, vbTab)
            If AUX2_P3_CAL_REPORT = -9999 Then
                Print(1, "N/A")
            Else
                Print(1, Format(AUX2_P3_CAL_REPORT, "0") & "mV")
            End If
            Print(1, vbTab)
            If AUX2_P3_CAL_REPORT = -9999 Then
                Print(1, "N/A")
            Else
                Print(1, Format(AUX2_P3_CAL_temp, "0.00") & "C")
            End If
            Print(1, vbTab)
            Print(1, "N/A")
            Print(1, vbCrLf)
        End If
        ' Probe_type 4 stops after AUX2.
        If Probe_type = 4 Then GoTo 100

        ' AUX3 ' 
        Print(1, vbCrLf)
        ' There is no stop between AUX3 and AUX4, so any type that reaches AUX3 also gets AUX4.
        Print(1, AUX3_TYPE.Text & " Point 1")
        Print(1, vbTab)
        If AUX3_P1_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(AUX3_P1_CAL_REPORT, "0") & "mV")
        End If
        Print(1, vbTab)
        If AUX3_P1_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(AUX3_P1_CAL_temp, "0.00") & "C")
        End If
        Print(1, vbTab)
        Print(1, "N/A")
        Print(1, vbCrLf)
        If AUX3_TYP < 6 Then Print(1, AUX3_TYPE.Text & " Swing") Else Print(1, AUX3_TYPE.Text & " Point 2")
        Print(1, vbTab)
        If AUX3_P2_CAL_REPORT = -9999 Then Print(1, "N/A")
        If AUX3_P2_CAL_REPORT <> -9999 And AUX3_TYP < 6 Then
            CALC2 = AUX3_P2_CAL_REPORT - AUX3_P1_CAL_REPORT
            Print(1, Format(CALC2, "0") & "mV")
        End If


        If AUX3_P2_CAL_REPORT <> -9999 And AUX3_TYP > 5 Then
            Print(1, Format(AUX3_P2_CAL_REPORT, "0") & "mV")
        End If
        Print(1, vbTab)
        If AUX3_P2_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(AUX3_P2_CAL_temp, "0.00") & "C")
        End If
        Print(1, vbTab)
        Print(1, "N/A")
        Print(1, vbCrLf)
        If AUX3_TYP < 7 Then
            Print(1, AUX3_TYPE.Text & " Point 3")
            Print(1, vbTab)
            If AUX3_P3_CAL_REPORT = -9999 Then
                Print(1, "N/A")
            Else
                Print(1, Format(AUX3_P3_CAL_REPORT, "0") & "mV")
            End If
            Print(1, vbTab)
            If AUX3_P3_CAL_REPORT = -9999 Then
                Print(1, "N/A")
            Else
                Print(1, Format(AUX3_P3_CAL_temp, "0.00") & "C")
            End If
            Print(1, vbTab)
            Print(1, "N/A")
            Print(1, vbCrLf)
        End If


        ' AUX4  
        Print(1, vbCrLf)
        Print(1, AUX4_TYPE.Text & " Point 1")
        Print(1, vbTab)
        If AUX4_P1_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(AUX4_P1_CAL_REPORT, "0") & "mV")
        End If
        Print(1, vbTab)
        If AUX4_P1_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(AUX4_P1_CAL_temp, "0.00") & "C")
        End If
        Print(1, vbTab)
        Print(1, "N/A")
        Print(1, vbCrLf)
        If AUX4_TYP < 6 Then Print(1, AUX4_TYPE.Text & " Swing") Else Print(1, AUX4_TYPE.Text & " Point 2")
        Print(1, vbTab)
        If AUX4_P2_CAL_REPORT = -9999 Then Print(1, "N/A")
        If AUX4_P2_CAL_REPORT <> -9999 And AUX4_TYP < 6 Then
            CALC2 = AUX4_P2_CAL_REPORT - AUX4_P1_CAL_REPORT
            Print(1, Format(CALC2, "0") & "mV")
        End If
        If AUX4_P2_CAL_REPORT <> -9999 And AUX4_TYP > 5 Then
            Print(1, Format(AUX4_P2_CAL_REPORT, "0") & "mV")
        End If
        Print(1, vbTab)
        If AUX4_P2_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(AUX4_P2_CAL_temp, "0.00") & "C")
        End If
        Print(1, vbTab)
        Print(1, "N/A")
        Print(1, vbCrLf)
        If AUX4_TYP < 7 Then
            Print(1, AUX4_TYPE.Text & " Point 3")
            Print(1, vbTab)
            If AUX4_P3_CAL_REPORT = -9999 Then
                Print(1, "N/A")
            Else
                Print(1, Format(AUX4_P3_CAL_REPORT, "0") & "mV")
            End If
            Print(1, vbTab)
            If AUX4_P3_CAL_REPORT = -9999 Then
                Print(1, "N/A")
            Else
                Print(1, Format(AUX4_P3_CAL_temp, "0.00") & "C")
            End If
            Print(1, vbTab)
            Print(1, "N/A")
            Print(1, vbCrLf)
        End If

        ' Probe_type 5 stops after AUX4. Every other type that reaches this point gets both AUX5
        ' and AUX6.
        If Probe_type = 5 Then GoTo 100

        ' AUX5  
        Print(1, vbCrLf)
        Print(1, AUX5_TYPE.Text & " Point 1")
        Print(1, vbTab)
        If AUX5_P1_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(AUX5_P1_CAL_REPORT, "0") & "mV")
        End If
        Print(1, vbTab)
        If AUX5_P1_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(AUX5_P1_CAL_temp, "0.00") & "C")
        End If
        Print(1, vbTab)
        Print(1, "N/A")
        Print(1, vbCrLf)
        If AUX5_TYP < 6 Then Print(1, AUX5_TYPE.Text & " Swing") Else Print(1, AUX5_TYPE.Text & " Point 2")
        Print(1, vbTab)
        If AUX5_P2_CAL_REPORT = -9999 Then Print(1, "N/A")
        If AUX5_P2_CAL_REPORT <> -9999 And AUX5_TYP < 6 Then
            CALC2 = AUX5_P2_CAL_REPORT - AUX5_P1_CAL_REPORT
            Print(1, Format(CALC2, "0") & "mV")
        End If
        If AUX5_P2_CAL_REPORT <> -9999 And AUX5_TYP > 5 Then
            Print(1, Format(AUX5_P2_CAL_REPORT, "0") & "mV")
        End If
        Print(1, vbTab)
        If AUX5_P2_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(AUX5_P2_CAL_temp, "0.00") & "C")
        End If
        Print(1, vbTab)
        Print(1, "N/A")
        Print(1, vbCrLf)
        If AUX5_TYP < 7 Then
            Print(1, AUX5_TYPE.Text & " Point 3")
            Print(1, vbTab)
            If AUX5_P3_CAL_REPORT = -9999 Then
                Print(1, "N/A")
            Else
                Print(1, Format(AUX5_P3_CAL_REPORT, "0") & "mV")
            End If
            Print(1, vbTab)
            If AUX5_P3_CAL_REPORT = -9999 Then
                Print(1, "N/A")
            Else
                Print(1, Format(AUX5_P3_CAL_temp, "0.00") & "C")
            End If
            Print(1, vbTab)
            Print(1, "N/A")
            Print(1, vbCrLf)
        End If

        ' AUX6  
        Print(1, vbCrLf)
        Print(1, AUX6_TYPE.Text & " Point 1")
        Print(1, vbTab)
        If AUX6_P1_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(AUX6_P1_CAL_REPORT, "0") & "mV")
        End If
        Print(1, vbTab)
        If AUX6_P1_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(AUX6_P1_CAL_temp, "0.00") & "C")
        End If
        Print(1, vbTab)
        Print(1, "N/A")
        Print(1, vbCrLf)
        If AUX6_TYP < 6 Then Print(1, AUX6_TYPE.Text & " Swing") Else Print(1, AUX6_TYPE.Text & " Point 2")
        Print(1, vbTab)
        If AUX6_P2_CAL_REPORT = -9999 Then Print(1, "N/A")
        If AUX6_P2_CAL_REPORT <> -9999 And AUX6_TYP < 6 Then
            CALC2 = AUX6_P2_CAL_REPORT - AUX6_P1_CAL_REPORT
            Print(1, Format(CALC2, "0") & "mV")
        End If
        If AUX6_P2_CAL_REPORT <> -9999 And AUX6_TYP > 5 Then
            Print(1, Format(AUX6_P2_CAL_REPORT, "0") & "mV")
        End If
        Print(1, vbTab)
        If AUX6_P2_CAL_REPORT = -9999 Then
            Print(1, "N/A")
        Else
            Print(1, Format(AUX6_P2_CAL_temp, "0.00") & "C")
        End If
        Print(1, vbTab)
        Print(1, "N/A")
        Print(1, vbCrLf)
        If AUX6_TYP < 7 Then
            Print(1, AUX6_TYPE.Text & " Point 3")
            Print(1, vbTab)
            If AUX6_P3_CAL_REPORT = -9999 Then
                Print(1, "N/A")
            Else
                Print(1, Format(AUX6_P3_CAL_REPORT, "0") & "mV")
            End If
            Print(1, vbTab)
            If AUX6_P3_CAL_REPORT = -9999 Then
                Print(1, "N/A")
            Else
                Print(1, Format(AUX6_P3_CAL_temp, "0.00") & "C")
            End If
            Print(1, vbTab)
            Print(1, "N/A")
            Print(1, vbCrLf)
        End If

100:    FileClose(1)
        ' Every GoTo 100 lands just above, where file number 1 is closed before the cursor goes
        ' back to the arrow.
        Me.Cursor = Cursors.Arrow
        ' This line is reached only after the file is written and closed. A cancelled dialog, a
        ' failed open or a failed write leaves Cal_Saved unchanged.
        Cal_Saved = 0
        ' Exit Sub keeps the normal path from falling through into the error handler below.
        Exit Sub

' This is the error path for the dialog, FileOpen and the writes. It closes the file, sets the
' cursor back to the arrow, beeps and shows file_open_error. Resume Next keeps a failure here from
' raising again.
L1:     On Error Resume Next : FileClose(1) : Me.Cursor = Cursors.Arrow : Beep() : file_open_error.ShowDialog() : Exit Sub

    End Sub

#End Region


End Class
