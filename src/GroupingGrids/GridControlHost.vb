Namespace GroupingGrids
    ''' <summary>
    ''' The grouping grid: a DataGridView whose rows are Grid.CustomGridRow (the new-entry row too);
    ''' group rows draw CollapsedImage or ExpandedImage as their expand / collapse icon.
    ''' </summary>
    Friend Class GridControlHost
        Inherits DataGridView

        Public Property CollapsedImage As Image
        Public Property ExpandedImage As Image

        Public Sub New()
            RowTemplate = New Grid.CustomGridRow()
        End Sub
    End Class
End Namespace
