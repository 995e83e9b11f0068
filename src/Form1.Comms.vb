' Finds the probe on one of the computer's serial ports, identifies it and prepares it for use.
' setup_comms tries each port in turn, sends a one-byte query and accepts the first port whose
' 13-byte reply passes an XOR checksum. The serial-number and version bytes from that reply, held
' in the PSN and PSW fields, decide which form controls are enabled, whether the software is
' rejected, and which follow-up exchange runs. Control inside setup_comms moves by labels and
' GoTo: success ends at LOAD9, which closes the port and calls READ_CAL, while failures meet at
' one error dialog. SEND_DATE_V5 sends the date together with the calibration values held in the
' form's fields.
Option Strict Off
Option Explicit On
Partial Public Class Form1
	Inherits System.Windows.Forms.Form
#Region "DECLARATIONS"
	''' <summary>
	''' Set to 1 as soon as any port name is enumerated, so a 0 at SHOW_ERROR means no serial port
	''' existed and a different message is shown.
	''' </summary>
	Private port_flag As Integer
	Private Depth_Flag As Integer
	Private d As Date
	''' <summary>
	''' Category code chosen at FOUND_COMMS from PSN8 and PSN9, where 0 means no pair matched; it
	''' drives the version check and which date exchange runs.
	''' </summary>
	Private Probe_type As Single
	''' <summary>
	''' PSN1 to PSN9 hold the first nine reply bytes in arrival order; PSN8 and PSN9 together select
	''' the category.
	''' </summary>
	Private PSN1 As Byte
	Private PSN2 As Byte
	Private PSN3 As Byte
	Private PSN4 As Byte
	Private PSN5 As Byte
	Private PSN6 As Byte
	Private PSN7 As Byte
	Private PSN8 As Byte
	Private PSN9 As Byte
	''' <summary>
	''' PSW1 to PSW3 are the version bytes, shown as PSW1 "." PSW2 PSW3, so 4, 1, 2 displays "4.12".
	''' </summary>
	Private PSW1 As Byte
	Private PSW2 As Byte
	Private PSW3 As Byte
	Private Comms_Valid As Single
	Private busy_flag As Single
	''' <summary>
	''' XOR of the twelve reply bytes before the checksum; stored as Single but only compared with
	''' the byte CHK.
	''' </summary>
	Private CRC As Single
	''' <summary>
	''' Reused: first the received checksum, then each single-byte reply of later exchanges.
	''' </summary>
	Private CHK As Byte
	''' <summary>
	''' Version class 0 to 3 picked from PSW1 to PSW3; SEND_DATE_V5 acts only when it is at least 3.
	''' </summary>
	Private PROBE_SW As Integer
	Private Day As String
	Private Month As String
	''' <summary>
	''' These AUX, EC and TEMP bytes are sent by SEND_DATE_V5 exactly as held when it runs; each AUX
	''' value goes as an LSB, MSB pair.
	''' </summary>
	Private AUX1_GS_LSB As Byte
	Private AUX1_GS_MSB As Byte
	Private AUX2_GS_LSB As Byte
	Private AUX2_GS_MSB As Byte
	Private AUX3_GS_LSB As Byte
	Private AUX3_GS_MSB As Byte
	Private AUX4_GS_LSB As Byte
	Private AUX4_GS_MSB As Byte
	Private AUX5_GS_LSB As Byte
	Private AUX5_GS_MSB As Byte
	Private AUX6_GS_LSB As Byte
	Private AUX6_GS_MSB As Byte
	Private EC_CAL_LSB As Byte
	Private EC_CAL_MSB As Byte
	Private EC_CAL_HSB As Byte
	Private TEMP_CAL_OFFSET As Byte
#End Region
#Region "CONTROLS"
#End Region
#Region "COMMS"
	''' <summary>
	''' Success ends at LOAD9 with READ_CAL called; failures end at SHOW_ERROR, which shows
	''' Error_box modally, clears Comms_Valid and calls Clear_all_boxes.
	''' </summary>
	Private Sub setup_comms()
		Dim MyControlCode_Array() As Byte
		
		busy_flag = 0
		Comms_Valid = 0
		port_flag = 0
		'code for checking the serial port can be found in the help for the SerialPort object
		
		Error_box.Text = "Communications Error!"
		' This default text stays when ports exist but none answers correctly; SHOW_ERROR replaces
		' it only when port_flag is 0.
		Error_box.Label1.Text = "Could not find the Probe " & vbCrLf & "Ensure the cables are properly connected"
		' With Resume Next a ReadByte that times out is skipped and its target keeps its old
		' value, which is why PSN1 is zeroed before the first read and tested for 0 at once.
		On Error Resume Next

		Me.Cursor = Cursors.WaitCursor
		
		' The first port whose reply passes jumps to FOUND_COMMS and later ports are not tried; an
		' empty list skips the body and leaves port_flag at 0.
		For Each sPort As String In My.Computer.Ports.SerialPortNames
			SerialPort1.PortName = sPort ' iterates through the list of available serial ports.
			port_flag = 1
			' A port that is already open is not queried; it drops to FALSE_COMMS and is closed.
			If SerialPort1.IsOpen = True Then
			Else
				SerialPort1.Open() ' open the port
				' Emptying both buffers keeps stale bytes from being read as part of the reply.
				SerialPort1.DiscardInBuffer()
				SerialPort1.DiscardOutBuffer()
				
				
				MyControlCode_Array = New Byte() {209}
				SerialPort1.Write(MyControlCode_Array, 0, 1)
				
				' This 500 ms timeout stays on SerialPort1 for every later read in this method.
				SerialPort1.ReadTimeout = 500
				PSN1 = 0
				PSN2 = 4
				PSW1 = 0
				CRC = 0
				' The reply is nine serial bytes, three version bytes and one checksum; a first
				' byte of 0, including a timeout that leaves the preset 0, abandons the port
				' without reading the rest.
				PSN1 = SerialPort1.ReadByte
				If PSN1 = 0 Then GoTo FALSE_COMMS
				PSN2 = SerialPort1.ReadByte
				PSN3 = SerialPort1.ReadByte
				PSN4 = SerialPort1.ReadByte
				PSN5 = SerialPort1.ReadByte
				PSN6 = SerialPort1.ReadByte
				PSN7 = SerialPort1.ReadByte
				PSN8 = SerialPort1.ReadByte
				PSN9 = SerialPort1.ReadByte
				PSW1 = SerialPort1.ReadByte
				PSW2 = SerialPort1.ReadByte
				PSW3 = SerialPort1.ReadByte
				CHK = SerialPort1.ReadByte
				' Example: bytes 1, 2, 3 followed by nine zeros give 1 Xor 2 Xor 3 = 0, so CHK
				' must be 0 to pass.
				CRC = PSN1 Xor PSN2 Xor PSN3 Xor PSN4 Xor PSN5 Xor PSN6 Xor PSN7 Xor PSN8 Xor PSN9 Xor PSW1 Xor PSW2 Xor PSW3
				' All three must hold; PSW1 > 0 rejects a reply whose version byte kept its preset
				' 0. Otherwise control falls into FALSE_COMMS and the next port is tried.
				If CRC = CHK And PSN1 >= 1 And PSW1 > 0 Then GoTo FOUND_COMMS
			End If
				
FALSE_COMMS: 'here on either serial port error or if comms don't check
			' Reached on a zero first byte, a failed check, or an already open port.
			If SerialPort1.IsOpen = True Then SerialPort1.Close()
		Next
SHOW_ERROR:
		' Reached when the loop ends with no accepted port, or from ERROR_A and ERROR_B, whose
		' text has already replaced the default.
		If port_flag = 0 Then
			Error_box.Text = "Serial Port Error!"
		End If
		If port_flag = 0 Then Error_box.Label1.Text = "No USB serial port detected." & vbCrLf & "Ensure drivers are correctly installed and have had time to load." & vbCrLf & vbCrLf & "Drivers can take several minutes to load after the PC-KIT is plugged in."
		Me.Cursor = Cursors.Arrow
		Beep()
		Error_box.ShowDialog()
		If SerialPort1.IsOpen Then SerialPort1.Close()
		Connect_button.Text = "Connect to Probe"
		Comms_Valid = 0
		Clear_all_boxes()
		Exit Sub
		
' Entered by GoTo after a wrong reply, or by the runtime once LOAD1, LOAD4 or LOAD5 has set On
' Error GoTo ERROR_A and a statement such as a timed-out read throws.
ERROR_A: 'timeout trap comes here
		On Error Resume Next
		Me.Cursor = Cursors.Arrow
		Error_box.Text = "Communications Error!"
		Error_box.Label1.Text = "There was a problem with the data transfer" & vbCrLf & vbCrLf & "Please try again"
		Connect_button.Text = "Connect to Probe"
		If SerialPort1.IsOpen Then SerialPort1.Close()
		GoTo SHOW_ERROR
		
' Reached only from the two version checks after FOUND_COMMS.
ERROR_B: 'software incompatible
		On Error Resume Next
		Me.Cursor = Cursors.Arrow
		Error_box.Text = "Software Incompatible!"
		Error_box.Label1.Text = "This application does not support the software revision in your Probe. Please contact your dealer for a Probe software upgrade"
		Connect_button.Text = "Connect to Probe"
		If SerialPort1.IsOpen Then SerialPort1.Close()
		GoTo SHOW_ERROR
		
FOUND_COMMS:
		'here if the PSN is OK
		Probe_type = 0
		' A pair matching no branch leaves category 0 with nothing enabled. The Ifs are separate
		' but test distinct PSN8, PSN9 pairs, so at most one runs. Example: PSN8 4 and PSN9 0
		' enable GroupBox10, 2, 3 and 4, RAPIDCAL and logging, and set category 2.
		Depth_Flag = 0
		If PSN8 = 3 And PSN9 = 0 Then
			GroupBox10.Enabled = True
			PROBE_TYPE_BOX.Text = "AP-Lite"
			START_LOGGING_BUTTON.Enabled = True
			Probe_type = 1
		End If
		If PSN8 = 4 And PSN9 = 0 Then
			GroupBox10.Enabled = True
			GroupBox2.Enabled = True
			GroupBox3.Enabled = True
			GroupBox4.Enabled = True
			PROBE_TYPE_BOX.Text = "AP-700"
			RAPIDCAL_BUTTON.Enabled = True
			START_LOGGING_BUTTON.Enabled = True
			Probe_type = 2
		End If
		If PSN8 = 5 And PSN9 = 0 Then
			GroupBox10.Enabled = True
			GroupBox2.Enabled = True
			GroupBox3.Enabled = True
			GroupBox4.Enabled = True
			PROBE_TYPE_BOX.Text = "AP-800"
			RAPIDCAL_BUTTON.Enabled = True
			START_LOGGING_BUTTON.Enabled = True
			Probe_type = 3
		End If
		If PSN8 = 6 And PSN9 = 0 Then
			GroupBox10.Enabled = True
			GroupBox2.Enabled = True
			GroupBox3.Enabled = True
			GroupBox4.Enabled = True
			PROBE_TYPE_BOX.Text = "AP-700-D"
			RAPIDCAL_BUTTON.Enabled = True
			Depth_Flag = 1
			START_LOGGING_BUTTON.Enabled = True
			Probe_type = 2
		End If
		If PSN8 = 7 And PSN9 = 0 Then
			GroupBox10.Enabled = True
			GroupBox2.Enabled = True
			GroupBox3.Enabled = True
			GroupBox4.Enabled = True
			PROBE_TYPE_BOX.Text = "AP-800-D"
			RAPIDCAL_BUTTON.Enabled = True
			Depth_Flag = 1
			START_LOGGING_BUTTON.Enabled = True
			Probe_type = 3
		End If
		If PSN8 = 1 And PSN9 = 0 Then
			GroupBox10.Enabled = True
			GroupBox2.Enabled = True
			GroupBox3.Enabled = True
			GroupBox4.Enabled = True
			PROBE_TYPE_BOX.Text = "AP-2000"
			RAPIDCAL_BUTTON.Enabled = True
			START_LOGGING_BUTTON.Enabled = True
			Probe_type = 4
		End If
		If PSN8 = 2 And PSN9 = 0 Then
			GroupBox10.Enabled = True
			GroupBox2.Enabled = True
			GroupBox3.Enabled = True
			GroupBox4.Enabled = True
			PROBE_TYPE_BOX.Text = "AP-2000-D"
			RAPIDCAL_BUTTON.Enabled = True
			Depth_Flag = 1
			START_LOGGING_BUTTON.Enabled = True
			Probe_type = 4
		End If
		If PSN8 = 5 And PSN9 = 9 Then
			GroupBox10.Enabled = True
			GroupBox2.Enabled = True
			GroupBox7.Enabled = True
			GroupBox8.Enabled = True
			GroupBox3.Enabled = True
			GroupBox4.Enabled = True
			PROBE_TYPE_BOX.Text = "AP-5000"
			RAPIDCAL_BUTTON.Enabled = True
			Depth_Flag = 1
			START_LOGGING_BUTTON.Enabled = True
			Probe_type = 5
		End If
		If PSN8 = 2 And PSN9 = 9 Then
			GroupBox10.Enabled = True
			GroupBox2.Enabled = True
			GroupBox3.Enabled = True
			GroupBox4.Enabled = True
			GroupBox7.Enabled = True
			GroupBox8.Enabled = True
			GroupBox11.Enabled = True
			GroupBox12.Enabled = True
			CLEAN_PROBE_BUTTON.Enabled = True
			PROBE_TYPE_BOX.Text = "AP-6000/7000"
			RAPIDCAL_BUTTON.Enabled = True
			Depth_Flag = 1
			START_LOGGING_BUTTON.Enabled = True
			Probe_type = 6
		End If
		'AQUA PLUS STUFF HERE
		If PSN8 = 5 And PSN9 = 3 Then
			GroupBox4.Enabled = True
			CLEAN_PROBE_BUTTON.Enabled = False
			PROBE_TYPE_BOX.Text = "AquaPlus"
			RAPIDCAL_BUTTON.Enabled = False
			Depth_Flag = 0
			START_LOGGING_BUTTON.Enabled = True
			Probe_type = 7
		End If
		'OLD STUFF FOR CHECKING SV AND SD AGAIN
		If PSN8 = 1 And PSN9 = 7 Then
			' Categories 8 and 9 also disable the pH 10 calibration controls Label1, PH10_CAL_BOX
			' and Cal_pH_10.
			GroupBox10.Enabled = True
			GroupBox3.Enabled = True
			GroupBox4.Enabled = True
			Label1.Enabled = False
			PH10_CAL_BOX.Enabled = False
			Cal_pH_10.Enabled = False
			PROBE_TYPE_BOX.Text = "AP-700"
			RAPIDCAL_BUTTON.Enabled = True
			START_LOGGING_BUTTON.Enabled = True
			Probe_type = 8
		End If
		If PSN8 = 0 And PSN9 = 8 Then
			GroupBox10.Enabled = True
			GroupBox3.Enabled = True
			GroupBox4.Enabled = True
			Label1.Enabled = False
			PH10_CAL_BOX.Enabled = False
			Cal_pH_10.Enabled = False
			PROBE_TYPE_BOX.Text = "AP-800"
			RAPIDCAL_BUTTON.Enabled = True
			START_LOGGING_BUTTON.Enabled = True
			Probe_type = 9
		End If
		If PSN8 = 2 And PSN9 = 7 Then
			GroupBox10.Enabled = True
			GroupBox3.Enabled = True
			GroupBox4.Enabled = True
			Label1.Enabled = False
			PH10_CAL_BOX.Enabled = False
			Cal_pH_10.Enabled = False
			PROBE_TYPE_BOX.Text = "AP-700-D"
			RAPIDCAL_BUTTON.Enabled = True
			Depth_Flag = 1
			START_LOGGING_BUTTON.Enabled = True
			Probe_type = 8
		End If
		If PSN8 = 2 And PSN9 = 8 Then
			GroupBox10.Enabled = True
			GroupBox3.Enabled = True
			GroupBox4.Enabled = True
			Label1.Enabled = False
			PH10_CAL_BOX.Enabled = False
			Cal_pH_10.Enabled = False
			PROBE_TYPE_BOX.Text = "AP-800-D"
			RAPIDCAL_BUTTON.Enabled = True
			Depth_Flag = 1
			START_LOGGING_BUTTON.Enabled = True
			Probe_type = 9
		End If
		
		' Bytes are joined as decimal text with no padding or separator, so 1, 0 and 12 show as
		' "1012".
		PROBE_SN_BOX.Text = CStr(PSN1) & CStr(PSN2) & CStr(PSN3) & CStr(PSN4) & CStr(PSN5) & CStr(PSN6) & CStr(PSN7) & CStr(PSN8) & CStr(PSN9)
		PROBE_SW_BOX.Text = CStr(PSW1) & "." & CStr(PSW2) & CStr(PSW3)
		PROBE_SW = 0
		'look for probe types that are no longer supported
		'LOOOK FOR PROBE SOFTWARE THAT IS NO LONGER COMPATIBLE, and put appropriate warning message
		If Probe_type > 7 And PSW1 < 4 And PSW2 < 5 Then
			'use the new message for AP700/800/2000 with software <4.05
			GoTo ERROR_B
		End If
		' Category 7 alone skips both tests, being neither above nor below 7. Example: PSW1 3 with
		' PSW2 4 goes to ERROR_B; PSW1 3 with PSW2 5 passes because 5 is not below 5.
		If Probe_type < 7 And PSW1 < 4 And PSW2 < 5 Then
			GoTo ERROR_B
		End If
		'comes here with everyone above Aqua Plus if SW is new enough so put up a message warning...
		If Probe_type > 6 Then
			'send out a command to see if the probe is not busy measuring
			If SerialPort1.IsOpen = True Then SerialPort1.DiscardInBuffer()
			If SerialPort1.IsOpen = True Then SerialPort1.DiscardOutBuffer()
			' Categories 7, 8 and 9 get two single-byte exchanges here, each of which must be
			' answered with 221 or control goes to ERROR_A; under the Resume Next still active, a
			' timed-out read leaves CHK at its previous value.
			MyControlCode_Array = New Byte() {232} 'this checks to see if the Probe is busy
			SerialPort1.Write(MyControlCode_Array, 0, 1)
			CHK = SerialPort1.ReadByte()
			If CHK = 221 Then
			Else
				GoTo ERROR_A 'timeout
			End If
			
			If SerialPort1.IsOpen = True Then SerialPort1.DiscardInBuffer()
			If SerialPort1.IsOpen = True Then SerialPort1.DiscardOutBuffer()
			MyControlCode_Array = New Byte() {255} 'turns off backdoor if busy
			SerialPort1.Write(MyControlCode_Array, 0, 1)
			CHK = SerialPort1.ReadByte()
			If CHK = 221 Then
			Else
				GoTo ERROR_A 'timeout
			End If
		End If

		'here for probes without new software compatiblity issues
		If PSW1 = 3 And PSW2 >= 5 Then
			' Dispatch: 3.5 and up with PSW1 3, or 4.0.0 to 4.0.6, give class 1 and fall into
			' LOAD1; later 4.0 builds and any 5.x give class 3 and go to LOAD5; 4.1 and up give
			' class 2 and go to LOAD4; anything else keeps class 0 and goes to LOAD8. Example: 4,
			' 0, 8 has PSW3 above 6, so class 3.
			PROBE_SW = 1
		ElseIf PSW1 = 4 And PSW2 = 0 And PSW3 < 7 Then
			PROBE_SW = 1
		ElseIf PSW1 = 4 And PSW2 = 0 And PSW3 > 6 Then
			PROBE_SW = 3
			GoTo LOAD5
		ElseIf PSW1 = 4 And PSW2 >= 1 Then
			PROBE_SW = 2
			GoTo LOAD4
		ElseIf PSW1 = 5 Then
			PROBE_SW = 3
			GoTo LOAD5
		Else
			GoTo LOAD8
		End If
' LOAD1, LOAD4 and LOAD5 differ only in the byte sent after 208 and in where a 221 reply leads:
' LOAD1 and LOAD4 continue to LOAD8, LOAD5 jumps to LOAD9. Once one of them runs, a thrown
' exception goes to ERROR_A instead of being skipped.
LOAD1:
		'here if sw version is SW ver=3.5 or greater (Apr 2012)
		On Error GoTo ERROR_A 'timeout if something goes wrong
		If SerialPort1.IsOpen = True Then SerialPort1.DiscardInBuffer()
		If SerialPort1.IsOpen = True Then SerialPort1.DiscardOutBuffer()
		MyControlCode_Array = New Byte() {208}
		SerialPort1.Write(MyControlCode_Array, 0, 1)
		MyControlCode_Array = New Byte() {1}
		SerialPort1.Write(MyControlCode_Array, 0, 1)
		CHK = SerialPort1.ReadByte()
		If CHK = 221 Then GoTo LOAD8
		' Any reply other than 221 ends at the error dialog.
		GoTo ERROR_A 'timeout
		
LOAD4:
		'here if sw version are SW ver=4.1 or greater (Oct 2012)
		On Error GoTo ERROR_A 'timeout if something goes wrong
		If SerialPort1.IsOpen = True Then SerialPort1.DiscardInBuffer()
		If SerialPort1.IsOpen = True Then SerialPort1.DiscardOutBuffer()
		MyControlCode_Array = New Byte() {208}
		SerialPort1.Write(MyControlCode_Array, 0, 1)
		MyControlCode_Array = New Byte() {2}
		SerialPort1.Write(MyControlCode_Array, 0, 1)
		CHK = SerialPort1.ReadByte()
		If CHK = 221 Then GoTo LOAD8
		GoTo ERROR_A 'timeout
		
LOAD5:
		'here if sw version are SW ver=5.1 or greater (Aug 2013)
		On Error GoTo ERROR_A 'timeout if something goes wrong
		If SerialPort1.IsOpen = True Then SerialPort1.DiscardInBuffer()
		If SerialPort1.IsOpen = True Then SerialPort1.DiscardOutBuffer()
		MyControlCode_Array = New Byte() {208}
		SerialPort1.Write(MyControlCode_Array, 0, 1)
		MyControlCode_Array = New Byte() {3}
		SerialPort1.Write(MyControlCode_Array, 0, 1)
		CHK = SerialPort1.ReadByte()
		If CHK = 221 Then GoTo LOAD9
		GoTo ERROR_A 'timeout
' Category 1 writes the command and three date bytes back to back and expects one 225 reply;
' categories above 1 wait for a 225 after the command before sending the date, then expect a
' second 225. Category 0 sends nothing here.
LOAD8:
		'here to send date to AP500/600/700/800/2000
		If PROBE_SW = 3 Then
			SEND_DATE_V5() 'this also sends coefficients to AP-Lite
		End If
		
		'here to send the date to AP-Lite/AP700-800-2000
		If Probe_type = 1 And PROBE_SW <> 3 Then
			'for the AP-Lite only
			d = Date.Now
			If SerialPort1.IsOpen = True Then SerialPort1.DiscardInBuffer()
			If SerialPort1.IsOpen = True Then SerialPort1.DiscardOutBuffer()
			
			Dim QCOMMAND() As Byte = {225}

			Dim QDAY() As Byte = {CByte(d.Day)}

			Dim QMONTH() As Byte = {CByte(d.Month)}

			' The year goes as a single byte offset from 2000, so only offsets 0 to 255 convert.
			Dim QYEAR() As Byte = {CByte(d.Year - 2000)}

			SerialPort1.Write(QCOMMAND, 0, 1)
			SerialPort1.Write(QDAY, 0, 1)
			SerialPort1.Write(QMONTH, 0, 1)
			SerialPort1.Write(QYEAR, 0, 1)
			
			CHK = SerialPort1.ReadByte()
			If CHK = 225 Then
			Else
				GoTo ERROR_A 'timeout
			End If
		ElseIf Probe_type > 1 And PROBE_SW <> 3 Then
			d = Date.Now
			If SerialPort1.IsOpen = True Then SerialPort1.DiscardInBuffer()
			If SerialPort1.IsOpen = True Then SerialPort1.DiscardOutBuffer()
			
			
			Dim QCOMMAND() As Byte = {225}
			
			SerialPort1.Write(QCOMMAND, 0, 1)
			CHK = SerialPort1.ReadByte()
			If CHK = 225 Then
			Else
				GoTo ERROR_A 'timeout
			End If
			
			Dim QDAY() As Byte = {CByte(d.Day)}

			Dim QMONTH() As Byte = {CByte(d.Month)}

			Dim QYEAR() As Byte = {CByte(d.Year - 2000)}

			SerialPort1.Write(QDAY, 0, 1)
			SerialPort1.Write(QMONTH, 0, 1)
			SerialPort1.Write(QYEAR, 0, 1)
			
			CHK = SerialPort1.ReadByte()
			If CHK = 225 Then
			Else
				GoTo ERROR_A 'timeout
			End If
		End If
' Reached from LOAD5 directly or after LOAD8; READ_CAL is always called with SerialPort1 closed.
LOAD9:
		
		If SerialPort1.IsOpen Then SerialPort1.Close()
		READ_CAL()
	End Sub
	
	''' <summary>
	''' Sends 225 and, only after a 225 reply, writes 19 bytes: day, month, year offset, the EC
	''' bytes from LSB to HSB, the six AUX pairs LSB first, then TEMP_CAL_OFFSET. A final 225 closes
	''' the port and returns; a wrong first or last reply runs the same error display as
	''' setup_comms.
	''' </summary>
	Private Sub SEND_DATE_V5()
		If PROBE_SW < 3 Then Exit Sub
		If Not SerialPort1.IsOpen = True Then SerialPort1.Open()
		d = Date.Now
		If SerialPort1.IsOpen = True Then SerialPort1.DiscardInBuffer()
		If SerialPort1.IsOpen = True Then SerialPort1.DiscardOutBuffer()
		
		Dim QCOMMAND() As Byte = {225}

		Dim QDAY() As Byte = {CByte(d.Day)}

		Dim QMONTH() As Byte = {CByte(d.Month)}

		Dim QYEAR() As Byte = {CByte(d.Year - 2000)}

		SerialPort1.Write(QCOMMAND, 0, 1)
		' This method sets no On Error, so a read timeout here passes the exception to the caller
		' instead of reaching the error display below.
		CHK = SerialPort1.ReadByte()
		If CHK <> 225 Then
		Else
			SerialPort1.Write(QDAY, 0, 1)
			SerialPort1.Write(QMONTH, 0, 1)
			SerialPort1.Write(QYEAR, 0, 1)
			Dim QECCAL_LSB() As Byte = {EC_CAL_LSB}
			Dim QECCAL_MSB() As Byte = {EC_CAL_MSB}
			Dim QECCAL_HSB() As Byte = {EC_CAL_HSB}
			Dim QAUX1_GS_LSB() As Byte = {AUX1_GS_LSB}
			Dim QAUX1_GS_MSB() As Byte = {AUX1_GS_MSB}
			
			Dim QAUX2_GS_LSB() As Byte = {AUX2_GS_LSB}
			Dim QAUX2_GS_MSB() As Byte = {AUX2_GS_MSB}
			
			Dim QAUX3_GS_LSB() As Byte = {AUX3_GS_LSB}
			Dim QAUX3_GS_MSB() As Byte = {AUX3_GS_MSB}
			
			Dim QAUX4_GS_LSB() As Byte = {AUX4_GS_LSB}
			Dim QAUX4_GS_MSB() As Byte = {AUX4_GS_MSB}
			
			Dim QAUX5_GS_LSB() As Byte = {AUX5_GS_LSB}
			Dim QAUX5_GS_MSB() As Byte = {AUX5_GS_MSB}
			
			Dim QAUX6_GS_LSB() As Byte = {AUX6_GS_LSB}
			Dim QAUX6_GS_MSB() As Byte = {AUX6_GS_MSB}
			
			Dim QTEMP_CAL_OFFSET() As Byte = {TEMP_CAL_OFFSET}
			
			' Bytes go one at a time in this fixed order with no reply between them; only the one
			' reply read after the last byte is checked.
			SerialPort1.Write(QECCAL_LSB, 0, 1)
			SerialPort1.Write(QECCAL_MSB, 0, 1)
			SerialPort1.Write(QECCAL_HSB, 0, 1)
			SerialPort1.Write(QAUX1_GS_LSB, 0, 1)
			SerialPort1.Write(QAUX1_GS_MSB, 0, 1)
			SerialPort1.Write(QAUX2_GS_LSB, 0, 1)
			SerialPort1.Write(QAUX2_GS_MSB, 0, 1)
			SerialPort1.Write(QAUX3_GS_LSB, 0, 1)
			SerialPort1.Write(QAUX3_GS_MSB, 0, 1)
			SerialPort1.Write(QAUX4_GS_LSB, 0, 1)
			SerialPort1.Write(QAUX4_GS_MSB, 0, 1)
			SerialPort1.Write(QAUX5_GS_LSB, 0, 1)
			SerialPort1.Write(QAUX5_GS_MSB, 0, 1)
			SerialPort1.Write(QAUX6_GS_LSB, 0, 1)
			SerialPort1.Write(QAUX6_GS_MSB, 0, 1)
			SerialPort1.Write(QTEMP_CAL_OFFSET, 0, 1)
			CHK = SerialPort1.ReadByte()
			If CHK = 225 Then
				SerialPort1.Close()
				Exit Sub ' If transmission completed correctly exit this code otherwise handle the error
			End If
		End If
		
		' Goes to Here If an error occurred.
		On Error Resume Next
		' Reached when either reply is not 225; Resume Next lets the cleanup continue if closing
		' the port throws, and ShowDialog blocks until the dialog is closed.
		Me.Cursor = Cursors.Arrow
		Error_box.Text = "Communications Error!"
		Error_box.Label1.Text = "There was a problem with the data transfer" & vbCrLf & vbCrLf & "Please try again"
		Connect_button.Text = "Connect to Probe"
		If SerialPort1.IsOpen Then SerialPort1.Close()
		Me.Cursor = Cursors.Arrow
		Beep()
		Error_box.ShowDialog()
		If SerialPort1.IsOpen Then SerialPort1.Close()
		Connect_button.Text = "Connect to Probe"
		Comms_Valid = 0
		Clear_all_boxes()
	End Sub
#End Region
	
End Class
