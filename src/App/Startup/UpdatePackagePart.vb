Namespace App.Startup
    ''' <summary>
    ''' One row of the online updater's package table: its number, name, size, title, the bytes
    ''' of one part of the package, and the release notes.
    ''' </summary>
    Friend Structure UpdatePackagePart
        Public Number As Long
        Public Name As String
        Public Size As Long
        Public Title As String
        Public PartData As Byte()
        Public ReleaseNotes As String
    End Structure
End Namespace
