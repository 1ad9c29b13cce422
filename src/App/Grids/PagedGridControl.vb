Namespace App.Grids
Partial Friend Class PagedGridControl
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._resourceHandle = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PagedGridControl))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TopBar = New System.Windows.Forms.Panel()
        Me.DateList = New System.Windows.Forms.Label()
        Me.BottomBar = New System.Windows.Forms.Panel()
        Me.RecordCountLabel = New System.Windows.Forms.Label()
        Me.P_BOTTOMRIGHT = New System.Windows.Forms.Panel()
        Me.FirstPageButton = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me._resourceHandle)
        Me.l_status2 = New System.Windows.Forms.Label()
        Me.PreviousPageButton = New System.Windows.Forms.Button()
        Me.l_status4 = New System.Windows.Forms.Label()
        Me.PreviousPageIcon = New System.Windows.Forms.Button()
        Me.PageInfoLabel = New System.Windows.Forms.Label()
        Me.NextPageIcon = New System.Windows.Forms.Button()
        Me.l_status1 = New System.Windows.Forms.Label()
        Me.NextPageButton = New System.Windows.Forms.Button()
        Me.l_status3 = New System.Windows.Forms.Label()
        Me.LastPageButton = New System.Windows.Forms.Button()
        Me.p3 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.ProgressIndicator1 = New ProgressControls.ProgressIndicator()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.bw_batchtime = New System.ComponentModel.BackgroundWorker()
        Me.tooltip1 = New System.Windows.Forms.ToolTip(Me._resourceHandle)
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._resourceHandle)
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.TopBar.SuspendLayout()
        Me.BottomBar.SuspendLayout()
        Me.P_BOTTOMRIGHT.SuspendLayout()
        Me.p3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TopBar
        '
        Me.TopBar.Controls.Add(Me.DateList)
        Me.TopBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopBar.Location = New System.Drawing.Point(0, 0)
        Me.TopBar.Name = "TopBar"
        Me.TopBar.Size = New System.Drawing.Size(568, 29)
        Me.TopBar.TabIndex = 1
        '
        'DateList
        '
        Me.DateList.AutoSize = True
        Me.DateList.BackColor = System.Drawing.Color.Transparent
        Me.DateList.Dock = System.Windows.Forms.DockStyle.Left
        Me.DateList.Location = New System.Drawing.Point(0, 0)
        Me.DateList.Name = "DateList"
        Me.DateList.Size = New System.Drawing.Size(242, 29)
        Me.DateList.TabIndex = 0
        Me.DateList.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BottomBar
        '
        Me.BottomBar.Controls.Add(Me.RecordCountLabel)
        Me.BottomBar.Controls.Add(Me.P_BOTTOMRIGHT)
        Me.BottomBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomBar.Location = New System.Drawing.Point(0, 283)
        Me.BottomBar.Name = "BottomBar"
        Me.BottomBar.Size = New System.Drawing.Size(568, 40)
        Me.BottomBar.TabIndex = 0
        '
        'RecordCountLabel
        '
        Me.RecordCountLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RecordCountLabel.BackColor = System.Drawing.Color.Transparent
        Me.RecordCountLabel.Location = New System.Drawing.Point(3, 16)
        Me.RecordCountLabel.Name = "RecordCountLabel"
        Me.RecordCountLabel.Size = New System.Drawing.Size(97, 20)
        Me.RecordCountLabel.TabIndex = 0
        Me.RecordCountLabel.Text = ""
        Me.RecordCountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'P_BOTTOMRIGHT
        '
        Me.P_BOTTOMRIGHT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.P_BOTTOMRIGHT.BackColor = System.Drawing.Color.Transparent
        Me.P_BOTTOMRIGHT.Controls.Add(Me.FirstPageButton)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.l_status2)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.PreviousPageButton)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.l_status4)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.PreviousPageIcon)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.PageInfoLabel)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.NextPageIcon)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.l_status1)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.NextPageButton)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.l_status3)
        Me.P_BOTTOMRIGHT.Controls.Add(Me.LastPageButton)
        Me.P_BOTTOMRIGHT.Location = New System.Drawing.Point(286, 16)
        Me.P_BOTTOMRIGHT.Name = "P_BOTTOMRIGHT"
        Me.P_BOTTOMRIGHT.Size = New System.Drawing.Size(278, 20)
        Me.P_BOTTOMRIGHT.TabIndex = 1
        '
        'FirstPageButton
        '
        Me.FirstPageButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.FirstPageButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.FirstPageButton.Enabled = False
        Me.FirstPageButton.ImageKey = "icon0"
        Me.FirstPageButton.ImageList = Me.ImageList1
        Me.FirstPageButton.Location = New System.Drawing.Point(5, 0)
        Me.FirstPageButton.Name = "FirstPageButton"
        Me.FirstPageButton.Size = New System.Drawing.Size(25, 20)
        Me.FirstPageButton.TabIndex = 1
        Me.tooltip1.SetToolTip(Me.FirstPageButton, "待发")
        Me.FirstPageButton.UseVisualStyleBackColor = False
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
        'PreviousPageButton
        '
        Me.PreviousPageButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.PreviousPageButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.PreviousPageButton.Enabled = False
        Me.PreviousPageButton.ImageKey = "icon2"
        Me.PreviousPageButton.ImageList = Me.ImageList1
        Me.PreviousPageButton.Location = New System.Drawing.Point(32, 0)
        Me.PreviousPageButton.Name = "PreviousPageButton"
        Me.PreviousPageButton.Size = New System.Drawing.Size(25, 20)
        Me.PreviousPageButton.TabIndex = 2
        Me.tooltip1.SetToolTip(Me.PreviousPageButton, "未签收")
        Me.PreviousPageButton.UseVisualStyleBackColor = False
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
        'PreviousPageIcon
        '
        Me.PreviousPageIcon.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.PreviousPageIcon.Dock = System.Windows.Forms.DockStyle.Right
        Me.PreviousPageIcon.Enabled = False
        Me.PreviousPageIcon.ImageKey = "icon1"
        Me.PreviousPageIcon.ImageList = Me.ImageList1
        Me.PreviousPageIcon.Location = New System.Drawing.Point(59, 0)
        Me.PreviousPageIcon.Name = "PreviousPageIcon"
        Me.PreviousPageIcon.Size = New System.Drawing.Size(25, 20)
        Me.PreviousPageIcon.TabIndex = 3
        Me.tooltip1.SetToolTip(Me.PreviousPageIcon, "未揽收")
        Me.PreviousPageIcon.UseVisualStyleBackColor = False
        '
        'PageInfoLabel
        '
        Me.PageInfoLabel.AutoSize = True
        Me.PageInfoLabel.Dock = System.Windows.Forms.DockStyle.Right
        Me.PageInfoLabel.Location = New System.Drawing.Point(84, 0)
        Me.PageInfoLabel.Name = "PageInfoLabel"
        Me.PageInfoLabel.Size = New System.Drawing.Size(115, 20)
        Me.PageInfoLabel.TabIndex = 4
        Me.PageInfoLabel.Text = ""
        Me.PageInfoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NextPageIcon
        '
        Me.NextPageIcon.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.NextPageIcon.Dock = System.Windows.Forms.DockStyle.Right
        Me.NextPageIcon.Enabled = False
        Me.NextPageIcon.ImageKey = "icon4"
        Me.NextPageIcon.ImageList = Me.ImageList1
        Me.NextPageIcon.Location = New System.Drawing.Point(199, 0)
        Me.NextPageIcon.Name = "NextPageIcon"
        Me.NextPageIcon.Size = New System.Drawing.Size(25, 20)
        Me.NextPageIcon.TabIndex = 4
        Me.tooltip1.SetToolTip(Me.NextPageIcon, "已签收")
        Me.NextPageIcon.UseVisualStyleBackColor = False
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
        'NextPageButton
        '
        Me.NextPageButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.NextPageButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.NextPageButton.Enabled = False
        Me.NextPageButton.ImageKey = "icon5"
        Me.NextPageButton.ImageList = Me.ImageList1
        Me.NextPageButton.Location = New System.Drawing.Point(226, 0)
        Me.NextPageButton.Name = "NextPageButton"
        Me.NextPageButton.Size = New System.Drawing.Size(25, 20)
        Me.NextPageButton.TabIndex = 5
        Me.tooltip1.SetToolTip(Me.NextPageButton, "全部")
        Me.NextPageButton.UseVisualStyleBackColor = False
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
        'LastPageButton
        '
        Me.LastPageButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.LastPageButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.LastPageButton.Enabled = False
        Me.LastPageButton.ImageKey = "icon3"
        Me.LastPageButton.ImageList = Me.ImageList1
        Me.LastPageButton.Location = New System.Drawing.Point(253, 0)
        Me.LastPageButton.Name = "LastPageButton"
        Me.LastPageButton.Size = New System.Drawing.Size(25, 20)
        Me.LastPageButton.TabIndex = 6
        Me.tooltip1.SetToolTip(Me.LastPageButton, "回去")
        Me.LastPageButton.UseVisualStyleBackColor = False
        '
        'p3
        '
        Me.p3.Controls.Add(Me.Panel5)
        Me.p3.Controls.Add(Me.DataGridView1)
        Me.p3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p3.Location = New System.Drawing.Point(0, 29)
        Me.p3.Name = "p3"
        Me.p3.Size = New System.Drawing.Size(568, 254)
        Me.p3.TabIndex = 3
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.ProgressIndicator1)
        Me.Panel5.Location = New System.Drawing.Point(176, 77)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(222, 85)
        Me.Panel5.TabIndex = 8
        Me.Panel5.Visible = False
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
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(113, Byte), Integer))
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(113, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.ColumnHeadersHeight = 30
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(113, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.GridColor = System.Drawing.Color.FromArgb(CType(CType(145, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(113, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.RowHeadersWidth = 60
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(568, 254)
        Me.DataGridView1.TabIndex = 7
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 1000
        '
        'DashboardControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.p3)
        Me.Controls.Add(Me.BottomBar)
        Me.Controls.Add(Me.TopBar)
        Me.DoubleBuffered = True
        Me.Name = "DashboardControl"
        Me.Size = New System.Drawing.Size(568, 323)
        Me.TopBar.ResumeLayout(False)
        Me.BottomBar.ResumeLayout(False)
        Me.P_BOTTOMRIGHT.ResumeLayout(False)
        Me.p3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
