Namespace App.Grids
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PagedGridControl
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

    Friend WithEvents TopBar As System.Windows.Forms.Panel
    Friend WithEvents DateList As System.Windows.Forms.Label
    Friend WithEvents BottomBar As System.Windows.Forms.Panel
    Friend WithEvents RecordCountLabel As System.Windows.Forms.Label
    Friend WithEvents P_BOTTOMRIGHT As System.Windows.Forms.Panel
    Friend WithEvents FirstPageButton As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents l_status2 As System.Windows.Forms.Label
    Friend WithEvents PreviousPageButton As System.Windows.Forms.Button
    Friend WithEvents l_status4 As System.Windows.Forms.Label
    Friend WithEvents PreviousPageIcon As System.Windows.Forms.Button
    Friend WithEvents PageInfoLabel As System.Windows.Forms.Label
    Friend WithEvents NextPageIcon As System.Windows.Forms.Button
    Friend WithEvents l_status1 As System.Windows.Forms.Label
    Friend WithEvents NextPageButton As System.Windows.Forms.Button
    Friend WithEvents l_status3 As System.Windows.Forms.Label
    Friend WithEvents LastPageButton As System.Windows.Forms.Button
    Friend WithEvents p3 As System.Windows.Forms.Panel
    Friend WithEvents ProgressIndicator1 As ProgressControls.ProgressIndicator
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents bw_batchtime As System.ComponentModel.BackgroundWorker
    Friend WithEvents tooltip1 As System.Windows.Forms.ToolTip
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer

    Private _handlers As HandlerChain

    Public Event SelectionChanged As System.EventHandler
    Public Event LoadCompleted As System.EventHandler
    Public Event PageChanged As System.EventHandler
End Class
End Namespace
