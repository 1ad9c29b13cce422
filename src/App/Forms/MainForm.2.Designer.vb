Namespace App.Forms
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents LoadingCircle1 As cs.ItemPicker
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CommandLink2 As dp.CommandLinkButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents MyPanel1 As HoverPanels.HoverPanel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LoadingCircle2 As cs.ItemPicker
    Friend WithEvents BsShop16 As Widgets.InfoPanel
    Friend WithEvents BsShop15 As Widgets.InfoPanel
    Friend WithEvents BsShop14 As Widgets.InfoPanel
    Friend WithEvents BsShop13 As Widgets.InfoPanel
    Friend WithEvents BsShop12 As Widgets.InfoPanel
    Friend WithEvents BsShop11 As Widgets.InfoPanel
    Friend WithEvents BsShop10 As Widgets.InfoPanel
    Friend WithEvents BsShop9 As Widgets.InfoPanel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MtSplitter2 As App.Splitters.DottedSplitter
    Friend WithEvents MtSplitter1 As App.Splitters.DottedSplitter
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
End Namespace
