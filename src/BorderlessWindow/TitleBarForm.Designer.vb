Namespace BorderlessWindow
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TitleBarForm
    Inherits BorderlessWindow.DesignerFormBase

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PngButton1 = New ImageButtons.PngImageButton()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.PngButton1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = Localization.AppResources.rbj(2300)
        Me.Panel1.Size = New System.Drawing.Size(338, 30)
        Me.Panel1.TabIndex = 86
        '
        'PngButton1
        '
        Me.PngButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PngButton1.BackColor = System.Drawing.Color.Transparent
        Me.PngButton1.BackgroundImage = Global.Resources.ImageAssets.GetBitmap50()
        Me.PngButton1.ClickImage = Global.Resources.ImageAssets.GetBitmap52()
        Me.PngButton1.ClickText = ""
        Me.PngButton1.HoverImage = Global.Resources.ImageAssets.GetBitmap51()
        Me.PngButton1.HoverOpacity = 255
        Me.PngButton1.IdleBackColor = System.Drawing.Color.White
        Me.PngButton1.IdleImage = Global.Resources.ImageAssets.GetBitmap50()
        Me.PngButton1.Location = New System.Drawing.Point(295, 0)
        Me.PngButton1.Name = Localization.AppResources.rbj(6910)
        Me.PngButton1.Size = New System.Drawing.Size(43, 24)
        Me.PngButton1.TabIndex = 8
        Me.HelpToolTip.SetToolTip(Me.PngButton1, Localization.AppResources.rbj(6934))
        '
        'TitleBarForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(338, 279)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Localization.AppResources.rbj(6942)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ""
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PngButton1 As ImageButtons.PngImageButton
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
End Class
End Namespace
