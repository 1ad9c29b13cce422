Imports System.Drawing.Printing

Namespace App.DataEntry
    Partial Friend Class DataEntryForm
        Inherits System.Windows.Forms.Form

        Private _currentRecord As Object

        Private Sub OnValidateClick(ByVal sender As Object, ByVal e As EventArgs)
            If IsChecked(GetFirstCheckBox(Me)) Then
                ' The date picker is usable only while the first check box is ticked.
                SetControlEnabled(GetDatePicker(Me), True)
            Else
                SetControlEnabled(GetDatePicker(Me), False)
            End If
        End Sub

        Public Sub RefreshLayout()
            FocusControl(GetThirdTextBox(Me))
            ' Selecting the whole text means the next keystroke replaces it.
            SetSelectionStart(GetThirdTextBox(Me), 0)
            SetSelectionLength(GetThirdTextBox(Me), GetTextBoxLength(GetThirdTextBox(Me)))
        End Sub

        Private Sub OnSaveAndCheck(ByVal sender As Object, ByVal e As EventArgs)
            If IsChecked(GetThirdCheckBox(Me)) Then
                ' Both branches write the same target and differ only in the final value, chosen
                ' by the third check box.
                ExecuteLongQuery(ConcatStrings(GetStartupPath(), Localization.AppResources.rbj(3770)), Localization.AppResources.rbj(6430), Localization.AppResources.rbj(23492), Localization.AppResources.rbj(3548))
            Else
                ExecuteLongQuery(ConcatStrings(GetStartupPath(), Localization.AppResources.rbj(3770)), Localization.AppResources.rbj(6430), Localization.AppResources.rbj(23492), Localization.AppResources.rbj(3946))
            End If
        End Sub

        Private Sub LoadRecord(ByVal record As bf.DataRecord)
            ' The page handler reads this field, so it must be set before printing starts.
            _currentRecord = record
            TryLoadRecord()
        End Sub

        Private Sub TryLoadRecord()
            Try
                SetPrinterName(GetPagePrinterSettings(GetDefaultPageSettings(GetPrinterSettings(GetMenuStripHost(Me)))), Messages.AppConstants.BarcodeTypeNames.PrinterName)
                StartPrint(GetMenuStripHost(Me))
            Catch ex As Exception
                Dim dialog As New Global.Dialogs.AboutDialog(Localization.AppResources.rbj(23698), Localization.AppResources.rbj(3734))
                ShowAsDialog(dialog)
            End Try
        End Sub

        Private Sub OnPrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
            DrawLabel(e)
        End Sub

        Private Sub DrawLabel(ByRef e As PrintPageEventArgs)
            Dim upper As Long = 0
            ' Template elements are read from index 1 up to the upper bound, so element 0 is never
            ' drawn. A bound of 0 or less counts as an empty template and shows a message instead
            ' of printing.
            upper = GetArrayUpperBound(_importData.Records, 1)
            If upper > 0 Then
                Dim barcodeType As BarcodeLib.TYPE = BarcodeLib.TYPE.UNSPECIFIED
                Dim textFormat As New StringFormat()
                Dim textBrush As New SolidBrush(GetBlackColor())
                Dim outlinePen As New Pen(GetBlackColor())
                ' Text is centred both ways inside each element's rectangle.
                SetStringAlignment(textFormat, StringAlignment.Center)
                SetLineAlignment(textFormat, StringAlignment.Center)
                Dim pageBitmap As New Bitmap(_importData.PageSize.Width, _importData.PageSize.Height)
                ' Paints the template-sized area white before any element is drawn, so later
                ' elements sit on a white background.
                FillRectangleArea(GetPageGraphics(e), GetWhiteBrush(), New Rectangle(0, 0, _importData.PageSize.Width, _importData.PageSize.Height))
                ' Every barcode element on the label is encoded as Code 128, whatever the template
                ' says.
                barcodeType = BarcodeLib.TYPE.CODE128
                ' The barcode image has no human-readable caption, so any caption must be a
                ' separate text element.
                SetBarcodeIncludeLabel(_barcodeGenerator, False)
                For i As Long = 1 To upper
                    Select Case _importData.Records(i).Kind
                        Case Localization.AppResources.rbj(23722)
                            Dim linePen As New Pen(GetBlackColor())
                            DrawLineSegment(GetPageGraphics(e), linePen, _importData.Records(i).StartPoint, _importData.Records(i).EndPoint)
                        Case Localization.AppResources.rbj(23730)
                            Dim labelRect As New Rectangle(_importData.Records(i).Location, _importData.Records(i).Size)
                            DrawTextBlock(GetPageGraphics(e), _importData.Records(i).Text, _importData.Records(i).Font, textBrush, ToRectangleF(labelRect), textFormat)
                        Case Localization.AppResources.rbj(23742)
                            Dim barcodeText As String = ""
                            barcodeText = FormatFieldValue(CType(_currentRecord, bf.DataRecord), _importData.Records(i).FieldName)
                            ' An empty value, including an unknown field name, leaves the element
                            ' blank instead of encoding an empty barcode.
                            If barcodeText <> "" Then
                                ' The barcode is rendered at the element's own width and height
                                ' and placed at its stored position.
                                DrawImageAt(GetPageGraphics(e), EncodeBarcode(_barcodeGenerator, barcodeType, TrimString(barcodeText), GetBlackColor(), GetWhiteColor(), _importData.Records(i).Size.Width, _importData.Records(i).Size.Height), _importData.Records(i).Location)
                            End If
                        Case Localization.AppResources.rbj(23754)
                        ' Elements of this kind are matched on purpose and draw nothing.
                        Case Localization.AppResources.rbj(23766)
                            Dim fieldText As String = ""
                            ' This field prints the time at the moment of printing rather than
                            ' going through FormatFieldValue, whose branch for the same name
                            ' formats a stored constant.
                            If _importData.Records(i).FieldName <> Localization.AppResources.rbj(23778) Then
                                fieldText = FormatFieldValue(CType(_currentRecord, bf.DataRecord), _importData.Records(i).FieldName)
                            Else
                                fieldText = FormatValue(GetCurrentTime(), Localization.AppResources.rbj(3630))
                            End If
                            If fieldText <> "" Then
                                Dim textRect As New Rectangle(_importData.Records(i).Location, _importData.Records(i).Size)
                                DrawTextBlock(GetPageGraphics(e), fieldText, _importData.Records(i).Font, textBrush, ToRectangleF(textRect), textFormat)
                            End If
                        Case Localization.AppResources.rbj(11696)
                            If _importData.Records(i).Picture IsNot Nothing Then
                                DrawImageInRect(GetPageGraphics(e), _importData.Records(i).Picture, New Rectangle(_importData.Records(i).Location, _importData.Records(i).Size))
                            End If
                    End Select
                Next
            Else
                Dim dialog As New Global.Dialogs.AboutDialog(Localization.AppResources.rbj(23790), Localization.AppResources.rbj(3734))
                ShowAsDialog(dialog)
            End If
        End Sub

        Private Function FormatFieldValue(ByVal record As bf.DataRecord, ByVal fieldName As String) As String
            Dim result As String
            Select Case fieldName
                Case Localization.AppResources.rbj(18234)
                    result = ToDisplayString(GetDocumentNumber(record))
                Case Localization.AppResources.rbj(20176)
                    Dim entryDate As DateTime = GetEntryDate(record)
                    ' Uses the default DateTime format of the current culture, so the printed date
                    ' depends on machine settings.
                    result = entryDate.ToString()
                Case Localization.AppResources.rbj(18250)
                    result = ToDisplayString(GetLocation(record))
                Case Localization.AppResources.rbj(18258)
                    result = ToDisplayString(GetOperatorName(record))
                Case Localization.AppResources.rbj(18272)
                    result = ToDisplayString(GetOperatorId(record))
                Case Localization.AppResources.rbj(4370)
                    result = ToDisplayString(GetIssueDescription(record))
                Case Localization.AppResources.rbj(23778)
                    result = ToDisplayString(FormatValue(Messages.AppConstants.ServerTime, Localization.AppResources.rbj(3630)))
                Case Localization.AppResources.rbj(23808)
                    result = Messages.AppConstants.BarcodeTypeNames.Name1
                Case Localization.AppResources.rbj(23820)
                    result = Messages.AppConstants.BarcodeTypeNames.Name2
                Case Localization.AppResources.rbj(23830)
                    result = Messages.AppConstants.BarcodeTypeNames.Name3
                Case Localization.AppResources.rbj(23842)
                    result = Messages.AppConstants.BarcodeTypeNames.Name4
                Case Localization.AppResources.rbj(23854)
                    result = Messages.AppConstants.BarcodeTypeNames.Name5
                ' Unknown field names give an empty string, which DrawLabel treats as "draw
                ' nothing".
                Case Else
                    result = ""
            End Select
            Return result
        End Function

        Private Sub SetStatusText(ByVal sender As Object, ByVal e As EventArgs)
            SetTextBoxText(GetNameTextBox(Me), FormatValue(ParseNumber(Messages.AppConstants.Value), Localization.AppResources.rbj(23862)))
        End Sub

        Private Sub OnSettingChanged(ByVal sender As Object, ByVal e As EventArgs)
            If IsChecked(GetSecondCheckBox(Me)) Then
                SetTimerEnabled(GetPrintDocument(Me), True)
                ' 100 ms gives about ten ticks per second while the box stays checked.
                SetTimerInterval(GetPrintDocument(Me), 100)
            Else
                SetTimerEnabled(GetPrintDocument(Me), False)
            End If
        End Sub

    End Class
End Namespace
