Namespace App.Main
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub OnOutboundScanClick(ByVal sender As Object, ByVal e As EventArgs) Handles 出库扫描ToolStripMenuItem.Click
        If Not IsSaved Then
            OrderSource = New App.DataEntry2.BarcodeForm()
            OrderCache = BindForm(GetRjdValue(GetTabControl(Me)), OrderSource)
            ' The flag is set only after BindForm returns, so if binding throws, the next click
            ' builds the window again.
            IsSaved = True
        Else
            ' The cached value must convert to TabHosts.FormTabPage, or CType throws InvalidCastException.
            BindWindow(GetRjdValue(GetTabControl(Me)), CType(OrderCache, TabHosts.FormTabPage))
        End If
    End Sub

    Private Sub OnOutboundScanButtonActivated(ByVal sender As Object, ByVal e As EventArgs) Handles BsImgButton2.Activated
        ' This uses the same fields and flag as OnOutboundScanClick, so either click opens one shared
        ' barcode window.
        If Not IsSaved Then
            OrderSource = New App.DataEntry2.BarcodeForm()
            OrderCache = BindForm(GetRjdValue(GetTabControl(Me)), OrderSource)
            IsSaved = True
        Else
            BindWindow(GetRjdValue(GetTabControl(Me)), CType(OrderCache, TabHosts.FormTabPage))
        End If
    End Sub

    Private Sub OnStockRecordsClick(ByVal sender As Object, ByVal e As EventArgs) Handles 库存记录ToolStripMenuItem.Click
        If Not IsLinked Then
            DeviceCache = New Global.bp.MainForm()
            DeviceState = BindForm(GetRjdValue(GetTabControl(Me)), DeviceCache)
            IsLinked = True
        Else
            BindWindow(GetRjdValue(GetTabControl(Me)), CType(DeviceState, TabHosts.FormTabPage))
        End If
    End Sub

    Private Sub OnOutboundRecordsClick(ByVal sender As Object, ByVal e As EventArgs) Handles 出库记录ToolStripMenuItem.Click
        If Not IsLoaded Then
            ConfigSource = New RecordViewer.RecordListForm()
            ConfigCache = BindForm(GetRjdValue(GetTabControl(Me)), ConfigSource)
            IsLoaded = True
        Else
            BindWindow(GetRjdValue(GetTabControl(Me)), CType(ConfigCache, TabHosts.FormTabPage))
        End If
    End Sub

    Private Sub OnInboundRecordsClick(ByVal sender As Object, ByVal e As EventArgs) Handles 入库记录ToolStripMenuItem.Click
        If Not IsActive Then
            ReaderSource = New App.Records.RecordForm()
            ReaderCache = BindForm(GetRjdValue(GetTabControl(Me)), ReaderSource)
            IsActive = True
        Else
            BindWindow(GetRjdValue(GetTabControl(Me)), CType(ReaderCache, TabHosts.FormTabPage))
        End If
    End Sub

    Private Sub OnParcelFlowClick(ByVal sender As Object, ByVal e As EventArgs) Handles 走件流程ToolStripMenuItem.Click
        If Not HasScan Then
            ScanSource = New Dialogs2.BrowserDialog()
            ScanCache = BindForm(GetRjdValue(GetTabControl(Me)), ScanSource)
            HasScan = True
        Else
            BindWindow(GetRjdValue(GetTabControl(Me)), CType(ScanCache, TabHosts.FormTabPage))
        End If
    End Sub

    Private Sub OnParcelFlowButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton1.Click
        ' This shares its fields and flag with OnParcelFlowClick, so both clicks reach the same
        ' browser window.
        If Not HasScan Then
            ScanSource = New Dialogs2.BrowserDialog()
            ScanCache = BindForm(GetRjdValue(GetTabControl(Me)), ScanSource)
            HasScan = True
        Else
            BindWindow(GetRjdValue(GetTabControl(Me)), CType(ScanCache, TabHosts.FormTabPage))
        End If
    End Sub

    Private Sub OnUpdateClick(ByVal sender As Object, ByVal e As EventArgs) Handles 更新升级ToolStripMenuItem.Click
        ' This form is not cached, so every click shows a new installer.
        Dim installer As New Global.App.Installer.MainForm()
        ShowFormDialog(installer)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Owned components are released only on an explicit Dispose, not during finalization.
            If disposing AndAlso _components IsNot Nothing Then
                DisposeObject(_components)
            End If
        Finally
            ' This runs in Finally so the form is released even if disposing its components
            ' throws.
            DisposeForm(Me, disposing)
        End Try
    End Sub
End Class
End Namespace
