Namespace StockRecords
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StockRecordsForm

    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal e As Boolean)
        Try
            If e AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(e)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MtSplitter2 = New App.Splitters.DottedSplitter()
        Me.BsDataGridView1 = New App.Grids.PagedGridControl()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.复制单号ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除记录ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripLabel2, Me.ToolStripButton1, Me.ToolStripSeparator1, Me.ToolStripButton2, Me.ToolStripSeparator2, Me.ToolStripLabel3, Me.ToolStripTextBox1, Me.ToolStripButton3})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(866, 39)
        Me.ToolStrip1.TabIndex = 110
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(56, 36)
        Me.ToolStripLabel1.Text = "ToolStripLabel1"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(20, 36)
        Me.ToolStripLabel2.Text = "ToolStripLabel2"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = Global.Resources.ImageAssets.GetBitmap06()
        Me.ToolStripButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(68, 36)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Image = Global.Resources.ImageAssets.GetBitmap09()
        Me.ToolStripButton2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(68, 36)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(32, 36)
        Me.ToolStripLabel3.Text = "ToolStripLabel3"
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(150, 39)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Image = Global.Resources.ImageAssets.GetBitmap06()
        Me.ToolStripButton3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(68, 36)
        Me.ToolStripButton3.Text = "ToolStripButton1"
        '
        'ListView1
        '
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader3})
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Right
        Me.ListView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(654, 39)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(212, 514)
        Me.ListView1.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListView1.TabIndex = 111
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "单号"
        Me.ColumnHeader2.Width = 130
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "数量"
        Me.ColumnHeader3.Width = 57
        '
        'MtSplitter2
        '
        Me.MtSplitter2.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.MtSplitter2.Dock = System.Windows.Forms.DockStyle.Right
        Me.MtSplitter2.Enabled = False
        Me.MtSplitter2.Location = New System.Drawing.Point(650, 39)
        Me.MtSplitter2.Name = "MtSplitter2"
        Me.MtSplitter2.Size = New System.Drawing.Size(4, 514)
        Me.MtSplitter2.OutlineColor = System.Drawing.Color.Transparent
        Me.MtSplitter2.DarkColor = System.Drawing.Color.FromArgb(CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.MtSplitter2.LightColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MtSplitter2.PaintAngle = 90.0!
        Me.MtSplitter2.TabIndex = 112
        Me.MtSplitter2.TabStop = False
        '
        'BsDataGridView1
        '
        Me.BsDataGridView1.AutoNumber = True
        Me.BsDataGridView1.PagingEnabled = True
        Me.BsDataGridView1.PrimaryKey = ""
        Me.BsDataGridView1.SelectClause = ""
        Me.BsDataGridView1.DisplayColumns = ""
        Me.BsDataGridView1.QueryCondition = ""
        Me.BsDataGridView1.TableName = ""
        Me.BsDataGridView1.TopText = ""
        Me.BsDataGridView1.DisplayFontColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BsDataGridView1.DisplayFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.BsDataGridView1.BottomGradientHeight = 40
        Me.BsDataGridView1.BottomLeftColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.BsDataGridView1.BottomLineColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(173, Byte), Integer))
        Me.BsDataGridView1.BottomRightColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.BsDataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.BsDataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BsDataGridView1.PageSize = 60000L
        Me.BsDataGridView1.Location = New System.Drawing.Point(0, 39)
        Me.BsDataGridView1.Name = "BsDataGridView1"
        Me.BsDataGridView1.ShowBottomGradient = True
        Me.BsDataGridView1.ShowTopGradient = False
        Me.BsDataGridView1.Size = New System.Drawing.Size(650, 514)
        Me.BsDataGridView1.TabIndex = 113
        Me.BsDataGridView1.TopGradientHeight = 30
        Me.BsDataGridView1.TopLeftColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.BsDataGridView1.TopLineColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(173, Byte), Integer))
        Me.BsDataGridView1.TopRightColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.复制单号ToolStripMenuItem, Me.删除记录ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(125, 48)
        '
        '复制单号ToolStripMenuItem
        '
        Me.复制单号ToolStripMenuItem.Name = "复制单号ToolStripMenuItem"
        Me.复制单号ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.复制单号ToolStripMenuItem.Text = "复制单号"
        '
        '删除记录ToolStripMenuItem
        '
        Me.删除记录ToolStripMenuItem.Name = "删除记录ToolStripMenuItem"
        Me.删除记录ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.删除记录ToolStripMenuItem.Text = "删除记录"
        '
        'GK_InvalidForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(866, 553)
        Me.Controls.Add(Me.BsDataGridView1)
        Me.Controls.Add(Me.MtSplitter2)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "GK_InvalidForm"
        Me.Text = "GK_InvalidForm"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MtSplitter2 As App.Splitters.DottedSplitter
    Friend WithEvents BsDataGridView1 As App.Grids.PagedGridControl
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 复制单号ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除记录ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
End Class
End Namespace
