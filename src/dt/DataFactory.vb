Namespace dt
    Friend NotInheritable Class DataFactory
        ''' <summary>
        ''' The database kind of a DataAccess.ConnectionManager.
        ''' </summary>
        Public Enum ItemKind
            sqlserver = 1
            MySql = 2
            Access = 3
        End Enum
    End Class
End Namespace
