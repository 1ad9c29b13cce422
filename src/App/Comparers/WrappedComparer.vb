' Orders DataRowList entries by passing each entry's Row() to the comparer given to the
' constructor, so an existing row comparer can sort the list wrappers.
Imports DataBinding.Collections
Imports System.Windows.Forms
Imports System.Collections.Generic

Namespace App.Comparers

Friend Class WrappedComparer
    Implements IComparer

	' Fields
    Private baseComparer As Object

    ' Methods
    Public Sub New(ByVal comparer As IComparer)
        Me.baseComparer = comparer
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim row1 As DataRowList
        Dim row2 As DataRowList
        row1 = DirectCast(x, DataRowList)
        row2 = DirectCast(y, DataRowList)
        ' Any argument that is not a DataRowList throws InvalidCastException.
        Return DirectCast(Me.baseComparer, IComparer).Compare(row1.Row(), row2.Row())
    End Function

End Class

End Namespace
