' Dialog that loads five saved entry fields from an INI file under the application's startup path
' (section "cygl") and saves them back. CommandLink1 validates, hands the trimmed values to the
' data layer, then tries to open the connection on a BackgroundWorker. Its completion handler
' saves the values and shows a message, or shows a resource message on failure. CommandLink2 hands
' the values over and saves them straight away, with no connection attempt. The Ok flag carries
' the worker's result from DoWork to RunWorkerCompleted.
Namespace Configuration.Dialogs
Friend Class SetupDialog
    ''' <summary>
    ''' Written on the worker thread in DoWork and read in RunWorkerCompleted; CommandLink1 resets
    ''' it to False before each run.
    ''' </summary>
    Private Ok As Boolean
    Private reserved As Long

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        ' Every read and write uses the same path (startup path plus resource 31540), the same
        ' section, and one key per text box; a missing key loads as empty text.
        Me.TextBox1.Text = Native.Ini.IniFileAccess.ReadValue(Application.StartupPath & Localization.AppResources.rbj(31540), "cygl", "jjr", "")
        Me.TextBox2.Text = Native.Ini.IniFileAccess.ReadValue(Application.StartupPath & Localization.AppResources.rbj(31540), "cygl", "sjr", "")
        Me.TextBox3.Text = Native.Ini.IniFileAccess.ReadValue(Application.StartupPath & Localization.AppResources.rbj(31540), "cygl", "phone", "")
        Me.TextBox5.Text = Native.Ini.IniFileAccess.ReadValue(Application.StartupPath & Localization.AppResources.rbj(31540), "cygl", "yundanhao", "")
        ' The weight value is read through DecryptValue and written through ConcatenateValues, both
        ' with resource 32184; change the two calls together or saved values will not load back.
        Me.TextBox4.Text = Messages.AppConstants.DecryptValue(Native.Ini.IniFileAccess.ReadValue(Application.StartupPath & Localization.AppResources.rbj(31540), "cygl", "weight", ""), Localization.AppResources.rbj(32184))
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Runs off the UI thread, so it only stores the TryOpen result and touches no controls.
        Ok = CType(Messages.AppConstants.SetupConnection, DataAccess.ConnectionManager).TryOpen()
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Raised after DoWork returns, on the thread that started the worker, so it can show
        ' dialogs.
        If Ok = True Then
            ' Values are saved only when TryOpen returned True; a failed attempt leaves the INI
            ' file as it was.
            WriteInputLog()
            Me.Focus()
            Dim kjfk As New Global.Dialogs.AboutDialog("修改快件成功！", "提示信息")
            kjfk.ShowDialog()
            Return
        End If
        Me.Focus()
        Dim kjfk1 As New Global.Dialogs.AboutDialog(Localization.AppResources.rbj(32216), "提示信息")
        kjfk1.TopMost = True
        kjfk1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Each field is trimmed before it is written. An exception stops the remaining writes, keeps
    ''' the keys already written, and is discarded, so callers go on to their message dialog.
    ''' </summary>
    Public Sub WriteInputLog()
        Try
            Native.Ini.IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.rbj(31540), "cygl", "jjr", Trim(Me.TextBox1.Text))
            Native.Ini.IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.rbj(31540), "cygl", "sjr", Trim(Me.TextBox2.Text))
            Native.Ini.IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.rbj(31540), "cygl", "phone", Trim(Me.TextBox3.Text))
            Native.Ini.IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.rbj(31540), "cygl", "yundanhao", Trim(Me.TextBox5.Text))
            Native.Ini.IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.rbj(31540), "cygl", "weight", Messages.AppConstants.ConcatenateValues(Trim(Me.TextBox4.Text), Localization.AppResources.rbj(32184)))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CommandLink1_Click(sender As Object, e As EventArgs) Handles CommandLink1.Click
        ' When validation fails, the handler returns without passing values on or starting the
        ' worker.
        If validator1.Validate() = True Then
            Ok = False
            Try
                CType(Messages.AppConstants.SetupConnection, DataAccess.ConnectionManager).IsOpen()
            Catch ex As Exception
            End Try
            ' The data layer gets the weight as typed; only the INI copy goes through ConcatenateValues.
            CType(CType(Messages.AppConstants.SetupConnection, DataAccess.ConnectionManager).SqlProvider, dw.ReportSender).conect(Trim(Me.TextBox1.Text), Trim(Me.TextBox2.Text), Trim(Me.TextBox3.Text), Trim(Me.TextBox4.Text), Trim(Me.TextBox5.Text))
            BackgroundWorker1.WorkerReportsProgress = True
            BackgroundWorker1.WorkerSupportsCancellation = True
            ' A second click while the worker is running still passes the new values to conect,
            ' but starts no second run; the running one reports its result.
            If Not BackgroundWorker1.IsBusy Then
                Me.BackgroundWorker1.RunWorkerAsync()
            End If
        Else
            Return
        End If
    End Sub

    Private Sub CommandLink2_Click(sender As Object, e As EventArgs) Handles CommandLink2.Click
        If validator1.Validate() = True Then
            ' Unlike CommandLink1, this saves the inputs at once, whether or not a connection can
            ' be opened.
            CType(CType(Messages.AppConstants.SetupConnection, DataAccess.ConnectionManager).SqlProvider, dw.ReportSender).conect(Trim(Me.TextBox1.Text), Trim(Me.TextBox2.Text), Trim(Me.TextBox3.Text), Trim(Me.TextBox4.Text), Trim(Me.TextBox5.Text))
            WriteInputLog()
            Dim kjfk As New Global.Dialogs.AboutDialog(Localization.AppResources.rbj(32236), "提示信息")
            kjfk.ShowDialog()
        Else
            Return
        End If
    End Sub

End Class
End Namespace
