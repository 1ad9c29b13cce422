Namespace SerialTerminal
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SerialMonitorForm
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
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.receivebytes = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.receivebox = New System.Windows.Forms.TextBox()
        Me.baudratebox = New System.Windows.Forms.ComboBox()
        Me.portnamebox = New System.Windows.Forms.ComboBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.SuspendLayout()
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton2.Location = New System.Drawing.Point(177, 224)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(47, 16)
        Me.RadioButton2.TabIndex = 128
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "备注"
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton1.Location = New System.Drawing.Point(104, 224)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(47, 16)
        Me.RadioButton1.TabIndex = 127
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "地点"
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(254, 216)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(70, 29)
        Me.Button3.TabIndex = 126
        Me.Button3.Text = "写入"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(37, 193)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 12)
        Me.Label10.TabIndex = 125
        Me.Label10.Text = "写型号"
        '
        'Button2
        '
        Me.Button2.Image = Global.Resources.ImageAssets.GetBitmap66()
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(346, 216)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(103, 29)
        Me.Button2.TabIndex = 124
        Me.Button2.Text = "清除内容"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ComboBox3
        '
        Me.ComboBox3.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {Localization.AppResources.GetString(3946), Localization.AppResources.GetString(3548), Localization.AppResources.GetString(46512), Localization.AppResources.GetString(46518), Localization.AppResources.GetString(46524), Localization.AppResources.GetString(46530), Localization.AppResources.GetString(46536), Localization.AppResources.GetString(46542), Localization.AppResources.GetString(34212), Localization.AppResources.GetString(34218), Localization.AppResources.GetString(34224)})
        Me.ComboBox3.Location = New System.Drawing.Point(105, 153)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(121, 20)
        Me.ComboBox3.TabIndex = 123
        Me.ComboBox3.Text = Localization.AppResources.GetString(3946)
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'ComboBox2
        '
        Me.ComboBox2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {Localization.AppResources.GetString(3548), Localization.AppResources.GetString(46512), Localization.AppResources.GetString(46518), Localization.AppResources.GetString(46524), Localization.AppResources.GetString(46530), Localization.AppResources.GetString(46570)})
        Me.ComboBox2.Location = New System.Drawing.Point(105, 121)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(121, 20)
        Me.ComboBox2.TabIndex = 122
        Me.ComboBox2.Text = Localization.AppResources.GetString(3548)
        '
        'ComboBox1
        '
        Me.ComboBox1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {Localization.AppResources.GetString(46530), Localization.AppResources.GetString(46536), Localization.AppResources.GetString(46542), Localization.AppResources.GetString(34212)})
        Me.ComboBox1.Location = New System.Drawing.Point(105, 89)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 20)
        Me.ComboBox1.TabIndex = 121
        Me.ComboBox1.Text = Localization.AppResources.GetString(34212)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(37, 156)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 120
        Me.Label9.Text = "包裹编号"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(37, 124)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 12)
        Me.Label8.TabIndex = 119
        Me.Label8.Text = "发件日期"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(37, 92)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 118
        Me.Label5.Text = "操控员"
        '
        'receivebytes
        '
        Me.receivebytes.ContextMenuStrip = Me.ContextMenuStrip1
        Me.receivebytes.Location = New System.Drawing.Point(105, 189)
        Me.receivebytes.Name = "receivebytes"
        Me.receivebytes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.receivebytes.Size = New System.Drawing.Size(121, 21)
        Me.receivebytes.TabIndex = 117
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(248, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 12)
        Me.Label7.TabIndex = 116
        Me.Label7.Text = "收件日期"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(37, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 115
        Me.Label2.Text = "寄件人"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(37, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 114
        Me.Label1.Text = "运单号码："
        '
        'receivebox
        '
        Me.receivebox.ContextMenuStrip = Me.ContextMenuStrip1
        Me.receivebox.Location = New System.Drawing.Point(250, 42)
        Me.receivebox.Multiline = True
        Me.receivebox.Name = "receivebox"
        Me.receivebox.Size = New System.Drawing.Size(199, 163)
        Me.receivebox.TabIndex = 113
        '
        'baudratebox
        '
        Me.baudratebox.ContextMenuStrip = Me.ContextMenuStrip1
        Me.baudratebox.FormattingEnabled = True
        Me.baudratebox.Items.AddRange(New Object() {Localization.AppResources.GetString(46724), Localization.AppResources.GetString(46734), Localization.AppResources.GetString(46744), Localization.AppResources.GetString(46754), Localization.AppResources.GetString(46766), Localization.AppResources.GetString(46778), Localization.AppResources.GetString(46790), Localization.AppResources.GetString(46802), Localization.AppResources.GetString(46816), Localization.AppResources.GetString(46830), Localization.AppResources.GetString(46844), Localization.AppResources.GetString(46858)})
        Me.baudratebox.Location = New System.Drawing.Point(105, 58)
        Me.baudratebox.Name = "baudratebox"
        Me.baudratebox.Size = New System.Drawing.Size(121, 20)
        Me.baudratebox.TabIndex = 112
        Me.baudratebox.Text = Localization.AppResources.GetString(46754)
        '
        'portnamebox
        '
        Me.portnamebox.ContextMenuStrip = Me.ContextMenuStrip1
        Me.portnamebox.FormattingEnabled = True
        Me.portnamebox.Location = New System.Drawing.Point(105, 25)
        Me.portnamebox.Name = "portnamebox"
        Me.portnamebox.Size = New System.Drawing.Size(121, 20)
        Me.portnamebox.TabIndex = 111
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'SerialMonitorForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(472, 270)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.receivebytes)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.receivebox)
        Me.Controls.Add(Me.baudratebox)
        Me.Controls.Add(Me.portnamebox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form10"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Form10"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents receivebytes As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents receivebox As System.Windows.Forms.TextBox
    Friend WithEvents baudratebox As System.Windows.Forms.ComboBox
    Friend WithEvents portnamebox As System.Windows.Forms.ComboBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
End Class
End Namespace
