' Opens work windows as tabs in TabControl1 from menu items and toolbar buttons, keeping at most
' one tab per kind of window. Each kind has three shared fields: the form, the page returned by
' AddFormTab, and an open flag. The first click builds the form and stores its page, and later
' clicks pass that stored page to SelectFormTab instead of building a new one. None of these
' handlers clears a flag. The update command opens an installer through ShowFormDialog instead of
' a tab, and Dispose releases the components before the form itself.
Namespace App.Main
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub OnOutboundScanClick(ByVal sender As Object, ByVal e As EventArgs) Handles 出库扫描ToolStripMenuItem.Click
        If Not IsOutboundScanOpen Then
            OutboundScanForm = New App.DataEntry.BarcodeForm()
            OutboundScanPage = AddFormTab(TabControl1.Pages, OutboundScanForm)
            ' The flag is set only after AddFormTab returns, so if adding the tab throws, the next
            ' click builds the window again.
            IsOutboundScanOpen = True
        Else
            ' The cached value must convert to TabHosts.FormTabPage, or CType throws
            ' InvalidCastException.
            SelectFormTab(TabControl1.Pages, CType(OutboundScanPage, TabHosts.FormTabPage))
        End If
    End Sub

    ''' <summary>
    ''' This is wired to the button's Activated event rather than Click.
    ''' </summary>
    Private Sub OnOutboundScanButtonActivated(ByVal sender As Object, ByVal e As EventArgs) Handles BsImgButton2.Activated
        ' This uses the same fields and flag as OnOutboundScanClick, so either click opens one
        ' shared barcode window.
        If Not IsOutboundScanOpen Then
            OutboundScanForm = New App.DataEntry.BarcodeForm()
            OutboundScanPage = AddFormTab(TabControl1.Pages, OutboundScanForm)
            IsOutboundScanOpen = True
        Else
            SelectFormTab(TabControl1.Pages, CType(OutboundScanPage, TabHosts.FormTabPage))
        End If
    End Sub

    ''' <summary>
    ''' Global. makes StockRecords resolve from the root namespace, so it cannot bind to a name
    ''' inside App.Main.
    ''' </summary>
    Private Sub OnStockRecordsClick(ByVal sender As Object, ByVal e As EventArgs) Handles 库存记录ToolStripMenuItem.Click
        If Not IsStockRecordsOpen Then
            StockRecordsForm = New Global.StockRecords.StockRecordsForm()
            StockRecordsPage = AddFormTab(TabControl1.Pages, StockRecordsForm)
            IsStockRecordsOpen = True
        Else
            SelectFormTab(TabControl1.Pages, CType(StockRecordsPage, TabHosts.FormTabPage))
        End If
    End Sub

    Private Sub OnOutboundRecordsClick(ByVal sender As Object, ByVal e As EventArgs) Handles 出库记录ToolStripMenuItem.Click
        If Not IsOutboundRecordsOpen Then
            OutboundRecordsForm = New RecordViewer.RecordListForm()
            OutboundRecordsPage = AddFormTab(TabControl1.Pages, OutboundRecordsForm)
            IsOutboundRecordsOpen = True
        Else
            SelectFormTab(TabControl1.Pages, CType(OutboundRecordsPage, TabHosts.FormTabPage))
        End If
    End Sub

    Private Sub OnInboundRecordsClick(ByVal sender As Object, ByVal e As EventArgs) Handles 入库记录ToolStripMenuItem.Click
        If Not IsInboundRecordsOpen Then
            ' Inbound records use App.Records.RecordForm, which is a different type from the
            ' RecordListForm behind outbound records. The two lists therefore open in separate
            ' tabs with separate flags.
            InboundRecordsForm = New App.Records.RecordForm()
            InboundRecordsPage = AddFormTab(TabControl1.Pages, InboundRecordsForm)
            IsInboundRecordsOpen = True
        Else
            SelectFormTab(TabControl1.Pages, CType(InboundRecordsPage, TabHosts.FormTabPage))
        End If
    End Sub

    Private Sub OnParcelFlowClick(ByVal sender As Object, ByVal e As EventArgs) Handles 走件流程ToolStripMenuItem.Click
        If Not IsParcelFlowOpen Then
            ' The parcel-flow tab hosts a BrowserDialog from the root Dialogs namespace rather
            ' than a data-entry form.
            ParcelFlowForm = New Global.Dialogs.BrowserDialog()
            ParcelFlowPage = AddFormTab(TabControl1.Pages, ParcelFlowForm)
            IsParcelFlowOpen = True
        Else
            SelectFormTab(TabControl1.Pages, CType(ParcelFlowPage, TabHosts.FormTabPage))
        End If
    End Sub

    Private Sub OnParcelFlowButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton1.Click
        ' This shares its fields and flag with OnParcelFlowClick, so both clicks reach the same
        ' browser window.
        If Not IsParcelFlowOpen Then
            ParcelFlowForm = New Global.Dialogs.BrowserDialog()
            ParcelFlowPage = AddFormTab(TabControl1.Pages, ParcelFlowForm)
            IsParcelFlowOpen = True
        Else
            SelectFormTab(TabControl1.Pages, CType(ParcelFlowPage, TabHosts.FormTabPage))
        End If
    End Sub

    Private Sub OnUpdateClick(ByVal sender As Object, ByVal e As EventArgs) Handles 更新升级ToolStripMenuItem.Click
        ' There is no open flag or cached field here, so every click builds a new installer form.
        ' Global. selects the installer's MainForm rather than this class.
        Dim installer As New Global.App.Installer.MainForm()
        ShowFormDialog(installer)
    End Sub

    ''' <summary>
    ''' This attribute makes the debugger step over Dispose by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The components container is released only on an explicit dispose, when disposing is
            ' True.
            If disposing AndAlso _components IsNot Nothing Then
                DisposeObject(_components)
            End If
        Finally
            ' Because this sits in Finally, the form's own disposal still runs even if releasing
            ' the components throws.
            DisposeForm(Me, disposing)
        End Try
    End Sub
End Class
End Namespace
