' Opens up to three editor forms as pages of TabControl1, adding each one at most once and only
' selecting its page after that. The dataId passed to the constructor picks the editor that opens
' on load, and the three command links open the same editors when clicked. Each editor has its own
' model, view and selected fields, which the load and click handlers share, so whichever runs
' first adds the page and later calls only select it.
Namespace Installer
Partial Class SetupForm
    ''' <summary>
    ''' Set only by the constructor. Form_Load reads it to pick an editor, and any value other than
    ''' 1, 2 or 3 opens no page on load.
    ''' </summary>
    Private _dataId As Long = 0

    Public Sub New(ByVal dataId As Long)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        Me._dataId = dataId
    End Sub

#Region "窗体加载"
    ''' <summary>
    ''' Each editor has a triple of fields: the created form, the value AddForm returns for it, and
    ''' a flag showing it was added. SelectPage is given the stored view, so the view is assigned
    ''' before the flag becomes true.
    ''' </summary>
    Public _firstModel As Object
    Public _firstView As Object
    Public _firstSelected As Boolean
    Public _secondModel As Object
    Public _secondView As Object
    Public _secondSelected As Boolean
    Public _thirdModel As Object
    Public _thirdView As Object
    Public _thirdSelected As Boolean

    ''' <summary>
    ''' For example, with dataId 2 the RecordEditor page is added here, and a later CommandLink2
    ''' click finds _secondSelected true and only selects that page.
    ''' </summary>
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Select Case _dataId
            Case 1
                If Not _firstSelected Then
                    _firstModel = New OperatorEditor.OperatorEditorForm()
                    _firstView = Me.TabControl1.Pages.AddForm(_firstModel)
                    ' The flag is set only after AddForm returns, so if AddForm throws, the next
                    ' click tries to create the page again.
                    _firstSelected = True
                Else
                    Me.TabControl1.Pages.SelectPage(_firstView)
                End If
            Case 2
                If Not _secondSelected Then
                    _secondModel = New RecordEditor.RecordEditorForm()
                    _secondView = Me.TabControl1.Pages.AddForm(_secondModel)
                    _secondSelected = True
                Else
                    Me.TabControl1.Pages.SelectPage(_secondView)
                End If
            Case 3
                If Not _thirdSelected Then
                    _thirdModel = New EditorForms.ProblemEditor()
                    _thirdView = Me.TabControl1.Pages.AddForm(_thirdModel)
                    _thirdSelected = True
                Else
                    Me.TabControl1.Pages.SelectPage(_thirdView)
                End If
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Uses the same add-once-then-select steps as case 1 of Form_Load, on the same fields.
    ''' </summary>
    Private Sub CommandLink1_Click(sender As Object, e As EventArgs) Handles CommandLink1.Click
        If Not _firstSelected Then
            _firstModel = New OperatorEditor.OperatorEditorForm()
            _firstView = Me.TabControl1.Pages.AddForm(_firstModel)
            _firstSelected = True
        Else
            Me.TabControl1.Pages.SelectPage(_firstView)
        End If
    End Sub

    Private Sub CommandLink2_Click(sender As Object, e As EventArgs) Handles CommandLink2.Click
        If Not _secondSelected Then
            _secondModel = New RecordEditor.RecordEditorForm()
            _secondView = Me.TabControl1.Pages.AddForm(_secondModel)
            _secondSelected = True
        Else
            Me.TabControl1.Pages.SelectPage(_secondView)
        End If
    End Sub

    Private Sub CommandLink3_Click(sender As Object, e As EventArgs) Handles CommandLink3.Click
        If Not _thirdSelected Then
            _thirdModel = New EditorForms.ProblemEditor()
            _thirdView = Me.TabControl1.Pages.AddForm(_thirdModel)
            _thirdSelected = True
        Else
            Me.TabControl1.Pages.SelectPage(_thirdView)
        End If
    End Sub
End Class
End Namespace
