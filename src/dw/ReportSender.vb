' Wraps one SQL Server connection in the same way. conect stores the server, database, credentials
' and a Persist Security Info value and builds the connection string. open creates and opens an
' SqlConnection held in the public _ocn field, and isOpen and cerrar inspect and close it. open
' depends on conect having run first.
Imports System.Data.SqlClient
Namespace dw
Class ReportSender
    Public _ocn As SqlConnection
    Dim _ocnstring As String
    Dim _server As String
    Dim _database As String
    Dim _paymode As String
    Dim _user As String
    Dim _pass As String
    Public Sub New()
        _server = ""
        _database = ""
        _paymode = ""
        _user = ""
        _pass = ""
        _ocnstring = ""
    End Sub
    ''' <summary>
    ''' The parameter order differs from DataBinder.conect: the database comes second, and the last
    ''' argument sets Persist Security Info rather than a port.
    ''' </summary>
    Public Sub conect(ByVal ps As String, ByVal pdb As String, ByVal pu As String, ByVal ppw As String, ByVal ppm As String)
        _server = ps
        _database = pdb
        _paymode = ppm
        _user = pu
        _pass = ppw
        ' With ps "srv", pdb "rep" and ppm "False", the string starts
        ' "server=srv;database=rep;Persist Security Info=False;", then the user id and password,
        ' ending with a semicolon.
        _ocnstring = "server=" & _server & ";database=" & _database & ";Persist Security Info=" & _paymode & ";user id=" & _user & ";password=" & _pass & ";"
    End Sub
    Public Function open() As Boolean
        _ocn = New SqlClient.SqlConnection(_ocnstring)
        Try
            _ocn.Open()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns true if connected
    ''' </summary>
    Public Function isOpen() As Boolean
        Dim result As Boolean
        Dim opened As Boolean
        result = _ocn IsNot Nothing
        If (result) Then
            opened = _ocn.State = ConnectionState.Open
            If (opened) Then
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Close db connection
    ''' </summary>
    Public Function cerrar() As Boolean
        Dim result As Boolean
        Dim isOpen As Boolean
        result = _ocn IsNot Nothing
        ' Returns False when open was never called or the connection is not in the Open state, and
        ' True only after this call closes it.
        If (result = True) Then
            isOpen = _ocn.State = ConnectionState.Open
            If (isOpen = True) Then
                _ocn.Close()
                Return True
            Else

                Return False
            End If
        Else
            Return False
        End If

    End Function

End Class
End Namespace
