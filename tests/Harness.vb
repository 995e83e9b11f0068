' Test helpers. Ui runs Form1, created as the program creates it (My.Forms' default instance), on
' the tests' UI thread and answers the program's dialogs; ProbeStandIn starts the probe
' stand-in from stubs/ behind socat on /dev/ttyUSB0 with a settings file of the test's own.

''' <summary>
''' Answers every dialog the program opens, from a timer that ticks inside their modal loops, and
''' keeps what each one said as "Title|Text".
''' </summary>
Public Class Dialogs
    Implements IDisposable
    Public ReadOnly Seen As New List(Of String)
    Public WarningAnswer As DialogResult = DialogResult.OK
    ''' <summary>The path typed into the next file dialog; Nothing cancels it.</summary>
    Public SaveAs As String
    Private WithEvents Poll As New System.Windows.Forms.Timer With {.Interval = 50}
    Private ReadOnly Answered As New HashSet(Of Form)
    Private ReadOnly Watched As New HashSet(Of Form)

    Public Sub New()
        Poll.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Poll.Stop()
        Poll.Dispose()
    End Sub

    Public ReadOnly Property Last As String
        Get
            Return If(Seen.Count = 0, "", Seen(Seen.Count - 1))
        End Get
    End Property

    Private Sub Poll_Tick(sender As Object, e As EventArgs) Handles Poll.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            ' Mono keeps a dialog's last DialogResult when it is shown again, so answered dialogs
            ' are remembered until they are hidden.
            If Not f.Visible OrElse Not Answered.Add(f) Then Continue For
            If Watched.Add(f) Then AddHandler f.VisibleChanged, Sub(s, args) If Not DirectCast(s, Form).Visible Then Answered.Remove(DirectCast(s, Form))
            If TypeOf f Is Error_box Then
                Seen.Add(f.Text & "|" & DirectCast(f, Error_box).Label1.Text)
                DirectCast(f, Error_box).OK_Button.PerformClick()
            ElseIf TypeOf f Is Warning_Box Then
                Seen.Add(f.Text & "|" & DirectCast(f, Warning_Box).Label1.Text)
                With DirectCast(f, Warning_Box)
                    If WarningAnswer = DialogResult.Cancel Then .Cancel_Button.PerformClick() Else .OK_Button.PerformClick()
                End With
            ElseIf TypeOf f Is file_open_error Then
                Seen.Add(f.Text & "|" & DirectCast(f, file_open_error).Label1.Text)
                DirectCast(f, file_open_error).OK_Button.PerformClick()
            ElseIf f.GetType().FullName.StartsWith("System.Windows.Forms.CommonDialog") Then
                AnswerFileDialog(f)
            End If
        Next
    End Sub

    ''' <summary>Types SaveAs into Mono's own file dialog form and accepts it, or cancels it.</summary>
    Private Sub AnswerFileDialog(f As Form)
        Seen.Add("FileDialog|" & f.Text)
        Dim path = SaveAs
        SaveAs = Nothing
        Dim buttons = AllControls(f).OfType(Of Button)().ToList()
        If path Is Nothing Then
            buttons.First(Function(b) b.Text.Contains("Cancel")).PerformClick()
            Return
        End If
        AllControls(f).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
        buttons.First(Function(b) b.Text.Contains("Save") OrElse b.Text.Contains("Open")).PerformClick()
    End Sub

    Private Shared Iterator Function AllControls(parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each inner In AllControls(c)
                Yield inner
            Next
        Next
    End Function
End Class

Public Module Ui
    Private CurrentDialogs As Dialogs

    Private ReadOnly Work As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private UiThread As Thread

    ''' <summary>
    ''' Shows the program's main form, a new one each time, on the one UI thread that all tests
    ''' share (Mono's modal loops stop working on a second UI thread), and runs body on it; the
    ''' form is disposed afterwards, so its closing handler's save prompt is not raised.
    ''' </summary>
    Public Sub Run(body As Action(Of Form1, Dialogs))
        If UiThread Is Nothing Then
            UiThread = New Thread(Sub()
                                      For Each item In Work.GetConsumingEnumerable()
                                          item()
                                      Next
                                  End Sub) With {.IsBackground = True}
            UiThread.SetApartmentState(ApartmentState.STA)
            UiThread.Start()
        End If
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim()
            Work.Add(
                Sub()
                    Dim form As Form1 = Nothing
                    Dim dialogs As Dialogs = Nothing
                    Try
                        dialogs = New Dialogs()
                        CurrentDialogs = dialogs
                        form = WindowsApplication1.My.MyProject.Forms.Form1
                        form.Show()
                        Application.DoEvents()
                        body(form, dialogs)
                    Catch ex As Exception
                        failure = ex
                    Finally
                        If form IsNot Nothing Then
                            form.Timer1.Stop()
                            form.Timer2.Stop()
                            If form.SerialPort1.IsOpen Then form.SerialPort1.Close()
                            form.Dispose()
                        End If
                        If dialogs IsNot Nothing Then dialogs.Dispose()
                        done.Set()
                    End Try
                End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>Pumps the UI thread's messages until condition holds, or fails after seconds.</summary>
    Public Sub WaitFor(condition As Func(Of Boolean), Optional seconds As Double = 30, Optional what As String = "")
        Dim limit = Date.Now.AddSeconds(seconds)
        While Not condition()
            If Date.Now > limit Then Throw New TimeoutException("Timed out waiting for " & what & "; dialogs: " & String.Join(" // ", CurrentDialogs.Seen))
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Clicks a calibration button and returns what the dialog at its end said.</summary>
    Public Function Calibrate(button As Button, dialogs As Dialogs) As String
        Dim before = dialogs.Seen.Count
        button.PerformClick()
        Ui.WaitFor(Function() dialogs.Seen.Count > before AndAlso Not dialogs.Last.Contains("Warning!|"), 30, button.Name)
        Return dialogs.Last
    End Function

    Public Sub Pump(seconds As Double)
        Dim limit = Date.Now.AddSeconds(seconds)
        While Date.Now < limit
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Connects as a user does and waits for the first reading; the ticks are made faster.</summary>
    Public Sub Connect(form As Form1)
        form.Connect_button.PerformClick()
        Assert.Equal("Disconnect Probe", form.Connect_button.Text)
        form.Timer1.Interval = 200
        WaitFor(Function() form.Connect_button.Text = "Disconnect", 10, "the first reading")
    End Sub
End Module

''' <summary>
''' The probe stand-in (stubs/ProbeStandIn) behind socat on /dev/ttyUSB0, reading a settings file
''' made from stubs/probe.ini with the test's own values over it.
''' </summary>
Public Class ProbeStandIn
    Implements IDisposable

    Public Const Port As String = "/dev/ttyUSB0"
    Public ReadOnly IniPath As String = Path.Combine(Path.GetTempPath(), "probe-" & Guid.NewGuid().ToString("N") & ".ini")
    Private ReadOnly Settings As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Socat As Process

    Public Shared ReadOnly Property Root As String
        Get
            Dim dir = AppDomain.CurrentDomain.BaseDirectory
            While Not Directory.Exists(Path.Combine(dir, "stubs"))
                dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
            End While
            Return dir
        End Get
    End Property

    Public Sub New(ParamArray values() As String)
        For Each line In File.ReadAllLines(Path.Combine(Root, "stubs", "probe.ini"))
            If line.Contains("=") AndAlso Not line.TrimStart().StartsWith("#") Then
                Settings(line.Split("="c)(0).Trim()) = line.Substring(line.IndexOf("="c) + 1).Split("#"c)(0).Trim()
            End If
        Next
        SetValues(values)
        If File.Exists(Port) Then File.Delete(Port)
        Dim exe = Path.Combine(Root, "stubs", "ProbeStandIn", "bin", "ProbeStandIn.exe")
        Socat = Process.Start(New ProcessStartInfo("socat", "PTY,link=" & Port & ",raw,echo=0 EXEC:""mono " & exe & " " & IniPath & """") With {.UseShellExecute = False})
        Dim limit = Date.Now.AddSeconds(15)
        While Not Answers()
            If Date.Now > limit Then Throw New TimeoutException("the probe stand-in did not start")
            Thread.Sleep(200)
        End While
    End Sub

    ''' <summary>Rewrites the settings file; the stand-in reads it again at each request.</summary>
    Public Sub SetValues(ParamArray values() As String)
        For Each v In values
            Settings(v.Split("="c)(0)) = v.Substring(v.IndexOf("="c) + 1)
        Next
        File.WriteAllLines(IniPath, Settings.Select(Function(p) p.Key & "=" & p.Value))
    End Sub

    ''' <summary>True once the stand-in answers an identify (a silent one: once its port is there).</summary>
    Private Function Answers() As Boolean
        If Not File.Exists(Port) Then Return False
        If Settings("Silent") = "1" Then Thread.Sleep(1500) : Return True
        Try
            Using sp As New System.IO.Ports.SerialPort(Port)
                sp.ReadTimeout = 3000
                sp.Open()
                sp.Write(New Byte() {209}, 0, 1)
                For i = 1 To 13
                    sp.ReadByte()
                Next
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Socat.Kill()
            Socat.WaitForExit(5000)
        Catch ex As InvalidOperationException
        End Try
        If File.Exists(Port) Then File.Delete(Port)
        File.Delete(IniPath)
    End Sub
End Class
