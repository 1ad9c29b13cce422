Imports Localization

Namespace RichTextEditor
Partial Friend Class RichTextEditor2
    Inherits System.Windows.Forms.UserControl

    Private _resource As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
        _maxFontSize = 72
        _applyOnLeave = True
        _applyOnChange = False
        _toolStripVisible = True
        _bulletsEnabled = True
        _insertPicturesEnabled = True
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _resource IsNot Nothing Then
                _resource.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager
        _resource = New System.ComponentModel.Container()
        resources = New System.ComponentModel.ComponentResourceManager(GetType(RichTextEditor2))
        AssignToolStrip(Me, New ToolStrip())
        AssignToolStripLabel(Me, New ToolStripLabel())
        AssignToolStripSeparator6(Me, New ToolStripSeparator())
        AssignNewToolStripButton(Me, New ToolStripButton())
        AssignOpenToolStripButton(Me, New ToolStripButton())
        AssignSaveToolStripButton(Me, New ToolStripButton())
        AssignToolStripSeparator(Me, New ToolStripSeparator())
        AssignFontColorToolStripButton(Me, New ToolStripButton())
        AssignBackColorToolStripButton(Me, New ToolStripButton())
        AssignToolStripSeparator4(Me, New ToolStripSeparator())
        AssignFontToolStripButton(Me, New ToolStripButton())
        AssignFontNameComboBox(Me, New ToolStripComboBox())
        AssignFontSizeComboBox(Me, New ToolStripComboBox())
        AssignBoldToolStripButton(Me, New ToolStripButton())
        AssignItalicToolStripButton(Me, New ToolStripButton())
        AssignUnderlineToolStripButton(Me, New ToolStripButton())
        AssignToolStripSeparator5(Me, New ToolStripSeparator())
        AssignLeftToolStripButton(Me, New ToolStripButton())
        AssignCenterToolStripButton(Me, New ToolStripButton())
        AssignRightToolStripButton(Me, New ToolStripButton())
        AssignToolStripSeparator7(Me, New ToolStripSeparator())
        AssignFindToolStripButton(Me, New ToolStripButton())
        AssignFindNextToolStripButton(Me, New ToolStripButton())
        AssignToolStripSeparator3(Me, New ToolStripSeparator())
        AssignBulletsToolStripButton(Me, New ToolStripButton())
        AssignInsertPictureToolStripButton(Me, New ToolStripButton())
        AssignToolStripSeparator2(Me, New ToolStripSeparator())
        AssignCutToolStripButton(Me, New ToolStripButton())
        AssignCopyToolStripButton(Me, New ToolStripButton())
        AssignPasteToolStripButton(Me, New ToolStripButton())
        AssignToolStripSeparator1(Me, New ToolStripSeparator())
        AssignPrintToolStripButton(Me, New ToolStripButton())
        AssignToolStripButton1(Me, New ToolStripButton())
        AssignToolStripTextBox(Me, New ToolStripTextBox())
        AssignFontDialog(Me, New FontDialog())
        AssignColorDialog(Me, New ColorDialog())
        AssignOpenFileDialog(Me, New OpenFileDialog())
        AssignSaveFileDialog(Me, New SaveFileDialog())
        AssignContextMenuStrip(Me, New ContextMenuStrip(_resource))
        AssignEditToolStripMenuItem(Me, New ToolStripMenuItem())
        AssignSelectAllToolStripMenuItem(Me, New ToolStripMenuItem())
        AssignCopyToolStripMenuItem(Me, New ToolStripMenuItem())
        AssignCutToolStripMenuItem(Me, New ToolStripMenuItem())
        AssignPasteToolStripMenuItem(Me, New ToolStripMenuItem())
        AssignUndoToolStripMenuItem(Me, New ToolStripMenuItem())
        AssignRedoToolStripMenuItem(Me, New ToolStripMenuItem())
        AssignFormatToolStripMenuItem(Me, New ToolStripMenuItem())
        AssignBoldToolStripMenuItem(Me, New ToolStripMenuItem())
        AssignItalicToolStripMenuItem(Me, New ToolStripMenuItem())
        AssignUnderlineToolStripMenuItem(Me, New ToolStripMenuItem())
        AssignGeneralFontSettingsMenu(Me, New ToolStripMenuItem())
        AssignAlignmentMenu(Me, New ToolStripMenuItem())
        AssignLeftAlignMenu(Me, New ToolStripMenuItem())
        AssignCenterAlignMenu(Me, New ToolStripMenuItem())
        AssignRightAlignMenu(Me, New ToolStripMenuItem())
        AssignSearchMenu(Me, New ToolStripMenuItem())
        AssignFindMenu(Me, New ToolStripMenuItem())
        AssignFindNextMenu(Me, New ToolStripMenuItem())
        AssignToggleBulletMenu(Me, New ToolStripMenuItem())
        AssignInsertPictureMenu(Me, New ToolStripMenuItem())
        AssignSplitter(Me, New Splitter())
        AssignEditor(Me, New EditorTextBox())
        SuspendControlLayout(GetToolStrip(Me))
        SuspendControlLayout(GetContextMenuStrip(Me))
        SuspendControlLayout(Me)
        '
        'ToolStrip
        '
        SetControlBackColor(GetToolStrip(Me), ColorFromRgb(250, 250, 250))
        SetToolStripGripStyle(GetToolStrip(Me), ToolStripGripStyle.Hidden)
        AddItemsRange(GetToolStripItems(GetToolStrip(Me)), New ToolStripItem() {GetToolStripLabel(Me), GetToolStripSeparatorSix(Me), GetNewButton(Me), GetOpenButton(Me), GetSaveButton(Me), GetToolStripSeparatorBase(Me), GetFontColorButton(Me), GetBackColorButton(Me), GetToolStripSeparatorFour(Me), GetFontButton(Me), GetFontNameComboBox(Me), GetFontSizeComboBox(Me), GetBoldButton(Me), GetItalicButton(Me), GetUnderlineButton(Me), GetToolStripSeparatorFive(Me), GetLeftAlignButton(Me), GetCenterAlignButton(Me), GetRightAlignButton(Me), GetToolStripSeparatorSeven(Me), GetFindButton(Me), GetFindNextButton(Me), GetToolStripSeparatorThree(Me), GetBulletsButton(Me), GetInsertPictureButton(Me), GetToolStripSeparatorTwo(Me), GetCutButton(Me), GetCopyButton(Me), GetPasteButton(Me), GetToolStripSeparatorOne(Me), GetPrintButton(Me), GetGenericButton(Me), GetToolStripTextBox(Me)})
        SetControlLocation(GetToolStrip(Me), New Point(0, 0))
        SetControlName(GetToolStrip(Me), AppResources.rbj(5164))
        SetControlSize(GetToolStrip(Me), New Size(695, 25))
        SetControlTabIndex(GetToolStrip(Me), 2)
        SetControlText(GetToolStrip(Me), AppResources.rbj(5164))
        '
        'ToolStripLabel
        '
        SetItemName(GetToolStripLabel(Me), AppResources.rbj(28620))
        SetItemSize(GetToolStripLabel(Me), New Size(56, 22))
        SetItemText(GetToolStripLabel(Me), AppResources.rbj(33338))
        '
        'ToolStripSeparator6
        '
        SetItemName(GetToolStripSeparatorSix(Me), AppResources.rbj(33350))
        SetItemSize(GetToolStripSeparatorSix(Me), New Size(6, 25))
        '
        'NewToolStripButton
        '
        SetItemDisplayStyle(GetNewButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemImage(GetNewButton(Me), CType(GetResourceObject(resources, AppResources.rbj(33392)), Image))
        SetItemImageTransparentColor(GetNewButton(Me), MagentaColor())
        SetItemName(GetNewButton(Me), AppResources.rbj(33444))
        SetItemSize(GetNewButton(Me), New Size(23, 22))
        SetItemText(GetNewButton(Me), AppResources.rbj(33484))
        SetItemVisible(GetNewButton(Me), False)
        '
        'OpenToolStripButton
        '
        SetItemDisplayStyle(GetOpenButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemImage(GetOpenButton(Me), CType(GetResourceObject(resources, AppResources.rbj(33496)), Image))
        SetItemImageTransparentColor(GetOpenButton(Me), MagentaColor())
        SetItemName(GetOpenButton(Me), AppResources.rbj(33550))
        SetItemSize(GetOpenButton(Me), New Size(23, 22))
        SetItemText(GetOpenButton(Me), AppResources.rbj(33592))
        SetItemVisible(GetOpenButton(Me), False)
        '
        'SaveToolStripButton
        '
        SetItemDisplayStyle(GetSaveButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemImage(GetSaveButton(Me), CType(GetResourceObject(resources, AppResources.rbj(33606)), Image))
        SetItemImageTransparentColor(GetSaveButton(Me), MagentaColor())
        SetItemName(GetSaveButton(Me), AppResources.rbj(33660))
        SetItemSize(GetSaveButton(Me), New Size(23, 22))
        SetItemText(GetSaveButton(Me), AppResources.rbj(33702))
        SetItemVisible(GetSaveButton(Me), False)
        '
        'ToolStripSeparator
        '
        SetItemName(GetToolStripSeparatorBase(Me), AppResources.rbj(33716))
        SetItemSize(GetToolStripSeparatorBase(Me), New Size(6, 25))
        SetItemVisible(GetToolStripSeparatorBase(Me), False)
        '
        'FontColorToolStripButton
        '
        SetItemDisplayStyle(GetFontColorButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemImage(GetFontColorButton(Me), CType(GetResourceObject(resources, AppResources.rbj(33756)), Image))
        SetItemImageTransparentColor(GetFontColorButton(Me), MagentaColor())
        SetItemName(GetFontColorButton(Me), AppResources.rbj(33820))
        SetItemSize(GetFontColorButton(Me), New Size(23, 22))
        SetItemText(GetFontColorButton(Me), AppResources.rbj(33872))
        SetItemToolTipText(GetFontColorButton(Me), AppResources.rbj(33872))
        '
        'BackColorToolStripButton
        '
        SetItemDisplayStyle(GetBackColorButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemImage(GetBackColorButton(Me), CType(GetResourceObject(resources, AppResources.rbj(33884)), Image))
        SetItemImageTransparentColor(GetBackColorButton(Me), MagentaColor())
        SetItemName(GetBackColorButton(Me), AppResources.rbj(33948))
        SetItemSize(GetBackColorButton(Me), New Size(23, 22))
        SetItemText(GetBackColorButton(Me), AppResources.rbj(34000))
        '
        'ToolStripSeparator4
        '
        SetItemName(GetToolStripSeparatorFour(Me), AppResources.rbj(34012))
        SetItemSize(GetToolStripSeparatorFour(Me), New Size(6, 25))
        '
        'FontToolStripButton
        '
        SetItemDisplayStyle(GetFontButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemImage(GetFontButton(Me), CType(GetResourceObject(resources, AppResources.rbj(34054)), Image))
        SetItemImageTransparentColor(GetFontButton(Me), MagentaColor())
        SetItemName(GetFontButton(Me), AppResources.rbj(34108))
        SetItemSize(GetFontButton(Me), New Size(23, 22))
        SetItemText(GetFontButton(Me), AppResources.rbj(34150))
        '
        'FontNameComboBox
        '
        SetComboAutoCompleteSource(GetFontNameComboBox(Me), AutoCompleteSource.ListItems)
        SetComboDropDownHeight(GetFontNameComboBox(Me), 182)
        SetComboDropDownWidth(GetFontNameComboBox(Me), 155)
        SetComboFlatStyle(GetFontNameComboBox(Me), FlatStyle.Standard)
        SetComboIntegralHeight(GetFontNameComboBox(Me), False)
        SetComboMaxDropDownItems(GetFontNameComboBox(Me), 9)
        SetItemName(GetFontNameComboBox(Me), AppResources.rbj(34158))
        SetItemSize(GetFontNameComboBox(Me), New Size(80, 25))
        SetComboSorted(GetFontNameComboBox(Me), True)
        SetItemToolTipText(GetFontNameComboBox(Me), AppResources.rbj(34150))
        '
        'FontSizeComboBox
        '
        SetComboAutoCompleteSource(GetFontSizeComboBox(Me), AutoCompleteSource.ListItems)
        SetComboDropDownWidth(GetFontSizeComboBox(Me), 75)
        SetComboFlatStyle(GetFontSizeComboBox(Me), FlatStyle.Standard)
        AddComboItemsRange(GetComboItems(GetFontSizeComboBox(Me)), New Object() {AppResources.rbj(34212), AppResources.rbj(34218), AppResources.rbj(34224), AppResources.rbj(34232), AppResources.rbj(34240), AppResources.rbj(34248), AppResources.rbj(34256), AppResources.rbj(34264), AppResources.rbj(34272), AppResources.rbj(34280), AppResources.rbj(34288), AppResources.rbj(34296), AppResources.rbj(34304), AppResources.rbj(34312), AppResources.rbj(34320), AppResources.rbj(34328)})
        SetItemName(GetFontSizeComboBox(Me), AppResources.rbj(34336))
        SetItemSize(GetFontSizeComboBox(Me), New Size(75, 25))
        SetItemToolTipText(GetFontSizeComboBox(Me), AppResources.rbj(34390))
        '
        'BoldToolStripButton
        '
        SetItemDisplayStyle(GetBoldButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemImage(GetBoldButton(Me), CType(GetResourceObject(resources, AppResources.rbj(34398)), Image))
        SetItemImageTransparentColor(GetBoldButton(Me), MagentaColor())
        SetItemName(GetBoldButton(Me), AppResources.rbj(34452))
        SetItemSize(GetBoldButton(Me), New Size(23, 22))
        SetItemText(GetBoldButton(Me), AppResources.rbj(34494))
        '
        'ItalicToolStripButton
        '
        SetItemDisplayStyle(GetItalicButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemImage(GetItalicButton(Me), CType(GetResourceObject(resources, AppResources.rbj(34502)), Image))
        SetItemImageTransparentColor(GetItalicButton(Me), WhiteColor())
        SetItemName(GetItalicButton(Me), AppResources.rbj(34560))
        SetItemSize(GetItalicButton(Me), New Size(23, 22))
        SetItemText(GetItalicButton(Me), AppResources.rbj(34606))
        '
        'UnderlineToolStripButton
        '
        SetItemDisplayStyle(GetUnderlineButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemImage(GetUnderlineButton(Me), CType(GetResourceObject(resources, AppResources.rbj(34614)), Image))
        SetItemImageTransparentColor(GetUnderlineButton(Me), MagentaColor())
        SetItemName(GetUnderlineButton(Me), AppResources.rbj(34678))
        SetItemSize(GetUnderlineButton(Me), New Size(23, 22))
        SetItemText(GetUnderlineButton(Me), AppResources.rbj(34730))
        '
        'ToolStripSeparator5
        '
        SetItemName(GetToolStripSeparatorFive(Me), AppResources.rbj(34740))
        SetItemSize(GetToolStripSeparatorFive(Me), New Size(6, 25))
        '
        'LeftToolStripButton
        '
        SetItemDisplayStyle(GetLeftAlignButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemImage(GetLeftAlignButton(Me), CType(GetResourceObject(resources, AppResources.rbj(34782)), Image))
        SetItemImageTransparentColor(GetLeftAlignButton(Me), MagentaColor())
        SetItemName(GetLeftAlignButton(Me), AppResources.rbj(34836))
        SetItemSize(GetLeftAlignButton(Me), New Size(23, 22))
        SetItemText(GetLeftAlignButton(Me), AppResources.rbj(34878))
        SetItemToolTipText(GetLeftAlignButton(Me), AppResources.rbj(34878))
        '
        'CenterToolStripButton
        '
        SetItemDisplayStyle(GetCenterAlignButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemImage(GetCenterAlignButton(Me), CType(GetResourceObject(resources, AppResources.rbj(34892)), Image))
        SetItemImageTransparentColor(GetCenterAlignButton(Me), MagentaColor())
        SetItemName(GetCenterAlignButton(Me), AppResources.rbj(34950))
        SetItemSize(GetCenterAlignButton(Me), New Size(23, 22))
        SetItemText(GetCenterAlignButton(Me), AppResources.rbj(34996))
        SetItemToolTipText(GetCenterAlignButton(Me), AppResources.rbj(34996))
        '
        'RightToolStripButton
        '
        SetItemDisplayStyle(GetRightAlignButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemImage(GetRightAlignButton(Me), CType(GetResourceObject(resources, AppResources.rbj(35012)), Image))
        SetItemImageTransparentColor(GetRightAlignButton(Me), MagentaColor())
        SetItemName(GetRightAlignButton(Me), AppResources.rbj(35068))
        SetItemSize(GetRightAlignButton(Me), New Size(23, 22))
        SetItemText(GetRightAlignButton(Me), AppResources.rbj(35112))
        SetItemToolTipText(GetRightAlignButton(Me), AppResources.rbj(35112))
        '
        'ToolStripSeparator7
        '
        SetItemName(GetToolStripSeparatorSeven(Me), AppResources.rbj(35126))
        SetItemSize(GetToolStripSeparatorSeven(Me), New Size(6, 25))
        '
        'FindToolStripButton
        '
        SetItemDisplayStyle(GetFindButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemEnabled(GetFindButton(Me), False)
        SetItemImage(GetFindButton(Me), CType(GetResourceObject(resources, AppResources.rbj(35168)), Image))
        SetItemImageTransparentColor(GetFindButton(Me), BlackColor())
        SetItemName(GetFindButton(Me), AppResources.rbj(35222))
        SetItemSize(GetFindButton(Me), New Size(23, 22))
        SetItemText(GetFindButton(Me), AppResources.rbj(24210))
        SetItemTextAlign(GetFindButton(Me), ContentAlignment.MiddleRight)
        '
        'FindNextToolStripButton
        '
        SetItemDisplayStyle(GetFindNextButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemEnabled(GetFindNextButton(Me), False)
        SetItemImage(GetFindNextButton(Me), CType(GetResourceObject(resources, AppResources.rbj(35264)), Image))
        SetItemImageTransparentColor(GetFindNextButton(Me), BlackColor())
        SetItemName(GetFindNextButton(Me), AppResources.rbj(35326))
        SetItemSize(GetFindNextButton(Me), New Size(23, 22))
        SetItemText(GetFindNextButton(Me), AppResources.rbj(35376))
        '
        'ToolStripSeparator3
        '
        SetItemName(GetToolStripSeparatorThree(Me), AppResources.rbj(35390))
        SetItemSize(GetToolStripSeparatorThree(Me), New Size(6, 25))
        '
        'BulletsToolStripButton
        '
        SetItemDisplayStyle(GetBulletsButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemImage(GetBulletsButton(Me), CType(GetResourceObject(resources, AppResources.rbj(35432)), Image))
        SetItemImageTransparentColor(GetBulletsButton(Me), MagentaColor())
        SetItemName(GetBulletsButton(Me), AppResources.rbj(35492))
        SetItemSize(GetBulletsButton(Me), New Size(23, 22))
        SetItemText(GetBulletsButton(Me), AppResources.rbj(35540))
        '
        'InsertPictureToolStripButton
        '
        SetItemDisplayStyle(GetInsertPictureButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemImage(GetInsertPictureButton(Me), CType(GetResourceObject(resources, AppResources.rbj(35552)), Image))
        SetItemImageTransparentColor(GetInsertPictureButton(Me), MagentaColor())
        SetItemName(GetInsertPictureButton(Me), AppResources.rbj(35624))
        SetItemSize(GetInsertPictureButton(Me), New Size(23, 22))
        SetItemText(GetInsertPictureButton(Me), AppResources.rbj(35684))
        SetItemToolTipText(GetInsertPictureButton(Me), AppResources.rbj(35684))
        '
        'ToolStripSeparator2
        '
        SetItemName(GetToolStripSeparatorTwo(Me), AppResources.rbj(28702))
        SetItemSize(GetToolStripSeparatorTwo(Me), New Size(6, 25))
        SetItemVisible(GetToolStripSeparatorTwo(Me), False)
        '
        'CutToolStripButton
        '
        SetItemDisplayStyle(GetCutButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemImage(GetCutButton(Me), CType(GetResourceObject(resources, AppResources.rbj(35696)), Image))
        SetItemImageTransparentColor(GetCutButton(Me), MagentaColor())
        SetItemName(GetCutButton(Me), AppResources.rbj(35748))
        SetItemSize(GetCutButton(Me), New Size(23, 22))
        SetItemText(GetCutButton(Me), AppResources.rbj(35788))
        SetItemVisible(GetCutButton(Me), False)
        '
        'CopyToolStripButton
        '
        SetItemDisplayStyle(GetCopyButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemImage(GetCopyButton(Me), CType(GetResourceObject(resources, AppResources.rbj(35800)), Image))
        SetItemImageTransparentColor(GetCopyButton(Me), MagentaColor())
        SetItemName(GetCopyButton(Me), AppResources.rbj(35854))
        SetItemSize(GetCopyButton(Me), New Size(23, 22))
        SetItemText(GetCopyButton(Me), AppResources.rbj(35896))
        SetItemVisible(GetCopyButton(Me), False)
        '
        'PasteToolStripButton
        '
        SetItemDisplayStyle(GetPasteButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemImage(GetPasteButton(Me), CType(GetResourceObject(resources, AppResources.rbj(35910)), Image))
        SetItemImageTransparentColor(GetPasteButton(Me), MagentaColor())
        SetItemName(GetPasteButton(Me), AppResources.rbj(35966))
        SetItemSize(GetPasteButton(Me), New Size(23, 20))
        SetItemText(GetPasteButton(Me), AppResources.rbj(36010))
        SetItemVisible(GetPasteButton(Me), False)
        '
        'ToolStripSeparator1
        '
        SetItemName(GetToolStripSeparatorOne(Me), AppResources.rbj(5232))
        SetItemSize(GetToolStripSeparatorOne(Me), New Size(6, 25))
        SetItemVisible(GetToolStripSeparatorOne(Me), False)
        '
        'PrintToolStripButton
        '
        SetItemDisplayStyle(GetPrintButton(Me), ToolStripItemDisplayStyle.Image)
        SetItemImage(GetPrintButton(Me), CType(GetResourceObject(resources, AppResources.rbj(36026)), Image))
        SetItemImageTransparentColor(GetPrintButton(Me), MagentaColor())
        SetItemName(GetPrintButton(Me), AppResources.rbj(36082))
        SetItemSize(GetPrintButton(Me), New Size(23, 20))
        SetItemText(GetPrintButton(Me), AppResources.rbj(36126))
        SetItemVisible(GetPrintButton(Me), False)
        '
        'ToolStripButton1
        '
        SetItemDisplayStyle(GetGenericButton(Me), ToolStripItemDisplayStyle.Text)
        SetItemImage(GetGenericButton(Me), CType(GetResourceObject(resources, AppResources.rbj(36142)), Image))
        SetItemImageTransparentColor(GetGenericButton(Me), MagentaColor())
        SetItemName(GetGenericButton(Me), AppResources.rbj(5188))
        SetItemSize(GetGenericButton(Me), New Size(36, 21))
        SetItemText(GetGenericButton(Me), AppResources.rbj(36190))
        SetItemVisible(GetGenericButton(Me), False)
        '
        'ToolStripTextBox
        '
        SetItemName(GetToolStripTextBox(Me), AppResources.rbj(28778))
        SetItemSize(GetToolStripTextBox(Me), New Size(40, 23))
        SetItemText(GetToolStripTextBox(Me), AppResources.rbj(3946))
        SetItemVisible(GetToolStripTextBox(Me), False)
        '
        'Dialogs
        '
        SetFontDialogShowColor(GetFontDialog(Me), True)
        SetFileDialogDefaultExt(GetOpenFileDialog(Me), AppResources.rbj(36198))
        SetFileDialogFileName(GetOpenFileDialog(Me), AppResources.rbj(36208))
        SetFileDialogDefaultExt(GetSaveFileDialog(Me), AppResources.rbj(36198))
        '
        'ContextMenuStrip
        '
        AddItemsRange(GetToolStripItems(GetContextMenuStrip(Me)), New ToolStripItem() {GetEditMenu(Me), GetFormatMenu(Me), GetAlignmentMenu(Me), GetSearchMenu(Me), GetToggleBulletMenu(Me), GetInsertPictureMenu(Me)})
        SetControlName(GetContextMenuStrip(Me), AppResources.rbj(23366))
        SetControlSize(GetContextMenuStrip(Me), New Size(259, 136))
        '
        'EditToolStripMenuItem
        '
        AddItemsRange(GetDropDownItems(GetEditMenu(Me)), New ToolStripItem() {GetSelectAllMenu(Me), GetCopyMenu(Me), GetCutMenu(Me), GetPasteMenu(Me), GetUndoMenu(Me), GetRedoMenu(Me)})
        SetItemName(GetEditMenu(Me), AppResources.rbj(36242))
        SetItemSize(GetEditMenu(Me), New Size(258, 22))
        SetItemText(GetEditMenu(Me), AppResources.rbj(36288))
        '
        'SelectAllToolStripMenuItem
        '
        SetItemName(GetSelectAllMenu(Me), AppResources.rbj(36298))
        SetMenuShortcutKeys(GetSelectAllMenu(Me), Keys.A Or Keys.Control)
        SetItemSize(GetSelectAllMenu(Me), New Size(173, 22))
        SetItemText(GetSelectAllMenu(Me), AppResources.rbj(36354))
        '
        'CopyToolStripMenuItem
        '
        SetItemName(GetCopyMenu(Me), AppResources.rbj(36370))
        SetMenuShortcutKeys(GetCopyMenu(Me), Keys.C Or Keys.Control)
        SetItemSize(GetCopyMenu(Me), New Size(173, 22))
        SetItemText(GetCopyMenu(Me), AppResources.rbj(36416))
        '
        'CutToolStripMenuItem
        '
        SetItemName(GetCutMenu(Me), AppResources.rbj(36426))
        SetMenuShortcutKeys(GetCutMenu(Me), Keys.X Or Keys.Control)
        SetItemSize(GetCutMenu(Me), New Size(173, 22))
        SetItemText(GetCutMenu(Me), AppResources.rbj(36470))
        '
        'PasteToolStripMenuItem
        '
        SetItemName(GetPasteMenu(Me), AppResources.rbj(36480))
        SetMenuShortcutKeys(GetPasteMenu(Me), Keys.V Or Keys.Control)
        SetItemSize(GetPasteMenu(Me), New Size(173, 22))
        SetItemText(GetPasteMenu(Me), AppResources.rbj(36528))
        '
        'UndoToolStripMenuItem
        '
        SetItemName(GetUndoMenu(Me), AppResources.rbj(36538))
        SetMenuShortcutKeys(GetUndoMenu(Me), Keys.Z Or Keys.Control)
        SetItemSize(GetUndoMenu(Me), New Size(173, 22))
        SetItemText(GetUndoMenu(Me), AppResources.rbj(36584))
        '
        'RedoToolStripMenuItem
        '
        SetItemName(GetRedoMenu(Me), AppResources.rbj(36594))
        SetMenuShortcutKeys(GetRedoMenu(Me), Keys.Y Or Keys.Control)
        SetItemSize(GetRedoMenu(Me), New Size(173, 22))
        SetItemText(GetRedoMenu(Me), AppResources.rbj(36640))
        '
        'FormatToolStripMenuItem
        '
        AddItemsRange(GetDropDownItems(GetFormatMenu(Me)), New ToolStripItem() {GetBoldMenu(Me), GetItalicMenu(Me), GetUnderlineMenu(Me), GetGeneralFontSettingsMenu(Me)})
        SetItemName(GetFormatMenu(Me), AppResources.rbj(36650))
        SetItemSize(GetFormatMenu(Me), New Size(258, 22))
        SetItemText(GetFormatMenu(Me), AppResources.rbj(36700))
        '
        'BoldToolStripMenuItem
        '
        SetItemName(GetBoldMenu(Me), AppResources.rbj(36710))
        SetMenuShortcutKeys(GetBoldMenu(Me), Keys.B Or Keys.Control)
        SetItemSize(GetBoldMenu(Me), New Size(210, 22))
        SetItemText(GetBoldMenu(Me), AppResources.rbj(36756))
        '
        'ItalicToolStripMenuItem
        '
        SetItemName(GetItalicMenu(Me), AppResources.rbj(36766))
        SetMenuShortcutKeys(GetItalicMenu(Me), Keys.I Or Keys.Control)
        SetItemSize(GetItalicMenu(Me), New Size(210, 22))
        SetItemText(GetItalicMenu(Me), AppResources.rbj(36816))
        '
        'UnderlineToolStripMenuItem
        '
        SetItemName(GetUnderlineMenu(Me), AppResources.rbj(36826))
        SetMenuShortcutKeys(GetUnderlineMenu(Me), Keys.U Or Keys.Control)
        SetItemSize(GetUnderlineMenu(Me), New Size(210, 22))
        SetItemText(GetUnderlineMenu(Me), AppResources.rbj(36882))
        '
        'GeneralFontSettingsMenu
        '
        SetItemName(GetGeneralFontSettingsMenu(Me), AppResources.rbj(36894))
        SetMenuShortcutKeys(GetGeneralFontSettingsMenu(Me), Keys.F Or Keys.Shift Or Keys.Control)
        SetItemSize(GetGeneralFontSettingsMenu(Me), New Size(210, 22))
        SetItemText(GetGeneralFontSettingsMenu(Me), AppResources.rbj(36970))
        '
        'AlignmentMenu
        '
        AddItemsRange(GetDropDownItems(GetAlignmentMenu(Me)), New ToolStripItem() {GetLeftMenu(Me), GetCenterMenu(Me), GetRightMenu(Me)})
        SetItemName(GetAlignmentMenu(Me), AppResources.rbj(36990))
        SetItemSize(GetAlignmentMenu(Me), New Size(258, 22))
        SetItemText(GetAlignmentMenu(Me), AppResources.rbj(37046))
        '
        'LeftAlignMenu
        '
        SetItemName(GetLeftMenu(Me), AppResources.rbj(37056))
        SetMenuShortcutKeys(GetLeftMenu(Me), Keys.L Or Keys.Control)
        SetItemSize(GetLeftMenu(Me), New Size(157, 22))
        SetItemText(GetLeftMenu(Me), AppResources.rbj(37102))
        '
        'CenterAlignMenu
        '
        SetItemName(GetCenterMenu(Me), AppResources.rbj(37114))
        SetMenuShortcutKeys(GetCenterMenu(Me), Keys.E Or Keys.Control)
        SetItemSize(GetCenterMenu(Me), New Size(157, 22))
        SetItemText(GetCenterMenu(Me), AppResources.rbj(37164))
        '
        'RightAlignMenu
        '
        SetItemName(GetRightMenu(Me), AppResources.rbj(37174))
        SetMenuShortcutKeys(GetRightMenu(Me), Keys.R Or Keys.Control)
        SetItemSize(GetRightMenu(Me), New Size(157, 22))
        SetItemText(GetRightMenu(Me), AppResources.rbj(37222))
        '
        'SearchMenu
        '
        AddItemsRange(GetDropDownItems(GetSearchMenu(Me)), New ToolStripItem() {GetFindMenu(Me), GetFindNextMenu(Me)})
        SetItemEnabled(GetSearchMenu(Me), False)
        SetItemName(GetSearchMenu(Me), AppResources.rbj(37234))
        SetItemSize(GetSearchMenu(Me), New Size(258, 22))
        SetItemText(GetSearchMenu(Me), AppResources.rbj(37284))
        '
        'FindMenu
        '
        SetItemEnabled(GetFindMenu(Me), False)
        SetItemName(GetFindMenu(Me), AppResources.rbj(37294))
        SetMenuShortcutKeys(GetFindMenu(Me), Keys.F Or Keys.Control)
        SetItemSize(GetFindMenu(Me), New Size(161, 22))
        SetItemText(GetFindMenu(Me), AppResources.rbj(37340))
        '
        'FindNextMenu
        '
        SetItemEnabled(GetFindNextMenu(Me), False)
        SetItemName(GetFindNextMenu(Me), AppResources.rbj(37356))
        SetMenuShortcutKeys(GetFindNextMenu(Me), Keys.F3)
        SetItemSize(GetFindNextMenu(Me), New Size(161, 22))
        SetItemText(GetFindNextMenu(Me), AppResources.rbj(37410))
        '
        'ToggleBulletMenu
        '
        SetItemName(GetToggleBulletMenu(Me), AppResources.rbj(37428))
        SetMenuShortcutKeys(GetToggleBulletMenu(Me), Keys.L Or Keys.Shift Or Keys.Control)
        SetItemSize(GetToggleBulletMenu(Me), New Size(258, 22))
        SetItemText(GetToggleBulletMenu(Me), AppResources.rbj(37490))
        '
        'InsertPictureMenu
        '
        SetItemName(GetInsertPictureMenu(Me), AppResources.rbj(37516))
        SetItemSize(GetInsertPictureMenu(Me), New Size(258, 22))
        SetItemText(GetInsertPictureMenu(Me), AppResources.rbj(37580))
        '
        'Splitter
        '
        SetControlBackColor(GetSplitter(Me), ColorFromRgb(252, 252, 252))
        SetControlDock(GetSplitter(Me), DockStyle.Top)
        SetControlEnabled(GetSplitter(Me), False)
        SetControlLocation(GetSplitter(Me), New Point(0, 25))
        SetControlName(GetSplitter(Me), AppResources.rbj(37600))
        SetControlSize(GetSplitter(Me), New Size(695, 2))
        SetControlTabIndex(GetSplitter(Me), 4)
        SetSplitterTabStop(GetSplitter(Me), False)
        '
        'Editor
        '
        SetTextBoxBorderStyle(GetEditor(Me), BorderStyle.None)
        SetControlContextMenuStrip(GetEditor(Me), GetContextMenuStrip(Me))
        SetControlDock(GetEditor(Me), DockStyle.Fill)
        SetControlLocation(GetEditor(Me), New Point(0, 27))
        SetControlName(GetEditor(Me), AppResources.rbj(37622))
        SetControlSize(GetEditor(Me), New Size(695, 121))
        SetControlTabIndex(GetEditor(Me), 5)
        SetControlText(GetEditor(Me), "")
        '
        'RichTextEditor2
        '
        SetContainerAutoScaleDimensions(Me, New SizeF(6.0F, 12.0F))
        SetContainerAutoScaleMode(Me, AutoScaleMode.Font)
        AddControlToCollection(GetControlControls(Me), GetEditor(Me))
        AddControlToCollection(GetControlControls(Me), GetSplitter(Me))
        AddControlToCollection(GetControlControls(Me), GetToolStrip(Me))
        SetControlName(Me, AppResources.rbj(37632))
        SetControlSize(Me, New Size(695, 148))
        ResumeControlLayout(GetToolStrip(Me), False)
        PerformControlLayout(GetToolStrip(Me))
        ResumeControlLayout(GetContextMenuStrip(Me), False)
        ResumeControlLayout(Me, False)
        PerformControlLayout(Me)
    End Sub

    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents NewToolStripButton As ToolStripButton
    Friend WithEvents OpenToolStripButton As ToolStripButton
    Friend WithEvents SaveToolStripButton As ToolStripButton
    Friend WithEvents ToolStripSeparator As ToolStripSeparator
    Friend WithEvents FontColorToolStripButton As ToolStripButton
    Friend WithEvents BackColorToolStripButton As ToolStripButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents FontToolStripButton As ToolStripButton
    Friend WithEvents FontNameComboBox As ToolStripComboBox
    Friend WithEvents FontSizeComboBox As ToolStripComboBox
    Friend WithEvents BoldToolStripButton As ToolStripButton
    Friend WithEvents ItalicToolStripButton As ToolStripButton
    Friend WithEvents UnderlineToolStripButton As ToolStripButton
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents LeftToolStripButton As ToolStripButton
    Friend WithEvents CenterToolStripButton As ToolStripButton
    Friend WithEvents RightToolStripButton As ToolStripButton
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents FindToolStripButton As ToolStripButton
    Friend WithEvents FindNextToolStripButton As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents BulletsToolStripButton As ToolStripButton
    Friend WithEvents InsertPictureToolStripButton As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents CutToolStripButton As ToolStripButton
    Friend WithEvents CopyToolStripButton As ToolStripButton
    Friend WithEvents PasteToolStripButton As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents PrintToolStripButton As ToolStripButton
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents ToolStripTextBox1 As ToolStripTextBox
    Friend WithEvents FontDialog1 As FontDialog
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents EditToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SelectAllToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CutToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RedoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FormatToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BoldToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ItalicToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UnderlineToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FontToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AlignmentToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LeftToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CenterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RightToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SearchToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FindToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FindNextToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BulletsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InsertPictureToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Splitter1 As Splitter
    Friend WithEvents RichTextBox1 As EditorTextBox
End Class
End Namespace
