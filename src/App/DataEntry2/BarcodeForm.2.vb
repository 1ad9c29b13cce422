Namespace App.DataEntry2
Partial Class BarcodeForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 删除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents MyTextBox1 As TextBoxControls.CustomTextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents MyComboBox1 As Combos.CustomComboBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    ''' <summary>
    ''' Selecting all of the text lets the next typing replace it.
    ''' </summary>
    Public Sub RefreshPreview()
        TextBox3.Focus()
        TextBox3.SelectionStart = 0
        TextBox3.SelectionLength = TextBox3.TextLength
    End Sub

    Private Sub OnPrintClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Both calls share their first three arguments. Only the last one depends on CheckBox3.
        If CheckBox3.Checked Then
            ForwardToGwDkf(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(23944), Localization.AppResources.GetString(3548))
        Else
            ForwardToGwDkf(Application.StartupPath & Localization.AppResources.GetString(3770), Localization.AppResources.GetString(6430), Localization.AppResources.GetString(23944), Localization.AppResources.GetString(3946))
        End If
    End Sub

    Private Sub ProcessRecord(ByVal record As OutboundData.OutboundRecord)
        ' The record is kept in a field because the PrintPage handler reads it from there. It has
        ' to be set before Print is called.
        _currentRecord2 = record
        TryPrintRecord()
    End Sub

    Private Sub TryPrintRecord()
        Try
            ' The printer name is applied again on every print, so a change to the shared setting
            ' takes effect on the next label.
            PrintDocument1.PrinterSettings.DefaultPageSettings.PrinterSettings.PrinterName = Messages.AppConstants.BarcodeTypeNames.PrinterName
            PrintDocument1.Print()
        Catch ex As Exception
            Dim dlg As New Global.Dialogs.AboutDialog(Localization.AppResources.GetString(23698), Localization.AppResources.GetString(3734))
            dlg.ShowDialog()
        End Try
    End Sub

    Private Sub OnPrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        DrawLabel(e)
    End Sub

    ''' <summary>
    ''' Draws each template item onto the page in template order, so later items paint over earlier
    ''' ones where they overlap.
    ''' </summary>
    Private Sub DrawLabel(ByRef e As System.Drawing.Printing.PrintPageEventArgs)
        Dim upper As Long
        Dim barcodeType As BarcodeLib.TYPE
        Dim textFormat As System.Drawing.StringFormat
        Dim textBrush As System.Drawing.SolidBrush
        Dim index As Long
        Dim kind As String
        Dim linePen As System.Drawing.Pen
        Dim textRect As System.Drawing.Rectangle
        Dim barcodeText As String
        Dim fieldText As String
        Dim fieldRect As System.Drawing.Rectangle
        Dim dlg As Global.Dialogs.AboutDialog

        upper = 0
        ' Only items 1 through upper are drawn. A template whose upper bound is 0 or less prints
        ' nothing and shows the message dialog instead.
        upper = UBound(_barcodeData.Records, 1)
        If upper > 0 Then
            barcodeType = BarcodeLib.TYPE.UNSPECIFIED
            textFormat = New System.Drawing.StringFormat()
            textBrush = New System.Drawing.SolidBrush(Color.Black)
            textFormat.Alignment = StringAlignment.Center
            textFormat.LineAlignment = StringAlignment.Center
            ' The template's page area is painted white before any item is drawn, so items land on
            ' a white background. Anything outside PageSize is left untouched.
            e.Graphics.FillRectangle(Brushes.White, New Rectangle(0, 0, _barcodeData.PageSize.Width, _barcodeData.PageSize.Height))
            ' One barcode type is used for every barcode item on the label, so changing it changes
            ' all of them.
            barcodeType = CType(27, BarcodeLib.TYPE)
            ' The encoder draws bars only. Any readable text under a barcode has to come from a
            ' separate text item in the template.
            _barcodeControl.IncludeLabel = False
            For index = 1 To upper
                kind = _barcodeData.Records(index).Kind
                ' Kind is compared with these resource strings in turn. A kind that matches none
                ' of them is skipped without notice, and the next branch's kind deliberately draws
                ' nothing.
                If kind = Localization.AppResources.GetString(23722) Then
                    linePen = New System.Drawing.Pen(Color.Black)
                    e.Graphics.DrawLine(linePen, _barcodeData.Records(index).StartPoint, _barcodeData.Records(index).EndPoint)
                ElseIf kind = Localization.AppResources.GetString(23730) Then
                    textRect = New Rectangle(_barcodeData.Records(index).Location, _barcodeData.Records(index).Size)
                    e.Graphics.DrawString(_barcodeData.Records(index).Text, _barcodeData.Records(index).Font, textBrush, textRect, textFormat)
                ElseIf kind = Localization.AppResources.GetString(23742) Then
                    barcodeText = ""
                    barcodeText = ResolveFieldValue(CType(_currentRecord2, OutboundData.OutboundRecord), _barcodeData.Records(index).FieldName)
                    ' An empty value draws no barcode at all. The value is trimmed first, and the
                    ' image is sized to the item's width and height from the template.
                    If barcodeText <> "" Then
                        e.Graphics.DrawImage(_barcodeControl.Encode(barcodeType, Trim(barcodeText), Color.Black, Color.White, _barcodeData.Records(index).Size.Width, _barcodeData.Records(index).Size.Height), _barcodeData.Records(index).Location)
                    End If
                ElseIf kind = Localization.AppResources.GetString(23754) Then
                ElseIf kind = Localization.AppResources.GetString(23766) Then
                    fieldText = ""
                    ' Unlike ResolveFieldValue, which maps this same field name to ServerTime, a
                    ' text item with this name prints the current clock time.
                    If _barcodeData.Records(index).FieldName <> Localization.AppResources.GetString(23778) Then
                        fieldText = ResolveFieldValue(CType(_currentRecord2, OutboundData.OutboundRecord), _barcodeData.Records(index).FieldName)
                    Else
                        fieldText = Format(Now, Localization.AppResources.GetString(3630))
                    End If
                    ' An empty value leaves the item's area blank.
                    If fieldText <> "" Then
                        fieldRect = New Rectangle(_barcodeData.Records(index).Location, _barcodeData.Records(index).Size)
                        e.Graphics.DrawString(fieldText, _barcodeData.Records(index).Font, textBrush, fieldRect, textFormat)
                    End If
                ElseIf kind = Localization.AppResources.GetString(11696) Then
                    ' Picture items without an image are skipped, so no empty frame is drawn.
                    If _barcodeData.Records(index).Picture IsNot Nothing Then
                        e.Graphics.DrawImage(_barcodeData.Records(index).Picture, New Rectangle(_barcodeData.Records(index).Location, _barcodeData.Records(index).Size))
                    End If
                End If
            Next
        Else
            dlg = New Global.Dialogs.AboutDialog(Localization.AppResources.GetString(23790), Localization.AppResources.GetString(3734))
            dlg.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Maps a template field name to a value from the record or from shared settings. An unknown
    ''' name returns "", which the drawing code treats as "draw nothing".
    ''' </summary>
    Private Function ResolveFieldValue(ByVal record As OutboundData.OutboundRecord, ByVal fieldName As String) As String
        Dim result As String
        Dim shipDate As DateTime
        If fieldName = Localization.AppResources.GetString(18234) Then
            result = GetOrderNo(record).ToString()
        ElseIf fieldName = Localization.AppResources.GetString(18222) Then
            shipDate = GetShipDate(record)
            ' This uses the default DateTime format of the current culture, not the 3630 format
            ' used for the date fields.
            result = shipDate.ToString()
        ElseIf fieldName = Localization.AppResources.GetString(18250) Then
            result = GetRecordBinLocation(record).ToString()
        ElseIf fieldName = Localization.AppResources.GetString(18258) Then
            result = GetRecordSalesmanName(record).ToString()
        ElseIf fieldName = Localization.AppResources.GetString(18272) Then
            result = GetRecordSalesmanId(record).ToString()
        ElseIf fieldName = Localization.AppResources.GetString(4370) Then
            result = GetIssueDescription(record).ToString()
        ElseIf fieldName = Localization.AppResources.GetString(23778) Then
            result = Format(Messages.AppConstants.ServerTime, Localization.AppResources.GetString(3630)).ToString()
        ElseIf fieldName = Localization.AppResources.GetString(23808) Then
            result = Messages.AppConstants.BarcodeTypeNames.Name1
        ElseIf fieldName = Localization.AppResources.GetString(23820) Then
            result = Messages.AppConstants.BarcodeTypeNames.Name2
        ElseIf fieldName = Localization.AppResources.GetString(23830) Then
            result = Messages.AppConstants.BarcodeTypeNames.Name3
        ElseIf fieldName = Localization.AppResources.GetString(23842) Then
            result = Messages.AppConstants.BarcodeTypeNames.Name4
        ElseIf fieldName = Localization.AppResources.GetString(23854) Then
            result = Messages.AppConstants.BarcodeTypeNames.Name5
        Else
            result = ""
        End If
        Return result
    End Function

    Private Sub OnSettingsChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        MyTextBox1.Text = Format(ParseNumber(Messages.AppConstants.Value), Localization.AppResources.GetString(23862))
    End Sub

    Private Sub OnProgressTick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This runs on every tick, so the checkbox state is picked up within one tick. The
        ' interval is reset to 100 each time.
        If CheckBox2.Checked Then
            GetHostedComponent(Me).Enabled = True
            GetHostedComponent(Me).Interval = 100
        Else
            GetHostedComponent(Me).Enabled = False
        End If
    End Sub

    Friend Shared Sub RunApplication()
        AppServices.AppBootstrap.rdt()
    End Sub
End Class
End Namespace
