' Declares the controls, timers and labels of the partial Form1 class as Friend WithEvents fields,
' so code elsewhere in the assembly can reach them and attach handlers with Handles clauses.
' Because Form1 is partial, these fields merge into one class with every other Form1 declaration,
' and the Inherits clause must name the same Form base as any other part that states one. Each
' field stays Nothing until something assigns a control to it. Using a field before that
' assignment raises NullReferenceException.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents means that assigning a new TextBox to one of these fields unhooks Handles-based
    ''' handlers from the old instance and hooks them to the new one.
    ''' </summary>
    Friend WithEvents AUX1_P2_STD As System.Windows.Forms.TextBox
    Friend WithEvents AUX1_P1_STD As System.Windows.Forms.TextBox
    Friend WithEvents Restore_pH As System.Windows.Forms.Button
    Friend WithEvents AUX2_P3_STD As System.Windows.Forms.TextBox
    Friend WithEvents AUX2_P2_STD As System.Windows.Forms.TextBox
    Friend WithEvents AUX2_P1_STD As System.Windows.Forms.TextBox
    Friend WithEvents AUX3_P3_STD As System.Windows.Forms.TextBox
    Friend WithEvents AUX3_P2_STD As System.Windows.Forms.TextBox
    Friend WithEvents AUX3_P1_STD As System.Windows.Forms.TextBox
    Friend WithEvents Restore_A1 As System.Windows.Forms.Button
    Friend WithEvents Restore_A2 As System.Windows.Forms.Button
    Friend WithEvents Restore_A3 As System.Windows.Forms.Button
    Friend WithEvents Restore_A5 As System.Windows.Forms.Button
    Friend WithEvents Restore_A6 As System.Windows.Forms.Button
    Friend WithEvents Restore_A4 As System.Windows.Forms.Button
    Friend WithEvents AUX5_P3_STD As System.Windows.Forms.TextBox
    Friend WithEvents AUX5_P2_STD As System.Windows.Forms.TextBox
    Friend WithEvents AUX5_P1_STD As System.Windows.Forms.TextBox
    Friend WithEvents AUX6_P3_STD As System.Windows.Forms.TextBox
    Friend WithEvents AUX6_P2_STD As System.Windows.Forms.TextBox
    Friend WithEvents AUX6_P1_STD As System.Windows.Forms.TextBox
    Friend WithEvents AUX4_P3_STD As System.Windows.Forms.TextBox
    Friend WithEvents AUX4_P2_STD As System.Windows.Forms.TextBox
    Friend WithEvents AUX4_P1_STD As System.Windows.Forms.TextBox
    Friend WithEvents RAPIDCAL_BUTTON As System.Windows.Forms.Button
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler may touch these controls
    ''' directly without Invoke.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents EC_STD_BOX As System.Windows.Forms.ComboBox
    Friend WithEvents AUX1_TYPE As System.Windows.Forms.ComboBox
    Friend WithEvents AUX2_TYPE As System.Windows.Forms.ComboBox
    Friend WithEvents AUX3_TYPE As System.Windows.Forms.ComboBox
    Friend WithEvents AUX5_TYPE As System.Windows.Forms.ComboBox
    Friend WithEvents AUX6_TYPE As System.Windows.Forms.ComboBox
    Friend WithEvents AUX4_TYPE As System.Windows.Forms.ComboBox
    Friend WithEvents SAVE_REPORT_BUTTON As System.Windows.Forms.Button
    Friend WithEvents START_LOGGING_BUTTON As System.Windows.Forms.Button
    Friend WithEvents EC_TEMP As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Checked state is mutually exclusive only among radio buttons that share a parent container,
    ''' so placing these four decides which of them exclude each other.
    ''' </summary>
    Friend WithEvents F_TEMP_BUTTON As System.Windows.Forms.RadioButton
    Friend WithEvents C_TEMP_BUTTON As System.Windows.Forms.RadioButton
    Friend WithEvents F_DEPTH_BUTTON As System.Windows.Forms.RadioButton
    Friend WithEvents M_DEPTH_BUTTON As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SSG_BOX As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents SAL_BOX As System.Windows.Forms.TextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    ''' <summary>
    ''' A NumericUpDown holds a Decimal Value, and setting it outside Minimum..Maximum throws
    ''' ArgumentOutOfRangeException rather than clamping.
    ''' </summary>
    Friend WithEvents AUX1_CAL_VALUE_BOX As System.Windows.Forms.NumericUpDown
    Friend WithEvents AUX2_CAL_VALUE_BOX As System.Windows.Forms.NumericUpDown
    Friend WithEvents AUX3_CAL_VALUE_BOX As System.Windows.Forms.NumericUpDown
    Friend WithEvents AUX5_CAL_VALUE_BOX As System.Windows.Forms.NumericUpDown
    Friend WithEvents AUX6_CAL_VALUE_BOX As System.Windows.Forms.NumericUpDown
    Friend WithEvents AUX4_CAL_VALUE_BOX As System.Windows.Forms.NumericUpDown
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents STAB_BOX As System.Windows.Forms.GroupBox
    Friend WithEvents STAB_LABEL As System.Windows.Forms.Label
    ''' <summary>
    ''' With the default range of 0 to 100, assigning Value = 101 throws
    ''' ArgumentOutOfRangeException, so callers must keep values inside Minimum..Maximum.
    ''' </summary>
    Friend WithEvents STAB_ProgressBar As System.Windows.Forms.ProgressBar
End Class
