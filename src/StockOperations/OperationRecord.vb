' Holds one stock operation entry as nine typed values, and exposes shared, parallel tables of
' column names, property names and column types that describe those same nine values in the same
' order. The shared constructor fills the tables once. The instance constructor gives every field
' a default: zero, the current date, or an empty string. Describe joins the current values, in
' declaration order, into one labelled line.
Namespace StockOperations
Partial Friend Class OperationRecord

    ''' <summary>
    ''' These three fields are typed Object but each holds a nine-element String array, so callers
    ''' must cast them before indexing. Entry i in each array refers to the same property.
    ''' </summary>
    Public Shared ColumnNames As Object
    Public Shared PropertyNames As Object
    Public Shared ColumnTypes As Object
    ''' <summary>
    ''' The backing field is a Long, but SerialNumber only accepts an Integer, so the CInt in its
    ''' getter always receives a value in Integer range.
    ''' </summary>
    Private m_SerialNumber As Long
    Private m_OperationDate As Date
    ''' <summary>
    ''' These fields are Object-typed but are only assigned strings by this class. Their String
    ''' properties convert them implicitly on read.
    ''' </summary>
    Private m_CaoZuoLeiXing As Object
    Private m_DocumentNumber As Object
    Private m_ZhongLiang As Decimal
    Private m_CangWei As Object
    Private m_YeWuYuanXingMing As Object
    Private m_YeWuYuanGongHao As Object
    Private m_WenTiShuoMing As Object

    Shared Sub New()
        ' Runs once, before the first use of the class. All table text comes from indexed resource
        ' lookups, so the order of the three arrays must stay aligned with the property order.
        ColumnNames = New String() {Localization.AppResources.rbj(10228), Localization.AppResources.rbj(21704), Localization.AppResources.rbj(21716), Localization.AppResources.rbj(18234), Localization.AppResources.rbj(18242), Localization.AppResources.rbj(18250), Localization.AppResources.rbj(18258), Localization.AppResources.rbj(18272), Localization.AppResources.rbj(18286)}
        PropertyNames = New String() {Localization.AppResources.rbj(10292), Localization.AppResources.rbj(21728), Localization.AppResources.rbj(21752), Localization.AppResources.rbj(18320), Localization.AppResources.rbj(18336), Localization.AppResources.rbj(18360), Localization.AppResources.rbj(18378), Localization.AppResources.rbj(18414), Localization.AppResources.rbj(18448)}
        ' The repeated resource entry sits at every position whose property is a String. Distinct
        ' entries sit only at positions 0, 1 and 4, which hold the Integer, Date and Decimal
        ' properties.
        ColumnTypes = New String() {Localization.AppResources.rbj(10430), Localization.AppResources.rbj(11668), Localization.AppResources.rbj(10438), Localization.AppResources.rbj(10438), Localization.AppResources.rbj(11686), Localization.AppResources.rbj(10438), Localization.AppResources.rbj(10438), Localization.AppResources.rbj(10438), Localization.AppResources.rbj(10438)}
    End Sub

    Public Sub New()
        RegisterInstance(Me)
        m_SerialNumber = 0
        ' Now is formatted with a resource-held pattern and parsed back with CDate. The stored
        ' date keeps only what that pattern emits, and the parse depends on the current culture.
        m_OperationDate = CDate(Format(Now, Localization.AppResources.rbj(3630)))
        ' String fields start empty rather than Nothing, so a freshly built record can go straight
        ' into Describe. For example, it yields 0 for the serial number and weight and empty text
        ' for each string.
        m_CaoZuoLeiXing = ""
        m_DocumentNumber = ""
        m_ZhongLiang = 0
        m_CangWei = ""
        m_YeWuYuanXingMing = ""
        m_YeWuYuanGongHao = ""
        m_WenTiShuoMing = ""
    End Sub

    Friend Shared Sub RegisterInstance(ByVal instance As OperationRecord)
    End Sub

    Public Property SerialNumber() As Integer
        Get
            Return CInt(m_SerialNumber)
        End Get
        Set(ByVal value As Integer)
            m_SerialNumber = value
        End Set
    End Property

    Public Property OperationDate() As Date
        Get
            Return m_OperationDate
        End Get
        Set(ByVal value As Date)
            m_OperationDate = value
        End Set
    End Property

    Public Property CaoZuoLeiXing() As String
        Get
            Return m_CaoZuoLeiXing
        End Get
        Set(ByVal value As String)
            m_CaoZuoLeiXing = value
        End Set
    End Property

    Public Property DocumentNumber() As String
        Get
            Return m_DocumentNumber
        End Get
        Set(ByVal value As String)
            m_DocumentNumber = value
        End Set
    End Property

    Public Property ZhongLiang() As Decimal
        Get
            Return m_ZhongLiang
        End Get
        Set(ByVal value As Decimal)
            m_ZhongLiang = value
        End Set
    End Property

    Public Property CangWei() As String
        Get
            Return m_CangWei
        End Get
        Set(ByVal value As String)
            m_CangWei = value
        End Set
    End Property

    Public Property YeWuYuanXingMing() As String
        Get
            Return m_YeWuYuanXingMing
        End Get
        Set(ByVal value As String)
            m_YeWuYuanXingMing = value
        End Set
    End Property

    Public Property YeWuYuanGongHao() As String
        Get
            Return m_YeWuYuanGongHao
        End Get
        Set(ByVal value As String)
            m_YeWuYuanGongHao = value
        End Set
    End Property

    Public Property WenTiShuoMing() As String
        Get
            Return m_WenTiShuoMing
        End Get
        Set(ByVal value As String)
            m_WenTiShuoMing = value
        End Set
    End Property

    Public Function Describe() As String
        ' Alternates a resource label with each property value, from SerialNumber through
        ' WenTiShuoMing, and ends with a closing resource string. Numbers and dates use their
        ' default culture-dependent ToString output.
        Return Localization.AppResources.rbj(10446) & SerialNumber.ToString & Localization.AppResources.rbj(21782) & OperationDate.ToString & Localization.AppResources.rbj(21800) & CaoZuoLeiXing.ToString & Localization.AppResources.rbj(18496) & DocumentNumber.ToString & Localization.AppResources.rbj(18510) & ZhongLiang.ToString & Localization.AppResources.rbj(18524) & CangWei.ToString & Localization.AppResources.rbj(18538) & YeWuYuanXingMing.ToString & Localization.AppResources.rbj(18558) & YeWuYuanGongHao.ToString & Localization.AppResources.rbj(18578) & WenTiShuoMing.ToString & Localization.AppResources.rbj(10550)
    End Function

End Class
End Namespace
