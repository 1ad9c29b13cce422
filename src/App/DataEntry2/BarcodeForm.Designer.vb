#Disable Warning CC0022 ' Should dispose object
#Disable Warning CC0021 ' Variable is never used
#Disable Warning CC0023 ' Variable is assigned but this value is never used
#Disable Warning CC0120 ' Class does not implement ICloneable
#Disable Warning CC0118 ' Using ICloneable is not recommended
#Disable Warning CC0032 ' Do not access fields from the outside
Namespace App.DataEntry2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class BarcodeForm
    Inherits System.Windows.Forms.Form

    Private _resourceHandle As Object
    Friend WithEvents _checkBoxOption3 As System.Windows.Forms.CheckBox
    Friend WithEvents _headerLabel6 As System.Windows.Forms.Label
    Friend WithEvents _helpLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents _titleLabel As System.Windows.Forms.Label
    Friend WithEvents _optionsPanel As System.Windows.Forms.Panel
    Friend WithEvents _recordsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _gridContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _deleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _statusLabel As System.Windows.Forms.Label
    Friend WithEvents _barcodePrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents _printWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents _settingsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _barcodeTextBox As TextBoxControls.CustomTextBox
    Friend WithEvents _autoFeedCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _hintLabel As System.Windows.Forms.Label
    Friend WithEvents _sizeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _unitLabel As System.Windows.Forms.Label
    Friend WithEvents _symbologyComboBox As Combos.CustomComboBox
    Friend WithEvents _datePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents _copiesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _quantityTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _quantityLabel As System.Windows.Forms.Label
    Friend WithEvents _codeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _printerComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _printerLabel As System.Windows.Forms.Label
    Friend WithEvents _dateLabel As System.Windows.Forms.Label
    Friend WithEvents _label1 As System.Windows.Forms.Label
    Friend WithEvents _pollTimer As System.Windows.Forms.Timer
    Friend WithEvents _hintToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents _optionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _bottomLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _mainLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _contentPanel As System.Windows.Forms.Panel
    Friend WithEvents _pollTimer2 As System.Windows.Forms.Timer

    Private _pendingOperation As Object
    Private _isLoaded As Boolean
    Private _cachedSettings As Object
    Private _hasChanges As Boolean
    Private _currentRecord As Object
    Private _isValid As Boolean
    Private _lastRecordId As Long
    Private _currentOffset As Long
    Private _lastMousePosition As System.Drawing.Point
    Private _barcodeData As Messages.AppConstants.FormState
    Private _importData As Object = New SideSingleTemplate.MDImportData()
    Private _pageIndex As Long = 0
    Private _currentRecord2 As Object = New OutboundData.OutboundRecord()
    Private _barcodeControl As Object

    Public Sub New()
        ' 此为设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    'Overrides 销毁窗体以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal e As Boolean)
        Try
            If e Then
                If Not _resourceHandle Is Nothing Then
                    _resourceHandle.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(e)
        End Try
    End Sub

End Class
End Namespace
