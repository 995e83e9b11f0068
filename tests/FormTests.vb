''' <summary>
''' Checks that a freshly shown main form, before any connection, offers to connect, keeps its
''' calibration panels and the RapidCal, report, logging and cleaning buttons disabled, shows empty
''' reading boxes, hides the stabilising box and opens no dialog.
''' </summary>
Public Class FormTests
    <Fact>
    Public Sub MainFormOpensDisconnected()
        Ui.Run(
            Sub(form, dialogs)
                Assert.True(form.Visible)
                Assert.Equal("Connect to Probe", form.Connect_button.Text)
                For Each panel In {form.GroupBox3, form.GroupBox4, form.GroupBox10, form.GroupBox2, form.GroupBox7, form.GroupBox8, form.GroupBox11, form.GroupBox12, form.GroupBox6}
                    Assert.False(panel.Enabled, panel.Name)
                Next
                For Each button In {form.RAPIDCAL_BUTTON, form.SAVE_REPORT_BUTTON, form.START_LOGGING_BUTTON, form.CLEAN_PROBE_BUTTON}
                    Assert.False(button.Enabled, button.Name)
                Next
                For Each box In {form.PROBE_TYPE_BOX, form.PROBE_SN_BOX, form.TEMP_BOX, form.EC_BOX, form.PH_BOX, form.DO_BOX, form.AUX1_OUT, form.AUX7_OUT}
                    Assert.Equal("", box.Text)
                Next
                Assert.False(form.STAB_BOX.Visible)
                Assert.Empty(dialogs.Seen)
            End Sub)
    End Sub
End Class
