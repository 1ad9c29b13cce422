' Settings form that loads values from an INI file in the application's startup folder, shows
' them, and writes them back. Every key sits in one section, and every checkbox is stored as one
' of two resource strings. CheckBox1, CheckBox2 and the two file paths are written the moment they
' change. The number and text boxes and CheckBox3/CheckBox4 are written only by SaveValues, after
' which Messages.AppConstants is reloaded so the rest of the program sees the new values. The
' remaining buttons pass straight through to LicenseChecker routines, some of them only when
' online.
Namespace App.Configuration
Partial Friend Class SettingsForm
#Region "成员变量"
    ''' <summary>
    ''' Raw strings read from the INI file during Load. They are used only to set the initial
    ''' control state and are never written back from here.
    ''' </summary>
    Private checkBox1Setting As String
    Private textBox1Setting As String
    Private checkBox2Setting As String
    Private textBox2Setting As String
#End Region

#Region "事件"
    Private Sub SettingsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The missing-key default is an empty string, so an absent key leaves its checkbox
        ' unchecked and its text box blank.
        checkBox1Setting = Native.Ini.IniFileAccess.ReadValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(8828), "")
        textBox1Setting = Native.Ini.IniFileAccess.ReadValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(8854), "")
        checkBox2Setting = Native.Ini.IniFileAccess.ReadValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(8874), "")
        textBox2Setting = Native.Ini.IniFileAccess.ReadValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(8902), "")
        ' Only an exact match with resource string 3548 counts as checked; any other value,
        ' including empty, unchecks the box. Setting Checked raises CheckedChanged when the value
        ' actually changes, which immediately writes the marker back to the file.
        If checkBox1Setting = Localization.AppResources.GetString(3548) Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
        If checkBox2Setting = Localization.AppResources.GetString(3548) Then
            CheckBox2.Checked = True
        Else
            CheckBox2.Checked = False
        End If
        ' Assigning TextBox text writes nothing to the INI file; the paths are persisted only by
        ' Button1/Button2.
        TextBox1.Text = textBox1Setting
        TextBox2.Text = textBox2Setting
        ' This runs before ShowValues and the EntryMode and VerifyItemFlag checks, which read Messages.AppConstants.
        Messages.AppConstants.LoadScanStationSettings()
        ShowValues()
        ' Unlike CheckBox1/CheckBox2, these two boxes are set from the reloaded AppConstants
        ' values rather than from direct file reads, using the same 3548 marker test.
        If Messages.AppConstants.EntryMode = Localization.AppResources.GetString(3548) Then
            CheckBox3.Checked = True
        Else
            CheckBox3.Checked = False
        End If
        If Messages.AppConstants.VerifyItemFlag = Localization.AppResources.GetString(3548) Then
            CheckBox4.Checked = True
        Else
            CheckBox4.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Browses for a file and stores its full path under key 8854, paired with TextBox1. The path
    ''' is written at once, without waiting for Button7.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim SearchPath As New OpenFileDialog
        SearchPath.Filter = Localization.AppResources.GetString(47234)
        SearchPath.ShowDialog()
        ' The dialog result is not checked; a cancelled dialog leaves FileName empty, so nothing
        ' is written and TextBox1 keeps its old text.
        If SearchPath.FileName <> "" Then
            Native.Ini.IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(8854), SearchPath.FileName)
            TextBox1.Text = SearchPath.FileName
        End If
    End Sub

    ''' <summary>
    ''' Same as Button1_Click but for key 8902 and TextBox2.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim SearchPath As New OpenFileDialog
        SearchPath.Filter = Localization.AppResources.GetString(47234)
        SearchPath.ShowDialog()
        If SearchPath.FileName <> "" Then
            Native.Ini.IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(8902), SearchPath.FileName)
            TextBox2.Text = SearchPath.FileName
        End If
    End Sub

    ''' <summary>
    ''' Writes 3548 when checked and 3946 when unchecked, matching the test used in Load. This also
    ''' runs when Load sets Checked.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            Native.Ini.IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(8828), Localization.AppResources.GetString(3548))
        Else
            Native.Ini.IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(8828), Localization.AppResources.GetString(3946))
        End If
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked Then
            Native.Ini.IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(8874), Localization.AppResources.GetString(3548))
        Else
            Native.Ini.IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(8874), Localization.AppResources.GetString(3946))
        End If
    End Sub

    ''' <summary>
    ''' ValidateEntry runs first, and only when online; ValidateCredentials runs in every case,
    ''' online or not.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Messages.AppConstants.IsOnline Then
            ak.LicenseChecker.ValidateEntry()
        End If
        ak.LicenseChecker.ValidateCredentials()
    End Sub

    ''' <summary>
    ''' Same order as Button3_Click, ending in ValidateLicense instead of ValidateCredentials.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If Messages.AppConstants.IsOnline Then
            ak.LicenseChecker.ValidateEntry()
        End If
        ak.LicenseChecker.ValidateLicense()
    End Sub

    ''' <summary>
    ''' Does nothing when offline. Button5_Click performs the same call.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If Messages.AppConstants.IsOnline Then
            ak.LicenseChecker.ValidateNetwork()
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Messages.AppConstants.IsOnline Then
            ak.LicenseChecker.ValidateNetwork()
        End If
    End Sub

    ''' <summary>
    ''' Copies the current AppConstants values into the text boxes; the two lengths are converted
    ''' with CStr for display.
    ''' </summary>
    Private Sub ShowValues()
        TextBox3.Text = CStr(Messages.AppConstants.OperatorCodeLength)
        TextBox5.Text = CStr(Messages.AppConstants.LocationCodeLength)
        TextBox6.Text = Messages.AppConstants.TextSetting
    End Sub

    Private Sub SaveValues()
        ' Val reads only the leading numeric part of the text and gives 0 when there is none, so
        ' "12ab" is stored as "12" and "abc" as "0".
        Native.Ini.IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(6446), CStr(Val(TextBox3.Text)))
        Native.Ini.IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(6478), CStr(Val(TextBox5.Text)))
        Native.Ini.IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(6512), TextBox6.Text)
        ' IIf evaluates both resource lookups and returns Object, hence the CStr; the stored value
        ' is 3548 when checked and 3946 when not.
        Native.Ini.IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(6542), CStr(IIf(CheckBox3.Checked, Localization.AppResources.GetString(3548), Localization.AppResources.GetString(3946))))
        Native.Ini.IniFileAccess.WriteValue(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(6578), CStr(IIf(CheckBox4.Checked, Localization.AppResources.GetString(3548), Localization.AppResources.GetString(3946))))
        ' This follows the writes, so later reads of Messages.AppConstants come after the new values are
        ' in the file.
        Messages.AppConstants.LoadScanStationSettings()
    End Sub

    ''' <summary>
    ''' Saves first, so the stored values and AppConstants are updated before the dialog appears.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        SaveValues()
        Dim dialog As New Global.Dialogs.AboutDialog(Localization.AppResources.GetString(46406), Localization.AppResources.GetString(3734))
        dialog.ShowDialog()
    End Sub

    ''' <summary>
    ''' Closes without calling SaveValues, so unsaved edits to TextBox3, TextBox5, TextBox6,
    ''' CheckBox3 and CheckBox4 are dropped. CheckBox1, CheckBox2 and the paths were already
    ''' written.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Me.Close()
    End Sub
#End Region
End Class
End Namespace
