' A DataGridView row that either shows a record or, when flagged, acts as a group row. A flagged
' row draws its own band with the record's Text, an underline and the host grid's expanded or
' collapsed image, and leaves its cells unpainted. An unflagged row whose record reports collapsed
' drops every state but Selected, so the grid hides it. HitTestCell lets the owning grid tell
' whether a cell mouse event hit the expand/collapse icon. Painting a flagged row and hit-testing
' both cast DataGridView to GridControlHost.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports GroupingGrids

Namespace Grid
Class CustomGridRow
    Inherits DataGridViewRow
    ''' <summary>
    ''' True marks a group row rather than an ordinary data row.
    ''' </summary>
    Private flaggedValue As Boolean
    ''' <summary>
    ''' The item the row stands for; its collapsed state decides whether the row shows.
    ''' </summary>
    Private recordValue As DisplayItem

    ''' <summary>
    ''' Hidden keeps the designer from writing this runtime-only value into generated code.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Record() As DisplayItem
        Get
            Return Me.recordValue
        End Get
        Set(ByVal value As DisplayItem)
            Me.recordValue = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Flagged() As Boolean
        Get
            Return Me.flaggedValue
        End Get
        Set(ByVal value As Boolean)
            Me.flaggedValue = value
        End Set
    End Property

    Public Sub New()
        ' The parameterless form chains to the full constructor, giving an unflagged row with no
        ' record.
        MyClass.New(Nothing, False)
    End Sub

    Public Sub New(ByVal item As DisplayItem)
        MyClass.New(item, False)
    End Sub

    Public Sub New(ByVal item As DisplayItem, ByVal flag As Boolean)
        MyBase.New()
        Me.recordValue = item
        Me.flaggedValue = flag
    End Sub

    ' Rows whose group item is collapsed keep only their selection flag, so they are not shown.
    Public Overrides Function GetState(ByVal rowIndex As Integer) As DataGridViewElementStates
        ' Flagged rows skip this check, so a group row stays visible while its own item is
        ' collapsed. For example, a base state of Visible Or Selected becomes just Selected here.
        If Not Me.Flagged AndAlso Me.recordValue IsNot Nothing AndAlso Me.recordValue.IsCollapsed() Then
            Return MyBase.GetState(rowIndex) And DataGridViewElementStates.Selected
        End If
        Return MyBase.GetState(rowIndex)
    End Function

    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal rowBounds As System.Drawing.Rectangle, ByVal rowIndex As Integer, ByVal rowState As DataGridViewElementStates, ByVal isFirstDisplayedRow As Boolean, ByVal isLastVisibleRow As Boolean)
        If Me.flaggedValue Then
            Dim grid As GridControlHost = DirectCast(Me.DataGridView, GridControlHost)
            Dim headerWidth As Integer
            If grid.RowHeadersVisible Then
                headerWidth = grid.RowHeadersWidth
            Else
                headerWidth = 0
            End If
            ' Both brushes are created on every paint and disposed at the end of this branch.
            ' Brushes.Black is a shared stock brush and is not disposed.
            Dim backBrush As Brush = New SolidBrush(grid.DefaultCellStyle.BackColor)
            Dim lineBrush As Brush = New SolidBrush(Color.FromKnownColor(KnownColor.GradientActiveCaption))
            ' All visible columns are counted, scrolled-off ones too, since the band and underline
            ' start at the scrolled origin of the first column.
            Dim columnsWidth As Integer = grid.Columns.GetColumnsWidth(DataGridViewElementStates.Visible)
            Dim displayRect As Rectangle = grid.GetRowDisplayRectangle(Me.Index, True)

            ' Background and caption of the group row.
            g.FillRectangle(backBrush, rowBounds.Left + headerWidth - grid.HorizontalScrollingOffset, rowBounds.Top, columnsWidth, rowBounds.Height - 1)
            ' The caption sits 23 px into the band, to the right of the 11 px icon drawn 4 px in.
            g.DrawString(Me.recordValue.Text, grid.Font, Brushes.Black, headerWidth - grid.HorizontalScrollingOffset + 23, rowBounds.Bottom - 18)

            ' Underline of the group row.
            g.FillRectangle(lineBrush, rowBounds.Left + headerWidth - grid.HorizontalScrollingOffset, rowBounds.Bottom - 2, columnsWidth - 1, 2)
            ' Only styles that draw vertical cell borders get the closing 1 px line at the band's
            ' right end.
            If grid.CellBorderStyle = DataGridViewCellBorderStyle.SingleVertical OrElse grid.CellBorderStyle = DataGridViewCellBorderStyle.Single Then
                g.FillRectangle(lineBrush, rowBounds.Left + headerWidth - grid.HorizontalScrollingOffset + columnsWidth - 1, rowBounds.Top, 1, rowBounds.Height)
            End If

            ' Expand / collapse icon.
            If Me.recordValue.IsCollapsed() Then
                If grid.CollapsedImage IsNot Nothing Then
                    g.DrawImage(grid.CollapsedImage, rowBounds.Left + headerWidth - grid.HorizontalScrollingOffset + 4, rowBounds.Bottom - 18, 11, 11)
                End If
            Else
                If grid.ExpandedImage IsNot Nothing Then
                    g.DrawImage(grid.ExpandedImage, rowBounds.Left + headerWidth - grid.HorizontalScrollingOffset + 4, rowBounds.Bottom - 18, 11, 11)
                End If
            End If

            backBrush.Dispose()
            lineBrush.Dispose()
        End If
        ' The base paint still runs for every row. For flagged rows PaintCells draws nothing, so
        ' the band drawn above is not covered by cell backgrounds.
        MyBase.Paint(g, clipBounds, rowBounds, rowIndex, rowState, isFirstDisplayedRow, isLastVisibleRow)
    End Sub

    Protected Overrides Sub PaintCells(ByVal g As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal rowBounds As System.Drawing.Rectangle, ByVal rowIndex As Integer, ByVal rowState As DataGridViewElementStates, ByVal isFirstDisplayedRow As Boolean, ByVal isLastVisibleRow As Boolean, ByVal paintParts As DataGridViewPaintParts)
        ' Group rows paint no cells.
        If Not Me.flaggedValue Then
            MyBase.PaintCells(g, clipBounds, rowBounds, rowIndex, rowState, isFirstDisplayedRow, isLastVisibleRow, paintParts)
        End If
    End Sub

    ' True when the mouse is on the expand / collapse icon of a group row.
    Friend Function HitTestCell(ByVal e As DataGridViewCellMouseEventArgs) As Boolean
        ' A negative index means the row header, which is rejected before Columns is indexed.
        If e.ColumnIndex < 0 Then
            Return False
        End If
        Dim grid As GridControlHost = DirectCast(Me.DataGridView, GridControlHost)
        Dim rowRect As Rectangle = grid.GetRowDisplayRectangle(Me.Index, False)
        Dim mouseX As Integer = e.X
        Dim column As DataGridViewColumn = grid.Columns(e.ColumnIndex)
        ' Only the leftmost displayed column counts. X must lie strictly between 4 and 16 px past
        ' rowRect.Left, and Y strictly between Height-18 and Height-7. With a 22 px row, Y must be
        ' 5 to 14.
        If Me.flaggedValue AndAlso column.DisplayIndex = 0 AndAlso mouseX > rowRect.Left + 4 AndAlso mouseX < rowRect.Left + 16 AndAlso e.Y > rowRect.Height - 18 AndAlso e.Y < rowRect.Height - 7 Then
            Return True
        End If

        Return False
    End Function
End Class


End Namespace
