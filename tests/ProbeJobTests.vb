''' <summary>Socket assignment, GS factor, logging, the calibration certificate and cleaning.</summary>
Public Class ProbeJobTests

    ''' <summary>
    ''' Each call yields a fresh name in the temp folder, so tests never share a log or certificate
    ''' file; each test deletes its files only after its asserts pass.
    ''' </summary>
    Private Shared Function NewFile(extension As String) As String
        Return Path.Combine(Path.GetTempPath(), "probe-" & Guid.NewGuid().ToString("N") & extension)
    End Function

    ''' <summary>Starts logging to file, lets a few rows be written, and stops it again.</summary>
    Private Shared Sub LogFor(form As Form1, dialogs As Dialogs, file As String)
        ' The rate is set before the first click, so it is already in effect when logging starts;
        ' the button caption is checked after each click to confirm it really toggled.
        form.Logging_rate.Value = 2
        dialogs.SaveAs = file
        form.START_LOGGING_BUTTON.PerformClick()
        Assert.Equal("Stop Logging", form.START_LOGGING_BUTTON.Text)
        ' Logging runs while messages are pumped for this span; the logging tests then expect at
        ' least three data rows.
        Ui.Pump(1)
        form.START_LOGGING_BUTTON.PerformClick()
        Assert.Equal("Start Logging", form.START_LOGGING_BUTTON.Text)
    End Sub

    ''' <summary>
    ''' Index 2 is the third line of the log, the column header row; tabs become "|" so one string
    ''' comparison checks every column and its order.
    ''' </summary>
    Private Shared Function Columns(file As String) As String
        Return System.IO.File.ReadAllLines(file)(2).Replace(vbTab, "|")
    End Function

    <Fact>
    Public Sub LogsReadingsAtTheChosenRate()
        Dim file = NewFile(".tab")
        Using probe As New ProbeStandIn("Sockets=1,6,0,0,0,0", "AUX1=123.4,1,0", "AUX2=5.67,2,0", "AUX7=0,3,0", "Temperature=25.00")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    LogFor(form, dialogs, file)
                    ' A file cannot be created under /proc, so this second start fails: the File
                    ' Open Error dialog appears and the button stays on Start Logging.
                    dialogs.SaveAs = "/proc/probe-log.tab"
                    form.START_LOGGING_BUTTON.PerformClick()
                    Assert.StartsWith("File Open Error!|", dialogs.Last)
                    Assert.Equal("Start Logging", form.START_LOGGING_BUTTON.Text)
                End Sub)
        End Using
        Dim lines = System.IO.File.ReadAllLines(file)
        Assert.StartsWith("TAB delimited data file.", lines(0))
        Assert.Equal("Date & Time|Temp (C)|Depth (m)|Baro (mB)|pH|pHmV|ORP|DO (mg/L)|DO (%Sat)|EC (uS/cm) |SAL (PSU)|SSG (δt)|Ammonium (mg/L)|Turbidity (NTU)|Ammonia (mg/L)|", Columns(file))
        ' The first three lines are the file description, a second header line and the column row,
        ' so data rows start at index 3.
        Dim rows = lines.Skip(3).ToList()
        Assert.True(rows.Count >= 3, rows.Count & " rows")
        ' The first field of each row is the timestamp, which changes on every run, so it is
        ' skipped and the remaining fields are joined with "|". The AUX values 123.4 and 5.67
        ' appear as 123.40 and 5.67, and the third AUX column is empty.
        Assert.Equal("25.00|0.000 m|1013|07.00|-12.3|230.5|8.50|95.0|1413|0.713|-2.386|123.40|5.67||", String.Join("|", rows(0).Split(vbTab(0)).Skip(1)))
        System.IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub LogColumnsFollowTheModelAndItsSockets()
        Dim lite = NewFile(".tab"), dual = NewFile(".tab")
        Using probe As New ProbeStandIn("PSN=1,2,3,4,5,6,7,3,0", "Sockets=2,0,0,0,0,0")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    ' Switching to Fahrenheit before logging is why the lite header reads Temp (F)
                    ' instead of Temp (C).
                    form.F_TEMP_BUTTON.Checked = True
                    LogFor(form, dialogs, lite)
                End Sub)
            ' Only the last two PSN values change between the runs; the second log gets the full
            ' column set, with Turbidity as its only extra column.
            probe.SetValues("PSN=1,2,3,4,5,6,7,2,8")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    LogFor(form, dialogs, dual)
                End Sub)
        End Using
        Assert.Equal("Date & Time|Temp (F)|Nitrate (mg/L)|", Columns(lite))
        Assert.Equal("Date & Time|Temp (C)|Depth (m)|Baro (mB)|pH|pHmV|ORP|DO (mg/L)|DO (%Sat)|EC (uS/cm) |SAL (PSU)|SSG (δt)|Turbidity (NTU)|", Columns(dual))
    End Sub

    <Fact>
    Public Sub SavesTheCalibrationCertificate()
        Dim file = NewFile(".txt")
        Using probe As New ProbeStandIn("Temperature=20.50", "pHmV=-12.3")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    ' Shortening Timer2 lets the calibration sequence driven by Ui.Calibrate
                    ' finish within the test.
                    form.Timer2.Interval = 20
                    Ui.Calibrate(form.Cal_pH_7, dialogs)
                    dialogs.SaveAs = file
                    form.SAVE_REPORT_BUTTON.PerformClick()
                    Assert.Equal("FileDialog|Save calibration certificate", dialogs.Last)
                    ' Disconnecting after a successful save must not raise the unsaved-calibration
                    ' warning; the next assert checks this.
                    form.Connect_button.PerformClick()
                    Assert.Equal("Connect to Probe", form.Connect_button.Text)
                    Assert.DoesNotContain(dialogs.Seen, Function(s) s.StartsWith("Calibration data not saved!"))
                End Sub)
        End Using
        Dim lines = System.IO.File.ReadAllLines(file)
        ' Only the pH 7.00 point was calibrated, so it is the only row with measured values; every
        ' other function row reads N/A in all three columns.
        Assert.Contains("Probe S/N: 123456729", lines)
        Assert.Contains("Probe S/W Rev: 4.10", lines)
        Assert.Contains("Function" & vbTab & vbTab & "Value" & vbTab & "Temp" & vbTab & "Baro", lines)
        Assert.Contains("pH 7.00 Offset" & vbTab & "-12.3mV" & vbTab & "20.50C" & vbTab & "N/A", lines)
        Assert.Contains("pH 4.01 Swing" & vbTab & "N/A" & vbTab & "N/A" & vbTab & "N/A", lines)
        Assert.Contains("DO Zero Output" & vbTab & "N/A" & vbTab & "N/A" & vbTab & "N/A", lines)
        Assert.Contains("Turbidity Point 3" & vbTab & "N/A" & vbTab & "N/A" & vbTab & "N/A", lines)
        Assert.Contains("None Point 1" & vbTab & "N/A" & vbTab & "N/A" & vbTab & "N/A", lines)
        System.IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub CertificateSectionsFollowTheModel()
        ' The PSN values select a dual-sensor model for the first file and a different model for
        ' the second. This shows which certificate sections each model gets.
        Dim dual = NewFile(".txt"), single7 = NewFile(".txt")
        Using probe As New ProbeStandIn("PSN=1,2,3,4,5,6,7,1,7")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    form.Timer2.Interval = 20
                    Ui.Calibrate(form.Cal_DO_100, dialogs)
                    dialogs.SaveAs = dual
                    form.SAVE_REPORT_BUTTON.PerformClick()
                End Sub)
            probe.SetValues("PSN=1,2,3,4,5,6,7,5,3")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    form.Timer2.Interval = 20
                    Ui.Calibrate(form.Cal_DO_100, dialogs)
                    ' Closing the window with the calibration unsaved offers the same save.
                    dialogs.SaveAs = single7
                    ' Closing the form with a calibration pending opens the save dialog under a
                    ' different title. The second file is therefore written by the close path, not
                    ' by the save button.
                    form.Close()
                    Assert.Equal("FileDialog|CALIBRATION DATA NOT SAVED!", dialogs.Last)
                End Sub)
        End Using
        Dim lines = System.IO.File.ReadAllLines(dual)
        Assert.Contains("DO 100% Output" & vbTab & "95.0mV" & vbTab & "20.50C" & vbTab & "1013mB", lines)
        Assert.Contains(lines, Function(l) l.StartsWith("ORP Offset"))
        ' The first model's certificate has no pH 10.00 swing row and no numbered point rows, but
        ' it does have ORP Offset.
        Assert.DoesNotContain(lines, Function(l) l.StartsWith("pH 10.00 Swing") OrElse l.Contains("Point 1"))
        lines = System.IO.File.ReadAllLines(single7)
        Assert.Contains("DO 100% Output" & vbTab & "950.0mV" & vbTab & "20.50C" & vbTab & "1013mB", lines)
        ' For the second model the certificate ends with the EC Cell Constant row. Its DO reading
        ' is 950.0mV where the first model's is 95.0mV.
        Assert.Equal("EC Cell Constant" & vbTab & "N/A" & vbTab & "N/A" & vbTab & "N/A", lines.Last())
        System.IO.File.Delete(dual)
        System.IO.File.Delete(single7)
    End Sub

    <Fact>
    Public Sub SocketChangeAsksFirstThenSendsTheTypes()
        Using probe As New ProbeStandIn("Sockets=1,6,0,0,0,0")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    ' Cancelling the assignment warning must leave everything unchanged: the
                    ' socket type reverts to index 0 and its standard text stays empty.
                    dialogs.WarningAnswer = DialogResult.Cancel
                    form.AUX3_TYPE.SelectedIndex = 2
                    Assert.StartsWith("AUX Assignment warning!|", dialogs.Last)
                    Assert.Equal(0, form.AUX3_TYPE.SelectedIndex)
                    Assert.Equal("", form.AUX3_P1_STD.Text)

                    Dim log = NewFile(".tab")
                    dialogs.SaveAs = log
                    ' Logging is started on purpose: an accepted socket change must stop it and
                    ' leave Timer1 polling.
                    form.START_LOGGING_BUTTON.PerformClick()
                    dialogs.WarningAnswer = DialogResult.OK
                    form.AUX3_TYPE.SelectedIndex = 2
                    Assert.Equal(2, form.AUX3_TYPE.SelectedIndex)
                    Assert.Equal("10ppm T1", form.AUX3_P1_STD.Text)
                    Assert.Equal("Start Logging", form.START_LOGGING_BUTTON.Text)
                    Assert.True(form.Timer1.Enabled)
                    System.IO.File.Delete(log)
                End Sub)
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    Assert.Equal(2, form.AUX3_TYPE.SelectedIndex)
                    Assert.Equal(6, form.AUX2_TYPE.SelectedIndex)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub SetsTheGsFactorOfAnOpticalSocket()
        ' Socket type 7 is the one this test treats as optical. Its third point shows a GS factor
        ' box instead of a calibration point, starting at the probe's 1.00.
        Using probe As New ProbeStandIn("PSW=5,0,0", "Sockets=7,0,0,0,0,0", "GS=1.00,1.00,1.00,1.00,1.00,1.00")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    Assert.Equal("GS Factor:", form.AUX1_P3_Label.Text)
                    Assert.Equal(1D, form.AUX1_CAL_VALUE_BOX.Value)
                    Assert.False(form.CAL_A1_P3.Visible)
                    form.AUX1_CAL_VALUE_BOX.Value = 2.5D
                    ' Editing the value turns the hidden button into a red Set button; clicking it
                    ' sends the value and hides the button again.
                    Assert.Equal("Set", form.CAL_A1_P3.Text)
                    Assert.Equal(Color.Red, form.CAL_A1_P3.BackColor)
                    form.CAL_A1_P3.PerformClick()
                    Assert.Equal(2.5D, form.AUX1_CAL_VALUE_BOX.Value)
                    Assert.False(form.CAL_A1_P3.Visible)
                End Sub)
            ' A fresh connection reads 2.5 back, so Set must have written it to the probe, not
            ' only to the form.
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    Assert.Equal(2.5D, form.AUX1_CAL_VALUE_BOX.Value)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub CleansTheProbeAndReportsAJammedWiper()
        Using probe As New ProbeStandIn("PSN=1,2,3,4,5,6,7,2,9", "Clean=done")
            Ui.Run(
                Sub(form, dialogs)
                    Ui.Connect(form)
                    form.CLEAN_PROBE_BUTTON.PerformClick()
                    Assert.Equal("Cleaning Complete!|Cleaning operation complete.", dialogs.Last)
                    Assert.Equal("Clean Probe", form.CLEAN_PROBE_BUTTON.Text)
                    Assert.True(form.Timer1.Enabled)

                    probe.SetValues("Clean=jammed")
                    form.CLEAN_PROBE_BUTTON.PerformClick()
                    Assert.StartsWith("Cleaning Error!|The cleaning wiper has jammed", dialogs.Last)

                    ' The automatic clean after 21600 ticks runs without the dialog.
                    probe.SetValues("Clean=done")
                    ' Clean_count is private, so reflection sets it to 21600 ticks to trigger the
                    ' automatic clean at once instead of waiting for it.
                    Dim count = GetType(Form1).GetField("Clean_count", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    count.SetValue(form, 21600)
                    Dim shown = dialogs.Seen.Count
                    ' The counter dropping below 21600 shows the automatic clean has run and reset
                    ' it; the wait gives up after 15.
                    Ui.WaitFor(Function() CInt(count.GetValue(form)) < 21600, 15, "the automatic clean")
                    Ui.Pump(0.5)
                    ' An unchanged dialog count proves the automatic clean showed no message, and
                    ' the button caption confirms it finished.
                    Assert.Equal(shown, dialogs.Seen.Count)
                    Assert.Equal("Clean Probe", form.CLEAN_PROBE_BUTTON.Text)
                End Sub)
        End Using
    End Sub
End Class
