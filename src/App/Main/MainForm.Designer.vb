Namespace App.Main
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents NaviBar1 As BS.NavigationBar.NaviBar
    Friend WithEvents MtSplitter1 As App.Splitters.DottedSplitter
    Friend WithEvents TabControl1 As Controls3.OrderSession
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents NaviBand1 As BS.NavigationBar.NaviBand
    Friend WithEvents 系统设置ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 参数设置ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 电子秤ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 帮助ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents BsImgButton1 As Widgets3.ImageButton
    Friend WithEvents BsImgButton2 As Widgets3.ImageButton
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
End Class
End Namespace
