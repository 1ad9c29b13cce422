Namespace MainApp
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Me.components = New System.ComponentModel.Container()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MyComboBox1 = New Combos.CustomComboBox()
        Me.MyTextBox5 = New TextBoxControls.CustomTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.MyTextBox4 = New TextBoxControls.CustomTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MyTextBox3 = New TextBoxControls.CustomTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.MyTextBox2 = New TextBoxControls.CustomTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MyTextBox1 = New TextBoxControls.CustomTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.Image = Global.Resources.ImageAssets.GetBitmap65()
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(232, 257)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(85, 29)
        Me.Button2.TabIndex = 12
        Me.Button2.Text = "取消"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = Global.Resources.ImageAssets.GetBitmap66()
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(117, 257)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 29)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "保存"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Panel3.Controls.Add(Me.Button2)
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.MyComboBox1)
        Me.Panel3.Controls.Add(Me.MyTextBox5)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.MyTextBox4)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.MyTextBox3)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.MyTextBox2)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.MyTextBox1)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(396, 306)
        Me.Panel3.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(58, 218)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 12)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "打印机"
        '
        'MyComboBox1
        '
        Me.MyComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox1.FormattingEnabled = True
        Me.MyComboBox1.Location = New System.Drawing.Point(117, 214)
        Me.MyComboBox1.Name = "MyComboBox1"
        Me.MyComboBox1.HintText = ""
        Me.MyComboBox1.Size = New System.Drawing.Size(200, 20)
        Me.MyComboBox1.TabIndex = 10
        '
        'MyTextBox5
        '
        Me.MyTextBox5.Location = New System.Drawing.Point(117, 176)
        Me.MyTextBox5.MaxLength = 200
        Me.MyTextBox5.Name = "MyTextBox5"
        Me.MyTextBox5.HintText = ""
        Me.MyTextBox5.ShowCustomContextMenu = True
        Me.MyTextBox5.Size = New System.Drawing.Size(200, 21)
        Me.MyTextBox5.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(58, 180)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 12)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "票数量"
        '
        'MyTextBox4
        '
        Me.MyTextBox4.Location = New System.Drawing.Point(117, 139)
        Me.MyTextBox4.MaxLength = 200
        Me.MyTextBox4.Name = "MyTextBox4"
        Me.MyTextBox4.HintText = ""
        Me.MyTextBox4.ShowCustomContextMenu = True
        Me.MyTextBox4.Size = New System.Drawing.Size(200, 21)
        Me.MyTextBox4.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(58, 143)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "收件人 "
        '
        'MyTextBox3
        '
        Me.MyTextBox3.Location = New System.Drawing.Point(117, 102)
        Me.MyTextBox3.MaxLength = 200
        Me.MyTextBox3.Name = "MyTextBox3"
        Me.MyTextBox3.HintText = ""
        Me.MyTextBox3.ShowCustomContextMenu = True
        Me.MyTextBox3.Size = New System.Drawing.Size(200, 21)
        Me.MyTextBox3.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(58, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "是否到付"
        '
        'MyTextBox2
        '
        Me.MyTextBox2.Location = New System.Drawing.Point(117, 65)
        Me.MyTextBox2.MaxLength = 200
        Me.MyTextBox2.Name = "MyTextBox2"
        Me.MyTextBox2.HintText = ""
        Me.MyTextBox2.ShowCustomContextMenu = True
        Me.MyTextBox2.Size = New System.Drawing.Size(200, 21)
        Me.MyTextBox2.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(58, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "电话"
        '
        'MyTextBox1
        '
        Me.MyTextBox1.Location = New System.Drawing.Point(117, 28)
        Me.MyTextBox1.MaxLength = 100
        Me.MyTextBox1.Name = "MyTextBox1"
        Me.MyTextBox1.HintText = ""
        Me.MyTextBox1.ShowCustomContextMenu = True
        Me.MyTextBox1.Size = New System.Drawing.Size(200, 21)
        Me.MyTextBox1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(58, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "发货单位"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(396, 306)
        Me.Controls.Add(Me.Panel3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "终端号"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "终端号"
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents MyTextBox1 As TextBoxControls.CustomTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MyTextBox3 As TextBoxControls.CustomTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MyTextBox2 As TextBoxControls.CustomTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MyTextBox5 As TextBoxControls.CustomTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MyTextBox4 As TextBoxControls.CustomTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents MyComboBox1 As Combos.CustomComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
End Namespace
