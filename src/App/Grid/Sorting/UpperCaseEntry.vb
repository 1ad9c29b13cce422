' Narrows a sortable entry's key to the upper-cased first character of the assigned value, so
' entries sharing an initial compare as equal. It always labels the entry with a column-specific
' resource format.
Option Strict On

Namespace App.Grid.Sorting

    Friend Class UpperCaseEntry : Inherits App.Grid.SortableEntry

#Region "Text"
        Public Overrides Property Text() As String
            Get
                ' GetColumn is dereferenced without a check, so a column must be set before Text
                ' is read.
                Return String.Format(Localization.AppResources.GetString(32504), GetColumn().HeaderText, Value.ToString,
                                     If(GetOccurrence() = 1, Localization.AppResources.GetString(32458), GetOccurrence().ToString & Localization.AppResources.GetString(32446)))
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
            End Set
        End Property
#End Region

#Region "Value"
        Public Overrides Property Value() As Object
            Get
                Return MyBase.SortKey
            End Get
            Set(ByVal value As Object)
                ' Keeps only the first character, upper-cased in the current culture, so "apple"
                ' is stored as "A"; a value whose string form is empty makes Substring throw.
                MyBase.SortKey = value.ToString.Substring(0, 1).ToUpper
            End Set
        End Property
#End Region


#Region "Clone"
        Public Overrides Function Clone() As Object
            Dim NewGridViewColumn As New UpperCaseEntry
            NewGridViewColumn.SetColumn(GetColumn())
            NewGridViewColumn.SortKey = SortKey
            NewGridViewColumn.SetIsActive(GetIsActive())
            ' Reads the overridden getter, so the copy's Caption receives the formatted label.
            NewGridViewColumn.Text = Text
            NewGridViewColumn.Height = Height
            NewGridViewColumn.SetOccurrence(GetOccurrence())

            Return NewGridViewColumn

        End Function
#End Region

#Region "ICompareable"

        Public Overrides Function CompareTo(ByVal target As Object) As Integer
            ' The target is reduced the same way as a stored key: with key "A", target "avocado"
            ' becomes "A" and compares equal (0), while "banana" becomes "B" and gives a negative
            ' result.
            Return String.Compare(MyBase.SortKey.ToString, target.ToString.Substring(0, 1).ToUpper)

        End Function

#End Region

    End Class

End Namespace
