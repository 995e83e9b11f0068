' Handles edits on the form's calibration controls. Each AUX calibration box is compared with its
' stored AUX_GS value. When the channel type is above 6 and PROBE_SW is above 2, a mismatch shows
' a red "Set" button and clamps the box's range, and a match hides that button again. The EC
' standard lists either limit the allowed choice or show an optional value box, depending on probe
' type and switch values. The depth button confirms through Warning_Box before setting CALC and
' Depth_Cal_Active and calling STAB, and the logging rate is kept even.
Imports System.Runtime.InteropServices
Imports System.IO.Ports
Imports System.Drawing
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reference values for the matching AUX calibration boxes; when a box's value equals its
    ''' reference, that channel's "Set" button is hidden.
    ''' </summary>
    Dim AUX1_GS As Single
    Dim AUX2_GS As Single
    Dim AUX4_GS As Single
    Dim AUX5_GS As Single
    Dim AUX6_GS As Single
    ''' <summary>
    ''' Copied into EC_CAL_VALUE_BOX_V5 every time the EC_STD_BOX_V5 selection changes.
    ''' </summary>
    Dim EC_CAL_VAL As Integer

    ''' <summary>
    ''' A differing value is flagged only when the type and switch condition holds, but a matching
    ''' value clears the flag regardless of that condition. This handler also colours the box yellow
    ''' while flagged and white once matched.
    ''' </summary>
    Private Sub AUX1_CAL_VALUE_BOX_ValueChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles AUX1_CAL_VALUE_BOX.ValueChanged


        If AUX1_TYP > 6 And PROBE_SW > 2 Then
            If AUX1_CAL_VALUE_BOX.Value = AUX1_GS Then
            Else
                CAL_A1_P3.Text = "Set"
                CAL_A1_P3.Visible = True
                CAL_A1_P3.BackColor = Color.Red
                ' If the current value lies outside 0.01 to 99.99, NumericUpDown moves Value to
                ' the nearer limit, which can raise this handler again with the clamped value. For
                ' example, 0 becomes 0.01.
                AUX1_CAL_VALUE_BOX.Minimum = 0.01D
                AUX1_CAL_VALUE_BOX.Maximum = 99.99D
                AUX1_CAL_VALUE_BOX.BackColor = Color.Yellow
            End If
        End If

        ' This check runs even when the first condition was false, so a match always hides the
        ' button.
        If AUX1_CAL_VALUE_BOX.Value = AUX1_GS Then
            CAL_A1_P3.Visible = False
            CAL_A1_P3.BackColor = System.Drawing.SystemColors.Control
            AUX1_CAL_VALUE_BOX.BackColor = Color.White
        End If

    End Sub


    ''' <summary>
    ''' Listed probe type and switch combinations return without touching the selection. For every
    ''' other case, choosing index 3 is pushed back to 2. For example, Probe_type 5 with PSW3 = 1
    ''' falls through, so index 3 becomes 2.
    ''' </summary>
    Private Sub EC_STD_BOX_SelectedIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles EC_STD_BOX.SelectedIndexChanged


        If Probe_type = 1 Then
            'CONDUCTIVITY
            Exit Sub

        ElseIf (Probe_type >= 2 And Probe_type <= 4) And PSW1 >= 4 And PSW2 = 0 And PSW3 >= 6 Then
            'LOLEC,WB1LLEC,WET2LEC
            Exit Sub

        ElseIf Probe_type = 5 And PSW1 >= 4 And PSW2 = 0 And PSW3 >= 2 Then

            '600R5
            Exit Sub

        ElseIf Probe_type = 6 And PSW1 >= 4 And PSW2 = 0 And PSW3 >= 3 Then
            '600R6
            Exit Sub


        ElseIf EC_STD_BOX.SelectedIndex = 3 Then
            ' Assigning the index raises this event once more; on that pass the index is 2, so
            ' nothing changes again.
            EC_STD_BOX.SelectedIndex = 2

        End If
        ' Runs for every path that did not exit early, including when the index was left alone.
        EC_STD_BOX.Refresh()

    End Sub
    Private Sub CHECK_EC_STD()

    End Sub
    ''' <summary>
    ''' Same logic as the AUX1 handler, without the yellow and white background changes; AUX3 to
    ''' AUX6 below follow this pattern.
    ''' </summary>
    Private Sub AUX2_CAL_VALUE_BOX_ValueChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles AUX2_CAL_VALUE_BOX.ValueChanged

        If AUX2_TYP > 6 And PROBE_SW > 2 Then
            If AUX2_CAL_VALUE_BOX.Value = AUX2_GS Then
            Else
                CAL_A2_P3.Text = "Set"
                CAL_A2_P3.Visible = True
                CAL_A2_P3.BackColor = Color.Red
                AUX2_CAL_VALUE_BOX.Minimum = 0.01D
                AUX2_CAL_VALUE_BOX.Maximum = 99.99D
            End If
        End If

        If AUX2_CAL_VALUE_BOX.Value = AUX2_GS Then
            CAL_A2_P3.Visible = False
            CAL_A2_P3.BackColor = System.Drawing.SystemColors.Control
        End If
    End Sub
    Private Sub AUX3_CAL_VALUE_BOX_ValueChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles AUX3_CAL_VALUE_BOX.ValueChanged

        If AUX3_TYP > 6 And PROBE_SW > 2 Then
            If AUX3_CAL_VALUE_BOX.Value = AUX3_GS Then
            Else
                CAL_A3_P3.Text = "Set"
                CAL_A3_P3.Visible = True
                CAL_A3_P3.BackColor = Color.Red
                AUX3_CAL_VALUE_BOX.Minimum = 0.01D
                AUX3_CAL_VALUE_BOX.Maximum = 99.99D
            End If
        End If

        If AUX3_CAL_VALUE_BOX.Value = AUX3_GS Then
            CAL_A3_P3.Visible = False
            CAL_A3_P3.BackColor = System.Drawing.SystemColors.Control
        End If
    End Sub
    Private Sub AUX4_CAL_VALUE_BOX_ValueChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles AUX4_CAL_VALUE_BOX.ValueChanged

        If AUX4_TYP > 6 And PROBE_SW > 2 Then
            If AUX4_CAL_VALUE_BOX.Value = AUX4_GS Then
            Else
                CAL_A4_p3.Text = "Set"
                CAL_A4_p3.Visible = True
                CAL_A4_p3.BackColor = Color.Red
                AUX4_CAL_VALUE_BOX.Minimum = 0.01D
                AUX4_CAL_VALUE_BOX.Maximum = 99.99D
            End If
        End If

        If AUX4_CAL_VALUE_BOX.Value = AUX4_GS Then
            CAL_A4_p3.Visible = False
            CAL_A4_p3.BackColor = System.Drawing.SystemColors.Control
        End If

    End Sub
    Private Sub AUX5_CAL_VALUE_BOX_ValueChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles AUX5_CAL_VALUE_BOX.ValueChanged

        If AUX5_TYP > 6 And PROBE_SW > 2 Then
            If AUX5_CAL_VALUE_BOX.Value = AUX5_GS Then
            Else
                CAL_A5_P3.Text = "Set"
                CAL_A5_P3.Visible = True
                CAL_A5_P3.BackColor = Color.Red
                AUX5_CAL_VALUE_BOX.Minimum = 0.01D
                AUX5_CAL_VALUE_BOX.Maximum = 99.99D
            End If
        End If

        If AUX5_CAL_VALUE_BOX.Value = AUX5_GS Then
            CAL_A5_P3.Visible = False
            CAL_A5_P3.BackColor = System.Drawing.SystemColors.Control
        End If
    End Sub
    Private Sub AUX6_CAL_VALUE_BOX_ValueChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles AUX6_CAL_VALUE_BOX.ValueChanged

        If AUX6_TYP > 6 And PROBE_SW > 2 Then
            If AUX6_CAL_VALUE_BOX.Value = AUX6_GS Then
            Else
                CAL_A6_P3.Text = "Set"
                CAL_A6_P3.Visible = True
                CAL_A6_P3.BackColor = Color.Red
                AUX6_CAL_VALUE_BOX.Minimum = 0.01D
                AUX6_CAL_VALUE_BOX.Maximum = 99.99D
            End If
        End If

        If AUX6_CAL_VALUE_BOX.Value = AUX6_GS Then
            CAL_A6_P3.Visible = False
            CAL_A6_P3.BackColor = System.Drawing.SystemColors.Control
        End If
    End Sub


    ''' <summary>
    ''' If EC_CAL_VAL is outside the box's Minimum to Maximum range, the final assignment throws,
    ''' and On Error Resume Next discards the error, leaving the box's previous value.
    ''' </summary>
    Private Sub EC_STD_BOX_V5_SelectedIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles EC_STD_BOX_V5.SelectedIndexChanged
        'Optional EC value

        On Error Resume Next

        ' Only index 1 shows the value box and Label2; any other index, including -1, hides both.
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

        EC_CAL_VALUE_BOX_V5.Value = EC_CAL_VAL

    End Sub


    Private Sub EC_TEMP_SelectedIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles EC_TEMP.SelectedIndexChanged

        ' Keeps a selection in place: clearing it to -1 reverts to the first item, which raises
        ' this event once more with index 0.
        If EC_TEMP.SelectedIndex = -1 Then
            EC_TEMP.SelectedIndex = 0
        End If
    End Sub


    Private Sub PROBE_SW_BOX_TextChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles PROBE_SW_BOX.TextChanged


    End Sub


    Private Sub cal_depth_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles cal_depth.Click
        ' If the button text is neither of the two captions, the dialog keeps whatever title and
        ' message it last had.
        If cal_depth.Text = "Cal Zero" Then
            Warning_Box.Text = "Depth Calibration Warning!"
            Warning_Box.Label1.Text = "You are about to calibrate the Depth Sensor at Zero" & ControlChars.CrLf & ControlChars.CrLf & "The Probe must be in free air and the" & ControlChars.CrLf & "current barometric pressure must be accuratly set" & ControlChars.CrLf & ControlChars.CrLf & "Are you sure this is the case?"
        End If
        If cal_depth.Text = "Cal 1m" Then
            Warning_Box.Text = "Depth Calibration Warning!"
            Warning_Box.Label1.Text = "You are about to calibrate the Depth Sensor at 1 meter." & ControlChars.CrLf & ControlChars.CrLf & "The top row of holes in the Probe's sleeve must" & ControlChars.CrLf & "be exactly one meter below the surface of the water and" & ControlChars.CrLf & "the current barometric pressure must be accuratly set" & ControlChars.CrLf & ControlChars.CrLf & "Are you sure this is the case?"
        End If

        Me.Cursor = Cursors.Arrow
        Beep()
        Warning_Box.ShowDialog()
        Warning_Answer = Warning_Box.DialogResult

        ' On Cancel, CALC and Depth_Cal_Active are left as they were and STAB is not called.
        If Warning_Answer = DialogResult.Cancel Then Exit Sub
        ' Any result other than Cancel sets both flags before STAB is called, so STAB runs with
        ' them already set.
        CALC = 233
        Depth_Cal_Active = 1

        Call STAB()


    End Sub

    Private Sub Logging_rate_ValueChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Logging_rate.ValueChanged
        ' Rounds down to an even number. For example, 7 gives Int(3.5) * 2 = 6, and the
        ' reassignment raises this event again, leaving 6 unchanged. For negative values Int
        ' floors, so -3 becomes -4.
        Logging_rate.Value = Int(Logging_rate.Value / 2) * 2
    End Sub
End Class
