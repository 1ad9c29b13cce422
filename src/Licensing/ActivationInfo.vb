' Holds one activation record, made of a sequence number and five text fields, and renders it as a
' JSON-shaped string. Both constructors call ProcessPending before doing anything else, and that
' call forwards to AppServices.AppBootstrap.rdt. BuildSummary reads each property, converts each
' text value through ToText, and joins the pieces with ConcatParts.
Namespace Licensing

Partial Friend Class ActivationInfo

    Public Shared LabelSetOne As Object
    Public Shared LabelSetTwo As Object
    Public Shared LabelSetThree As Object

    ''' <summary>
    ''' Runs once, before the type is first used. It fills three six-entry label arrays whose order
    ''' follows the six values BuildSummary writes.
    ''' </summary>
    Shared Sub New()
        Call ProcessPending()
        LabelSetOne = New String() {"户号", "账号", "电脑码", "电脑日期", "软件码", "软件日期"}
        LabelSetTwo = New String() {"序号", "账号", "电脑识别码", "电脑日期", "APP识别码", "APP日期"}
        LabelSetThree = New String() {"序数", "账户", "账户", "账户", "账户", "账户"}
    End Sub

    Public Sub New()
        Call ProcessPending()
        Call RegisterInstance(Me)
        ' Text fields start as empty strings rather than Nothing. A text property set to Nothing
        ' later makes ToText throw inside BuildSummary.
        _sequenceNumber = 0L
        _zhangHao = ""
        _dianNaoShiBieMa = ""
        _dianNaoRiQi = ""
        _appCode = ""
        _appDate = ""
    End Sub

    Dim _sequenceNumber As Long
    ''' <summary>
    ''' The backing field is a Long, but values only arrive through this Integer setter, so the
    ''' getter's narrowing conversion always fits.
    ''' </summary>
    Property SequenceNumber As Integer
        Get
            Return _sequenceNumber
        End Get
        Set(value As Integer)
            _sequenceNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Declared without a type, so the field is Object and the getter converts it to String.
    ''' </summary>
    Dim _zhangHao
    Property ZhangHao As String
        Get
            Return _zhangHao
        End Get
        Set(value As String)
            _zhangHao = value
        End Set
    End Property

    Dim _dianNaoShiBieMa
    Property DianNaoShiBieMa As String
        Get
            Return _dianNaoShiBieMa
        End Get
        Set(value As String)
            _dianNaoShiBieMa = value
        End Set
    End Property

    Dim _dianNaoRiQi
    Property DianNaoRiQi As String
        Get
            Return _dianNaoRiQi
        End Get
        Set(value As String)
            _dianNaoRiQi = value
        End Set
    End Property

    Dim _appCode
    Property AppCode As String
        Get
            Return _appCode
        End Get
        Set(value As String)
            _appCode = value
        End Set
    End Property

    Dim _appDate
    Property AppDate As String
        Get
            Return _appDate
        End Get
        Set(value As String)
            _appDate = value
        End Set
    End Property


    Public Function BuildSummary() As String
        ' For example, SequenceNumber 3, ZhangHao "a" and the rest empty give
        ' {"fex":3,"zhanghao":"a","dnmac":"","dnriqi":"","appid":"","appriqi":""}.
        Return CStr(ConcatParts(New String() {"{""fex"":", SequenceNumber.ToString(), ",""zhanghao"":""", CStr(ToText(ZhangHao)), """,""dnmac"":""", CStr(ToText(DianNaoShiBieMa)), """,""dnriqi"":""", CStr(ToText(DianNaoRiQi)), """,""appid"":""", CStr(ToText(AppCode)), """,""appriqi"":""", CStr(ToText(AppDate)), """}"}))
    End Function

    Friend Shared Sub ProcessPending()
        Call AppServices.AppBootstrap.rdt()
    End Sub

    Friend Shared Sub RegisterInstance(ByVal instance As ActivationInfo)
    End Sub

    Friend Shared Function IsEnabled() As Boolean
        Return True
    End Function

    Friend Shared Function IsSuppressed() As Boolean
        Return False
    End Function

    Friend Shared Function ToText(ByVal e) As Object
        Dim s As String
        s = e
        Return s.ToString
    End Function

    ''' <summary>
    ''' Expects a String array and joins it with no separator.
    ''' </summary>
    Friend Shared Function ConcatParts(ByVal e) As Object
        Dim s As String()
        s = e
        Return String.Concat(s)
    End Function
End Class
End Namespace
