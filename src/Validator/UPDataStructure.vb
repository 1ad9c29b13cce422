Namespace Validator
    ''' <summary>
    ''' The online updater's data holder.
    ''' </summary>
    Friend Class UPDataStructure
        Friend Class ImportData
        End Class
    End Class
End Namespace
