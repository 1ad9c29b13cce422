Namespace ValidatedDialogs
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ValidatedEntryForm
    Inherits BorderlessWindow.TitleBarForm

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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CommandLink2 = New CommandLinks.CommandLinkButton()
        Me.CommandLink1 = New CommandLinks.CommandLinkButton()
        Me.MyTextBox2 = New TextBoxControls.CustomTextBox()
        Me.validator1 = New Itboy.Components.Validator(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(14, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 99
        Me.Label1.Text = "Label1"
        '
        'CommandLink2
        '
        Me.CommandLink2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CommandLink2.BackColor = System.Drawing.Color.Transparent
        Me.CommandLink2.Flat = True
        Me.CommandLink2.Explanation = ""
        Me.CommandLink2.Font = New System.Drawing.Font("微软雅黑", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CommandLink2.Heading = "暂无"
        Me.CommandLink2.IconImage = Nothing
        Me.CommandLink2.IconSize = New System.Drawing.Size(16, 16)
        Me.CommandLink2.Location = New System.Drawing.Point(217, 91)
        Me.CommandLink2.Name = "CommandLink2"
        Me.CommandLink2.Size = New System.Drawing.Size(81, 29)
        Me.CommandLink2.TabIndex = 96
        '
        'CommandLink1
        '
        Me.CommandLink1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CommandLink1.BackColor = System.Drawing.Color.Transparent
        Me.CommandLink1.Flat = True
        Me.CommandLink1.Explanation = ""
        Me.CommandLink1.Font = New System.Drawing.Font("微软雅黑", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CommandLink1.Heading = "确认"
        Me.CommandLink1.IconImage = Nothing
        Me.CommandLink1.IconSize = New System.Drawing.Size(16, 16)
        Me.CommandLink1.Location = New System.Drawing.Point(130, 91)
        Me.CommandLink1.Name = "CommandLink1"
        Me.CommandLink1.Size = New System.Drawing.Size(81, 29)
        Me.CommandLink1.TabIndex = 95
        '
        'MyTextBox2
        '
        Me.MyTextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MyTextBox2.Location = New System.Drawing.Point(73, 55)
        Me.MyTextBox2.MaxLength = 200
        Me.MyTextBox2.Name = "MyTextBox2"
        Me.validator1.SetRequiredMessage(Me.MyTextBox2, "运单号不能为空")
        Me.MyTextBox2.HintText = ""
        Me.MyTextBox2.ShowCustomContextMenu = True
        Me.MyTextBox2.Size = New System.Drawing.Size(213, 21)
        Me.MyTextBox2.TabIndex = 100
        Me.validator1.SetType(Me.MyTextBox2, CType(1, Itboy.Components.ValidationType))
        '
        'ValidatedEntryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(310, 133)
        Me.Controls.Add(Me.MyTextBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CommandLink2)
        Me.Controls.Add(Me.CommandLink1)
        Me.Name = "ceshi"
        Me.ShowMaximizeButton = False
        Me.Text = "ceshi"
        Me.Controls.SetChildIndex(Me.CommandLink1, 0)
        Me.Controls.SetChildIndex(Me.CommandLink2, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.MyTextBox2, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CommandLink2 As CommandLinks.CommandLinkButton
    Friend WithEvents CommandLink1 As CommandLinks.CommandLinkButton
    Friend WithEvents MyTextBox2 As TextBoxControls.CustomTextBox
    Private WithEvents validator1 As Itboy.Components.Validator
End Class
End Namespace
