' Exposes designer-visible settings of the editor and maps each one onto the inner RichTextBox,
' tool strip and menu items, so setting a property shows, hides or enables the matching UI at
' once. Two helpers recover a usable fore or back color when the selection holds mixed colors, by
' briefly collapsing the selection and then restoring it. Text and RtfText forward straight to the
' inner box. A tool strip button applies a typed indent to the current selection.
Imports System.ComponentModel

Namespace RichTextEditor
Partial Friend Class RichTextEditor2
    Inherits UserControl

    ''' <summary>
    ''' Backing flags for InsertPicturesEnabled and HyphenationEnabled; both start False until their
    ''' setters run.
    ''' </summary>
    Private _insertPicturesEnabled As Boolean
    Private _hyphenationEnabled As Boolean

    ''' <summary>
    ''' RichTextBox reports Color.Empty when the selection spans more than one color. In that case
    ''' the selection is shrunk to zero length, keeping its start, so the color at the selection
    ''' start can be read. The original length is then restored, leaving the user's selection
    ''' intact.
    ''' </summary>
    Private Function ResolveForeColor() As Color
        Dim selColor As Color = Me.RichTextBox1.SelectionColor
        If selColor = Color.Empty Then
            Me.RichTextBox1.SuspendLayout()
            Dim selLength As Integer = Me.RichTextBox1.SelectionLength
            Me.RichTextBox1.SelectionLength = 0
            selColor = Me.RichTextBox1.SelectionColor
            Me.RichTextBox1.SelectionLength = selLength
            Me.RichTextBox1.ResumeLayout()
        End If
        Return selColor
    End Function

    ''' <summary>
    ''' Same collapse-read-restore approach as ResolveForeColor, applied to SelectionBackColor.
    ''' </summary>
    Private Function ResolveBackColor() As Color
        Dim selColor As Color = Me.RichTextBox1.SelectionBackColor
        If selColor = Color.Empty Then
            Me.RichTextBox1.SuspendLayout()
            Dim selLength As Integer = Me.RichTextBox1.SelectionLength
            Me.RichTextBox1.SelectionLength = 0
            selColor = Me.RichTextBox1.SelectionBackColor
            Me.RichTextBox1.SelectionLength = selLength
            Me.RichTextBox1.ResumeLayout()
        End If
        Return selColor
    End Function

    ''' <summary>
    ''' Moves focus back to the inner box whenever another child control is active, so commands that
    ''' act on the selection reach the text box.
    ''' </summary>
    Private Sub UpdateSelectionState()
        If Me.ActiveControl IsNot Me.RichTextBox1 Then
            Me.RichTextBox1.Focus()
        End If
    End Sub

    Public Event CurrentBinding As EditorState

    <Description("Allow or disallow color to be specified in Font Dialog"), Category("Behavior"), Browsable(True)> _
    Public Property AllowColorSelection() As Boolean
        Get
            ' Only stores the flag; setting it changes no control.
            Return Me._allowColorInFontDialog
        End Get
        Set(ByVal value As Boolean)
            Me._allowColorInFontDialog = value
        End Set
    End Property

    <Browsable(True), Category("Behavior"), Description("Show or hide toolstrip bar")> _
    Public Property ToolStripVisible() As Boolean
        Get
            Return Me._toolStripVisible
        End Get
        Set(ByVal value As Boolean)
            ' The tool strip is shown or hidden as soon as the property is set.
            Me._toolStripVisible = value
            Me.ToolStrip1.Visible = Me._toolStripVisible
        End Set
    End Property

    <Browsable(True), Description("Enable or disable spell-checking"), Category("Behavior")> _
    Public Property SpellCheckEnabled() As Boolean
        Get
            Return Me._spellCheckEnabled
        End Get
        Set(ByVal value As Boolean)
            Me._spellCheckEnabled = value
        End Set
    End Property

    <Browsable(True), Description("Enable or disable bulleting"), Category("Behavior")> _
    Public Property BulletsEnabled() As Boolean
        Get
            Return Me._bulletsEnabled
        End Get
        Set(ByVal value As Boolean)
            ' The toolbar button is only hidden, while the menu item is both hidden and disabled.
            Me._bulletsEnabled = value
            Me.BulletsToolStripButton.Visible = Me._bulletsEnabled
            Me.BulletsToolStripMenuItem.Visible = Me._bulletsEnabled
            Me.BulletsToolStripMenuItem.Enabled = Me._bulletsEnabled
        End Set
    End Property

    <Category("Behavior"), Description("Enable or disable inserting of pictures"), Browsable(True)> _
    Public Property InsertPicturesEnabled() As Boolean
        Get
            Return Me._insertPicturesEnabled
        End Get
        Set(ByVal value As Boolean)
            ' Same pattern as BulletsEnabled: the button is hidden, and the menu item is hidden
            ' and disabled.
            Me._insertPicturesEnabled = value
            Me.InsertPictureToolStripButton.Visible = Me._insertPicturesEnabled
            Me.InsertPictureToolStripMenuItem.Visible = Me._insertPicturesEnabled
            Me.InsertPictureToolStripMenuItem.Enabled = Me._insertPicturesEnabled
        End Set
    End Property

    <Browsable(True), Category("Behavior"), Description("Enable or disable searching for words to hyphenate")> _
    Public Property HyphenationEnabled() As Boolean
        Get
            Return Me._hyphenationEnabled
        End Get
        Set(ByVal value As Boolean)
            ' Only stores the flag; setting it changes no control.
            Me._hyphenationEnabled = value
        End Set
    End Property

    <Description("Get or set plain text of rich-text box"), Browsable(True), Category("Data")> _
    Public Overrides Property Text() As String
        Get
            ' Overrides the control's own Text so callers read and write the box's plain text;
            ' setting it replaces the content and drops its formatting.
            Return Me.RichTextBox1.Text
        End Get
        Set(ByVal value As String)
            Me.RichTextBox1.Text = value
        End Set
    End Property

    <Description("Get or set RTF text of rich-text box"), Browsable(True), Category("Data")> _
    Public Property RtfText() As String
        Get
            Return Me.RichTextBox1.Rtf
        End Get
        Set(ByVal value As String)
            ' Setting this replaces the whole content. The box raises an exception for text that
            ' is not valid RTF, and nothing here catches it.
            Me.RichTextBox1.Rtf = value
        End Set
    End Property

    <Browsable(True), Description("Get or set path for files"), Category("Data")> _
    Public Property FilePath() As String
        Get
            Return CStr(Me._filePath)
        End Get
        Set(ByVal value As String)
            Me._filePath = value
        End Set
    End Property

    <Browsable(True), Category("Data"), Description("Get or set path for files")> _
    Public Property LinkedFilePath() As String
        Get
            Return Me.ToolStripLabel1.Text
        End Get
        Set(ByVal value As String)
            ' The separator is shown only while the label has text.
            Me.ToolStripLabel1.Text = value
            If Me.ToolStripLabel1.Text = "" Then
                Me.ToolStripSeparator6.Visible = False
            Else
                Me.ToolStripSeparator6.Visible = True
            End If
        End Set
    End Property

    Private Sub ApplyIndent(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton1.Click
        Try
            ' Val reads the leading number of the typed text, so "12pt" gives 12 and text with no
            ' leading digits gives 0, which resets the indent; CInt rounds fractions. Any
            ' exception from the conversion or assignment is swallowed, leaving the indent
            ' unchanged.
            Me.RichTextBox1.SelectionIndent = CInt(Val(Me.ToolStripTextBox1.Text))
        Catch ex As Exception
        End Try
    End Sub

End Class
End Namespace
