Namespace App.Grid

    Partial Friend Class SortableEntry

        Private Shared Sub InitializeEntry(ByVal entry As SortableEntry)
        End Sub

        ' The group row reads its caption and collapsed state (the active flag) through DisplayItem.
        Protected Overrides Function ItemText() As String
            Return Text
        End Function

        Protected Overrides Function ItemCollapsed() As Boolean
            Return GetIsActive()
        End Function

    End Class

End Namespace
