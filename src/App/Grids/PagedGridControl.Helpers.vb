' Shared wrappers that each take loosely typed Object arguments, cast them with DirectCast to a
' concrete type and make a single call or conversion. Together they start and stop a progress
' indicator, launch a background worker, move controls, and fill a DataSet through a MySQL adapter
' before looking up a table by name. A wrong argument type raises InvalidCastException at the
' cast.
Imports System.Runtime.CompilerServices

Namespace App.Grids
Partial Friend Class PagedGridControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' NoInlining keeps each wrapper as its own call frame instead of letting the JIT fold it into
    ''' the caller.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub StartIndicator(e As Object)
        DirectCast(e, ProgressControls.ProgressIndicator).Start()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub RunWorker(e As Object)
        DirectCast(e, System.ComponentModel.BackgroundWorker).RunWorkerAsync()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function InvokeInitialization(e As Object) As Object
        ' Calls GetWorker2 on the control passed in and returns its result as Object.
        Return DirectCast(e, PagedGridControl).GetWorker2()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function SelectValue(e As Boolean, o As Object, s As Object) As Object
        ' IIf evaluates both o and s before choosing, so any side effects in either argument
        ' always run; o is returned when e is True.
        Return IIf(e, o, s)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ToInt(e As Object) As Integer
        ' CInt rounds halves to even, so 2.5 gives 2 and 3.5 gives 4, and values outside the
        ' Integer range throw OverflowException.
        Return CInt(e)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub StopIndicator(e As Object)
        DirectCast(e, ProgressControls.ProgressIndicator).Stop()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function RoundValue(e As Double) As Double
        ' Math.Round without a mode also rounds halves to even: 0.5 gives 0 and 1.5 gives 2.
        Return Math.Round(e)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLeft(e As Object, o As Integer)
        DirectCast(e, Control).Left = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetTop(e As Object) As Integer
        Return DirectCast(e, Control).Top
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTop(e As Object, o As Integer)
        DirectCast(e, Control).Top = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ConcatStrings(e As Object) As Object
        Return String.Concat(DirectCast(e, String()))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRowCount2(e As Object) As Integer
        Return DirectCast(e, DataGridView).RowCount
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetSelectCommand(e As Object, o As Object)
        DirectCast(e, MySql.Data.MySqlClient.MySqlDataAdapter).SelectCommand = DirectCast(o, MySql.Data.MySqlClient.MySqlCommand)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function FillTable(e As Object, o As Object, s As Object) As Integer
        ' Returns the number of rows added, filling the table named s.
        Return DirectCast(e, System.Data.Common.DbDataAdapter).Fill(DirectCast(o, DataSet), DirectCast(s, String))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetTables(e As Object) As Object
        Return DirectCast(e, DataSet).Tables
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetTableByName(e As Object, o As Object) As Object
        ' The string indexer returns Nothing when no table has that name.
        Return DirectCast(e, DataTableCollection)(DirectCast(o, String))
    End Function

    Friend Delegate Sub HandlerChain()

    ''' <summary>Sort order of the paged query by the primary key: Ascending sorts up, any other down.</summary>
    Friend Enum BarStyle
        ''' <summary>
        ''' Ascending takes the implicit value 1.
        ''' </summary>
        Normal = 0
        Ascending
    End Enum

End Class
End Namespace
