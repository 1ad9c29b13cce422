Namespace App.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    Private _pendingHandle As Object
    Friend WithEvents _webBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents _loadWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents _firstPanel As System.Windows.Forms.Panel
    Friend WithEvents _secondLabel As System.Windows.Forms.Label
    Friend WithEvents _firstLabel As System.Windows.Forms.Label
    Friend WithEvents _linkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents _firstLoadingCircle As LoadingCircles.LoadingCircle
    Friend WithEvents _firstSplitter As Global.App.Splitters.DottedSplitter
    Friend WithEvents _secondPanel As System.Windows.Forms.Panel
    Friend WithEvents _secondSplitter As Global.App.Splitters.DottedSplitter
    Friend WithEvents _thirdPanel As System.Windows.Forms.Panel
    Friend WithEvents _commandLink As CommandLinks.CommandLinkButton
    Friend WithEvents _fourthPanel As System.Windows.Forms.Panel
    Friend WithEvents _thirdLabel As System.Windows.Forms.Label
    Friend WithEvents _fourthLabel As System.Windows.Forms.Label
    Friend WithEvents _fifthLabel As System.Windows.Forms.Label
    Friend WithEvents _bookShop9 As Global.HoverPanels.HoverCard
    Friend WithEvents _bookShop16 As Global.HoverPanels.HoverCard
    Friend WithEvents _bookShop15 As Global.HoverPanels.HoverCard
    Friend WithEvents _bookShop14 As Global.HoverPanels.HoverCard
    Friend WithEvents _bookShop13 As Global.HoverPanels.HoverCard
    Friend WithEvents _bookShop12 As Global.HoverPanels.HoverCard
    Friend WithEvents _bookShop11 As Global.HoverPanels.HoverCard
    Friend WithEvents _bookShop10 As Global.HoverPanels.HoverCard
    Friend WithEvents _toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents _customPanel As Global.HoverPanels.HoverPanel
    Friend WithEvents _sixthLabel As System.Windows.Forms.Label
    Friend WithEvents _secondLoadingCircle As LoadingCircles.LoadingCircle
    Friend WithEvents _seventhLabel As System.Windows.Forms.Label
    Friend WithEvents _eighthLabel As System.Windows.Forms.Label
    Private _dataSource As Object = New aw.AccountEntry()

    Public Sub New()
        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _pendingHandle IsNot Nothing Then
                _pendingHandle.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._pendingHandle = New System.ComponentModel.Container()
        Me._webBrowser = New System.Windows.Forms.WebBrowser()
        Me._loadWorker = New System.ComponentModel.BackgroundWorker()
        Me._firstPanel = New System.Windows.Forms.Panel()
        Me._secondLabel = New System.Windows.Forms.Label()
        Me._firstLabel = New System.Windows.Forms.Label()
        Me._linkLabel = New System.Windows.Forms.LinkLabel()
        Me._firstLoadingCircle = New LoadingCircles.LoadingCircle()
        Me._firstSplitter = New Global.App.Splitters.DottedSplitter()
        Me._secondPanel = New System.Windows.Forms.Panel()
        Me._secondSplitter = New Global.App.Splitters.DottedSplitter()
        Me._thirdPanel = New System.Windows.Forms.Panel()
        Me._commandLink = New CommandLinks.CommandLinkButton()
        Me._fourthPanel = New System.Windows.Forms.Panel()
        Me._thirdLabel = New System.Windows.Forms.Label()
        Me._fourthLabel = New System.Windows.Forms.Label()
        Me._fifthLabel = New System.Windows.Forms.Label()
        Me._bookShop9 = New Global.HoverPanels.HoverCard()
        Me._bookShop16 = New Global.HoverPanels.HoverCard()
        Me._bookShop15 = New Global.HoverPanels.HoverCard()
        Me._bookShop14 = New Global.HoverPanels.HoverCard()
        Me._bookShop13 = New Global.HoverPanels.HoverCard()
        Me._bookShop12 = New Global.HoverPanels.HoverCard()
        Me._bookShop11 = New Global.HoverPanels.HoverCard()
        Me._bookShop10 = New Global.HoverPanels.HoverCard()
        Me._toolTip = New System.Windows.Forms.ToolTip(CType(Me._pendingHandle, System.ComponentModel.IContainer))
        Me._customPanel = New Global.HoverPanels.HoverPanel()
        Me._sixthLabel = New System.Windows.Forms.Label()
        Me._secondLoadingCircle = New LoadingCircles.LoadingCircle()
        Me._seventhLabel = New System.Windows.Forms.Label()
        Me._eighthLabel = New System.Windows.Forms.Label()
        Me._firstPanel.SuspendLayout()
        Me._secondPanel.SuspendLayout()
        Me._thirdPanel.SuspendLayout()
        Me._fourthPanel.SuspendLayout()
        Me._customPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        '_firstPanel: the account's expiry, the refresh link and the loading spinner
        '
        Me._firstPanel.Controls.Add(Me._secondLabel)
        Me._firstPanel.Controls.Add(Me._firstLabel)
        Me._firstPanel.Controls.Add(Me._linkLabel)
        Me._firstPanel.Controls.Add(Me._firstLoadingCircle)
        Me._firstPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me._firstPanel.Name = "_firstPanel"
        Me._firstPanel.Size = New System.Drawing.Size(600, 56)
        Me._secondLabel.AutoSize = True
        Me._secondLabel.Location = New System.Drawing.Point(16, 12)
        Me._secondLabel.Name = "_secondLabel"
        Me._firstLabel.AutoSize = True
        Me._firstLabel.Font = New System.Drawing.Font(Me.Font, System.Drawing.FontStyle.Bold)
        Me._firstLabel.Location = New System.Drawing.Point(120, 12)
        Me._firstLabel.Name = "_firstLabel"
        Me._linkLabel.AutoSize = True
        Me._linkLabel.Location = New System.Drawing.Point(16, 34)
        Me._linkLabel.Name = "_linkLabel"
        Me._firstLoadingCircle.Location = New System.Drawing.Point(300, 8)
        Me._firstLoadingCircle.Name = "_firstLoadingCircle"
        Me._firstLoadingCircle.Size = New System.Drawing.Size(40, 40)
        Me._firstLoadingCircle.StylePreset = LoadingCircles.LoadingCircle.StylePresets.LargeMetro
        Me._firstLoadingCircle.Active = True
        '
        '_firstSplitter
        '
        Me._firstSplitter.Dock = System.Windows.Forms.DockStyle.Top
        Me._firstSplitter.Name = "_firstSplitter"
        Me._firstSplitter.Size = New System.Drawing.Size(600, 4)
        '
        '_fourthPanel: the three renewal offers (1, 2, 3 months) over the product cards
        '
        Me._fourthPanel.Controls.Add(Me._thirdLabel)
        Me._fourthPanel.Controls.Add(Me._fourthLabel)
        Me._fourthPanel.Controls.Add(Me._fifthLabel)
        Me._fourthPanel.Controls.Add(Me._bookShop9)
        Me._fourthPanel.Controls.Add(Me._bookShop10)
        Me._fourthPanel.Controls.Add(Me._bookShop11)
        Me._fourthPanel.Controls.Add(Me._bookShop12)
        Me._fourthPanel.Controls.Add(Me._bookShop13)
        Me._fourthPanel.Controls.Add(Me._bookShop14)
        Me._fourthPanel.Controls.Add(Me._bookShop15)
        Me._fourthPanel.Controls.Add(Me._bookShop16)
        Me._fourthPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me._fourthPanel.Name = "_fourthPanel"
        Me._fourthPanel.Size = New System.Drawing.Size(600, 150)
        Me._thirdLabel.Location = New System.Drawing.Point(16, 8)
        Me._thirdLabel.Name = "_thirdLabel"
        Me._thirdLabel.Size = New System.Drawing.Size(130, 20)
        Me._fourthLabel.Location = New System.Drawing.Point(160, 8)
        Me._fourthLabel.Name = "_fourthLabel"
        Me._fourthLabel.Size = New System.Drawing.Size(130, 20)
        Me._fifthLabel.Location = New System.Drawing.Point(304, 8)
        Me._fifthLabel.Name = "_fifthLabel"
        Me._fifthLabel.Size = New System.Drawing.Size(130, 20)
        Me._bookShop9.Location = New System.Drawing.Point(16, 32)
        Me._bookShop9.Name = "_bookShop9"
        Me._bookShop10.Location = New System.Drawing.Point(160, 32)
        Me._bookShop10.Name = "_bookShop10"
        Me._bookShop11.Location = New System.Drawing.Point(304, 32)
        Me._bookShop11.Name = "_bookShop11"
        Me._bookShop12.Location = New System.Drawing.Point(448, 32)
        Me._bookShop12.Name = "_bookShop12"
        Me._bookShop13.Location = New System.Drawing.Point(16, 90)
        Me._bookShop13.Name = "_bookShop13"
        Me._bookShop14.Location = New System.Drawing.Point(160, 90)
        Me._bookShop14.Name = "_bookShop14"
        Me._bookShop15.Location = New System.Drawing.Point(304, 90)
        Me._bookShop15.Name = "_bookShop15"
        Me._bookShop16.Location = New System.Drawing.Point(448, 90)
        Me._bookShop16.Name = "_bookShop16"
        '
        '_secondSplitter
        '
        Me._secondSplitter.Dock = System.Windows.Forms.DockStyle.Top
        Me._secondSplitter.Name = "_secondSplitter"
        Me._secondSplitter.Size = New System.Drawing.Size(600, 4)
        '
        '_thirdPanel: the payment page
        '
        Me._thirdPanel.Controls.Add(Me._webBrowser)
        Me._thirdPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me._thirdPanel.Name = "_thirdPanel"
        Me._webBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me._webBrowser.Name = "_webBrowser"
        Me._webBrowser.ScriptErrorsSuppressed = True
        '
        '_secondPanel: the expiry notice and the close button
        '
        Me._secondPanel.Controls.Add(Me._seventhLabel)
        Me._secondPanel.Controls.Add(Me._eighthLabel)
        Me._secondPanel.Controls.Add(Me._commandLink)
        Me._secondPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._secondPanel.Name = "_secondPanel"
        Me._secondPanel.Size = New System.Drawing.Size(600, 40)
        Me._seventhLabel.AutoSize = True
        Me._seventhLabel.Location = New System.Drawing.Point(16, 14)
        Me._seventhLabel.Name = "_seventhLabel"
        Me._eighthLabel.AutoSize = True
        Me._eighthLabel.ForeColor = System.Drawing.Color.Brown
        Me._eighthLabel.Location = New System.Drawing.Point(160, 14)
        Me._eighthLabel.Name = "_eighthLabel"
        Me._eighthLabel.Visible = False
        Me._commandLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._commandLink.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._commandLink.Flat = True
        Me._commandLink.Location = New System.Drawing.Point(504, 5)
        Me._commandLink.Name = "_commandLink"
        Me._commandLink.Size = New System.Drawing.Size(81, 29)
        '
        '_customPanel: shown with its spinner while a renewal order is made
        '
        Me._customPanel.BackColor = System.Drawing.Color.White
        Me._customPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._customPanel.Controls.Add(Me._sixthLabel)
        Me._customPanel.Controls.Add(Me._secondLoadingCircle)
        Me._customPanel.Location = New System.Drawing.Point(200, 190)
        Me._customPanel.Name = "_customPanel"
        Me._customPanel.Size = New System.Drawing.Size(200, 60)
        Me._customPanel.Visible = False
        Me._sixthLabel.AutoSize = True
        Me._sixthLabel.Location = New System.Drawing.Point(60, 22)
        Me._sixthLabel.Name = "_sixthLabel"
        Me._secondLoadingCircle.Location = New System.Drawing.Point(10, 10)
        Me._secondLoadingCircle.Name = "_secondLoadingCircle"
        Me._secondLoadingCircle.Size = New System.Drawing.Size(40, 40)
        Me._secondLoadingCircle.StylePreset = LoadingCircles.LoadingCircle.StylePresets.LargeMetro
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me._commandLink
        Me.ClientSize = New System.Drawing.Size(600, 480)
        Me.Controls.Add(Me._customPanel)
        Me.Controls.Add(Me._thirdPanel)
        Me.Controls.Add(Me._secondSplitter)
        Me.Controls.Add(Me._fourthPanel)
        Me.Controls.Add(Me._firstSplitter)
        Me.Controls.Add(Me._firstPanel)
        Me.Controls.Add(Me._secondPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MainForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me._firstPanel.ResumeLayout(False)
        Me._firstPanel.PerformLayout()
        Me._secondPanel.ResumeLayout(False)
        Me._secondPanel.PerformLayout()
        Me._thirdPanel.ResumeLayout(False)
        Me._fourthPanel.ResumeLayout(False)
        Me._customPanel.ResumeLayout(False)
        Me._customPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
