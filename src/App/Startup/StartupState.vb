Namespace App.Startup
    ''' <summary>
    ''' One row of the online updater's package table: its number, name, size, title, the bytes
    ''' of one part of the package, and the release notes.
    ''' </summary>
    Friend Structure StartupState
        Public ElapsedTicks As Long
        Public Label As String
        Public Offset As Long
        Public Title As String
        Public Owner As Byte()
        Public Caption As String
    End Structure
End Namespace
