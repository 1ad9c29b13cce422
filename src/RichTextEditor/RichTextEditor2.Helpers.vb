Imports System.ComponentModel

Namespace RichTextEditor
Partial Friend Class RichTextEditor2
    Inherits UserControl

    ''' <summary>
    ''' Every helper here is Shared and reaches an editor only through the instance passed as c, so
    ''' none of them keeps state of its own. Each Assign helper from here down to AssignEditor
    ''' stores one control or component in one field of c, and the Get helper for the same field,
    ''' from GetToolStrip on, reads it back. A renamed field must change in both helpers of its
    ''' pair.
    ''' </summary>
    Private Shared Sub AssignToolStrip(ByVal c As RichTextEditor2, ByVal v As ToolStrip)
        c.ToolStrip1 = v
    End Sub
    Private Shared Sub AssignToolStripLabel(ByVal c As RichTextEditor2, ByVal v As ToolStripLabel)
        c.ToolStripLabel1 = v
    End Sub
    ''' <summary>
    ''' Each numbered separator, and the unnumbered ToolStripSeparator further down, has its own
    ''' field and its own Assign and Get helper.
    ''' </summary>
    Private Shared Sub AssignToolStripSeparator6(ByVal c As RichTextEditor2, ByVal v As ToolStripSeparator)
        c.ToolStripSeparator6 = v
    End Sub
    Private Shared Sub AssignNewToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.NewToolStripButton = v
    End Sub
    Private Shared Sub AssignOpenToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.OpenToolStripButton = v
    End Sub
    Private Shared Sub AssignSaveToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.SaveToolStripButton = v
    End Sub
    ''' <summary>
    ''' The field is named ToolStripSeparator, like its type; GetToolStripSeparatorBase reads the
    ''' same field.
    ''' </summary>
    Private Shared Sub AssignToolStripSeparator(ByVal c As RichTextEditor2, ByVal v As ToolStripSeparator)
        c.ToolStripSeparator = v
    End Sub
    Private Shared Sub AssignFontColorToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.FontColorToolStripButton = v
    End Sub
    Private Shared Sub AssignBackColorToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.BackColorToolStripButton = v
    End Sub
    Private Shared Sub AssignToolStripSeparator4(ByVal c As RichTextEditor2, ByVal v As ToolStripSeparator)
        c.ToolStripSeparator4 = v
    End Sub
    Private Shared Sub AssignFontToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.FontToolStripButton = v
    End Sub
    ''' <summary>
    ''' FontNameComboBox and FontSizeComboBox are ToolStripComboBox items, the kind that the combo
    ''' helpers further down fill, sort and select within.
    ''' </summary>
    Private Shared Sub AssignFontNameComboBox(ByVal c As RichTextEditor2, ByVal v As ToolStripComboBox)
        c.FontNameComboBox = v
    End Sub
    Private Shared Sub AssignFontSizeComboBox(ByVal c As RichTextEditor2, ByVal v As ToolStripComboBox)
        c.FontSizeComboBox = v
    End Sub
    Private Shared Sub AssignBoldToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.BoldToolStripButton = v
    End Sub
    Private Shared Sub AssignItalicToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.ItalicToolStripButton = v
    End Sub
    Private Shared Sub AssignUnderlineToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.UnderlineToolStripButton = v
    End Sub
    Private Shared Sub AssignToolStripSeparator5(ByVal c As RichTextEditor2, ByVal v As ToolStripSeparator)
        c.ToolStripSeparator5 = v
    End Sub
    Private Shared Sub AssignLeftToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.LeftToolStripButton = v
    End Sub
    Private Shared Sub AssignCenterToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.CenterToolStripButton = v
    End Sub
    Private Shared Sub AssignRightToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.RightToolStripButton = v
    End Sub
    Private Shared Sub AssignToolStripSeparator7(ByVal c As RichTextEditor2, ByVal v As ToolStripSeparator)
        c.ToolStripSeparator7 = v
    End Sub
    Private Shared Sub AssignFindToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.FindToolStripButton = v
    End Sub
    Private Shared Sub AssignFindNextToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.FindNextToolStripButton = v
    End Sub
    Private Shared Sub AssignToolStripSeparator3(ByVal c As RichTextEditor2, ByVal v As ToolStripSeparator)
        c.ToolStripSeparator3 = v
    End Sub
    Private Shared Sub AssignBulletsToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.BulletsToolStripButton = v
    End Sub
    Private Shared Sub AssignInsertPictureToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.InsertPictureToolStripButton = v
    End Sub
    Private Shared Sub AssignToolStripSeparator2(ByVal c As RichTextEditor2, ByVal v As ToolStripSeparator)
        c.ToolStripSeparator2 = v
    End Sub
    Private Shared Sub AssignCutToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.CutToolStripButton = v
    End Sub
    Private Shared Sub AssignCopyToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.CopyToolStripButton = v
    End Sub
    Private Shared Sub AssignPasteToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.PasteToolStripButton = v
    End Sub
    Private Shared Sub AssignToolStripSeparator1(ByVal c As RichTextEditor2, ByVal v As ToolStripSeparator)
        c.ToolStripSeparator1 = v
    End Sub
    Private Shared Sub AssignPrintToolStripButton(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.PrintToolStripButton = v
    End Sub
    ''' <summary>
    ''' Stores v in ToolStripButton1, the field that GetGenericButton returns; the helper names and
    ''' the field name do not match.
    ''' </summary>
    Private Shared Sub AssignToolStripButton1(ByVal c As RichTextEditor2, ByVal v As ToolStripButton)
        c.ToolStripButton1 = v
    End Sub
    ''' <summary>
    ''' The helper name drops the number: the field written is ToolStripTextBox1, which
    ''' GetToolStripTextBox reads back.
    ''' </summary>
    Private Shared Sub AssignToolStripTextBox(ByVal c As RichTextEditor2, ByVal v As ToolStripTextBox)
        c.ToolStripTextBox1 = v
    End Sub
    ''' <summary>
    ''' The four dialogs stored from here are components rather than controls; ShowCommonDialog
    ''' below can show any of them, since each derives from CommonDialog.
    ''' </summary>
    Private Shared Sub AssignFontDialog(ByVal c As RichTextEditor2, ByVal v As FontDialog)
        c.FontDialog1 = v
    End Sub
    Private Shared Sub AssignColorDialog(ByVal c As RichTextEditor2, ByVal v As ColorDialog)
        c.ColorDialog1 = v
    End Sub
    Private Shared Sub AssignOpenFileDialog(ByVal c As RichTextEditor2, ByVal v As OpenFileDialog)
        c.OpenFileDialog1 = v
    End Sub
    Private Shared Sub AssignSaveFileDialog(ByVal c As RichTextEditor2, ByVal v As SaveFileDialog)
        c.SaveFileDialog1 = v
    End Sub
    ''' <summary>
    ''' Storing the menu here attaches it to no control; SetControlContextMenuStrip does that.
    ''' </summary>
    Private Shared Sub AssignContextMenuStrip(ByVal c As RichTextEditor2, ByVal v As ContextMenuStrip)
        c.ContextMenuStrip1 = v
    End Sub
    Private Shared Sub AssignEditToolStripMenuItem(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.EditToolStripMenuItem = v
    End Sub
    Private Shared Sub AssignSelectAllToolStripMenuItem(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.SelectAllToolStripMenuItem = v
    End Sub
    Private Shared Sub AssignCopyToolStripMenuItem(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.CopyToolStripMenuItem = v
    End Sub
    Private Shared Sub AssignCutToolStripMenuItem(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.CutToolStripMenuItem = v
    End Sub
    Private Shared Sub AssignPasteToolStripMenuItem(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.PasteToolStripMenuItem = v
    End Sub
    Private Shared Sub AssignUndoToolStripMenuItem(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.UndoToolStripMenuItem = v
    End Sub
    Private Shared Sub AssignRedoToolStripMenuItem(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.RedoToolStripMenuItem = v
    End Sub
    Private Shared Sub AssignFormatToolStripMenuItem(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.FormatToolStripMenuItem = v
    End Sub
    Private Shared Sub AssignBoldToolStripMenuItem(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.BoldToolStripMenuItem = v
    End Sub
    Private Shared Sub AssignItalicToolStripMenuItem(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.ItalicToolStripMenuItem = v
    End Sub
    Private Shared Sub AssignUnderlineToolStripMenuItem(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.UnderlineToolStripMenuItem = v
    End Sub
    ''' <summary>
    ''' Writes the field FontToolStripMenuItem, which GetGeneralFontSettingsMenu reads; search by
    ''' the field name when tracing this menu item, since the helper names differ from it.
    ''' </summary>
    Private Shared Sub AssignGeneralFontSettingsMenu(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.FontToolStripMenuItem = v
    End Sub
    Private Shared Sub AssignAlignmentMenu(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.AlignmentToolStripMenuItem = v
    End Sub
    Private Shared Sub AssignLeftAlignMenu(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.LeftToolStripMenuItem = v
    End Sub
    Private Shared Sub AssignCenterAlignMenu(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.CenterToolStripMenuItem = v
    End Sub
    Private Shared Sub AssignRightAlignMenu(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.RightToolStripMenuItem = v
    End Sub
    Private Shared Sub AssignSearchMenu(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.SearchToolStripMenuItem = v
    End Sub
    Private Shared Sub AssignFindMenu(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.FindToolStripMenuItem = v
    End Sub
    Private Shared Sub AssignFindNextMenu(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.FindNextToolStripMenuItem = v
    End Sub
    ''' <summary>
    ''' Writes BulletsToolStripMenuItem, which GetToggleBulletMenu reads back.
    ''' </summary>
    Private Shared Sub AssignToggleBulletMenu(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.BulletsToolStripMenuItem = v
    End Sub
    Private Shared Sub AssignInsertPictureMenu(ByVal c As RichTextEditor2, ByVal v As ToolStripMenuItem)
        c.InsertPictureToolStripMenuItem = v
    End Sub
    ''' <summary>
    ''' The Splitter is stored like the other controls; it only resizes a neighbor once both are
    ''' docked to the same edge (see SetControlDock).
    ''' </summary>
    Private Shared Sub AssignSplitter(ByVal c As RichTextEditor2, ByVal v As Splitter)
        c.Splitter1 = v
    End Sub
    ''' <summary>
    ''' The field RichTextBox1 holds an EditorTextBox rather than a plain RichTextBox, which is what
    ''' lets the match-selecting Find of EditorTextBox be reached through it.
    ''' </summary>
    Private Shared Sub AssignEditor(ByVal c As RichTextEditor2, ByVal v As EditorTextBox)
        c.RichTextBox1 = v
    End Sub

    ''' <summary>
    ''' Like every getter down to GetEditor, it returns the field as it stands, Nothing included,
    ''' and neither creates nor checks a control.
    ''' </summary>
    Private Shared Function GetToolStrip(ByVal c As RichTextEditor2) As ToolStrip
        Return c.ToolStrip1
    End Function
    Private Shared Function GetToolStripLabel(ByVal c As RichTextEditor2) As ToolStripLabel
        Return c.ToolStripLabel1
    End Function
    Private Shared Function GetToolStripSeparatorSix(ByVal c As RichTextEditor2) As ToolStripSeparator
        Return c.ToolStripSeparator6
    End Function
    Private Shared Function GetNewButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.NewToolStripButton
    End Function
    Private Shared Function GetOpenButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.OpenToolStripButton
    End Function
    Private Shared Function GetSaveButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.SaveToolStripButton
    End Function
    Private Shared Function GetToolStripSeparatorBase(ByVal c As RichTextEditor2) As ToolStripSeparator
        Return c.ToolStripSeparator
    End Function
    Private Shared Function GetFontColorButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.FontColorToolStripButton
    End Function
    Private Shared Function GetBackColorButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.BackColorToolStripButton
    End Function
    Private Shared Function GetToolStripSeparatorFour(ByVal c As RichTextEditor2) As ToolStripSeparator
        Return c.ToolStripSeparator4
    End Function
    Private Shared Function GetFontButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.FontToolStripButton
    End Function
    Private Shared Function GetFontNameComboBox(ByVal c As RichTextEditor2) As ToolStripComboBox
        Return c.FontNameComboBox
    End Function
    Private Shared Function GetFontSizeComboBox(ByVal c As RichTextEditor2) As ToolStripComboBox
        Return c.FontSizeComboBox
    End Function
    Private Shared Function GetBoldButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.BoldToolStripButton
    End Function
    Private Shared Function GetItalicButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.ItalicToolStripButton
    End Function
    Private Shared Function GetUnderlineButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.UnderlineToolStripButton
    End Function
    Private Shared Function GetToolStripSeparatorFive(ByVal c As RichTextEditor2) As ToolStripSeparator
        Return c.ToolStripSeparator5
    End Function
    Private Shared Function GetLeftAlignButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.LeftToolStripButton
    End Function
    Private Shared Function GetCenterAlignButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.CenterToolStripButton
    End Function
    Private Shared Function GetRightAlignButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.RightToolStripButton
    End Function
    Private Shared Function GetToolStripSeparatorSeven(ByVal c As RichTextEditor2) As ToolStripSeparator
        Return c.ToolStripSeparator7
    End Function
    Private Shared Function GetFindButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.FindToolStripButton
    End Function
    Private Shared Function GetFindNextButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.FindNextToolStripButton
    End Function
    Private Shared Function GetToolStripSeparatorThree(ByVal c As RichTextEditor2) As ToolStripSeparator
        Return c.ToolStripSeparator3
    End Function
    Private Shared Function GetBulletsButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.BulletsToolStripButton
    End Function
    Private Shared Function GetInsertPictureButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.InsertPictureToolStripButton
    End Function
    Private Shared Function GetToolStripSeparatorTwo(ByVal c As RichTextEditor2) As ToolStripSeparator
        Return c.ToolStripSeparator2
    End Function
    Private Shared Function GetCutButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.CutToolStripButton
    End Function
    Private Shared Function GetCopyButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.CopyToolStripButton
    End Function
    Private Shared Function GetPasteButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.PasteToolStripButton
    End Function
    Private Shared Function GetToolStripSeparatorOne(ByVal c As RichTextEditor2) As ToolStripSeparator
        Return c.ToolStripSeparator1
    End Function
    Private Shared Function GetPrintButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.PrintToolStripButton
    End Function
    Private Shared Function GetGenericButton(ByVal c As RichTextEditor2) As ToolStripButton
        Return c.ToolStripButton1
    End Function
    Private Shared Function GetToolStripTextBox(ByVal c As RichTextEditor2) As ToolStripTextBox
        Return c.ToolStripTextBox1
    End Function
    ''' <summary>
    ''' Returns the stored dialog itself, so properties set on it stay set for its next showing.
    ''' </summary>
    Private Shared Function GetFontDialog(ByVal c As RichTextEditor2) As FontDialog
        Return c.FontDialog1
    End Function
    Private Shared Function GetColorDialog(ByVal c As RichTextEditor2) As ColorDialog
        Return c.ColorDialog1
    End Function
    Private Shared Function GetOpenFileDialog(ByVal c As RichTextEditor2) As OpenFileDialog
        Return c.OpenFileDialog1
    End Function
    Private Shared Function GetSaveFileDialog(ByVal c As RichTextEditor2) As SaveFileDialog
        Return c.SaveFileDialog1
    End Function
    Private Shared Function GetContextMenuStrip(ByVal c As RichTextEditor2) As ContextMenuStrip
        Return c.ContextMenuStrip1
    End Function
    Private Shared Function GetEditMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.EditToolStripMenuItem
    End Function
    Private Shared Function GetSelectAllMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.SelectAllToolStripMenuItem
    End Function
    Private Shared Function GetCopyMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.CopyToolStripMenuItem
    End Function
    Private Shared Function GetCutMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.CutToolStripMenuItem
    End Function
    Private Shared Function GetPasteMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.PasteToolStripMenuItem
    End Function
    Private Shared Function GetUndoMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.UndoToolStripMenuItem
    End Function
    Private Shared Function GetRedoMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.RedoToolStripMenuItem
    End Function
    Private Shared Function GetFormatMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.FormatToolStripMenuItem
    End Function
    Private Shared Function GetBoldMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.BoldToolStripMenuItem
    End Function
    Private Shared Function GetItalicMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.ItalicToolStripMenuItem
    End Function
    Private Shared Function GetUnderlineMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.UnderlineToolStripMenuItem
    End Function
    Private Shared Function GetGeneralFontSettingsMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.FontToolStripMenuItem
    End Function
    Private Shared Function GetAlignmentMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.AlignmentToolStripMenuItem
    End Function
    Private Shared Function GetLeftMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.LeftToolStripMenuItem
    End Function
    Private Shared Function GetCenterMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.CenterToolStripMenuItem
    End Function
    Private Shared Function GetRightMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.RightToolStripMenuItem
    End Function
    Private Shared Function GetSearchMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.SearchToolStripMenuItem
    End Function
    Private Shared Function GetFindMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.FindToolStripMenuItem
    End Function
    Private Shared Function GetFindNextMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.FindNextToolStripMenuItem
    End Function
    Private Shared Function GetToggleBulletMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.BulletsToolStripMenuItem
    End Function
    Private Shared Function GetInsertPictureMenu(ByVal c As RichTextEditor2) As ToolStripMenuItem
        Return c.InsertPictureToolStripMenuItem
    End Function
    Private Shared Function GetSplitter(ByVal c As RichTextEditor2) As Splitter
        Return c.Splitter1
    End Function
    ''' <summary>
    ''' Because the return type is EditorTextBox, a call such as GetEditor(c).Find(text, start, end,
    ''' options) binds to the Overloads Find of EditorTextBox, which selects the match. That Find is
    ''' not an override, so the same call through a variable typed RichTextBox binds to
    ''' RichTextBox.Find instead. Keep the EditorTextBox type wherever a later step relies on the
    ''' match being selected.
    ''' </summary>
    Private Shared Function GetEditor(ByVal c As RichTextEditor2) As EditorTextBox
        Return c.RichTextBox1
    End Function

    ''' <summary>
    ''' GetObject looks the name up for the current UI culture, falls back to the neutral resources,
    ''' and returns Nothing when no resource has that name. The Object result must be cast to the
    ''' expected type, for example Image.
    ''' </summary>
    Private Shared Function GetResourceObject(ByVal resources As ComponentResourceManager, ByVal name As String) As Object
        Return resources.GetObject(name)
    End Function
    ''' <summary>
    ''' Alpha is always 255, so the color is opaque; Color.FromArgb throws ArgumentException when
    ''' red, green or blue lies outside 0 to 255, for example ColorFromRgb(256, 0, 0).
    ''' </summary>
    Private Shared Function ColorFromRgb(ByVal red As Integer, ByVal green As Integer, ByVal blue As Integer) As Color
        Return Color.FromArgb(red, green, blue)
    End Function
    ''' <summary>
    ''' These return named colors, and Color equality also compares the name, so BlackColor() does
    ''' not equal ColorFromRgb(0, 0, 0); compare ToArgb values when only the shade matters.
    ''' </summary>
    Private Shared Function BlackColor() As Color
        Return Color.Black
    End Function
    Private Shared Function MagentaColor() As Color
        Return Color.Magenta
    End Function
    Private Shared Function WhiteColor() As Color
        Return Color.White
    End Function
    ''' <summary>
    ''' Calls the Visual Basic runtime's Beep, which plays the system sound and changes nothing in
    ''' the editor.
    ''' </summary>
    Private Shared Sub BeepSound()
        Beep()
    End Sub

    ''' <summary>
    ''' The collection is live: a control added to it through AddControlToCollection becomes a child
    ''' of c at once.
    ''' </summary>
    Private Shared Function GetControlControls(ByVal c As Control) As Control.ControlCollection
        Return c.Controls
    End Function
    ''' <summary>
    ''' ControlCollection.Add also sets the added control's Parent, taking it out of any other
    ''' parent's collection first.
    ''' </summary>
    Private Shared Sub AddControlToCollection(ByVal controls As Control.ControlCollection, ByVal c As Control)
        controls.Add(c)
    End Sub
    ''' <summary>
    ''' Width and Height are the outer size, including border and scroll bars, not the client area.
    ''' </summary>
    Private Shared Function GetControlWidth(ByVal c As Control) As Integer
        Return c.Width
    End Function
    Private Shared Function GetControlHeight(ByVal c As Control) As Integer
        Return c.Height
    End Function
    ''' <summary>
    ''' Sets location and size in one call, where setting Location and then Size would move and
    ''' resize the control in two steps.
    ''' </summary>
    Private Shared Sub SetControlBounds(ByVal c As Control, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
        c.SetBounds(x, y, width, height)
    End Sub
    ''' <summary>
    ''' Location is measured from the top-left of the parent's client area.
    ''' </summary>
    Private Shared Sub SetControlLocation(ByVal c As Control, ByVal v As Point)
        c.Location = v
    End Sub
    Private Shared Sub SetControlSize(ByVal c As Control, ByVal v As Size)
        c.Size = v
    End Sub
    ''' <summary>
    ''' Name is the key by which Controls.Find and the collection's string indexer locate c.
    ''' </summary>
    Private Shared Sub SetControlName(ByVal c As Control, ByVal v As String)
        c.Name = v
    End Sub
    ''' <summary>
    ''' On the rich-text editor, setting Text replaces the whole content as plain text, so any
    ''' formatting is lost.
    ''' </summary>
    Private Shared Sub SetControlText(ByVal c As Control, ByVal v As String)
        c.Text = v
    End Sub
    ''' <summary>
    ''' TabIndex orders Tab-key focus only among children of the same parent.
    ''' </summary>
    Private Shared Sub SetControlTabIndex(ByVal c As Control, ByVal v As Integer)
        c.TabIndex = v
    End Sub
    ''' <summary>
    ''' A control that does not support transparent back colors throws ArgumentException when given
    ''' one.
    ''' </summary>
    Private Shared Sub SetControlBackColor(ByVal c As Control, ByVal v As Color)
        c.BackColor = v
    End Sub
    ''' <summary>
    ''' Docked controls are laid out from the end of the Controls collection back, so adding order
    ''' decides which control takes an edge first, and which docked neighbor a Splitter resizes.
    ''' </summary>
    Private Shared Sub SetControlDock(ByVal c As Control, ByVal v As DockStyle)
        c.Dock = v
    End Sub
    ''' <summary>
    ''' A disabled control also disables its children and cannot take focus.
    ''' </summary>
    Private Shared Sub SetControlEnabled(ByVal c As Control, ByVal v As Boolean)
        c.Enabled = v
    End Sub
    ''' <summary>
    ''' Once attached, the menu opens on a right-click over c.
    ''' </summary>
    Private Shared Sub SetControlContextMenuStrip(ByVal c As Control, ByVal v As ContextMenuStrip)
        c.ContextMenuStrip = v
    End Sub
    ''' <summary>
    ''' Control.Focus returns False when c cannot take focus, for example while it is hidden or
    ''' disabled; that result is discarded here, so read c.Focused if the outcome matters.
    ''' </summary>
    Private Shared Sub FocusControl(ByVal c As Control)
        c.Focus()
    End Sub
    ''' <summary>
    ''' SuspendLayout and ResumeControlLayout form a counted pair: layout stays held while the count
    ''' is above zero, so each suspend needs exactly one resume before c lays out again.
    ''' </summary>
    Private Shared Sub SuspendControlLayout(ByVal c As Control)
        c.SuspendLayout()
    End Sub
    ''' <summary>
    ''' With performLayout True, the default, pending layout runs as soon as the count drops to
    ''' zero; False leaves it for a later PerformControlLayout or resize.
    ''' </summary>
    Private Shared Sub ResumeControlLayout(ByVal c As Control, Optional ByVal performLayout As Boolean = True)
        c.ResumeLayout(performLayout)
    End Sub
    ''' <summary>
    ''' While layout is suspended this only marks layout as pending instead of running it.
    ''' </summary>
    Private Shared Sub PerformControlLayout(ByVal c As Control)
        c.PerformLayout()
    End Sub
    ''' <summary>
    ''' The container divides its current font or DPI size, chosen by the mode set in
    ''' SetContainerAutoScaleMode, by this value and scales its children by the ratio; designed at 6
    ''' by 13 and run where the font measures 12 by 26, the children double.
    ''' </summary>
    Private Shared Sub SetContainerAutoScaleDimensions(ByVal c As ContainerControl, ByVal v As SizeF)
        c.AutoScaleDimensions = v
    End Sub
    Private Shared Sub SetContainerAutoScaleMode(ByVal c As ContainerControl, ByVal v As AutoScaleMode)
        c.AutoScaleMode = v
    End Sub
    ''' <summary>
    ''' AutoValidate decides whether leaving a child control raises its validation and whether a
    ''' failed validation keeps focus there.
    ''' </summary>
    Private Shared Sub SetUserControlAutoValidate(ByVal c As UserControl, ByVal v As AutoValidate)
        c.AutoValidate = v
    End Sub
    ''' <summary>
    ''' TabStop False keeps the Tab key from stopping on the splitter.
    ''' </summary>
    Private Shared Sub SetSplitterTabStop(ByVal c As Splitter, ByVal v As Boolean)
        c.TabStop = v
    End Sub
    ''' <summary>
    ''' Takes TextBoxBase, so it serves the editor and any other text box alike.
    ''' </summary>
    Private Shared Sub SetTextBoxBorderStyle(ByVal c As TextBoxBase, ByVal v As BorderStyle)
        c.BorderStyle = v
    End Sub

    ''' <summary>
    ''' GripStyle Hidden removes the handle by which the strip can be dragged in a ToolStripPanel.
    ''' </summary>
    Private Shared Sub SetToolStripGripStyle(ByVal c As ToolStrip, ByVal v As ToolStripGripStyle)
        c.GripStyle = v
    End Sub
    Private Shared Function GetToolStripItems(ByVal c As ToolStrip) As ToolStripItemCollection
        Return c.Items
    End Function
    ''' <summary>
    ''' Reading DropDownItems creates the item's drop-down if it has none, so adding to the returned
    ''' collection turns a plain menu item into a submenu.
    ''' </summary>
    Private Shared Function GetDropDownItems(ByVal c As ToolStripMenuItem) As ToolStripItemCollection
        Return c.DropDownItems
    End Function
    ''' <summary>
    ''' AddRange appends in array order, and that is the order the items appear in the strip or
    ''' menu.
    ''' </summary>
    Private Shared Sub AddItemsRange(ByVal items As ToolStripItemCollection, ByVal v As ToolStripItem())
        items.AddRange(v)
    End Sub
    ''' <summary>
    ''' Name is the key for looking an item up by string in its collection, separate from the Text
    ''' it displays.
    ''' </summary>
    Private Shared Sub SetItemName(ByVal c As ToolStripItem, ByVal v As String)
        c.Name = v
    End Sub
    ''' <summary>
    ''' In a menu item's Text an ampersand marks the access key, so "&amp;Bold" underlines the B.
    ''' </summary>
    Private Shared Sub SetItemText(ByVal c As ToolStripItem, ByVal v As String)
        c.Text = v
    End Sub
    Private Shared Sub SetItemSize(ByVal c As ToolStripItem, ByVal v As Size)
        c.Size = v
    End Sub
    ''' <summary>
    ''' Visible False takes the item out of layout; reading Visible also gives False while its owner
    ''' is hidden, whereas Available reports the item's own setting.
    ''' </summary>
    Private Shared Sub SetItemVisible(ByVal c As ToolStripItem, ByVal v As Boolean)
        c.Visible = v
    End Sub
    ''' <summary>
    ''' A disabled item is drawn grayed and raises no Click.
    ''' </summary>
    Private Shared Sub SetItemEnabled(ByVal c As ToolStripItem, ByVal v As Boolean)
        c.Enabled = v
    End Sub
    ''' <summary>
    ''' DisplayStyle chooses text, image, both or neither, so an image set by SetItemImage is not
    ''' drawn while the style is Text or None.
    ''' </summary>
    Private Shared Sub SetItemDisplayStyle(ByVal c As ToolStripItem, ByVal v As ToolStripItemDisplayStyle)
        c.DisplayStyle = v
    End Sub
    Private Shared Sub SetItemImage(ByVal c As ToolStripItem, ByVal v As Image)
        c.Image = v
    End Sub
    ''' <summary>
    ''' Pixels of exactly this color in the item's image are drawn transparent; with MagentaColor,
    ''' every magenta pixel lets the strip's background show.
    ''' </summary>
    Private Shared Sub SetItemImageTransparentColor(ByVal c As ToolStripItem, ByVal v As Color)
        c.ImageTransparentColor = v
    End Sub
    Private Shared Sub SetItemTextAlign(ByVal c As ToolStripItem, ByVal v As ContentAlignment)
        c.TextAlign = v
    End Sub
    ''' <summary>
    ''' Tool tips appear only when the owning strip's ShowItemToolTips is True.
    ''' </summary>
    Private Shared Sub SetItemToolTipText(ByVal c As ToolStripItem, ByVal v As String)
        c.ToolTipText = v
    End Sub
    ''' <summary>
    ''' ShortcutKeys must be a key combination Windows Forms accepts as a shortcut; an invalid one
    ''' throws InvalidEnumArgumentException.
    ''' </summary>
    Private Shared Sub SetMenuShortcutKeys(ByVal c As ToolStripMenuItem, ByVal v As Keys)
        c.ShortcutKeys = v
    End Sub
    ''' <summary>
    ''' Checked draws the button in its pressed state; setting it raises CheckedChanged but not
    ''' Click.
    ''' </summary>
    Private Shared Sub SetButtonChecked(ByVal c As ToolStripButton, ByVal v As Boolean)
        c.Checked = v
    End Sub
    ''' <summary>
    ''' For a ToolStripTextBox or ToolStripComboBox, Text is the text in the hosted control, an
    ''' empty string rather than Nothing when it is blank.
    ''' </summary>
    Private Shared Function GetToolStripHostText(ByVal c As ToolStripControlHost) As String
        Return c.Text
    End Function
    ''' <summary>
    ''' Focusing a host moves focus into the hosted control, placing the caret in a
    ''' ToolStripTextBox, for example.
    ''' </summary>
    Private Shared Sub FocusToolStripHost(ByVal c As ToolStripControlHost)
        c.Focus()
    End Sub

    ''' <summary>
    ''' The collection is live: additions through AddComboItem or AddComboItemsRange show in the
    ''' drop-down at once.
    ''' </summary>
    Private Shared Function GetComboItems(ByVal c As ToolStripComboBox) As ComboBox.ObjectCollection
        Return c.Items
    End Function
    ''' <summary>
    ''' ObjectCollection.Add returns the new item's index, which is dropped here; with Sorted True
    ''' that index need not be the last.
    ''' </summary>
    Private Shared Sub AddComboItem(ByVal items As ComboBox.ObjectCollection, ByVal v As Object)
        items.Add(v)
    End Sub
    ''' <summary>
    ''' Items are appended in array order, unless Sorted is True, which keeps the list sorted.
    ''' </summary>
    Private Shared Sub AddComboItemsRange(ByVal items As ComboBox.ObjectCollection, ByVal v As Object())
        items.AddRange(v)
    End Sub
    ''' <summary>
    ''' Clear removes every item, so a refill starts from an empty list.
    ''' </summary>
    Private Shared Sub ClearComboItems(ByVal items As ComboBox.ObjectCollection)
        items.Clear()
    End Sub
    ''' <summary>
    ''' AutoCompleteSource picks the list that completion draws from, ListItems meaning the combo's
    ''' own items; completion runs only while AutoCompleteMode is not None.
    ''' </summary>
    Private Shared Sub SetComboAutoCompleteSource(ByVal c As ToolStripComboBox, ByVal v As AutoCompleteSource)
        c.AutoCompleteSource = v
    End Sub
    Private Shared Sub SetComboDropDownHeight(ByVal c As ToolStripComboBox, ByVal v As Integer)
        c.DropDownHeight = v
    End Sub
    ''' <summary>
    ''' A drop-down width smaller than the combo's own width has no effect.
    ''' </summary>
    Private Shared Sub SetComboDropDownWidth(ByVal c As ToolStripComboBox, ByVal v As Integer)
        c.DropDownWidth = v
    End Sub
    Private Shared Sub SetComboFlatStyle(ByVal c As ToolStripComboBox, ByVal v As FlatStyle)
        c.FlatStyle = v
    End Sub
    ''' <summary>
    ''' IntegralHeight True sizes the drop-down so that no item shows only in part.
    ''' </summary>
    Private Shared Sub SetComboIntegralHeight(ByVal c As ToolStripComboBox, ByVal v As Boolean)
        c.IntegralHeight = v
    End Sub
    ''' <summary>
    ''' MaxDropDownItems accepts only 1 to 100; other values throw ArgumentOutOfRangeException.
    ''' </summary>
    Private Shared Sub SetComboMaxDropDownItems(ByVal c As ToolStripComboBox, ByVal v As Integer)
        c.MaxDropDownItems = v
    End Sub
    ''' <summary>
    ''' With Sorted True, items are kept in alphabetical order and Add inserts each one at its
    ''' sorted place.
    ''' </summary>
    Private Shared Sub SetComboSorted(ByVal c As ToolStripComboBox, ByVal v As Boolean)
        c.Sorted = v
    End Sub
    ''' <summary>
    ''' These selection values refer to the text in the combo's edit box, not to the chosen list
    ''' item.
    ''' </summary>
    Private Shared Function GetComboSelectionStart(ByVal c As ToolStripComboBox) As Integer
        Return c.SelectionStart
    End Function
    Private Shared Function GetComboSelectionLength(ByVal c As ToolStripComboBox) As Integer
        Return c.SelectionLength
    End Function
    Private Shared Sub SetComboSelectionStart(ByVal c As ToolStripComboBox, ByVal v As Integer)
        c.SelectionStart = v
    End Sub
    ''' <summary>
    ''' SelectComboRange(c, 0, 4) on the text "12.5" highlights all four characters, so typing
    ''' replaces them.
    ''' </summary>
    Private Shared Sub SelectComboRange(ByVal c As ToolStripComboBox, ByVal start As Integer, ByVal length As Integer)
        c.Select(start, length)
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the dialog closes and returns OK when the user confirms; read the
    ''' dialog's result properties only after OK.
    ''' </summary>
    Private Shared Function ShowCommonDialog(ByVal c As CommonDialog) As DialogResult
        Return c.ShowDialog()
    End Function
    ''' <summary>
    ''' DefaultExt, given without its dot, is added to a file name typed with no extension, so
    ''' "notes" becomes "notes.rtf" when the value is "rtf".
    ''' </summary>
    Private Shared Sub SetFileDialogDefaultExt(ByVal c As FileDialog, ByVal v As String)
        c.DefaultExt = v
    End Sub
    ''' <summary>
    ''' FileName seeds the name box before showing and, after OK, holds the chosen path.
    ''' </summary>
    Private Shared Sub SetFileDialogFileName(ByVal c As FileDialog, ByVal v As String)
        c.FileName = v
    End Sub
    ''' <summary>
    ''' Without ShowColor True the font dialog offers no color choice, and its Color keeps the value
    ''' set by SetFontDialogColor.
    ''' </summary>
    Private Shared Sub SetFontDialogShowColor(ByVal c As FontDialog, ByVal v As Boolean)
        c.ShowColor = v
    End Sub
    Private Shared Sub SetFontDialogFont(ByVal c As FontDialog, ByVal v As Font)
        c.Font = v
    End Sub
    ''' <summary>
    ''' After OK this is the chosen font; after Cancel the dialog still holds the font set by
    ''' SetFontDialogFont.
    ''' </summary>
    Private Shared Function GetFontDialogFont(ByVal c As FontDialog) As Font
        Return c.Font
    End Function
    Private Shared Sub SetFontDialogColor(ByVal c As FontDialog, ByVal v As Color)
        c.Color = v
    End Sub
    Private Shared Function GetFontDialogColor(ByVal c As FontDialog) As Color
        Return c.Color
    End Function
    Private Shared Sub SetColorDialogColor(ByVal c As ColorDialog, ByVal v As Color)
        c.Color = v
    End Sub
    ''' <summary>
    ''' The user changes Color only by confirming with OK; after Cancel it still holds the value
    ''' SetColorDialogColor put in.
    ''' </summary>
    Private Shared Function GetColorDialogColor(ByVal c As ColorDialog) As Color
        Return c.Color
    End Function

    ''' <summary>
    ''' TextLength counts the characters without building the Text string, so it serves as the end
    ''' of a whole-document search range.
    ''' </summary>
    Private Shared Function GetEditorTextLength(ByVal c As RichTextBox) As Integer
        Return c.TextLength
    End Function
    ''' <summary>
    ''' For an empty selection, SelectionStart is the caret position and SelectionLength is 0.
    ''' </summary>
    Private Shared Function GetSelectionStart(ByVal c As RichTextBox) As Integer
        Return c.SelectionStart
    End Function
    Private Shared Function GetSelectionLength(ByVal c As RichTextBox) As Integer
        Return c.SelectionLength
    End Function
    ''' <summary>
    ''' A negative start throws ArgumentOutOfRangeException.
    ''' </summary>
    Private Shared Sub SelectTextRange(ByVal c As RichTextBox, ByVal start As Integer, ByVal length As Integer)
        c.Select(start, length)
    End Sub
    ''' <summary>
    ''' SelectionFont is Nothing when the selection mixes fonts, so check for Nothing before passing
    ''' it to the font helpers below.
    ''' </summary>
    Private Shared Function GetEditorSelectionFont(ByVal c As RichTextBox) As Font
        Return c.SelectionFont
    End Function
    ''' <summary>
    ''' Applies the font only to the selection; with an empty selection it sets the font for text
    ''' typed next at the caret.
    ''' </summary>
    Private Shared Sub SetEditorSelectionFont(ByVal c As RichTextBox, ByVal v As Font)
        c.SelectionFont = v
    End Sub
    ''' <summary>
    ''' Colors only the selected characters; with an empty selection, the color applies to text
    ''' typed next at the caret.
    ''' </summary>
    Private Shared Sub SetEditorSelectionColor(ByVal c As RichTextBox, ByVal v As Color)
        c.SelectionColor = v
    End Sub
    Private Shared Function GetEditorAlignment(ByVal c As RichTextBox) As HorizontalAlignment
        Return c.SelectionAlignment
    End Function
    Private Shared Function IsEditorBulleted(ByVal c As RichTextBox) As Boolean
        Return c.SelectionBullet
    End Function
    ''' <summary>
    ''' SelectedRtf gives the selection as an RTF document, keeping fonts, colors and pictures that
    ''' SelectedText would drop.
    ''' </summary>
    Private Shared Function GetEditorSelectedRtf(ByVal c As RichTextBox) As String
        Return c.SelectedRtf
    End Function
    ''' <summary>
    ''' Setting SelectedRtf replaces the selection, or inserts at the caret when nothing is
    ''' selected, and throws ArgumentException if v is not valid RTF.
    ''' </summary>
    Private Shared Sub SetEditorSelectedRtf(ByVal c As RichTextBox, ByVal v As String)
        c.SelectedRtf = v
    End Sub
    ''' <summary>
    ''' Inserts v as plain text in place of the selection, taking the formatting in effect at the
    ''' caret.
    ''' </summary>
    Private Shared Sub SetEditorSelectedText(ByVal c As RichTextBox, ByVal v As String)
        c.SelectedText = v
    End Sub
    ''' <summary>
    ''' Copy, Cut and Paste go through the system clipboard, so rich text copied here keeps its
    ''' formatting when pasted into the editor.
    ''' </summary>
    Private Shared Sub CopyEditorText(ByVal c As RichTextBox)
        c.Copy()
    End Sub
    Private Shared Sub CutEditorText(ByVal c As RichTextBox)
        c.Cut()
    End Sub
    Private Shared Sub PasteEditorText(ByVal c As RichTextBox)
        c.Paste()
    End Sub
    Private Shared Sub SelectAllText(ByVal c As RichTextBox)
        c.SelectAll()
    End Sub
    ''' <summary>
    ''' Undo and Redo use the rich-text box's own edit history; no list of edits is kept here.
    ''' </summary>
    Private Shared Sub UndoEditorEdit(ByVal c As RichTextBox)
        c.Undo()
    End Sub
    Private Shared Sub RedoEditorEdit(ByVal c As RichTextBox)
        c.Redo()
    End Sub

    ''' <summary>
    ''' FontFamily.Families builds a new array on every call, so fill a font list from one call
    ''' rather than one call per item.
    ''' </summary>
    Private Shared Function GetInstalledFontFamilies() As FontFamily()
        Return FontFamily.Families
    End Function
    Private Shared Function GetFontFamilyName(ByVal f As FontFamily) As String
        Return f.Name
    End Function
    ''' <summary>
    ''' Font.Name is its family's name, so it matches the names returned by GetFontFamilyName, for
    ''' example when looking the font up in the font name list.
    ''' </summary>
    Private Shared Function GetFontName(ByVal f As Font) As String
        Return f.Name
    End Function
    ''' <summary>
    ''' SizeInPoints converts from the font's unit: a 16-pixel font on a 96 DPI screen gives 16 × 72
    ''' / 96 = 12 points.
    ''' </summary>
    Private Shared Function GetFontSizeInPoints(ByVal f As Font) As Single
        Return f.SizeInPoints
    End Function
    ''' <summary>
    ''' Bold, Italic and Underline each read one flag of Font.Style, so a bold italic font reports
    ''' True for both IsFontBold and IsFontItalic.
    ''' </summary>
    Private Shared Function IsFontBold(ByVal f As Font) As Boolean
        Return f.Bold
    End Function
    Private Shared Function IsFontItalic(ByVal f As Font) As Boolean
        Return f.Italic
    End Function
    Private Shared Function IsFontUnderlined(ByVal f As Font) As Boolean
        Return f.Underline
    End Function

    ''' <summary>
    ''' KeyCode is the key without modifiers, which are reported separately, so Ctrl+B gives KeyCode
    ''' B with IsControlKeyPressed True.
    ''' </summary>
    Private Shared Function GetKeyCode(ByVal e As KeyEventArgs) As Keys
        Return e.KeyCode
    End Function
    Private Shared Function IsControlKeyPressed(ByVal e As KeyEventArgs) As Boolean
        Return e.Control
    End Function
    Private Shared Function IsAltKeyPressed(ByVal e As KeyEventArgs) As Boolean
        Return e.Alt
    End Function
    Private Shared Function IsShiftKeyPressed(ByVal e As KeyEventArgs) As Boolean
        Return e.Shift
    End Function
    ''' <summary>
    ''' SuppressKeyPress True also sets Handled and stops the KeyPress event, so the key's character
    ''' never reaches the editor.
    ''' </summary>
    Private Shared Sub SetSuppressKeyPress(ByVal e As KeyEventArgs, ByVal v As Boolean)
        e.SuppressKeyPress = v
    End Sub
    ''' <summary>
    ''' Setting Cancel True stops the action that the event announces.
    ''' </summary>
    Private Shared Sub SetCancelFlag(ByVal e As CancelEventArgs, ByVal v As Boolean)
        e.Cancel = v
    End Sub

    ''' <summary>
    ''' True for both Nothing and "", so a handler that left EditorKeyEventArgs.Text unset counts
    ''' the same as one that set it to an empty string.
    ''' </summary>
    Private Shared Function IsTextEmpty(ByVal s As String) As Boolean
        Return String.IsNullOrEmpty(s)
    End Function
    ''' <summary>
    ''' Len from the Visual Basic runtime returns 0 for Nothing, where s.Length would throw
    ''' NullReferenceException.
    ''' </summary>
    Private Shared Function GetStringLength(ByVal s As String) As Integer
        Return Len(s)
    End Function
    ''' <summary>
    ''' Returns -1 when v is absent; for "a.b.c" and "."c it returns 3.
    ''' </summary>
    Private Shared Function LastIndexOfChar(ByVal s As String, ByVal v As Char) As Integer
        Return s.LastIndexOf(v)
    End Function
    ''' <summary>
    ''' Throws ArgumentOutOfRangeException when start plus length runs past the end: "abc" with 1
    ''' and 2 gives "bc", but 2 and 2 throws.
    ''' </summary>
    Private Shared Function SubstringWithLength(ByVal s As String, ByVal start As Integer, ByVal length As Integer) As String
        Return s.Substring(start, length)
    End Function
    ''' <summary>
    ''' Returns "" when start equals the length and throws only beyond it; with start =
    ''' LastIndexOfChar(s, "."c) + 1, "doc.rtf" gives "rtf", and a string with no dot gives all of
    ''' itself, since -1 + 1 is 0.
    ''' </summary>
    Private Shared Function SubstringFrom(ByVal s As String, ByVal start As Integer) As String
        Return s.Substring(start)
    End Function
    ''' <summary>
    ''' String.Concat treats Nothing as an empty string, so ConcatThreeStrings("a", Nothing, "c")
    ''' gives "ac".
    ''' </summary>
    Private Shared Function ConcatThreeStrings(ByVal a As String, ByVal b As String, ByVal c As String) As String
        Return String.Concat(a, b, c)
    End Function
    ''' <summary>
    ''' ToString uses the current culture, so 10.5 becomes "10,5" where the decimal separator is a
    ''' comma; parse such text back under the same culture.
    ''' </summary>
    Private Shared Function FloatToString(ByVal v As Single) As String
        Return v.ToString()
    End Function

    ''' <summary>
    ''' Invoke runs every handler in the delegate's list in order and throws NullReferenceException
    ''' when handler is Nothing, unlike RaiseEvent, which skips an event that has no subscribers.
    ''' </summary>
    Private Shared Sub InvokeEventHandler(ByVal handler As EventHandler, ByVal sender As Object, ByVal e As EventArgs)
        handler.Invoke(sender, e)
    End Sub
    ''' <summary>
    ''' The handler gets job itself, an object and not a copy, so any Text it stores there can be
    ''' read afterwards through GetInsertText.
    ''' </summary>
    Private Shared Sub InvokeKeyHandler(ByVal handler As EditorState, ByVal sender As Object, ByVal job As EditorKeyEventArgs)
        handler.Invoke(sender, job)
    End Sub
    ''' <summary>
    ''' Text is Nothing unless a handler set it, because EditorKeyEventArgs never initializes the
    ''' field; test it with IsTextEmpty before inserting.
    ''' </summary>
    Private Shared Function GetInsertText(ByVal job As EditorKeyEventArgs) As String
        Return job.Text
    End Function
    Private Shared Function GetSearchValue(ByVal dialog As FindDialogs.FindDialog) As String
        Return dialog.SearchText
    End Function
    ''' <summary>
    ''' FindOptions is a RichTextBoxFinds value of the kind EditorTextBox.Find accepts; unless it
    ''' includes NoHighlight, that Find selects the match it returns.
    ''' </summary>
    Private Shared Function GetSearchFindOptions(ByVal dialog As FindDialogs.FindDialog) As RichTextBoxFinds
        Return dialog.FindOptions
    End Function
End Class
End Namespace
