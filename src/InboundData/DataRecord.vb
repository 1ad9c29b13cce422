Namespace InboundData
    ''' <summary>
    ''' An inbound scan (TB_RuKu): the waybill with its weight and shelf, the operator who scanned
    ''' it and the problem noted.
    ''' </summary>
    Friend Class DataRecord
        Public Property EntryDate As Date
        Public Property DocumentNumber As String = ""
        Public Property Weight As Decimal
        Public Property Location As String = ""
        Public Property OperatorName As String = ""
        Public Property OperatorId As String = ""
        Public Property IssueDescription As String = ""
    End Class
End Namespace
