Namespace d
    ''' <summary>
    ''' Holds the one running main window.
    ''' </summary>
    Friend NotInheritable Class AppContext
        Private Shared _instance As AppContext
        Private _bsForm As App.Main.MainForm

        Public Shared ReadOnly Property AppContextInstance As AppContext
            Get
                If _instance Is Nothing Then
                    _instance = New AppContext()
                End If
                Return _instance
            End Get
        End Property

        ''' <summary>
        ''' The main window, created on first use.
        ''' </summary>
        Public ReadOnly Property BSForm As App.Main.MainForm
            Get
                If _bsForm Is Nothing Then
                    _bsForm = New App.Main.MainForm()
                End If
                Return _bsForm
            End Get
        End Property
    End Class
End Namespace
