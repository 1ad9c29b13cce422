Namespace App.Configuration
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class SettingsForm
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
        Me.components = New System.ComponentModel.Container
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox6 = New TextBoxControls.CustomTextBox
        Me.TextBox5 = New TextBoxControls.CustomTextBox
        Me.TextBox3 = New TextBoxControls.CustomTextBox
        Me.TextBox2 = New TextBoxControls.CustomTextBox
        Me.TextBox1 = New TextBoxControls.CustomTextBox
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(353, 286)
        Me.Label8.Name = Localization.AppResources.GetString(14772)
        Me.Label8.Size = New System.Drawing.Size(155, 12)
        Me.Label8.TabIndex = 151
        Me.Label8.Text = Localization.AppResources.GetString(46956)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(28, 285)
        Me.Label7.Name = Localization.AppResources.GetString(14720)
        Me.Label7.Size = New System.Drawing.Size(53, 12)
        Me.Label7.TabIndex = 149
        Me.Label7.Text = Localization.AppResources.GetString(46988)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(28, 240)
        Me.Label6.Name = Localization.AppResources.GetString(9622)
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 147
        Me.Label6.Text = Localization.AppResources.GetString(47000)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(28, 190)
        Me.Label4.Name = Localization.AppResources.GetString(9574)
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 143
        Me.Label4.Text = Localization.AppResources.GetString(47012)
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(23, 171)
        Me.Label3.Name = Localization.AppResources.GetString(2370)
        Me.Label3.Size = New System.Drawing.Size(726, 2)
        Me.Label3.TabIndex = 142
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(703, 123)
        Me.Button5.Name = Localization.AppResources.GetString(38794)
        Me.Button5.Size = New System.Drawing.Size(46, 24)
        Me.Button5.TabIndex = 141
        Me.Button5.Text = Localization.AppResources.GetString(47024)
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(703, 49)
        Me.Button6.Name = Localization.AppResources.GetString(38586)
        Me.Button6.Size = New System.Drawing.Size(46, 24)
        Me.Button6.TabIndex = 140
        Me.Button6.Text = Localization.AppResources.GetString(47024)
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(651, 123)
        Me.Button4.Name = Localization.AppResources.GetString(38824)
        Me.Button4.Size = New System.Drawing.Size(46, 24)
        Me.Button4.TabIndex = 139
        Me.Button4.Text = Localization.AppResources.GetString(47032)
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(651, 49)
        Me.Button3.Name = Localization.AppResources.GetString(24140)
        Me.Button3.Size = New System.Drawing.Size(46, 24)
        Me.Button3.TabIndex = 138
        Me.Button3.Text = Localization.AppResources.GetString(47032)
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(495, 124)
        Me.Button2.Name = Localization.AppResources.GetString(24166)
        Me.Button2.Size = New System.Drawing.Size(76, 24)
        Me.Button2.TabIndex = 137
        Me.Button2.Text = Localization.AppResources.GetString(47040)
        Me.Button2.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox2.Location = New System.Drawing.Point(577, 129)
        Me.CheckBox2.Name = Localization.AppResources.GetString(22964)
        Me.CheckBox2.Size = New System.Drawing.Size(72, 16)
        Me.CheckBox2.TabIndex = 135
        Me.CheckBox2.Text = Localization.AppResources.GetString(47052)
        Me.CheckBox2.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(21, 102)
        Me.Label2.Name = Localization.AppResources.GetString(2988)
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 134
        Me.Label2.Text = Localization.AppResources.GetString(47064)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(495, 50)
        Me.Button1.Name = Localization.AppResources.GetString(24192)
        Me.Button1.Size = New System.Drawing.Size(76, 24)
        Me.Button1.TabIndex = 133
        Me.Button1.Text = Localization.AppResources.GetString(47040)
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Location = New System.Drawing.Point(577, 55)
        Me.CheckBox1.Name = Localization.AppResources.GetString(23102)
        Me.CheckBox1.Size = New System.Drawing.Size(72, 16)
        Me.CheckBox1.TabIndex = 131
        Me.CheckBox1.Text = Localization.AppResources.GetString(47052)
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(21, 25)
        Me.Label1.Name = Localization.AppResources.GetString(2836)
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 130
        Me.Label1.Text = Localization.AppResources.GetString(47078)
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(104, 281)
        Me.TextBox6.Name = Localization.AppResources.GetString(47092)
        Me.TextBox6.ShortcutsEnabled = False
        Me.TextBox6.HintText = ""
        Me.TextBox6.ShowCustomContextMenu = True
        Me.TextBox6.Size = New System.Drawing.Size(243, 21)
        Me.TextBox6.TabIndex = 162
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(104, 236)
        Me.TextBox5.Name = Localization.AppResources.GetString(31642)
        Me.TextBox5.ShortcutsEnabled = False
        Me.TextBox5.HintText = ""
        Me.TextBox5.ShowCustomContextMenu = True
        Me.TextBox5.Size = New System.Drawing.Size(100, 21)
        Me.TextBox5.TabIndex = 161
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(104, 186)
        Me.TextBox3.Name = Localization.AppResources.GetString(23136)
        Me.TextBox3.ShortcutsEnabled = False
        Me.TextBox3.HintText = ""
        Me.TextBox3.ShowCustomContextMenu = True
        Me.TextBox3.Size = New System.Drawing.Size(100, 21)
        Me.TextBox3.TabIndex = 159
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.Location = New System.Drawing.Point(95, 96)
        Me.TextBox2.Name = Localization.AppResources.GetString(22998)
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.HintText = ""
        Me.TextBox2.ShowCustomContextMenu = True
        Me.TextBox2.Size = New System.Drawing.Size(654, 21)
        Me.TextBox2.TabIndex = 158
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(95, 22)
        Me.TextBox1.Name = Localization.AppResources.GetString(23170)
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.HintText = ""
        Me.TextBox1.ShowCustomContextMenu = True
        Me.TextBox1.Size = New System.Drawing.Size(654, 21)
        Me.TextBox1.TabIndex = 157
        '
        'Button8
        '
        Me.Button8.Image = Global.Resources.ImageAssets.GetBitmap67()
        Me.Button8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button8.Location = New System.Drawing.Point(673, 325)
        Me.Button8.Name = Localization.AppResources.GetString(47112)
        Me.Button8.Size = New System.Drawing.Size(76, 29)
        Me.Button8.TabIndex = 165
        Me.Button8.Text = Localization.AppResources.GetString(47130)
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Image = Global.Resources.ImageAssets.GetBitmap66()
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button7.Location = New System.Drawing.Point(577, 326)
        Me.Button7.Name = Localization.AppResources.GetString(47138)
        Me.Button7.Size = New System.Drawing.Size(76, 29)
        Me.Button7.TabIndex = 164
        Me.Button7.Text = Localization.AppResources.GetString(31596)
        Me.Button7.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(355, 187)
        Me.CheckBox3.Name = Localization.AppResources.GetString(23250)
        Me.CheckBox3.Size = New System.Drawing.Size(108, 16)
        Me.CheckBox3.TabIndex = 166
        Me.CheckBox3.Text = Localization.AppResources.GetString(47156)
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(355, 236)
        Me.CheckBox4.Name = Localization.AppResources.GetString(47174)
        Me.CheckBox4.Size = New System.Drawing.Size(156, 16)
        Me.CheckBox4.TabIndex = 167
        Me.CheckBox4.Text = Localization.AppResources.GetString(47196)
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'SettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(778, 380)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Localization.AppResources.GetString(47222)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Localization.AppResources.GetString(4088)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As TextBoxControls.CustomTextBox
    Friend WithEvents TextBox2 As TextBoxControls.CustomTextBox
    Friend WithEvents TextBox3 As TextBoxControls.CustomTextBox
    Friend WithEvents TextBox5 As TextBoxControls.CustomTextBox
    Friend WithEvents TextBox6 As TextBoxControls.CustomTextBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
End Class
End Namespace
