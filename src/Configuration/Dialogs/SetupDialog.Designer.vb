Namespace Configuration.Dialogs
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetupDialog
    Inherits BorderlessWindow.TitleBarForm

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As Object

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.CommandLink2 = New CommandLinks.CommandLinkButton()
        Me.CommandLink1 = New CommandLinks.CommandLinkButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox5 = New TextBoxControls.CustomTextBox()
        Me.TextBox4 = New TextBoxControls.CustomTextBox()
        Me.TextBox3 = New TextBoxControls.CustomTextBox()
        Me.TextBox2 = New TextBoxControls.CustomTextBox()
        Me.TextBox1 = New TextBoxControls.CustomTextBox()
        Me.validator1 = New Itboy.Components.Validator(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'CommandLink2
        '
        Me.CommandLink2.BackColor = System.Drawing.Color.Transparent
        Me.CommandLink2.Flat = True
        Me.CommandLink2.Explanation = ""
        Me.CommandLink2.Font = New System.Drawing.Font("Consolas", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CommandLink2.Heading = "保存"
        Me.CommandLink2.IconSize = New System.Drawing.Size(16, 16)
        Me.CommandLink2.Location = New System.Drawing.Point(185, 281)
        Me.CommandLink2.Name = "CommandLink2"
        Me.CommandLink2.Size = New System.Drawing.Size(81, 29)
        Me.CommandLink2.TabIndex = 88
        '
        'CommandLink1
        '
        Me.CommandLink1.BackColor = System.Drawing.Color.Transparent
        Me.CommandLink1.Flat = True
        Me.CommandLink1.Explanation = ""
        Me.CommandLink1.Font = New System.Drawing.Font("Consolas", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CommandLink1.Heading = "取消"
        Me.CommandLink1.IconSize = New System.Drawing.Size(16, 16)
        Me.CommandLink1.Location = New System.Drawing.Point(89, 281)
        Me.CommandLink1.Name = "CommandLink1"
        Me.CommandLink1.Size = New System.Drawing.Size(81, 29)
        Me.CommandLink1.TabIndex = 87
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(59, 234)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 98
        Me.Label5.Text = "运单号"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(71, 193)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 97
        Me.Label4.Text = "重量"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(71, 151)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 96
        Me.Label3.Text = "电话"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(71, 108)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 95
        Me.Label2.Text = "收件人"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(59, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 94
        Me.Label1.Text = "寄件人"
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.Location = New System.Drawing.Point(107, 230)
        Me.TextBox5.MaxLength = 50
        Me.TextBox5.Name = "TextBox5"
        Me.validator1.SetRequiredMessage(Me.TextBox5, Localization.AppResources.rbj(31662))
        Me.TextBox5.HintText = ""
        Me.TextBox5.ShowCustomContextMenu = True
        Me.TextBox5.Size = New System.Drawing.Size(159, 21)
        Me.TextBox5.TabIndex = 114
        Me.validator1.SetType(Me.TextBox5, Itboy.Components.ValidationType.Required)
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.Location = New System.Drawing.Point(107, 189)
        Me.TextBox4.MaxLength = 50
        Me.TextBox4.Name = "TextBox4"
        Me.validator1.SetRegularExpression(Me.TextBox4, Localization.AppResources.rbj(31702))
        Me.validator1.SetRegularExpressionMessage(Me.TextBox4, Localization.AppResources.rbj(31734))
        Me.validator1.SetRequiredMessage(Me.TextBox4, Localization.AppResources.rbj(31756))
        Me.TextBox4.HintText = ""
        Me.TextBox4.ShowCustomContextMenu = True
        Me.TextBox4.Size = New System.Drawing.Size(159, 21)
        Me.TextBox4.TabIndex = 113
        Me.validator1.SetType(Me.TextBox4, Itboy.Components.ValidationType.Required Or Itboy.Components.ValidationType.RegularExpression)
        Me.TextBox4.UseSystemPasswordChar = True
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.Location = New System.Drawing.Point(107, 147)
        Me.TextBox3.MaxLength = 50
        Me.TextBox3.Name = "TextBox3"
        Me.validator1.SetRequiredMessage(Me.TextBox3, Localization.AppResources.rbj(31774))
        Me.TextBox3.HintText = ""
        Me.TextBox3.ShowCustomContextMenu = True
        Me.TextBox3.Size = New System.Drawing.Size(159, 21)
        Me.TextBox3.TabIndex = 112
        Me.validator1.SetType(Me.TextBox3, Itboy.Components.ValidationType.Required)
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.validator1.SetDataType(Me.TextBox2, Itboy.Components.ValidationDataType.Integer)
        Me.TextBox2.Location = New System.Drawing.Point(107, 104)
        Me.TextBox2.MaxLength = 6
        Me.TextBox2.Name = "TextBox2"
        Me.validator1.SetRangeMessage(Me.TextBox2, Localization.AppResources.rbj(31792))
        Me.validator1.SetRangeOfLowerBound(Me.TextBox2, Localization.AppResources.rbj(3548))
        Me.validator1.SetRangeOfUpperBound(Me.TextBox2, Localization.AppResources.rbj(31816))
        Me.validator1.SetRequiredMessage(Me.TextBox2, Localization.AppResources.rbj(31830))
        Me.TextBox2.HintText = ""
        Me.TextBox2.ShowCustomContextMenu = True
        Me.TextBox2.Size = New System.Drawing.Size(159, 21)
        Me.TextBox2.TabIndex = 111
        Me.validator1.SetType(Me.TextBox2, Itboy.Components.ValidationType.Required Or Itboy.Components.ValidationType.Range)
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Location = New System.Drawing.Point(107, 62)
        Me.TextBox1.MaxLength = 500
        Me.TextBox1.Name = "TextBox1"
        Me.validator1.SetRegularExpression(Me.TextBox1, Localization.AppResources.rbj(31850))
        Me.validator1.SetRegularExpressionMessage(Me.TextBox1, Localization.AppResources.rbj(32048))
        Me.validator1.SetRequiredMessage(Me.TextBox1, Localization.AppResources.rbj(32070))
        Me.TextBox1.HintText = ""
        Me.TextBox1.ShowCustomContextMenu = True
        Me.TextBox1.Size = New System.Drawing.Size(159, 21)
        Me.TextBox1.TabIndex = 110
        Me.validator1.SetType(Me.TextBox1, Itboy.Components.ValidationType.Required Or Itboy.Components.ValidationType.RegularExpression)
        '
        '快件修改
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(355, 339)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CommandLink2)
        Me.Controls.Add(Me.CommandLink1)
        Me.Name = "快件修改"
        Me.ShowMaximizeButton = False
        Me.Text = "快件修改"
        Me.Controls.SetChildIndex(Me.CommandLink1, 0)
        Me.Controls.SetChildIndex(Me.CommandLink2, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.TextBox1, 0)
        Me.Controls.SetChildIndex(Me.TextBox2, 0)
        Me.Controls.SetChildIndex(Me.TextBox3, 0)
        Me.Controls.SetChildIndex(Me.TextBox4, 0)
        Me.Controls.SetChildIndex(Me.TextBox5, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CommandLink2 As CommandLinks.CommandLinkButton
    Friend WithEvents CommandLink1 As CommandLinks.CommandLinkButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As TextBoxControls.CustomTextBox
    Friend WithEvents TextBox4 As TextBoxControls.CustomTextBox
    Friend WithEvents TextBox3 As TextBoxControls.CustomTextBox
    Friend WithEvents TextBox2 As TextBoxControls.CustomTextBox
    Friend WithEvents TextBox1 As TextBoxControls.CustomTextBox
    Private WithEvents validator1 As Itboy.Components.Validator
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
End Class
End Namespace
