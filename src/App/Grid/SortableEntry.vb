' Holds one sortable grid entry (a sort key, an optional grid column, an active flag, an
' occurrence count and a row height) and builds a localized label from them. Text picks one of two
' resource format strings depending on whether a column is attached. Clone copies each field
' declared here into a new instance, and CompareTo orders entries by the string form of the key.
Option Strict On

Namespace App.Grid

    Partial Friend Class SortableEntry : Inherits GroupingGrids.DisplayItem

        ''' <summary>
        ''' Backs Value and is held as Object so any key type fits; Text and CompareTo call ToString
        ''' on it, so it must be set before either is used.
        ''' </summary>
        Protected SortKey As Object
        Protected Caption As Object
        Protected IsActive As Boolean
        ''' <summary>
        ''' Stored as Object but read back through DirectCast to DataGridViewColumn, so only that
        ''' type or Nothing may be placed here.
        ''' </summary>
        Protected Column As Object
        ''' <summary>
        ''' An occurrence of 1 selects a fixed resource phrase; any other number is printed and
        ''' followed by a suffix resource, so 3 yields "3" plus that suffix.
        ''' </summary>
        Protected Occurrence As Integer
        Protected ItemHeight As Integer

        ''' <summary>
        ''' InitializeEntry runs first, so the resets below take precedence over anything it assigns
        ''' to these fields.
        ''' </summary>
        Public Sub New()
            InitializeEntry(Me)
            SortKey = Nothing
            Column = Nothing
            ItemHeight = 34
        End Sub

        Public Overridable Property Text() As String
            Get
                ' With no column the label uses the format with key and occurrence only; with a
                ' column the header text is passed as an extra first argument.
                Dim noColumn As Boolean = Column Is Nothing
                Return If(noColumn,
                          String.Format(Localization.AppResources.GetString(32394), Value.ToString,
                                        If(Occurrence = 1, Localization.AppResources.GetString(32458), Occurrence.ToString & Localization.AppResources.GetString(32446))),
                          String.Format(Localization.AppResources.GetString(32472), DirectCast(Column, DataGridViewColumn).HeaderText, Value.ToString,
                                        If(Occurrence = 1, Localization.AppResources.GetString(32458), Occurrence.ToString & Localization.AppResources.GetString(32446))))
            End Get
            Set(ByVal value As String)
                ' The setter only records Caption; the getter builds its result from the other
                ' fields and never reads Caption.
                Caption = value
            End Set
        End Property

#Region "NewProperty"

        Public Overridable Property Value() As Object
            Get
                Return SortKey
            End Get
            Set(ByVal value As Object)
                SortKey = value
            End Set
        End Property

        Public Overridable Function GetIsActive() As Boolean
            Return IsActive
        End Function

        Public Overridable Sub SetIsActive(ByVal value As Boolean)
            IsActive = value
        End Sub

        Public Overridable Function GetColumn() As DataGridViewColumn
            Return DirectCast(Column, DataGridViewColumn)
        End Function

        Public Overridable Sub SetColumn(ByVal value As DataGridViewColumn)
            Column = value
        End Sub

        Public Overridable Function GetOccurrence() As Integer
            Return Occurrence
        End Function

        Public Overridable Sub SetOccurrence(ByVal value As Integer)
            Occurrence = value
        End Sub

        Public Overridable Property Height() As Integer
            Get
                Return ItemHeight
            End Get
            Set(ByVal value As Integer)
                ItemHeight = value
            End Set
        End Property

#End Region


#Region "Clone"

        ''' <summary>
        ''' The column reference is shared with the copy, not duplicated, and Caption reaches the
        ''' copy through the Text setter.
        ''' </summary>
        Public Overridable Function Clone() As Object

            Dim NewGridViewColumn As New SortableEntry
            NewGridViewColumn.SetColumn(DirectCast(Column, DataGridViewColumn))
            NewGridViewColumn.SortKey = SortKey
            NewGridViewColumn.SetIsActive(IsActive)
            NewGridViewColumn.Text = DirectCast(Caption, String)
            NewGridViewColumn.Height = ItemHeight
            NewGridViewColumn.SetOccurrence(Occurrence)

            Return NewGridViewColumn

        End Function

#End Region

#Region "ICompareable"

        ''' <summary>
        ''' String.Compare is culture-sensitive and case-sensitive and returns a negative, zero or
        ''' positive result; the target is compared through its ToString.
        ''' </summary>
        Public Overridable Function CompareTo(ByVal target As Object) As Integer
            Return String.Compare(SortKey.ToString, target.ToString)

        End Function

#End Region

    End Class

End Namespace
