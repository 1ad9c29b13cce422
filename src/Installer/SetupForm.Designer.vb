Namespace Installer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetupForm
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CommandLink3 = New CommandLinks.CommandLinkButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CommandLink2 = New CommandLinks.CommandLinkButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CommandLink1 = New CommandLinks.CommandLinkButton()
        Me.MtSplitter2 = New Global.App.Splitters.DottedSplitter()
        Me.TabControl1 = New TabHosts.FormTabHost()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.CommandLink3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.CommandLink2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.CommandLink1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(153, 402)
        Me.Panel1.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoEllipsis = True
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Location = New System.Drawing.Point(0, 152)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(153, 1)
        Me.Label3.TabIndex = 5
        '
        'CommandLink3
        '
        Me.CommandLink3.Flat = True
        Me.CommandLink3.Explanation = "系统管理"
        Me.CommandLink3.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandLink3.Font = New System.Drawing.Font("", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandLink3.Heading = Nothing
        Me.CommandLink3.IconImage = Global.Resources.ImageAssets.GetBitmap06()
        Me.CommandLink3.Location = New System.Drawing.Point(0, 102)
        Me.CommandLink3.Name = "CommandLink3"
        Me.CommandLink3.Size = New System.Drawing.Size(153, 50)
        Me.CommandLink3.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoEllipsis = True
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Location = New System.Drawing.Point(0, 101)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(153, 1)
        Me.Label2.TabIndex = 3
        '
        'CommandLink2
        '
        Me.CommandLink2.Flat = True
        Me.CommandLink2.Explanation = "系统工具"
        Me.CommandLink2.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandLink2.Font = New System.Drawing.Font("", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandLink2.Heading = Nothing
        Me.CommandLink2.IconImage = Global.Resources.ImageAssets.GetBitmap16()
        Me.CommandLink2.Location = New System.Drawing.Point(0, 51)
        Me.CommandLink2.Name = "CommandLink2"
        Me.CommandLink2.Size = New System.Drawing.Size(153, 50)
        Me.CommandLink2.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(0, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(153, 1)
        Me.Label1.TabIndex = 1
        '
        'CommandLink1
        '
        Me.CommandLink1.Flat = True
        Me.CommandLink1.Explanation = "基础数据"
        Me.CommandLink1.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandLink1.Font = New System.Drawing.Font("", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandLink1.Heading = Nothing
        Me.CommandLink1.IconImage = Global.Resources.ImageAssets.GetBitmap01()
        Me.CommandLink1.Location = New System.Drawing.Point(0, 0)
        Me.CommandLink1.Name = "CommandLink1"
        Me.CommandLink1.Size = New System.Drawing.Size(153, 50)
        Me.CommandLink1.TabIndex = 0
        '
        'MtSplitter2
        '
        Me.MtSplitter2.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.MtSplitter2.Enabled = False
        Me.MtSplitter2.Location = New System.Drawing.Point(153, 0)
        Me.MtSplitter2.Name = "MtSplitter2"
        Me.MtSplitter2.Size = New System.Drawing.Size(4, 402)
        Me.MtSplitter2.OutlineColor = System.Drawing.Color.Transparent
        Me.MtSplitter2.DarkColor = System.Drawing.Color.FromArgb(189, 189, 189)
        Me.MtSplitter2.LightColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MtSplitter2.PaintAngle = 90.0!
        Me.MtSplitter2.TabIndex = 11
        Me.MtSplitter2.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.BackColor = System.Drawing.Color.Transparent
        Me.TabControl1.StripBottomColor = System.Drawing.Color.Transparent
        Me.TabControl1.StripTopColor = System.Drawing.Color.Transparent
        Me.TabControl1.StripLineColor = System.Drawing.Color.Transparent
        Me.TabControl1.PageBackColor = System.Drawing.Color.Transparent
        Me.TabControl1.PageBorderColor = System.Drawing.Color.White
        Me.TabControl1.CloseCrossColor = System.Drawing.Color.White
        Me.TabControl1.CloseHotCrossColor = System.Drawing.Color.White
        Me.TabControl1.ClosePressedCrossColor = System.Drawing.Color.White
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.BoldSelectedText = False
        Me.TabControl1.ForeColor = System.Drawing.Color.Black
        Me.TabControl1.SelectedTextColor = System.Drawing.Color.Black
        Me.TabControl1.ShowPageBorder = False
        Me.TabControl1.HotTracking = False
        Me.TabControl1.Location = New System.Drawing.Point(157, 0)
        Me.TabControl1.StripImage = Nothing
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(506, 402)
        Me.TabControl1.CloseBackColor = System.Drawing.Color.Transparent
        Me.TabControl1.ClosePressedBackColor = System.Drawing.Color.Transparent
        Me.TabControl1.CloseHotBackColor = System.Drawing.Color.Transparent
        Me.TabControl1.CloseBorderColor = System.Drawing.Color.Transparent
        Me.TabControl1.ShowCloseButtons = True
        Me.TabControl1.TabShape = CType(2, TabHosts.FormTabHost.TabStyle)
        Me.TabControl1.SelectedTopColor = System.Drawing.Color.White
        Me.TabControl1.HotTopColor = System.Drawing.Color.White
        Me.TabControl1.TabTopColor = System.Drawing.Color.White
        Me.TabControl1.SelectedBottomColor = System.Drawing.Color.White
        Me.TabControl1.HotBottomColor = System.Drawing.Color.White
        Me.TabControl1.TabBottomColor = System.Drawing.Color.White
        Me.TabControl1.SelectedBorderColor = System.Drawing.Color.White
        Me.TabControl1.HotBorderColor = System.Drawing.Color.White
        Me.TabControl1.TabBorderColor = System.Drawing.Color.White
        Me.TabControl1.CloseImage = Nothing
        Me.TabControl1.ClosePressedImage = Nothing
        Me.TabControl1.CloseHotImage = Nothing
        Me.TabControl1.ShowIcons = False
        Me.TabControl1.TabBorderWidth = 1
        Me.TabControl1.TabIconSize = New System.Drawing.Size(0, 0)
        Me.TabControl1.TabIndex = 12
        Me.TabControl1.MaximumTabWidth = 180
        Me.TabControl1.MinimumTabWidth = 80
        Me.TabControl1.TabSpacing = -2
        Me.TabControl1.CloseButtonSize = 15
        Me.TabControl1.TabStop = False
        Me.TabControl1.FirstTabIndent = 1
        Me.TabControl1.CenterText = False
        '
        'SetupForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(663, 402)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.MtSplitter2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "主框体"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "主框体"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CommandLink1 As CommandLinks.CommandLinkButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CommandLink3 As CommandLinks.CommandLinkButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CommandLink2 As CommandLinks.CommandLinkButton
    Friend WithEvents MtSplitter2 As Global.App.Splitters.DottedSplitter
    Friend WithEvents TabControl1 As TabHosts.FormTabHost
End Class
End Namespace
