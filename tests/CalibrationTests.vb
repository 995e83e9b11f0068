''' <summary>Calibrations and factory restores, through STAB, Timer2, CALIBRATE and RUN_CAL.</summary>
Public Class CalibrationTests

    ''' <summary>A calibration date as the window shows it, for the date the program sends.</summary>
    Private Shared Function Today() As String
        ' Builds the day without a leading zero, the month as a three-letter English abbreviation
        ' (invariant culture) and the year less 2000, the same shape in which a stored CalDate of
        ' 1,6,26 shows as 1/Jun/26; it reads the clock when called, so each test compares it right
        ' after the calibration it checks.
        Return Date.Now.Day & "/" & Date.Now.ToString("MMM", Globalization.CultureInfo.InvariantCulture) & "/" & (Date.Now.Year - 2000)
    End Function

    ''' <summary>
    ''' Dialogs records each dialog as its title, a bar, then its text, so a successful calibration
    ''' is expected to read this title and opening line, two line breaks, then the sensor's own
    ''' result line.
    ''' </summary>
    Private Const Done As String = "Calibration Complete!|Calibration complete" & vbCrLf & vbCrLf

    ''' <summary>
    ''' Clicks pH 7 directly rather than through Ui.Calibrate so the stabilising box and the
    ''' disabled GroupBox3 can be checked while the wait is still running; the later sensors use
    ''' Ui.Calibrate, which returns once a dialog other than a warning has appeared.
    ''' </summary>
    <Fact>
    Public Sub CalibratesEachSensorAfterTheReadingsSettle()
        Using probe As New ProbeStandIn("pHmV=-12.3", "ORP=230.5", "DO=8.50", "EC=1413", "ECValue=12880")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    ' Timer2 paces the stabilising wait; at 20 ms a tick the wait ends well inside
                    ' the 30-second WaitFor limits.
                    form.Timer2.Interval = 20
                    Assert.False(form.SAVE_REPORT_BUTTON.Enabled)
                    form.Cal_pH_7.PerformClick()
                    Assert.True(form.STAB_BOX.Visible)
                    Assert.False(form.GroupBox3.Enabled)
                    Ui.WaitFor(Function() dialogs.Seen.Count > 0, 30, "pH 7")
                    Assert.Equal(Done & "pH offset = -12.3 mV", dialogs.Last)
                    Assert.Equal(Today(), form.PH7_CAL_BOX.Text)
                    ' Only the calibrated point takes today's date; pH 4 keeps the date read from
                    ' the probe at connect.
                    Assert.Equal("1/Jun/26", form.PH4_CAL_BOX.Text)
                    Assert.False(form.STAB_BOX.Visible)
                    Assert.True(form.GroupBox3.Enabled)
                    ' Save report was off at the start of this test and is expected on once a
                    ' calibration has completed.
                    Assert.True(form.SAVE_REPORT_BUTTON.Enabled)

                    Assert.Equal(Done & "ORP offset = 230.5 mV", Ui.Calibrate(form.Cal_ORP, dialogs))
                    Assert.Equal(Today(), form.ORP_CAL_BOX.Text)
                    ' DO=8.50 is expected back as 8500mV, the reading times 1000.
                    Assert.Equal(Done & "DO output = 8500mV", Ui.Calibrate(form.Cal_DO_Zero, dialogs))
                    Assert.Equal(Today(), form.DO_CAL_ZERO_BOX.Text)
                    ' 9.12 equals 12880 (ECValue) over 1413 (EC), rounded to two places; the
                    ' chosen standard index must survive the calibration, as checked below.
                    form.EC_STD_BOX.SelectedIndex = 1
                    Assert.Equal(Done & "EC cell constant = 9.12", Ui.Calibrate(form.CAL_EC_BUTTON, dialogs))
                    Assert.Equal(Today(), form.EC_CAL_BOX.Text)
                    Assert.Equal(1, form.EC_STD_BOX.SelectedIndex)
                End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' With Cancel the restore must do nothing: the date and the running Timer1 stay as they were;
    ''' with OK only the restored sensor's points go to the never-calibrated text, while DO and the
    ''' other aux channel keep the probe's date.
    ''' </summary>
    <Fact>
    Public Sub RestoreAsksFirstThenShowsThePointsAsNeverCalibrated()
        Using probe As New ProbeStandIn("CalDate=1,6,26")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    dialogs.WarningAnswer = DialogResult.Cancel
                    form.Restore_pH.PerformClick()
                    Assert.StartsWith("Calibration Restore warning!|", dialogs.Last)
                    Assert.Equal("1/Jun/26", form.PH7_CAL_BOX.Text)
                    Assert.True(form.Timer1.Enabled)

                    dialogs.WarningAnswer = DialogResult.OK
                    form.Restore_pH.PerformClick()
                    Assert.StartsWith("Restore Complete!|", dialogs.Last)
                    Assert.Equal("--/---/--", form.PH7_CAL_BOX.Text)
                    Assert.Equal("--/---/--", form.PH4_CAL_BOX.Text)
                    Assert.Equal("1/Jun/26", form.DO_CAL_100_BOX.Text)

                    ' WarningAnswer is still OK, so the warning before this restore is accepted by
                    ' the Dialogs poll and dialogs.Last is the completion message.
                    form.Restore_A2.PerformClick()
                    Assert.StartsWith("Restore Complete!|", dialogs.Last)
                    Assert.Equal("--/---/--", form.AUX2_P3.Text)
                    Assert.Equal("1/Jun/26", form.AUX1_P1.Text)
                    Assert.True(form.Timer1.Enabled)
                End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' Sockets 1,6 makes AUX1 type 1 and AUX2 type 6; each refusal is expected before any
    ''' stabilising wait starts, so STAB_BOX never appears.
    ''' </summary>
    <Fact>
    Public Sub PointsMustBeCalibratedInOrder()
        Using probe As New ProbeStandIn("Sockets=1,6,0,0,0,0", "AUX2=5.67,2,0")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    form.Timer2.Interval = 20
                    Const Ph7First = "Calibration error!|You must calibrate the pH7.00 point first within this session"
                    Assert.Equal(Ph7First, Ui.Calibrate(form.Cal_pH_4, dialogs))
                    Assert.Equal(Ph7First, Ui.Calibrate(form.Cal_pH_10, dialogs))
                    Assert.Equal("Calibration error!|   You must calibrate Point 1 first within this session", Ui.Calibrate(form.CAL_A1_P2, dialogs))
                    Assert.Equal("Calibration error!|   You must calibrate Points 1 and 2 first within this session", Ui.Calibrate(form.CAL_A1_P3, dialogs))
                    Assert.False(form.STAB_BOX.Visible)

                    ' Turbidity (type 6) has no point 2: point 3 follows point 1.
                    Assert.Equal("Calibration error!|   You must calibrate Point 1 first within this session", Ui.Calibrate(form.CAL_A2_P3, dialogs))
                    ' AUX2 reads 5.67 with two decimal places, expected here as an electrode
                    ' output of 6 mV.
                    Assert.Equal(Done & "Electrode output = 6 mV", Ui.Calibrate(form.CAL_A2_P1, dialogs))
                    Assert.Equal(Done & "Electrode output = 6 mV", Ui.Calibrate(form.CAL_A2_P3, dialogs))
                    Assert.Equal(Today(), form.AUX2_P3.Text)

                    ' pH 4 is allowed only once pH 7 has been done in this session; WaitFor makes
                    ' sure the new 4.00 reading has reached the form before the click, so the
                    ' slope comes from the changed values.
                    Ui.Calibrate(form.Cal_pH_7, dialogs)
                    probe.SetValues("pH=4.00", "pHmV=177.0")
                    Ui.WaitFor(Function() form.PH_BOX.Text = "4.00", 5, "pH 4")
                    Assert.Equal(Done & "pH slope = 59.0 mV/pH", Ui.Calibrate(form.Cal_pH_4, dialogs))
                End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' 45 C and 3 C fall either side of the 5-40 C window; both refusals leave the stored date
    ''' alone and do not enable Save report.
    ''' </summary>
    <Fact>
    Public Sub TemperatureMustBeBetween5And40C()
        Using probe As New ProbeStandIn("Temperature=45.00")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    form.Timer2.Interval = 20
                    Assert.Equal("Calibration error!| Temperature must be below 40C" & vbCrLf & "Please cool and start again", Ui.Calibrate(form.Cal_pH_7, dialogs))
                    Assert.False(form.STAB_BOX.Visible)
                    probe.SetValues("Temperature=3.00")
                    ' Waits for the form to show 3.00 C, so the second click is judged on the new
                    ' temperature and not the previous 45 C.
                    Ui.WaitFor(Function() form.TEMP_BOX.Text = "3.00 C", 5, "3 C")
                    Assert.Equal("Calibration error!| Temperature must be above 5C" & vbCrLf & "Please warm and start again", Ui.Calibrate(form.Cal_pH_7, dialogs))
                    Assert.Equal("1/Jun/26", form.PH7_CAL_BOX.Text)
                    Assert.False(form.SAVE_REPORT_BUTTON.Enabled)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ProbeFailureRepliesEndInTheirOwnMessages()
        Using probe As New ProbeStandIn("CalReply=R")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    form.Timer2.Interval = 20
                    Assert.StartsWith("Calibration error!|The readings are outside the calibration limits", Ui.Calibrate(form.Cal_pH_7, dialogs))
                    Assert.Equal("1/Jun/26", form.PH7_CAL_BOX.Text)
                    probe.SetValues("CalReply=U")
                    Assert.StartsWith("Calibration error!|There is a problem with the DO sensor.", Ui.Calibrate(form.Cal_DO_100, dialogs))
                    probe.SetValues("CalReply=D")
                    ' A successful point 1 is needed before point 2 may be tried at all, so the T
                    ' reply can only be reached after this D reply.
                    Assert.Equal(Done & "Electrode output = 123 mV", Ui.Calibrate(form.Cal_A1_P1, dialogs))
                    probe.SetValues("CalReply=T")
                    Assert.StartsWith("Calibration error!|The temperature of Point 2 must be within 1C of Point 1", Ui.Calibrate(form.CAL_A1_P2, dialogs))
                    ' Failed calibrations leave the live readings running.
                    Assert.True(form.Timer1.Enabled)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub StabilisingWaitEndsWhenReadingsNeverSettleOrOnCancel()
        ' Trend 1 marks AUX1 as moving, so with 20 ms ticks the wait gives up with the
        ' will-not-stabilise error instead of calibrating.
        Using probe As New ProbeStandIn("AUX1=123.4,1,1")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    form.Timer2.Interval = 20
                    Assert.StartsWith("Calibration error!| The readings will not stabilise", Ui.Calibrate(form.Cal_A1_P1, dialogs))
                    Assert.False(form.STAB_BOX.Visible)

                    ' A one-second tick keeps the pH 7 wait open long enough to press the
                    ' stabilising box's button; no new dialog follows, so the count stays at the
                    ' one earlier error and the date is unchanged.
                    form.Timer2.Interval = 1000
                    form.Cal_pH_7.PerformClick()
                    Assert.True(form.STAB_BOX.Visible)
                    form.STAB_BUTTON.PerformClick()
                    Ui.WaitFor(Function() Not form.STAB_BOX.Visible, 5, "the cancel")
                    Assert.True(form.GroupBox3.Enabled)
                    Assert.Equal(1, dialogs.Seen.Count)
                    Assert.Equal("1/Jun/26", form.PH7_CAL_BOX.Text)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub Firmware5SendsEcValueAndOrpStandardWithTheDate()
        ' PSW=5,0,0 brings the form's firmware 5 layout: the EC value box starts at ECValue, and
        ' dates carry the result after two spaces, such as the pH 7 offset as "  -12.3mV".
        Using probe As New ProbeStandIn("PSW=5,0,0", "ECValue=12880", "EC=1413")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    form.Timer2.Interval = 20
                    Assert.Equal(Done & "pH offset = -12.3 mV", Ui.Calibrate(form.Cal_pH_7, dialogs))
                    Assert.Equal(Today() & "  -12.3mV", form.PH7_CAL_BOX.Text)
                    Assert.Equal(12880D, form.EC_CAL_VALUE_BOX_V5.Value)

                    ' Controls.Find with True also searches nested containers and returns an
                    ' array, so index 0 is the single match by that name.
                    Dim ecStandards = DirectCast(form.Controls.Find("EC_STD_BOX_V5", True)(0), ComboBox)
                    ecStandards.SelectedIndex = 1
                    Assert.True(form.EC_CAL_VALUE_BOX_V5.Visible)
                    form.EC_CAL_VALUE_BOX_V5.Value = 5000
                    ' 3.54 equals the 5000 typed into the value box over the 1413 EC reading,
                    ' rounded to two places, so the box's value and not ECValue is expected to be
                    ' used.
                    Assert.Equal(Done & "EC cell constant = 3.54", Ui.Calibrate(form.CAL_EC_BUTTON, dialogs))
                    Assert.Equal(5000D, form.EC_CAL_VALUE_BOX_V5.Value)
                    Assert.Equal(1, ecStandards.SelectedIndex)
                    Assert.Equal(Today() & "  Cell:3.54", form.EC_CAL_BOX.Text)

                    form.ORP_CAL_VALUE_BOX.SelectedIndex = 1
                    Ui.Calibrate(form.Cal_ORP, dialogs)
                    Assert.Equal(1, form.ORP_CAL_VALUE_BOX.SelectedIndex)
                    Assert.Equal(Today() & "  230.5mV", form.ORP_CAL_BOX.Text)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub Firmware4SendsThePoint2StandardAfterTheFirstC()
        ' AUX1 type 7 labels its third row "Point 2 Std:" and fills the value box from the first
        ' Point2Std entry, 500; the 750 typed before point 2 must not be undone by the
        ' calibration.
        Using probe As New ProbeStandIn("Sockets=7,0,0,0,0,0", "Point2Std=500,500,500,500,500,500", "AUX1=40.5,1,0")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    form.Timer2.Interval = 20
                    Assert.Equal("Point 2 Std:", form.AUX1_P3_Label.Text)
                    Assert.Equal(500D, form.AUX1_CAL_VALUE_BOX.Value)
                    ' Point 1 first, since point 2 is refused until point 1 is done in this
                    ' session.
                    Ui.Calibrate(form.Cal_A1_P1, dialogs)
                    form.AUX1_CAL_VALUE_BOX.Value = 750
                    Assert.Equal(Done & "Electrode output = 41 mV", Ui.Calibrate(form.CAL_A1_P2, dialogs))
                    Assert.Equal(750D, form.AUX1_CAL_VALUE_BOX.Value)
                    Assert.Equal(Today(), form.AUX1_P2.Text)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub CalibratesDepthAtZeroThenOneMetreAndRapidCal()
        ' WaitFor holds off until the depth button is enabled as Cal Zero; the expected sensor
        ' outputs, 13.0 and 113.0 mV, are the Depth setting less 1000.
        Using probe As New ProbeStandIn("PSN=1,2,3,4,5,6,7,2,0", "EC=0", "Depth=1013")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    form.Timer2.Interval = 20
                    Ui.WaitFor(Function() form.cal_depth.Enabled, 5, "Cal Zero")
                    Assert.Equal("Cal Zero", form.cal_depth.Text)
                    Assert.Equal(Done & "Depth Sensor Output = 13.0 mV", Ui.Calibrate(form.cal_depth, dialogs))
                    ' Ui.Calibrate skips warnings and returns the last dialog, so the depth
                    ' warning that came before the result is second from the end of Seen.
                    Assert.StartsWith("Depth Calibration Warning!|You are about to calibrate the Depth Sensor at Zero", dialogs.Seen(dialogs.Seen.Count - 2))

                    ' Once the new EC and Depth readings arrive, the button is expected to switch
                    ' to the 1 m point.
                    probe.SetValues("EC=1413", "Depth=1113")
                    Ui.WaitFor(Function() form.cal_depth.Enabled AndAlso form.cal_depth.Text = "Cal 1m", 5, "Cal 1m")
                    Assert.Equal(Done & "Depth Sensor Output = 113.0 mV", Ui.Calibrate(form.cal_depth, dialogs))
                    Assert.StartsWith("Depth Calibration Warning!|You are about to calibrate the Depth Sensor at 1 meter.", dialogs.Seen(dialogs.Seen.Count - 2))

                    ' RapidCal with standard index 2 is expected to reset the EC standard to index
                    ' 0 and date the pH 7 point.
                    form.EC_STD_BOX.SelectedIndex = 2
                    Assert.Equal(Done & "No individual electrode calibration reports are generated when using RapidCal", Ui.Calibrate(form.RAPIDCAL_BUTTON, dialogs))
                    Assert.Equal(0, form.EC_STD_BOX.SelectedIndex)
                    Assert.Equal(Today(), form.PH7_CAL_BOX.Text)
                End Sub)
        End Using
    End Sub
End Class
