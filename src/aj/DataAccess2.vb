Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace aj
    Friend NotInheritable Class DataAccess2
        ''' <summary>
        ''' The fingerprint (MD5) of a file; empty when there is no such file.
        ''' </summary>
        Public Shared Function edw(ByVal path As String) As String
            If Not File.Exists(path) Then
                Return ""
            End If
            Using md5 As MD5 = MD5.Create()
                Return BitConverter.ToString(md5.ComputeHash(File.ReadAllBytes(path)))
            End Using
        End Function

        ''' <summary>
        ''' The hash (MD5 of the UTF-8 text) of a string, as dash-separated hex pairs.
        ''' </summary>
        Public Shared Function edx(ByVal value As String) As String
            Using md5 As MD5 = MD5.Create()
                Return BitConverter.ToString(md5.ComputeHash(Encoding.UTF8.GetBytes(value)))
            End Using
        End Function
    End Class
End Namespace
