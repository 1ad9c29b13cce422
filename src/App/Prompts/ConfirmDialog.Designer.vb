Namespace App.Prompts
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfirmDialog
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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.CommandLink2 = New CommandLinks.CommandLinkButton()
        Me.CommandLink1 = New CommandLinks.CommandLinkButton()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font(Localization.AppResources.GetString(8994), 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(14, 13)
        Me.Label1.Name = Localization.AppResources.GetString(2836)
        Me.Label1.Size = New System.Drawing.Size(371, 84)
        Me.Label1.TabIndex = 80
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = Localization.AppResources.GetString(2300)
        Me.Panel1.Size = New System.Drawing.Size(399, 30)
        Me.Panel1.TabIndex = 83
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.CommandLink2)
        Me.Panel2.Controls.Add(Me.CommandLink1)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 30)
        Me.Panel2.Name = Localization.AppResources.GetString(2716)
        Me.Panel2.Size = New System.Drawing.Size(399, 143)
        Me.Panel2.TabIndex = 84
        '
        'CommandLink2
        '
        Me.CommandLink2.Explanation = ""
        Me.CommandLink2.Font = New System.Drawing.Font(Localization.AppResources.GetString(8994), 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CommandLink2.Heading = Localization.AppResources.GetString(9010)
        Me.CommandLink2.IconSize = New System.Drawing.Size(16, 16)
        Me.CommandLink2.Location = New System.Drawing.Point(306, 102)
        Me.CommandLink2.Name = Localization.AppResources.GetString(3028)
        Me.CommandLink2.Size = New System.Drawing.Size(81, 29)
        Me.CommandLink2.TabIndex = 83
        '
        'CommandLink1
        '
        Me.CommandLink1.Explanation = ""
        Me.CommandLink1.Font = New System.Drawing.Font(Localization.AppResources.GetString(8994), 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CommandLink1.Heading = Localization.AppResources.GetString(9002)
        Me.CommandLink1.IconSize = New System.Drawing.Size(16, 16)
        Me.CommandLink1.Location = New System.Drawing.Point(219, 102)
        Me.CommandLink1.Name = Localization.AppResources.GetString(3056)
        Me.CommandLink1.Size = New System.Drawing.Size(81, 29)
        Me.CommandLink1.TabIndex = 82
        '
        'ConfirmDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(250, 250, 250)
        Me.ClientSize = New System.Drawing.Size(399, 173)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Localization.AppResources.GetString(9018)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Localization.AppResources.GetString(9018)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CommandLink1 As CommandLinks.CommandLinkButton
    Friend WithEvents CommandLink2 As CommandLinks.CommandLinkButton
End Class
End Namespace
