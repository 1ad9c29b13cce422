Namespace App.Main
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents 走件流程ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 库存记录ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents 更新升级ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
