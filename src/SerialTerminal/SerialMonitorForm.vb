' Lets the user choose serial port settings, keep them in an INI file under the application's
' startup folder, and take one reading from the port. On load the form lists the ports, fills the
' controls from the INI file and applies them to SerialPort1. Button3 or Connect opens the port if
' needed, arms xunhuan and starts Timer1 as a timeout. The next data burst goes to ReadData on the
' UI thread, which shows the raw text and the parsed value, and Timer1_Tick disarms with a fixed
' message if nothing arrives first.
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports Native.Ini
Namespace SerialTerminal
Partial Class SerialMonitorForm
    <DllImport("user32.dll", EntryPoint:="ReleaseCapture")>
    Public Shared Function ReleaseCapture() As Boolean
    End Function
    <DllImport("user32.dll", EntryPoint:="SendMessage")>
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function
    Dim Con, SQL, Rs, Cmd, Adp, Tbl
    ''' <summary>
    ''' Armed flag: set by Button3 or Connect, and cleared by ReadData or Timer1_Tick. While it is
    ''' false, incoming data is discarded.
    ''' </summary>
    Dim xunhuan As Boolean

    ''' <summary>
    ''' Left-button drag moves the borderless form. A maximized window stays put.
    ''' </summary>
    Private Sub LoadDesigns(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Left And Not (Me.WindowState = FormWindowState.Maximized) Then
            DragWindow()
        End If
    End Sub

    ''' <summary>
    ''' Mouse capture is released first so the message reaches Windows as a non-client left-button
    ''' press on the caption (WM_NCLBUTTONDOWN with HTCAPTION). Windows then runs its own move loop
    ''' until the button is released.
    ''' </summary>
    Private Sub DragWindow()
        ReleaseCapture()
        SendMessage(Me.Handle, &HA1, 2, 0)
    End Sub

    '用户主动点击窗口上的关闭按钮后，在窗口关闭前完成串口的关闭。 
    Private Sub Me_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A failing Close is swallowed so the form still closes.
        Try
            SerialPort1.Close()
        Catch
            Exit Sub
        End Try
    End Sub

    Private Sub SerialMonitorForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Ports are listed only here, so a device plugged in later shows up only after the form is
        ' reopened.
        Dim ports As String() = SerialPort.GetPortNames()
        portnamebox.Items.Clear()
        For Each sp As String In ports
            portnamebox.Items.Add(sp)
        Next
        ' Stored settings must be in the controls before ConfigurePort reads them back into
        ' SerialPort1.
        LoadSettings()
        ConfigurePort()
        Me.Show()
    End Sub

    ''' <summary>
    ''' Every key comes from the same file and section, with an empty default. RadioButton1 is
    ''' checked only on an exact match, so a missing key selects RadioButton2.
    ''' </summary>
    Private Sub LoadSettings()
        '数据获取
        If IniFileAccess.ReadValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(3796), Localization.AppResources.GetString(3822), "") = Localization.AppResources.GetString(3548) Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        portnamebox.Text = IniFileAccess.ReadValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(3796), Localization.AppResources.GetString(3836), "")
        baudratebox.Text = IniFileAccess.ReadValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(3796), Localization.AppResources.GetString(3856), "")
        ComboBox1.Text = IniFileAccess.ReadValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(3796), Localization.AppResources.GetString(3872), "")
        ComboBox2.Text = IniFileAccess.ReadValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(3796), Localization.AppResources.GetString(3892), "")
        ComboBox3.Text = IniFileAccess.ReadValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(3796), Localization.AppResources.GetString(3916), "")
    End Sub

    ''' <summary>
    ''' Applies the shown port settings to SerialPort1 as the main window does; stop bits and parity
    ''' are the numeric values of their enums. Empty or bad values leave the rest unapplied.
    ''' </summary>
    Private Sub ConfigurePort()
        ' Steps run in order and the first exception ends them. Val takes leading digits, so "9600
        ' bps" gives 9600, but CInt("8 bits") throws. An empty baud text gives 0, which the
        ' BaudRate setter rejects, so nothing is applied.
        Try
            SerialPort1.BaudRate = CInt(Val(baudratebox.Text))
            SerialPort1.PortName = portnamebox.Text
            SerialPort1.DataBits = CInt(ComboBox1.Text)
            SerialPort1.StopBits = CType(CInt(ComboBox2.Text), StopBits)
            SerialPort1.Parity = CType(CInt(ComboBox3.Text), Parity)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes the same keys that LoadSettings reads. The radio choice is stored as one of two
    ''' resource strings.
    ''' </summary>
    Private Sub SaveSettings()
        If RadioButton1.Checked Then
            IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(3796), Localization.AppResources.GetString(3822), Localization.AppResources.GetString(3548))
        Else
            IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(3796), Localization.AppResources.GetString(3822), Localization.AppResources.GetString(3946))
        End If
        IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(3796), Localization.AppResources.GetString(3836), portnamebox.Text)
        IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(3796), Localization.AppResources.GetString(3856), baudratebox.Text)
        IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(3796), Localization.AppResources.GetString(3872), ComboBox1.Text)
        IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(3796), Localization.AppResources.GetString(3892), ComboBox2.Text)
        IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(3796), Localization.AppResources.GetString(3916), ComboBox3.Text)
    End Sub

    Private Sub Button2_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles Button2.Click
        ' Only persists the values. SerialPort1 keeps its current settings until the form is
        ' loaded again.
        SaveSettings()
    End Sub

    ''' <summary>
    ''' Runs on a worker thread, so the read is handed to the UI thread with BeginInvoke: waiting
    ''' for it with Invoke would hang a close of the port on the UI thread, which waits for this
    ''' thread. It reads only while xunhuan is armed. Disarming at the end of the read and stopping
    ''' Timer1 in it means only the first burst after arming is shown.
    ''' </summary>
    Public Sub OnDataReceived(sender As Object, e As SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        If xunhuan Then
            ' Control.BeginInvoke passes the form as sender and EventArgs.Empty to an EventHandler
            ' called without arguments.
            Me.BeginInvoke(New EventHandler(AddressOf ReadData))
        ElseIf SerialPort1.IsOpen Then
            ' Data that arrives while nobody is waiting is dropped rather than shown by a later
            ' read. An event still pending when the port was closed has nothing to drop.
            SerialPort1.DiscardInBuffer()
        End If
    End Sub

    Private Sub ReadData(e As Object, o As EventArgs)
        Dim line As String
        ' The timeout is stopped before the 100 ms sleep blocks the UI thread, so Timer1_Tick
        ' cannot overwrite the result.
        Timer1.Enabled = False
        Try
            ' A read handed over just before the window closed its port finds it closed.
            If SerialPort1.IsOpen AndAlso SerialPort1.BytesToRead > 0 Then
                '判断是否读到数据
                System.Threading.Thread.Sleep(100) '延时保证存储完整
                ' Everything buffered after the wait is taken in one read, and anything arriving
                ' just after is dropped. Further calls already queued find an empty buffer and
                ' only clear the flag again.
                line = SerialPort1.ReadExisting().ToString()
                SerialPort1.DiscardInBuffer()
                receivebox.Text = line
                receivebytes.Text = ParseReading(line)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ' Disarms even when nothing was read or the read failed, so the next Button3 click can arm
        ' again.
        xunhuan = False
    End Sub

    ''' <summary>
    ''' The whole text is reversed and split on '='. The first piece that contains the marker and is
    ''' exactly 7 characters long becomes the result. For example, a piece starting "012.3" followed
    ''' by non-numeric characters gives Val 12.3 and returns "12.3". The value is also stored in
    ''' Messages.AppConstants.ScaleReading for other code to read.
    ''' </summary>
    Private Function ParseReading(ByVal data As String) As String
        Dim st() As String
        Dim value As Double
        Try
            data = StrReverse(data)
            st = data.Split(New Char() {"="c})
            For i As Long = 0 To st.Length - 1
                If InStr(st(i), Localization.AppResources.GetString(3940)) > 0 Then
                    If st(i).Length = 7 Then
                        value = Val(st(i))
                        Messages.AppConstants.ScaleReading = value.ToString()
                        value = Val(st(i))
                        Return value.ToString()
                    End If
                End If
            Next
            ' Returned when no piece qualifies, as well as on an exception.
            Return Localization.AppResources.GetString(3946)
        Catch ex As Exception
            Return Localization.AppResources.GetString(3946)
        End Try
    End Function

    ''' <summary>
    ''' Fires only if no read stopped the timer first. Data arriving after this is discarded by
    ''' OnDataReceived.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal e As Object, ByVal o As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        xunhuan = False
        receivebytes.Text = Localization.AppResources.GetString(46940)
    End Sub

    Private Sub Button3_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles Button3.Click
        Try
            ' Clicks while already armed do nothing, so a pending wait is not restarted.
            If xunhuan = False Then
                If SerialPort1.IsOpen Then
                    xunhuan = True
                    Me.Timer1.Enabled = True
                Else
                    Try
                        SerialPort1.Open()
                        Dim isopen As Boolean = SerialPort1.IsOpen
                        ' Arms only when the port really opened. An open failure is shown in a
                        ' message box and leaves the flag false.
                        If isopen Then
                            xunhuan = True
                            Timer1.Enabled = True
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same arming as Button3 but silent: every failure is swallowed, so the caller cannot tell
    ''' whether a reading is pending.
    ''' </summary>
    Public Sub Connect()
        Try
            If xunhuan = False Then
                If SerialPort1.IsOpen Then
                    xunhuan = True
                    Me.Timer1.Enabled = True
                Else
                    Try
                        SerialPort1.Open()
                        Dim isopen As Boolean = SerialPort1.IsOpen
                        If isopen Then
                            xunhuan = True
                            Timer1.Enabled = True
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CloseButton_Click(ByVal e As Object, ByVal o As System.EventArgs)
        ' Closing raises FormClosing, which closes the port in Me_Closing.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Empty: the radio choice matters only when SaveSettings stores it.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal e As Object, ByVal o As System.EventArgs) Handles RadioButton1.CheckedChanged

    End Sub

End Class
End Namespace
