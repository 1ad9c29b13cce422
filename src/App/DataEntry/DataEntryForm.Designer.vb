Namespace App.DataEntry
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Friend Class DataEntryForm
        Inherits System.Windows.Forms.Form

        Friend WithEvents panel1 As System.Windows.Forms.Panel
        Friend WithEvents textBox3 As System.Windows.Forms.TextBox
        Friend WithEvents comboBox1 As System.Windows.Forms.ComboBox
        Friend WithEvents textBox1 As System.Windows.Forms.TextBox
        Friend WithEvents textBox2 As System.Windows.Forms.ComboBox
        Friend WithEvents customComboBox1 As Combos.CustomComboBox
        Friend WithEvents checkBox1 As System.Windows.Forms.CheckBox
        Friend WithEvents dateTimePicker1 As System.Windows.Forms.DateTimePicker
        Friend WithEvents checkBox3 As System.Windows.Forms.CheckBox
        Friend WithEvents dataGridView1 As System.Windows.Forms.DataGridView
        Friend WithEvents panel2 As System.Windows.Forms.Panel
        Friend WithEvents label2 As System.Windows.Forms.Label
        Friend WithEvents linkLabel1 As System.Windows.Forms.LinkLabel
        Friend WithEvents printDocument1 As System.Drawing.Printing.PrintDocument
        Friend WithEvents focusTimer As System.Windows.Forms.Timer

        Private components As System.ComponentModel.IContainer

        Public Sub New()
            InitializeComponent()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Me.panel1 = New System.Windows.Forms.Panel()
            Me.textBox3 = New System.Windows.Forms.TextBox()
            Me.comboBox1 = New System.Windows.Forms.ComboBox()
            Me.textBox1 = New System.Windows.Forms.TextBox()
            Me.textBox2 = New System.Windows.Forms.ComboBox()
            Me.label9 = New System.Windows.Forms.Label()
            Me.customTextBox1 = New TextBoxControls.CustomTextBox()
            Me.checkBox2 = New System.Windows.Forms.CheckBox()
            Me.customComboBox1 = New Combos.CustomComboBox()
            Me.checkBox1 = New System.Windows.Forms.CheckBox()
            Me.dateTimePicker1 = New System.Windows.Forms.DateTimePicker()
            Me.checkBox3 = New System.Windows.Forms.CheckBox()
            Me.dataGridView1 = New System.Windows.Forms.DataGridView()
            Me.panel2 = New System.Windows.Forms.Panel()
            Me.label2 = New System.Windows.Forms.Label()
            Me.linkLabel1 = New System.Windows.Forms.LinkLabel()
            Me.printDocument1 = New System.Drawing.Printing.PrintDocument()
            Me.backgroundWorker = New System.ComponentModel.BackgroundWorker()
            Me.refreshTimer = New System.Windows.Forms.Timer(Me.components)
            Me.focusTimer = New System.Windows.Forms.Timer(Me.components)
            Me.panel1.SuspendLayout()
            CType(Me.dataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.panel2.SuspendLayout()
            Me.SuspendLayout()
            '
            'panel1: scan box; operator name, id and shelf; weight and scale; problem; date; label printing
            '
            Me.panel1.Controls.Add(Me.textBox3)
            Me.panel1.Controls.Add(Me.comboBox1)
            Me.panel1.Controls.Add(Me.textBox1)
            Me.panel1.Controls.Add(Me.textBox2)
            Me.panel1.Controls.Add(Me.label9)
            Me.panel1.Controls.Add(Me.customTextBox1)
            Me.panel1.Controls.Add(Me.checkBox2)
            Me.panel1.Controls.Add(Me.customComboBox1)
            Me.panel1.Controls.Add(Me.checkBox1)
            Me.panel1.Controls.Add(Me.dateTimePicker1)
            Me.panel1.Controls.Add(Me.checkBox3)
            Me.panel1.Dock = System.Windows.Forms.DockStyle.Top
            Me.panel1.Name = "panel1"
            Me.panel1.Size = New System.Drawing.Size(960, 150)
            Me.textBox3.Location = New System.Drawing.Point(10, 10)
            Me.textBox3.Name = "textBox3"
            Me.textBox3.Size = New System.Drawing.Size(450, 26)
            Me.textBox3.TabIndex = 0
            Me.comboBox1.Location = New System.Drawing.Point(10, 45)
            Me.comboBox1.Name = "comboBox1"
            Me.comboBox1.Size = New System.Drawing.Size(140, 24)
            Me.comboBox1.TabIndex = 1
            Me.textBox1.Location = New System.Drawing.Point(160, 45)
            Me.textBox1.Name = "textBox1"
            Me.textBox1.Size = New System.Drawing.Size(140, 24)
            Me.textBox1.TabIndex = 2
            Me.textBox2.Location = New System.Drawing.Point(310, 45)
            Me.textBox2.Name = "textBox2"
            Me.textBox2.Size = New System.Drawing.Size(150, 24)
            Me.textBox2.TabIndex = 3
            Me.label9.Location = New System.Drawing.Point(10, 83)
            Me.label9.Name = "label9"
            Me.label9.Size = New System.Drawing.Size(60, 20)
            Me.customTextBox1.Location = New System.Drawing.Point(75, 80)
            Me.customTextBox1.Name = "customTextBox1"
            Me.customTextBox1.Size = New System.Drawing.Size(75, 24)
            Me.customTextBox1.TabIndex = 4
            Me.checkBox2.Location = New System.Drawing.Point(160, 80)
            Me.checkBox2.Name = "checkBox2"
            Me.checkBox2.Size = New System.Drawing.Size(140, 24)
            Me.checkBox2.TabIndex = 5
            Me.customComboBox1.Location = New System.Drawing.Point(310, 80)
            Me.customComboBox1.Name = "customComboBox1"
            Me.customComboBox1.Size = New System.Drawing.Size(150, 24)
            Me.customComboBox1.TabIndex = 6
            Me.checkBox1.Location = New System.Drawing.Point(10, 115)
            Me.checkBox1.Name = "checkBox1"
            Me.checkBox1.Size = New System.Drawing.Size(140, 24)
            Me.checkBox1.TabIndex = 7
            Me.dateTimePicker1.Enabled = False
            Me.dateTimePicker1.Location = New System.Drawing.Point(160, 115)
            Me.dateTimePicker1.Name = "dateTimePicker1"
            Me.dateTimePicker1.Size = New System.Drawing.Size(140, 24)
            Me.dateTimePicker1.TabIndex = 8
            Me.checkBox3.Location = New System.Drawing.Point(310, 115)
            Me.checkBox3.Name = "checkBox3"
            Me.checkBox3.Size = New System.Drawing.Size(150, 24)
            Me.checkBox3.TabIndex = 9
            '
            'dataGridView1: the scans made since the form opened
            '
            Me.dataGridView1.AllowUserToAddRows = False
            Me.dataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.dataGridView1.Name = "dataGridView1"
            Me.dataGridView1.ReadOnly = True
            Me.dataGridView1.TabStop = False
            '
            'panel2: the scan counter and its reset link
            '
            Me.panel2.Controls.Add(Me.label2)
            Me.panel2.Controls.Add(Me.linkLabel1)
            Me.panel2.Dock = System.Windows.Forms.DockStyle.Bottom
            Me.panel2.Name = "panel2"
            Me.panel2.Size = New System.Drawing.Size(960, 30)
            Me.label2.Location = New System.Drawing.Point(10, 6)
            Me.label2.Name = "label2"
            Me.label2.Size = New System.Drawing.Size(60, 20)
            Me.linkLabel1.Location = New System.Drawing.Point(80, 6)
            Me.linkLabel1.Name = "linkLabel1"
            Me.linkLabel1.Size = New System.Drawing.Size(80, 20)
            '
            'refreshTimer copies the scale reading while checkBox2 is on; focusTimer puts the focus in
            'the scan box once the form is up
            '
            Me.refreshTimer.Interval = 100
            Me.focusTimer.Enabled = True
            Me.focusTimer.Interval = 500
            '
            'DataEntryForm
            '
            Me.ClientSize = New System.Drawing.Size(960, 600)
            Me.Controls.Add(Me.dataGridView1)
            Me.Controls.Add(Me.panel2)
            Me.Controls.Add(Me.panel1)
            Me.Name = "DataEntryForm"
            Me.panel1.ResumeLayout(False)
            Me.panel1.PerformLayout()
            CType(Me.dataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
            Me.panel2.ResumeLayout(False)
            Me.ResumeLayout(False)
        End Sub

    End Class
End Namespace
