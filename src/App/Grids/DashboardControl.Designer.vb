Namespace App.Grids
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DashboardControl
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal e As Boolean)
        Try
            If e AndAlso _resourceHandle IsNot Nothing Then
                _resourceHandle.Dispose()
            End If
        Finally
            MyBase.Dispose(e)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private _resourceHandle As System.ComponentModel.IContainer

    Friend WithEvents _topPanel As System.Windows.Forms.Panel
    Friend WithEvents _secondPanel As System.Windows.Forms.Panel
    Friend WithEvents _thirdPanel As System.Windows.Forms.Panel
    Friend WithEvents _dataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _titleLabel As System.Windows.Forms.Label
    Friend WithEvents _actionButton As System.Windows.Forms.Button
    Friend WithEvents _imageList As System.Windows.Forms.ImageList
    Friend WithEvents _fourthPanel As System.Windows.Forms.Panel
    Friend WithEvents _subtitleLabel As System.Windows.Forms.Label
    Friend WithEvents _sixthButton As System.Windows.Forms.Button
    Friend WithEvents _sixthLabel As System.Windows.Forms.Label
    Friend WithEvents _fifthButton As System.Windows.Forms.Button
    Friend WithEvents _fifthLabel As System.Windows.Forms.Label
    Friend WithEvents _fourthButton As System.Windows.Forms.Button
    Friend WithEvents _fourthLabel As System.Windows.Forms.Label
    Friend WithEvents _thirdButton As System.Windows.Forms.Button
    Friend WithEvents _thirdLabel As System.Windows.Forms.Label
    Friend WithEvents _secondButton As System.Windows.Forms.Button
    Friend WithEvents _seventhLabel As System.Windows.Forms.Label
    Friend WithEvents _firstWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents _toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents _pollTimer As System.Windows.Forms.Timer
    Friend WithEvents _progressIndicator As ProgressControls.ProgressIndicator
    Friend WithEvents _fifthPanel As System.Windows.Forms.Panel
    Friend WithEvents _secondWorker As System.ComponentModel.BackgroundWorker

    Private _handlers As HandlerChain

    Public Event SelectionChanged As System.EventHandler
    Public Event LoadCompleted As System.EventHandler
    Public Event PageChanged As System.EventHandler
End Class
End Namespace
