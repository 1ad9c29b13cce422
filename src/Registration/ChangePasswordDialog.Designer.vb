Imports Localization

Namespace Registration
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChangePasswordDialog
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
        Me.components = New System.ComponentModel.Container
        Me.validator1 = New Itboy.Components.Validator(Me.components)
        Me.MyTextBox4 = New TextBoxControls.CustomTextBox
        Me.MyTextBox3 = New TextBoxControls.CustomTextBox
        Me.MyTextBox1 = New TextBoxControls.CustomTextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.CommandLink1 = New CommandLinks.CommandLinkButton
        Me.pictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.MyTextBox5 = New TextBoxControls.CustomTextBox
        CType(Me.pictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'validator1
        '
        Me.validator1.SetComparedControl(Me.MyTextBox4, Me.MyTextBox3)
        Me.validator1.SetCompareMessage(Me.MyTextBox4, AppResources.GetString(14554))
        Me.validator1.SetCompareOperator(Me.MyTextBox4, Itboy.Components.ValidationCompareOperator.Equal)
        '
        'MyTextBox4
        '
        Me.MyTextBox4.Font = New System.Drawing.Font(AppResources.GetString(2358), 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.MyTextBox4.ForeColor = System.Drawing.Color.Black
        Me.MyTextBox4.Location = New System.Drawing.Point(121, 181)
        Me.MyTextBox4.MaxLength = 15
        Me.MyTextBox4.Name = AppResources.GetString(14574)
        Me.MyTextBox4.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.validator1.SetRequiredMessage(Me.MyTextBox4, AppResources.GetString(14598))
        Me.MyTextBox4.HintText = ""
        Me.MyTextBox4.ShowCustomContextMenu = True
        Me.MyTextBox4.Size = New System.Drawing.Size(243, 33)
        Me.MyTextBox4.TabIndex = 2
        Me.validator1.SetType(Me.MyTextBox4, CType((Itboy.Components.ValidationType.Required Or Itboy.Components.ValidationType.Compare), Itboy.Components.ValidationType))
        '
        'MyTextBox3
        '
        Me.MyTextBox3.Font = New System.Drawing.Font(AppResources.GetString(2358), 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.MyTextBox3.ForeColor = System.Drawing.Color.Black
        Me.MyTextBox3.Location = New System.Drawing.Point(121, 121)
        Me.MyTextBox3.MaxLength = 15
        Me.MyTextBox3.Name = AppResources.GetString(14530)
        Me.MyTextBox3.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.validator1.SetRegularExpression(Me.MyTextBox3, AppResources.GetString(9446))
        Me.validator1.SetRegularExpressionMessage(Me.MyTextBox3, AppResources.GetString(9510))
        Me.validator1.SetRequiredMessage(Me.MyTextBox3, AppResources.GetString(9556))
        Me.MyTextBox3.HintText = ""
        Me.MyTextBox3.ShowCustomContextMenu = True
        Me.MyTextBox3.Size = New System.Drawing.Size(243, 33)
        Me.MyTextBox3.TabIndex = 1
        Me.validator1.SetType(Me.MyTextBox3, CType((Itboy.Components.ValidationType.Required Or Itboy.Components.ValidationType.RegularExpression), Itboy.Components.ValidationType))
        '
        'MyTextBox1
        '
        Me.MyTextBox1.Font = New System.Drawing.Font(AppResources.GetString(2358), 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.MyTextBox1.ForeColor = System.Drawing.Color.Black
        Me.MyTextBox1.Location = New System.Drawing.Point(121, 62)
        Me.MyTextBox1.MaxLength = 15
        Me.MyTextBox1.Name = AppResources.GetString(9422)
        Me.MyTextBox1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.validator1.SetRegularExpression(Me.MyTextBox1, AppResources.GetString(9446))
        Me.validator1.SetRegularExpressionMessage(Me.MyTextBox1, AppResources.GetString(9510))
        Me.validator1.SetRequiredMessage(Me.MyTextBox1, AppResources.GetString(9556))
        Me.MyTextBox1.HintText = ""
        Me.MyTextBox1.ShowCustomContextMenu = True
        Me.MyTextBox1.Size = New System.Drawing.Size(243, 33)
        Me.MyTextBox1.TabIndex = 0
        Me.validator1.SetType(Me.MyTextBox1, CType((Itboy.Components.ValidationType.Required Or Itboy.Components.ValidationType.RegularExpression), Itboy.Components.ValidationType))
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.Color.Gray
        Me.Label8.Location = New System.Drawing.Point(121, 157)
        Me.Label8.Name = AppResources.GetString(14772)
        Me.Label8.Size = New System.Drawing.Size(233, 12)
        Me.Label8.TabIndex = 106
        Me.Label8.Text = AppResources.GetString(9510)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font(AppResources.GetString(2358), 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.Location = New System.Drawing.Point(32, 185)
        Me.Label4.Name = AppResources.GetString(9574)
        Me.Label4.Size = New System.Drawing.Size(88, 25)
        Me.Label4.TabIndex = 105
        Me.Label4.Text = AppResources.GetString(14620)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font(AppResources.GetString(2358), 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(32, 125)
        Me.Label3.Name = AppResources.GetString(2370)
        Me.Label3.Size = New System.Drawing.Size(69, 25)
        Me.Label3.TabIndex = 104
        Me.Label3.Text = AppResources.GetString(43054)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font(AppResources.GetString(2358), 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(32, 66)
        Me.Label1.Name = AppResources.GetString(2836)
        Me.Label1.Size = New System.Drawing.Size(69, 25)
        Me.Label1.TabIndex = 108
        Me.Label1.Text = AppResources.GetString(43064)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.Gray
        Me.Label2.Location = New System.Drawing.Point(121, 98)
        Me.Label2.Name = AppResources.GetString(2988)
        Me.Label2.Size = New System.Drawing.Size(233, 12)
        Me.Label2.TabIndex = 109
        Me.Label2.Text = AppResources.GetString(9510)
        '
        'CommandLink1
        '
        Me.CommandLink1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.CommandLink1.Flat = True
        Me.CommandLink1.Explanation = ""
        Me.CommandLink1.Font = New System.Drawing.Font(AppResources.GetString(2358), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandLink1.Heading = AppResources.GetString(43074)
        Me.CommandLink1.IconImage = Nothing
        Me.CommandLink1.Location = New System.Drawing.Point(121, 278)
        Me.CommandLink1.Name = AppResources.GetString(3056)
        Me.CommandLink1.Size = New System.Drawing.Size(243, 39)
        Me.CommandLink1.TabIndex = 4
        '
        'pictureBox2
        '
        Me.pictureBox2.BackColor = System.Drawing.Color.White
        Me.pictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pictureBox2.Location = New System.Drawing.Point(303, 231)
        Me.pictureBox2.Name = AppResources.GetString(9672)
        Me.pictureBox2.Size = New System.Drawing.Size(55, 25)
        Me.pictureBox2.TabIndex = 113
        Me.pictureBox2.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font(AppResources.GetString(2358), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(121, 232)
        Me.Label6.Name = AppResources.GetString(9622)
        Me.Label6.Size = New System.Drawing.Size(58, 22)
        Me.Label6.TabIndex = 112
        Me.Label6.Text = AppResources.GetString(9638)
        '
        'MyTextBox5
        '
        Me.MyTextBox5.Font = New System.Drawing.Font(AppResources.GetString(2358), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.MyTextBox5.Location = New System.Drawing.Point(185, 229)
        Me.MyTextBox5.MaxLength = 4
        Me.MyTextBox5.Name = AppResources.GetString(14660)
        Me.MyTextBox5.HintText = ""
        Me.MyTextBox5.ShowCustomContextMenu = True
        Me.MyTextBox5.Size = New System.Drawing.Size(111, 29)
        Me.MyTextBox5.TabIndex = 3
        '
        'ChangePasswordDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(421, 342)
        Me.Controls.Add(Me.pictureBox2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.MyTextBox5)
        Me.Controls.Add(Me.CommandLink1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MyTextBox1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.MyTextBox4)
        Me.Controls.Add(Me.MyTextBox3)
        Me.Name = AppResources.GetString(4200)
        Me.ShowIcon = False
        Me.ShowMaximizeButton = False
        Me.Text = AppResources.GetString(4200)
        Me.Controls.SetChildIndex(Me.MyTextBox3, 0)
        Me.Controls.SetChildIndex(Me.MyTextBox4, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.MyTextBox1, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.CommandLink1, 0)
        Me.Controls.SetChildIndex(Me.MyTextBox5, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.pictureBox2, 0)
        CType(Me.pictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents validator1 As Itboy.Components.Validator
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MyTextBox4 As TextBoxControls.CustomTextBox
    Friend WithEvents MyTextBox3 As TextBoxControls.CustomTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MyTextBox1 As TextBoxControls.CustomTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CommandLink1 As CommandLinks.CommandLinkButton
    Private WithEvents pictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MyTextBox5 As TextBoxControls.CustomTextBox
End Class
End Namespace
