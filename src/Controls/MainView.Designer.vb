Namespace Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainView
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.MyTextBox1 = New Global.TextBoxControls.CustomTextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PngButton1 = New Global.ImageButtons.PngImageButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = Global.Resources.ImageAssets.GetBitmap54()
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(197, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(30, 30)
        Me.Panel2.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.BackgroundImage = Global.Resources.ImageAssets.GetBitmap55()
        Me.Panel3.Controls.Add(Me.MyTextBox1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(30, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(167, 30)
        Me.Panel3.TabIndex = 2
        '
        'MyTextBox1
        '
        Me.MyTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MyTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyTextBox1.Font = New System.Drawing.Font("微软雅黑", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.MyTextBox1.ForeColor = System.Drawing.Color.Black
        Me.MyTextBox1.Location = New System.Drawing.Point(3, 6)
        Me.MyTextBox1.Name = "MyTextBox1"
        Me.MyTextBox1.HintText = ""
        Me.MyTextBox1.HintEnabled = True
        Me.MyTextBox1.ShowCustomContextMenu = True
        Me.MyTextBox1.Size = New System.Drawing.Size(160, 19)
        Me.MyTextBox1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = Global.Resources.ImageAssets.GetBitmap53()
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel1.Controls.Add(Me.PngButton1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(30, 30)
        Me.Panel1.TabIndex = 0
        '
        'PngButton1
        '
        Me.PngButton1.BackColor = System.Drawing.Color.Transparent
        Me.PngButton1.BackgroundImage = Global.Resources.ImageAssets.GetBitmap56()
        Me.PngButton1.ClickImage = Global.Resources.ImageAssets.GetBitmap56()
        Me.PngButton1.ClickText = ""
        Me.PngButton1.HoverImage = Global.Resources.ImageAssets.GetBitmap57()
        Me.PngButton1.HoverOpacity = 255
        Me.PngButton1.IdleBackColor = System.Drawing.Color.White
        Me.PngButton1.IdleImage = Global.Resources.ImageAssets.GetBitmap56()
        Me.PngButton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PngButton1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PngButton1.Location = New System.Drawing.Point(0, 0)
        Me.PngButton1.Name = "PngButton1"
        Me.PngButton1.Size = New System.Drawing.Size(30, 30)
        Me.PngButton1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.PngButton1, "")
        '
        'MainView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.Name = "Location_TextBox"
        Me.Size = New System.Drawing.Size(227, 30)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents MyTextBox1 As Global.TextBoxControls.CustomTextBox
    Friend WithEvents PngButton1 As Global.ImageButtons.PngImageButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
End Namespace
