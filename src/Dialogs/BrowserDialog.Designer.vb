Imports Localization

Namespace Dialogs
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class BrowserDialog
    Inherits BSAsyncDialog.AsyncBaseDialog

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
        Me.components = New System.ComponentModel.Container()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.MyPanel2 = New HoverPanels.HoverPanel()
        Me.WebBrowserEx1 = New LocalWebServer.PreviewBrowser()
        Me.MtSplitter1 = New App.Splitters.DottedSplitter()
        Me.MyPanel1 = New HoverPanels.HoverPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.MyTextBox1 = New TextBoxControls.CustomTextBox()
        Me.MtSplitter2 = New App.Splitters.DottedSplitter()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.MyPanel2.SuspendLayout()
        Me.MyPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MyPanel2
        '
        Me.MyPanel2.Controls.Add(Me.WebBrowserEx1)
        Me.MyPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyPanel2.Location = New System.Drawing.Point(0, 0)
        Me.MyPanel2.Name = "MyPanel2"
        Me.MyPanel2.Size = New System.Drawing.Size(703, 591)
        Me.MyPanel2.TabIndex = 2
        '
        'WebBrowserEx1
        '
        Me.WebBrowserEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowserEx1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowserEx1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowserEx1.Name = "WebBrowserEx1"
        Me.WebBrowserEx1.Size = New System.Drawing.Size(703, 591)
        Me.WebBrowserEx1.TabIndex = 0
        '
        'MtSplitter1
        '
        Me.MtSplitter1.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.MtSplitter1.Dock = System.Windows.Forms.DockStyle.Right
        Me.MtSplitter1.Location = New System.Drawing.Point(703, 0)
        Me.MtSplitter1.Name = "MtSplitter1"
        Me.MtSplitter1.Size = New System.Drawing.Size(4, 591)
        Me.MtSplitter1.OutlineColor = System.Drawing.Color.Transparent
        Me.MtSplitter1.DarkColor = System.Drawing.Color.FromArgb(CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.MtSplitter1.LightColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MtSplitter1.PaintAngle = 90.0!
        Me.MtSplitter1.TabIndex = 1
        Me.MtSplitter1.TabStop = False
        '
        'MyPanel1
        '
        Me.MyPanel1.Controls.Add(Me.Panel1)
        Me.MyPanel1.Controls.Add(Me.MtSplitter2)
        Me.MyPanel1.Controls.Add(Me.Panel2)
        Me.MyPanel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.MyPanel1.Location = New System.Drawing.Point(707, 0)
        Me.MyPanel1.Name = "MyPanel1"
        Me.MyPanel1.Size = New System.Drawing.Size(207, 591)
        Me.MyPanel1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.MyTextBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(207, 426)
        Me.Panel1.TabIndex = 20
        '
        'MyTextBox1
        '
        Me.MyTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyTextBox1.Font = New System.Drawing.Font(AppResources.rbj(2358), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.MyTextBox1.Location = New System.Drawing.Point(0, 0)
        Me.MyTextBox1.MaxLength = 500
        Me.MyTextBox1.Multiline = True
        Me.MyTextBox1.Name = "MyTextBox1"
        Me.MyTextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MyTextBox1.HintText = ""
        Me.MyTextBox1.ShowCustomContextMenu = True
        Me.MyTextBox1.Size = New System.Drawing.Size(207, 426)
        Me.MyTextBox1.TabIndex = 0
        '
        'MtSplitter2
        '
        Me.MtSplitter2.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.MtSplitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.MtSplitter2.Enabled = False
        Me.MtSplitter2.Location = New System.Drawing.Point(0, 426)
        Me.MtSplitter2.Name = "MtSplitter2"
        Me.MtSplitter2.Size = New System.Drawing.Size(207, 4)
        Me.MtSplitter2.OutlineColor = System.Drawing.Color.Transparent
        Me.MtSplitter2.DarkColor = System.Drawing.Color.FromArgb(CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.MtSplitter2.LightColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MtSplitter2.PaintAngle = 90.0!
        Me.MtSplitter2.TabIndex = 19
        Me.MtSplitter2.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Button3)
        Me.Panel2.Controls.Add(Me.Button2)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 430)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(207, 161)
        Me.Panel2.TabIndex = 18
        '
        'Button3
        '
        Me.Button3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Image = Global.Resources.ImageAssets.GetBitmap41()
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(14, 108)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(179, 43)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = AppResources.rbj(24158)
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Image = Global.Resources.ImageAssets.GetBitmap61()
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(14, 59)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(179, 43)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = AppResources.rbj(24184)
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Image = Global.Resources.ImageAssets.GetBitmap63()
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(14, 10)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(179, 43)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = AppResources.rbj(24210)
        Me.Button1.UseVisualStyleBackColor = True
        '
        'BrowserDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(914, 591)
        Me.Controls.Add(Me.MyPanel2)
        Me.Controls.Add(Me.MtSplitter1)
        Me.Controls.Add(Me.MyPanel1)
        Me.Name = AppResources.rbj(4970)
        Me.Text = AppResources.rbj(4970)
        Me.MyPanel2.ResumeLayout(False)
        Me.MyPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MyPanel1 As HoverPanels.HoverPanel
    Friend WithEvents MtSplitter1 As App.Splitters.DottedSplitter
    Friend WithEvents MyPanel2 As HoverPanels.HoverPanel
    Friend WithEvents WebBrowserEx1 As LocalWebServer.PreviewBrowser
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents MtSplitter2 As App.Splitters.DottedSplitter
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents MyTextBox1 As TextBoxControls.CustomTextBox
End Class
End Namespace
