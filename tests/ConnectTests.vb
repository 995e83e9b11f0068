''' <summary>Connecting, live readings and disconnecting, against the probe stand-in.</summary>
Public Class ConnectTests

    ''' <summary>
    ''' PSN bytes show as their digits joined, 1,2,3,4,5,6,7,2,9 as 123456729, and PSW 4,1,0 as
    ''' 4.10; a clean connect opens no dialog and enables all ten panels listed.
    ''' </summary>
    <Fact>
    Public Sub ConnectsToSingleProbeAndShowsItsCalibration()
        Using probe As New ProbeStandIn("PSN=1,2,3,4,5,6,7,2,9", "PSW=4,1,0", "Sockets=1,6,0,0,0,0", "CalDate=1,6,26")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    Assert.Empty(dialogs.Seen)
                    Assert.NotEqual("", form.PROBE_TYPE_BOX.Text)
                    Assert.Equal("123456729", form.PROBE_SN_BOX.Text)
                    Assert.Equal("4.10", form.PROBE_SW_BOX.Text)
                    For Each panel In {form.GroupBox1, form.GroupBox3, form.GroupBox4, form.GroupBox10, form.GroupBox2, form.GroupBox7, form.GroupBox8, form.GroupBox11, form.GroupBox12, form.GroupBox6}
                        Assert.True(panel.Enabled, panel.Name)
                    Next
                    Assert.True(form.CLEAN_PROBE_BUTTON.Enabled)
                    Assert.Equal("1/Jun/26", form.PH7_CAL_BOX.Text)
                    Assert.Equal("1/Jun/26", form.EC_CAL_BOX.Text)
                    Assert.Equal(0, form.EC_STD_BOX.SelectedIndex)
                    ' Sockets=1,6 selects AUX1 type index 1 and AUX2 type index 6, which set the
                    ' standards' texts checked next.
                    Assert.Equal(1, form.AUX1_TYPE.SelectedIndex)
                    Assert.Equal(6, form.AUX2_TYPE.SelectedIndex)
                    Assert.Equal("10ppm T1", form.AUX1_P1_STD.Text)
                    Assert.Equal("1000 NTU", form.AUX2_P2_STD.Text)
                End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' With 0 as the eighth PSN byte in place of 2, GroupBox2 and the pH 10 button are expected to
    ''' stay disabled while the pH and DO groups stay enabled.
    ''' </summary>
    <Fact>
    Public Sub ConnectsToDualProbe()
        Using probe As New ProbeStandIn("PSN=1,2,3,4,5,6,7,0,8", "PSW=4,1,0", "CalDate=2,3,25")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    Assert.Empty(dialogs.Seen)
                    Assert.Equal("123456708", form.PROBE_SN_BOX.Text)
                    Assert.True(form.GroupBox3.Enabled)
                    Assert.True(form.GroupBox10.Enabled)
                    Assert.False(form.GroupBox2.Enabled)
                    Assert.False(form.Cal_pH_10.Enabled)
                    Assert.Equal("2/Mar/25", form.PH7_CAL_BOX.Text)
                    Assert.Equal("2/Mar/25", form.DO_CAL_100_BOX.Text)
                    Assert.Equal(6, form.AUX1_TYPE.SelectedIndex)
                    ' Readings arrive on Timer1 ticks after connect, so the turbidity text is
                    ' awaited rather than asserted at once.
                    Ui.WaitFor(Function() form.AUX1_OUT.Text = "12.3 NTU", 10, "the turbidity")
                    Assert.Equal("20.50 C", form.TEMP_BOX.Text)
                    Assert.Equal("7.00", form.PH_BOX.Text)
                    Assert.Equal("230.5mV", form.ORP_BOX.Text)
                End Sub)
            ' Probe_type 7 on 4.06: temperature sign in D8, a full DO low byte; no SC35 standard.
            probe.SetValues("PSN=1,2,3,4,5,6,7,5,3", "PSW=4,0,6", "Temperature=-2.00", "DO=1.28")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    Assert.Equal("-2.00 C", form.TEMP_BOX.Text)
                    Assert.Equal("1.28 mg/L", form.DO_BOX.Text)
                    ' Index 3 is not accepted for this probe, and the selection is expected to
                    ' fall back to 2.
                    form.EC_STD_BOX.SelectedIndex = 3
                    Assert.Equal(2, form.EC_STD_BOX.SelectedIndex)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub DecodesReadingsInEachUnit()
        Using probe As New ProbeStandIn("Temperature=25.00", "EC=1413", "Depth=1113", "DO=8.50", "DOSat=95.0", "pH=7.00", "pHmV=-12.3", "ORP=230.5", "AUX1=123.4,1,0", "AUX2=5.67,2,0")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    ' A light green temperature box is the form's mark of steady readings; the
                    ' test waits for it before checking the decoded values.
                    Ui.WaitFor(Function() form.TEMP_BOX.BackColor = Color.LightGreen, 10, "steady readings")
                    Assert.Equal("25.00 C", form.TEMP_BOX.Text)
                    ' EC is shown with a thousands separator; salinity, density and depth are the
                    ' values expected for 1413 uS/cm at 25 C and Depth=1113.
                    Assert.Equal("1,413 uS/cm", form.EC_BOX.Text)
                    Assert.Equal("0.713 PSU", form.SAL_BOX.Text)
                    Assert.Equal("-2.386 δt", form.SSG_BOX.Text)
                    Assert.Equal("1.022 m", form.DEPTH_BOX.Text)
                    Assert.Equal("8.50 mg/L", form.DO_BOX.Text)
                    Assert.Equal("95.0 %Sat", form.DO_PC_BOX.Text)
                    Assert.Equal("7.00", form.PH_BOX.Text)
                    Assert.Equal("-12.3mV", form.MV_BOX.Text)
                    Assert.Equal("230.5mV", form.ORP_BOX.Text)
                    Assert.Equal("123.4 mg/L", form.AUX1_OUT.Text)
                    Assert.Equal("5.67 NTU", form.AUX2_OUT.Text)
                    Assert.Equal(Color.LightGreen, form.EC_BOX.BackColor)

                    ' Fahrenheit and feet apply from later readings, hence the waits: 25 C × 9/5 +
                    ' 32 gives 77.00 F.
                    form.F_TEMP_BUTTON.Checked = True
                    form.F_DEPTH_BUTTON.Checked = True
                    Ui.WaitFor(Function() form.TEMP_BOX.Text = "77.00 F", 5, "Fahrenheit")
                    Ui.WaitFor(Function() form.DEPTH_BOX.Text = "3.352 f", 5, "feet")
                    Assert.True(form.F_TEMP_BUTTON.Checked)

                    ' EC_TEMP index 1 is expected to show EC referred to 20 C, 1,290 in place of
                    ' the 1,413 at 25 C.
                    form.EC_TEMP.SelectedIndex = 1
                    Ui.WaitFor(Function() form.EC_BOX.Text = "1,290 uS/cm", 5, "EC at 20 C")
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub RefusesOldFirmware()
        Using probe As New ProbeStandIn("PSW=3,4,9")
            Ui.Run(
                Sub(form, dialogs)
                    ' Clicks Connect directly, since Ui.Connect asserts a successful connection;
                    ' firmware 3.49 must leave the form disconnected with no serial number.
                    form.Connect_button.PerformClick()
                    Assert.StartsWith("Software Incompatible!|", dialogs.Last)
                    Assert.Equal("Connect to Probe", form.Connect_button.Text)
                    Assert.False(form.Timer1.Enabled)
                    Assert.Equal("", form.PROBE_SN_BOX.Text)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ReportsProbeThatDoesNotAnswer()
        Using probe As New ProbeStandIn("Silent=1")
            Ui.Run(
                Sub(form, dialogs)
                    form.Connect_button.PerformClick()
                    Assert.Equal("Communications Error!|Could not find the Probe " & vbCrLf & "Ensure the cables are properly connected", dialogs.Last)
                    Assert.False(form.Timer1.Enabled)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub BadChecksumsSilenceOrUnpluggingEndInCommunicationsError()
        Using probe As New ProbeStandIn()
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    ' Set after connecting, so the bad checksum hits a later periodic reading; the
                    ' form must stop Timer1 and clear the serial number.
                    probe.SetValues("BadChecksum=1")
                    Ui.WaitFor(Function() dialogs.Seen.Count > 0, 20, "the checksum error")
                    Assert.StartsWith("Communications Error!|There was a problem with the data transfer", dialogs.Last)
                    Assert.False(form.Timer1.Enabled)
                    Assert.Equal("", form.PROBE_SN_BOX.Text)

                    probe.SetValues("BadChecksum=0")
                    Ui.Connect(form)
                    ' Silence after a good connect is reported as a connection problem, not the
                    ' could-not-find error seen at connect.
                    probe.SetValues("Silent=1")
                    Ui.WaitFor(Function() dialogs.Seen.Count > 1, 20, "the connection error")
                    Assert.StartsWith("Communications Error!|There was a problem with the connection", dialogs.Last)
                    Assert.False(form.Timer1.Enabled)

                    ' An unplugged probe: the port itself is gone, so opening it fails.
                    probe.SetValues("Silent=0")
                    Ui.Connect(form)
                    probe.Dispose()
                    Ui.WaitFor(Function() dialogs.Seen.Count > 2, 20, "the unplugged probe")
                    Assert.StartsWith("Communications Error!|There was a problem with the connection", dialogs.Last)
                    Assert.False(form.Timer1.Enabled)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub DisconnectAsksFirstWhenCalibrationIsUnsaved()
        Using probe As New ProbeStandIn()
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    form.Timer2.Interval = 20
                    ' A completed calibration leaves data unsaved, so Disconnect asks first;
                    ' Cancel keeps Timer1 and the serial number, and OK disconnects fully, so two
                    ' such warnings are counted.
                    Assert.StartsWith("Calibration Complete!|", Ui.Calibrate(form.Cal_pH_7, dialogs))
                    dialogs.WarningAnswer = DialogResult.Cancel
                    form.Connect_button.PerformClick()
                    Assert.StartsWith("Calibration data not saved!|", dialogs.Last)
                    Assert.True(form.Timer1.Enabled)
                    Assert.Equal("123456729", form.PROBE_SN_BOX.Text)

                    dialogs.WarningAnswer = DialogResult.OK
                    form.Connect_button.PerformClick()
                    Assert.Equal(2, dialogs.Seen.Where(Function(s) s.StartsWith("Calibration data not saved!")).Count())
                    Assert.False(form.Timer1.Enabled)
                    Assert.Equal("Connect to Probe", form.Connect_button.Text)
                    Assert.Equal("", form.PROBE_SN_BOX.Text)
                    Assert.False(form.GroupBox3.Enabled)
                End Sub)
        End Using
    End Sub
End Class
