Namespace App.Main
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.系统设置ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.参数设置ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.电子秤ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.打印模板ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.本店信息ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.业务员ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.仓位ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.问题描述ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.扫描操作SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.入库扫描ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.出库扫描ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.操作记录WToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.入库记录ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.出库记录ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.库存记录ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.走件流程ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.帮助ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.修改密码ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.购买续费ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.更新升级ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.关于ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.NaviBar1 = New BS.NavigationBar.NaviBar()
        Me.NaviBand1 = New BS.NavigationBar.NaviBand()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.BsImgButton1 = New HoverButtonControls.HoverButton()
        Me.BsImgButton2 = New HoverButtonControls.HoverButton()
        Me.MtSplitter1 = New App.Splitters.DottedSplitter()
        Me.TabControl1 = New TabHosts.FormTabHost()
        Me.Timer1 = New System.Windows.Forms.Timer(CType(Me._components, System.ComponentModel.IContainer))
        Me.Timer2 = New System.Windows.Forms.Timer(CType(Me._components, System.ComponentModel.IContainer))
        Me.Timer3 = New System.Windows.Forms.Timer(CType(Me._components, System.ComponentModel.IContainer))
        Me.Timer5 = New System.Windows.Forms.Timer(CType(Me._components, System.ComponentModel.IContainer))
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(CType(Me._components, System.ComponentModel.IContainer))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(CType(Me._components, System.ComponentModel.IContainer))
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.NaviBar1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.系统设置ToolStripMenuItem, Me.扫描操作SToolStripMenuItem, Me.操作记录WToolStripMenuItem, Me.帮助ToolStripMenuItem})
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.TabIndex = 0
        Me.系统设置ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.参数设置ToolStripMenuItem, Me.电子秤ToolStripMenuItem, Me.打印模板ToolStripMenuItem, Me.本店信息ToolStripMenuItem, Me.业务员ToolStripMenuItem, Me.仓位ToolStripMenuItem, Me.问题描述ToolStripMenuItem})
        Me.系统设置ToolStripMenuItem.Name = "系统设置ToolStripMenuItem"
        Me.系统设置ToolStripMenuItem.Text = "系统设置"
        Me.参数设置ToolStripMenuItem.Name = "参数设置ToolStripMenuItem"
        Me.参数设置ToolStripMenuItem.Text = "参数设置"
        Me.电子秤ToolStripMenuItem.Name = "电子秤ToolStripMenuItem"
        Me.电子秤ToolStripMenuItem.Text = "电子秤"
        Me.打印模板ToolStripMenuItem.Name = "打印模板ToolStripMenuItem"
        Me.打印模板ToolStripMenuItem.Text = "打印模板"
        Me.本店信息ToolStripMenuItem.Name = "本店信息ToolStripMenuItem"
        Me.本店信息ToolStripMenuItem.Text = "本店信息"
        Me.业务员ToolStripMenuItem.Name = "业务员ToolStripMenuItem"
        Me.业务员ToolStripMenuItem.Text = "业务员"
        Me.仓位ToolStripMenuItem.Name = "仓位ToolStripMenuItem"
        Me.仓位ToolStripMenuItem.Text = "仓位"
        Me.问题描述ToolStripMenuItem.Name = "问题描述ToolStripMenuItem"
        Me.问题描述ToolStripMenuItem.Text = "问题描述"
        Me.扫描操作SToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.入库扫描ToolStripMenuItem, Me.出库扫描ToolStripMenuItem})
        Me.扫描操作SToolStripMenuItem.Name = "扫描操作SToolStripMenuItem"
        Me.扫描操作SToolStripMenuItem.Text = "扫描操作(&S)"
        Me.入库扫描ToolStripMenuItem.Name = "入库扫描ToolStripMenuItem"
        Me.入库扫描ToolStripMenuItem.ShortcutKeyDisplayString = "F1"
        Me.入库扫描ToolStripMenuItem.Text = "入库扫描"
        Me.出库扫描ToolStripMenuItem.Name = "出库扫描ToolStripMenuItem"
        Me.出库扫描ToolStripMenuItem.ShortcutKeyDisplayString = "F2"
        Me.出库扫描ToolStripMenuItem.Text = "出库扫描"
        Me.操作记录WToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.入库记录ToolStripMenuItem, Me.出库记录ToolStripMenuItem, Me.库存记录ToolStripMenuItem, Me.走件流程ToolStripMenuItem})
        Me.操作记录WToolStripMenuItem.Name = "操作记录WToolStripMenuItem"
        Me.操作记录WToolStripMenuItem.Text = "操作记录(&W)"
        Me.入库记录ToolStripMenuItem.Name = "入库记录ToolStripMenuItem"
        Me.入库记录ToolStripMenuItem.Text = "入库记录"
        Me.出库记录ToolStripMenuItem.Name = "出库记录ToolStripMenuItem"
        Me.出库记录ToolStripMenuItem.Text = "出库记录"
        Me.库存记录ToolStripMenuItem.Name = "库存记录ToolStripMenuItem"
        Me.库存记录ToolStripMenuItem.Text = "库存记录"
        Me.走件流程ToolStripMenuItem.Name = "走件流程ToolStripMenuItem"
        Me.走件流程ToolStripMenuItem.Text = "走件流程"
        Me.帮助ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.修改密码ToolStripMenuItem, Me.购买续费ToolStripMenuItem, Me.更新升级ToolStripMenuItem, Me.关于ToolStripMenuItem})
        Me.帮助ToolStripMenuItem.Name = "帮助ToolStripMenuItem"
        Me.帮助ToolStripMenuItem.Text = "帮助"
        Me.修改密码ToolStripMenuItem.Name = "修改密码ToolStripMenuItem"
        Me.修改密码ToolStripMenuItem.Text = "修改密码"
        Me.购买续费ToolStripMenuItem.Name = "购买续费ToolStripMenuItem"
        Me.购买续费ToolStripMenuItem.Text = "购买续费"
        Me.更新升级ToolStripMenuItem.Name = "更新升级ToolStripMenuItem"
        Me.更新升级ToolStripMenuItem.Text = "更新升级"
        Me.关于ToolStripMenuItem.Name = "关于ToolStripMenuItem"
        Me.关于ToolStripMenuItem.Text = "关于"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripSeparator1, Me.ToolStripButton2})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Text = "走件流程"
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Text = "锁定"
        '
        'StatusStrip1: the clock and the database status
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.TabIndex = 4
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        '
        'NaviBar1: one band holding the two image buttons
        '
        Me.NaviBar1.Bands.Add(Me.NaviBand1)
        Me.NaviBar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.NaviBar1.Name = "NaviBar1"
        Me.NaviBar1.Size = New System.Drawing.Size(200, 500)
        Me.NaviBar1.TabIndex = 2
        Me.NaviBand1.ClientArea.Controls.Add(Me.FlowLayoutPanel1)
        Me.NaviBand1.Name = "NaviBand1"
        Me.NaviBand1.Text = "扫描操作"
        Me.FlowLayoutPanel1.Controls.Add(Me.BsImgButton1)
        Me.FlowLayoutPanel1.Controls.Add(Me.BsImgButton2)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.BsImgButton1.Name = "BsImgButton1"
        Me.BsImgButton1.SetCaptionText("入库扫描")
        Me.BsImgButton1.SetCaptionColor(System.Drawing.SystemColors.ControlText)
        Me.BsImgButton2.Name = "BsImgButton2"
        Me.BsImgButton2.SetCaptionText("出库扫描")
        Me.BsImgButton2.SetCaptionColor(System.Drawing.SystemColors.ControlText)
        '
        'MtSplitter1
        '
        Me.MtSplitter1.Dock = System.Windows.Forms.DockStyle.Left
        Me.MtSplitter1.Name = "MtSplitter1"
        Me.MtSplitter1.TabStop = False
        '
        'TabControl1: every work form opens here as a tab
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.TabIndex = 3
        Me.TabControl1.TabStop = False
        '
        'Timer1 lets the next scale reading through, Timer3 is the clock, Timer5 the watchdog
        '
        Me.Timer1.Interval = 500
        Me.Timer3.Interval = 1000
        Me.Timer5.Interval = 10110
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 650)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.MtSplitter1)
        Me.Controls.Add(Me.NaviBar1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.NaviBar1.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents NaviBar1 As BS.NavigationBar.NaviBar
    Friend WithEvents MtSplitter1 As App.Splitters.DottedSplitter
    Friend WithEvents TabControl1 As TabHosts.FormTabHost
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
    Friend WithEvents BsImgButton1 As HoverButtonControls.HoverButton
    Friend WithEvents BsImgButton2 As HoverButtonControls.HoverButton
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
End Class
End Namespace
