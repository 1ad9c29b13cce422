' Edits five barcode type names and a printer choice kept in Settings.ini next to the executable,
' under section BarcodeType. On load it refreshes the shared cached names, fills the printer list,
' then copies the cached values into the controls. Saving writes every control back to the file,
' reloads the cache and shows a confirmation dialog.
Imports System.Drawing.Printing
Imports Native.Ini

Namespace MainApp
Partial Class MainForm
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

        ' The cache is refreshed first so the assignments below read current file values.
        Messages.AppConstants.LoadBarcodeTypeNames()
        LoadPrinters()
        MyTextBox1.Text = Messages.AppConstants.BarcodeTypeNames.Name1
        MyTextBox2.Text = Messages.AppConstants.BarcodeTypeNames.Name2
        MyTextBox3.Text = Messages.AppConstants.BarcodeTypeNames.Name3
        MyTextBox4.Text = Messages.AppConstants.BarcodeTypeNames.Name4
        MyTextBox5.Text = Messages.AppConstants.BarcodeTypeNames.Name5
        MyComboBox1.Text = Messages.AppConstants.BarcodeTypeNames.PrinterName
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Keys Name1 to Name5 and Printer are written one call at a time.
        IniFileAccess.WriteValue(Application.StartupPath & "\Settings.ini", "BarcodeType", "Name1", MyTextBox1.Text)
        IniFileAccess.WriteValue(Application.StartupPath & "\Settings.ini", "BarcodeType", "Name2", MyTextBox2.Text)
        IniFileAccess.WriteValue(Application.StartupPath & "\Settings.ini", "BarcodeType", "Name3", MyTextBox3.Text)
        IniFileAccess.WriteValue(Application.StartupPath & "\Settings.ini", "BarcodeType", "Name4", MyTextBox4.Text)
        IniFileAccess.WriteValue(Application.StartupPath & "\Settings.ini", "BarcodeType", "Name5", MyTextBox5.Text)
        IniFileAccess.WriteValue(Application.StartupPath & "\Settings.ini", "BarcodeType", "Printer", MyComboBox1.Text)
        ' Reloading makes the cache match what was just written.
        Messages.AppConstants.LoadBarcodeTypeNames()

        Dim dialog As New Dialogs.AboutDialog("保存成功", "提示")
        dialog.ShowDialog()
    End Sub

    Private Sub LoadPrinters()
        Dim currentText As String = ""
        ' The text is kept across Items.Clear so rebuilding the list does not drop the shown
        ' printer.
        currentText = MyComboBox1.Text
        MyComboBox1.Items.Clear()
        For Each printerName As String In PrinterSettings.InstalledPrinters
            MyComboBox1.Items.Add(printerName)
        Next
        MyComboBox1.Text = currentText
    End Sub

    ''' <summary>
    ''' Closes the form just as Button2 does.
    ''' </summary>
    Private Sub Panel3_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.Close()
    End Sub

End Class
End Namespace
