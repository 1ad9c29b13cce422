Namespace App.Main
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents 关于ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 购买续费ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 修改密码ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 业务员ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 仓位ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 问题描述ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 本店信息ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 打印模板ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 扫描操作SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 操作记录WToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 入库扫描ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 出库扫描ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 入库记录ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 出库记录ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
