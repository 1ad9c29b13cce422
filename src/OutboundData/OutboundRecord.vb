' Holds one outbound record of eight fields, with defaults set in the constructor, typed property
' access and a one-line text summary. Shared arrays of resource-loaded strings describe the same
' eight fields by position. Properties read and write their backing fields directly, with no
' validation. Text fields are stored as Object and cast back to String on read.
Namespace OutboundData
Partial Friend Class OutboundRecord
    ''' <summary>
    ''' All three arrays hold eight entries, one per record field.
    ''' </summary>
    Public Shared ColumnNames As String() = New String() {Localization.AppResources.GetString(10228), Localization.AppResources.GetString(18222), Localization.AppResources.GetString(18234), Localization.AppResources.GetString(18242), Localization.AppResources.GetString(18250), Localization.AppResources.GetString(18258), Localization.AppResources.GetString(18272), Localization.AppResources.GetString(18286)}
    Public Shared PropertyNames As String() = New String() {Localization.AppResources.GetString(10292), Localization.AppResources.GetString(18298), Localization.AppResources.GetString(18320), Localization.AppResources.GetString(18336), Localization.AppResources.GetString(18360), Localization.AppResources.GetString(18378), Localization.AppResources.GetString(18414), Localization.AppResources.GetString(18448)}
    ''' <summary>
    ''' Positions 2 and 4 through 7 reuse one resource key, while positions 0, 1 and 3 each use
    ''' their own. In the field order those three are the Long, Date and Decimal fields.
    ''' </summary>
    Public Shared ColumnTypes As String() = New String() {Localization.AppResources.GetString(10430), Localization.AppResources.GetString(11668), Localization.AppResources.GetString(10438), Localization.AppResources.GetString(11686), Localization.AppResources.GetString(10438), Localization.AppResources.GetString(10438), Localization.AppResources.GetString(10438), Localization.AppResources.GetString(10438)}
    Private _sequenceNumber As Long
    Private _shipmentDate As Date
    Private _billNumber As Object
    Private _zhongLiang As Decimal
    Private _cangWei As Object
    Private _yeWuYuanXingMing As Object
    Private _yeWuYuanGongHao As Object
    Private _wenTiShuoMing As Object

    Public Sub New()
        MyBase.New()
        ' This runs before the default assignments below, so any value it set on these fields
        ' would be overwritten.
        InitializeInstance(Me)
        Me._sequenceNumber = 0
        ' Formats the current time with a resource format string and parses it back with CDate
        ' under the current culture, so the stored date keeps only what that format carries. CDate
        ' throws InvalidCastException if the text cannot be parsed.
        Me._shipmentDate = CDate(Format(Now, Localization.AppResources.GetString(3630)))
        Me._billNumber = ""
        Me._zhongLiang = 0D
        Me._cangWei = ""
        Me._yeWuYuanXingMing = ""
        Me._yeWuYuanGongHao = ""
        Me._wenTiShuoMing = ""
    End Sub

    Friend Shared Sub InitializeInstance(ByVal instance As OutboundRecord)
    End Sub

    Public Property SequenceNumber As Integer
        Get
            ' The setter accepts only Integer, so the stored Long always fits and CInt cannot
            ' overflow.
            Return CInt(Me._sequenceNumber)
        End Get
        Set(ByVal value As Integer)
            Me._sequenceNumber = value
        End Set
    End Property

    Public Property ShipmentDate As Date
        Get
            Return Me._shipmentDate
        End Get
        Set(ByVal value As Date)
            Me._shipmentDate = value
        End Set
    End Property

    Public Property BillNumber As String
        Get
            ' The setter accepts only String, so CStr returns the stored string. A Nothing that
            ' was assigned stays Nothing.
            Return CStr(Me._billNumber)
        End Get
        Set(ByVal value As String)
            Me._billNumber = value
        End Set
    End Property

    Public Property ZhongLiang As Decimal
        Get
            Return Me._zhongLiang
        End Get
        Set(ByVal value As Decimal)
            Me._zhongLiang = value
        End Set
    End Property

    Public Property CangWei As String
        Get
            Return CStr(Me._cangWei)
        End Get
        Set(ByVal value As String)
            Me._cangWei = value
        End Set
    End Property

    Public Property YeWuYuanXingMing As String
        Get
            Return CStr(Me._yeWuYuanXingMing)
        End Get
        Set(ByVal value As String)
            Me._yeWuYuanXingMing = value
        End Set
    End Property

    Public Property YeWuYuanGongHao As String
        Get
            Return CStr(Me._yeWuYuanGongHao)
        End Get
        Set(ByVal value As String)
            Me._yeWuYuanGongHao = value
        End Set
    End Property

    Public Property WenTiShuoMing As String
        Get
            Return CStr(Me._wenTiShuoMing)
        End Get
        Set(ByVal value As String)
            Me._wenTiShuoMing = value
        End Set
    End Property

    Public Function BuildSummary() As String
        ' Interleaves fixed resource labels with the eight property values in field order. Date
        ' and Decimal are formatted with the current culture, so SequenceNumber 5 and ZhongLiang
        ' 12.5 appear as "5" and "12.5" where the decimal separator is a dot. If any string
        ' property is Nothing, its .ToString call throws NullReferenceException.
        Return Localization.AppResources.GetString(10446) + Me.SequenceNumber.ToString + Localization.AppResources.GetString(18478) + Me.ShipmentDate.ToString + Localization.AppResources.GetString(18496) + Me.BillNumber.ToString + Localization.AppResources.GetString(18510) + Me.ZhongLiang.ToString + Localization.AppResources.GetString(18524) + Me.CangWei.ToString + Localization.AppResources.GetString(18538) + Me.YeWuYuanXingMing.ToString + Localization.AppResources.GetString(18558) + Me.YeWuYuanGongHao.ToString + Localization.AppResources.GetString(18578) + Me.WenTiShuoMing.ToString + Localization.AppResources.GetString(10550)
    End Function
End Class
End Namespace
