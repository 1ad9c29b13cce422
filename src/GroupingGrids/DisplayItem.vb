Namespace GroupingGrids
    ''' <summary>
    ''' The group key of a grouping grid row (Grid.CustomGridRow.Record): its caption and whether the
    ''' group is collapsed. A derived key supplies both through ItemText and ItemCollapsed.
    ''' </summary>
    Friend MustInherit Class DisplayItem
        Public ReadOnly Property Text() As String
            Get
                Return ItemText()
            End Get
        End Property

        Public Function IsCollapsed() As Boolean
            Return ItemCollapsed()
        End Function

        Protected MustOverride Function ItemText() As String
        Protected MustOverride Function ItemCollapsed() As Boolean
    End Class
End Namespace
