Namespace App.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    Private _pendingHandle As Object
    Friend WithEvents _webBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents _loadWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents _firstPanel As System.Windows.Forms.Panel
    Friend WithEvents _secondLabel As System.Windows.Forms.Label
    Friend WithEvents _firstLabel As System.Windows.Forms.Label
    Friend WithEvents _linkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents _firstLoadingCircle As cs.ItemPicker
    Friend WithEvents _firstSplitter As Global.App.Splitters.DottedSplitter
    Friend WithEvents _secondPanel As System.Windows.Forms.Panel
    Friend WithEvents _secondSplitter As Global.App.Splitters.DottedSplitter
    Friend WithEvents _thirdPanel As System.Windows.Forms.Panel
    Friend WithEvents _commandLink As dp.CommandLinkButton
    Friend WithEvents _fourthPanel As System.Windows.Forms.Panel
    Friend WithEvents _thirdLabel As System.Windows.Forms.Label
    Friend WithEvents _fourthLabel As System.Windows.Forms.Label
    Friend WithEvents _fifthLabel As System.Windows.Forms.Label
    Friend WithEvents _bookShop9 As Global.Widgets.InfoPanel
    Friend WithEvents _bookShop16 As Global.Widgets.InfoPanel
    Friend WithEvents _bookShop15 As Global.Widgets.InfoPanel
    Friend WithEvents _bookShop14 As Global.Widgets.InfoPanel
    Friend WithEvents _bookShop13 As Global.Widgets.InfoPanel
    Friend WithEvents _bookShop12 As Global.Widgets.InfoPanel
    Friend WithEvents _bookShop11 As Global.Widgets.InfoPanel
    Friend WithEvents _bookShop10 As Global.Widgets.InfoPanel
    Friend WithEvents _toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents _customPanel As Global.HoverPanels.HoverPanel
    Friend WithEvents _sixthLabel As System.Windows.Forms.Label
    Friend WithEvents _secondLoadingCircle As cs.ItemPicker
    Friend WithEvents _seventhLabel As System.Windows.Forms.Label
    Friend WithEvents _eighthLabel As System.Windows.Forms.Label
    Private _dataSource As Object = New aw.AccountEntry()

    Public Sub New()
        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _pendingHandle IsNot Nothing Then
                _pendingHandle.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
