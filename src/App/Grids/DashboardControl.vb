Namespace App.Grids
Partial Friend Class DashboardControl
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._resourceHandle = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DashboardControl))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.p1 = New System.Windows.Forms.Panel()
        Me.l_title = New System.Windows.Forms.Label()
        Me.p34 = New System.Windows.Forms.Panel()
        Me.l_tip12 = New System.Windows.Forms.Label()
        Me.P_BOTTOMRIGHT = New System.Windows.Forms.Panel()
        Me.bt4 = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me._resourceHandle)
        Me.l_status2 = New System.Windows.Forms.Label()
        Me.bt5 = New System.Windows.Forms.Button()
        Me.l_status4 = New System.Windows.Forms.Label()
        Me.bt3 = New System.Windows.Forms.Button()
        Me.l_page = New System.Windows.Forms.Label()
        Me.bt1 = New System.Windows.Forms.Button()
        Me.l_status1 = New System.Windows.Forms.Label()
        Me.bt2 = New System.Windows.Forms.Button()
        Me.l_status3 = New System.Windows.Forms.Label()
        Me.bt6 = New System.Windows.Forms.Button()
        Me.p3 = New System.Windows.Forms.Panel()
        Me.p_loading = New System.Windows.Forms.Panel()
        Me.ProgressIndicator1 = New ProgressControls.ProgressIndicator()
        Me.dgv = New System.Windows.Forms.DataGridView()
        Me.bw_batchtime = New System.ComponentModel.BackgroundWorker()
        Me.tooltip1 = New System.Windows.Forms.ToolTip(Me._resourceHandle)
        Me.Timer1 = New System.Windows.Forms.Timer(Me._resourceHandle)
        Me.bw_batchpaid = New System.ComponentModel.BackgroundWorker()
        Me.p1.SuspendLayout()
        Me.p34.SuspendLayout()
        Me.P_BOTTOMRIGHT.SuspendLayout()
        Me.p3.SuspendLayout()
        Me.p_loading.SuspendLayout()
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'p1
        '
        Me.p1.Controls.Add(Me.l_title)
        Me.p1.Dock = System.Windows.Forms.DockStyle.Top
        Me.p1.Location = New System.Drawing.Point(0, 0)
        Me.p1.Name = "p1"
        Me.p1.Size = New System.Drawing.Size(568, 29)
        Me.p1.TabIndex = 1
        '
        'l_title
        '
        Me.l_title.AutoSize = True
        Me.l_title.BackColor = System.Drawing.Color.Transparent
        Me.l_title.Dock = System.Windows.Forms.DockStyle.Left
        Me.l_title.Location = New System.Drawing.Point(0, 0)
        Me.l_title.Name = "l_title"
        Me.l_title.Size = New System.Drawing.Size(242, 29)
        Me.l_title.TabIndex = 0
        Me.l_title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'p34
        '
        Me.p34.Controls.Add(Me.l_tip12)
        Me.p34.Controls.Add(Me.P_BOTTOMRIGHT)
        Me.p34.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.p34.Location = New System.Drawing.Point(0, 283)
        Me.p34.Name = "p34"
        Me.p34.Size = New System.Drawing.Size(568, 40)
        Me.p34.TabIndex = 0
        '
        'l_tip12
        '
        Me.l_tip12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.l_tip12.BackColor = System.Drawing.Color.Transparent
        Me.l_tip12.Location = New System.Drawing.Point(3, 16)
        Me.l_tip12.Name = "l_tip12"
        Me.l_tip12.Size = New System.Drawing.Size(97, 20)
        Me.l_tip12.TabIndex = 0
        Me.l_tip12.Text = ""
        Me.l_tip12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'P_BOTTOMRIGHT
        '
        Me.P_BOTTOMRIGHT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.P_BOTTOMRIGHT.BackColor = System.Drawing.Color.Transparent
        Me.P_BOTTOMRIGHT.Controls.Add(Me.bt4)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.l_status2)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.bt5)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.l_status4)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.bt3)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.l_page)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.bt1)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.l_status1)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.bt2)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.l_status3)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.bt6)
        Me.P_BOTTOMRIGHT.Location = New System.Drawing.Point(286, 16)
        Me.P_BOTTOMRIGHT.Name = "P_BOTTOMRIGHT"
        Me.P_BOTTOMRIGHT.Size = New System.Drawing.Size(278, 20)
        Me.P_BOTTOMRIGHT.TabIndex = 1
        '
        'bt4
        '
        Me.bt4.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.bt4.Dock = System.Windows.Forms.DockStyle.Right
        Me.bt4.Enabled = False
        Me.bt4.ImageKey = "icon0"
        Me.bt4.ImageList = Me.ImageList1
        Me.bt4.Location = New System.Drawing.Point(5, 0)
        Me.bt4.Name = "bt4"
        Me.bt4.Size = New System.Drawing.Size(25, 20)
        Me.bt4.TabIndex = 1
        Me.tooltip1.SetToolTip(Me.bt4, "待发")
        Me.bt4.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "icon0")
        Me.ImageList1.Images.SetKeyName(1, "icon1")
        Me.ImageList1.Images.SetKeyName(2, "icon2")
        Me.ImageList1.Images.SetKeyName(3, "icon3")
        Me.ImageList1.Images.SetKeyName(4, "icon4")
        Me.ImageList1.Images.SetKeyName(5, "icon5")
        '
        'l_status2
        '
        Me.l_status2.Dock = System.Windows.Forms.DockStyle.Right
        Me.l_status2.Location = New System.Drawing.Point(30, 0)
        Me.l_status2.Name = "l_status2"
        Me.l_status2.Size = New System.Drawing.Size(2, 20)
        Me.l_status2.TabIndex = 9
        Me.l_status2.Text = "l_status2"
        '
        'bt5
        '
        Me.bt5.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.bt5.Dock = System.Windows.Forms.DockStyle.Right
        Me.bt5.Enabled = False
        Me.bt5.ImageKey = "icon2"
        Me.bt5.ImageList = Me.ImageList1
        Me.bt5.Location = New System.Drawing.Point(32, 0)
        Me.bt5.Name = "bt5"
        Me.bt5.Size = New System.Drawing.Size(25, 20)
        Me.bt5.TabIndex = 2
        Me.tooltip1.SetToolTip(Me.bt5, "未签收")
        Me.bt5.UseVisualStyleBackColor = False
        '
        'l_status4
        '
        Me.l_status4.Dock = System.Windows.Forms.DockStyle.Right
        Me.l_status4.Location = New System.Drawing.Point(57, 0)
        Me.l_status4.Name = "l_status4"
        Me.l_status4.Size = New System.Drawing.Size(2, 20)
        Me.l_status4.TabIndex = 7
        Me.l_status4.Text = "l_status4"
        '
        'bt3
        '
        Me.bt3.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.bt3.Dock = System.Windows.Forms.DockStyle.Right
        Me.bt3.Enabled = False
        Me.bt3.ImageKey = "icon1"
        Me.bt3.ImageList = Me.ImageList1
        Me.bt3.Location = New System.Drawing.Point(59, 0)
        Me.bt3.Name = "bt3"
        Me.bt3.Size = New System.Drawing.Size(25, 20)
        Me.bt3.TabIndex = 3
        Me.tooltip1.SetToolTip(Me.bt3, "未揽收")
        Me.bt3.UseVisualStyleBackColor = False
        '
        'l_page
        '
        Me.l_page.AutoSize = True
        Me.l_page.Dock = System.Windows.Forms.DockStyle.Right
        Me.l_page.Location = New System.Drawing.Point(84, 0)
        Me.l_page.Name = "l_page"
        Me.l_page.Size = New System.Drawing.Size(115, 20)
        Me.l_page.TabIndex = 4
        Me.l_page.Text = ""
        Me.l_page.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bt1
        '
        Me.bt1.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.bt1.Dock = System.Windows.Forms.DockStyle.Right
        Me.bt1.Enabled = False
        Me.bt1.ImageKey = "icon4"
        Me.bt1.ImageList = Me.ImageList1
        Me.bt1.Location = New System.Drawing.Point(199, 0)
        Me.bt1.Name = "bt1"
        Me.bt1.Size = New System.Drawing.Size(25, 20)
        Me.bt1.TabIndex = 4
        Me.tooltip1.SetToolTip(Me.bt1, "已签收")
        Me.bt1.UseVisualStyleBackColor = False
        '
        'l_status1
        '
        Me.l_status1.Dock = System.Windows.Forms.DockStyle.Right
        Me.l_status1.Location = New System.Drawing.Point(224, 0)
        Me.l_status1.Name = "l_status1"
        Me.l_status1.Size = New System.Drawing.Size(2, 20)
        Me.l_status1.TabIndex = 3
        Me.l_status1.Text = "l_status1"
        '
        'bt2
        '
        Me.bt2.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.bt2.Dock = System.Windows.Forms.DockStyle.Right
        Me.bt2.Enabled = False
        Me.bt2.ImageKey = "icon5"
        Me.bt2.ImageList = Me.ImageList1
        Me.bt2.Location = New System.Drawing.Point(226, 0)
        Me.bt2.Name = "bt2"
        Me.bt2.Size = New System.Drawing.Size(25, 20)
        Me.bt2.TabIndex = 5
        Me.tooltip1.SetToolTip(Me.bt2, "全部")
        Me.bt2.UseVisualStyleBackColor = False
        '
        'l_status3
        '
        Me.l_status3.Dock = System.Windows.Forms.DockStyle.Right
        Me.l_status3.Location = New System.Drawing.Point(251, 0)
        Me.l_status3.Name = "l_status3"
        Me.l_status3.Size = New System.Drawing.Size(2, 20)
        Me.l_status3.TabIndex = 1
        Me.l_status3.Text = "l_status3"
        '
        'bt6
        '
        Me.bt6.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.bt6.Dock = System.Windows.Forms.DockStyle.Right
        Me.bt6.Enabled = False
        Me.bt6.ImageKey = "icon3"
        Me.bt6.ImageList = Me.ImageList1
        Me.bt6.Location = New System.Drawing.Point(253, 0)
        Me.bt6.Name = "bt6"
        Me.bt6.Size = New System.Drawing.Size(25, 20)
        Me.bt6.TabIndex = 6
        Me.tooltip1.SetToolTip(Me.bt6, "回去")
        Me.bt6.UseVisualStyleBackColor = False
        '
        'p3
        '
        Me.p3.Controls.Add(Me.p_loading)
        Me.p3.Controls.Add(Me.dgv)
        Me.p3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p3.Location = New System.Drawing.Point(0, 29)
        Me.p3.Name = "p3"
        Me.p3.Size = New System.Drawing.Size(568, 254)
        Me.p3.TabIndex = 3
        '
        'p_loading
        '
        Me.p_loading.Controls.Add(Me.ProgressIndicator1)
        Me.p_loading.Location = New System.Drawing.Point(176, 77)
        Me.p_loading.Name = "p_loading"
        Me.p_loading.Size = New System.Drawing.Size(222, 85)
        Me.p_loading.TabIndex = 8
        Me.p_loading.Visible = False
        '
        'ProgressIndicator1
        '
        Me.ProgressIndicator1.AnimationSpeed = 70
        Me.ProgressIndicator1.BackColor = System.Drawing.Color.Transparent
        Me.ProgressIndicator1.CircleColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ProgressIndicator1.CircleSize = 0.6!
        Me.ProgressIndicator1.Location = New System.Drawing.Point(79, 7)
        Me.ProgressIndicator1.Name = "ProgressIndicator1"
        Me.ProgressIndicator1.NumberOfCircles = 11
        Me.ProgressIndicator1.NumberOfVisibleCircles = 10
        Me.ProgressIndicator1.Percentage = 0.0!
        Me.ProgressIndicator1.ShowText = True
        Me.ProgressIndicator1.Size = New System.Drawing.Size(70, 70)
        Me.ProgressIndicator1.TabIndex = 9
        Me.ProgressIndicator1.Text = ""
        Me.ProgressIndicator1.TextDisplay = ProgressControls.TextDisplayModes.Text
        '
        'dgv
        '
        Me.dgv.AllowUserToAddRows = False
        Me.dgv.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(113, Byte), Integer))
        Me.dgv.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv.BackgroundColor = System.Drawing.Color.White
        Me.dgv.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgv.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgv.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(113, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgv.ColumnHeadersHeight = 30
        Me.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(113, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv.EnableHeadersVisualStyles = False
        Me.dgv.GridColor = System.Drawing.Color.FromArgb(CType(CType(145, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.dgv.Location = New System.Drawing.Point(0, 0)
        Me.dgv.Name = "dgv"
        Me.dgv.ReadOnly = True
        Me.dgv.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(113, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgv.RowHeadersWidth = 60
        Me.dgv.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgv.RowTemplate.Height = 23
        Me.dgv.Size = New System.Drawing.Size(568, 254)
        Me.dgv.TabIndex = 7
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'DashboardControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.p3)
        Me.Controls.Add(Me.p34)
        Me.Controls.Add(Me.p1)
        Me.DoubleBuffered = True
        Me.Name = "DashboardControl"
        Me.Size = New System.Drawing.Size(568, 323)
        Me.p1.ResumeLayout(False)
        Me.p34.ResumeLayout(False)
        Me.P_BOTTOMRIGHT.ResumeLayout(False)
        Me.p3.ResumeLayout(False)
        Me.p_loading.ResumeLayout(False)
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
