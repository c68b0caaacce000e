''' <summary>
''' Holds six text values for one cancellation row as plain get and set properties over private
''' fields. Nothing is validated, trimmed or converted on the way in or out, and each value stays
''' Nothing until it is assigned.
''' </summary>
Public Class ResGoodsCancel_Row

    Private _reference_no As String
    Public Property reference_no() As String
        Get
            Return _reference_no
        End Get
        Set(ByVal Value As String)
            _reference_no = Value
        End Set
    End Property

    Private _Permit_no As String
    Public Property Permit_no() As String
        Get
            Return _Permit_no
        End Get
        Set(ByVal Value As String)
            _Permit_no = Value
        End Set
    End Property

    Private _CompanyName As String
    Public Property CompanyName() As String
        Get
            Return _CompanyName
        End Get
        Set(ByVal Value As String)
            _CompanyName = Value
        End Set
    End Property

    Private _CompanyTax As String
    Public Property CompanyTax() As String
        Get
            Return _CompanyTax
        End Get
        Set(ByVal Value As String)
            _CompanyTax = Value
        End Set
    End Property

    ''' <summary>
    ''' CanDate is a String, so no date format is enforced, and comparing two values orders them as
    ''' text rather than by date.
    ''' </summary>
    Private _CanDate As String
    Public Property CanDate() As String
        Get
            Return _CanDate
        End Get
        Set(ByVal Value As String)
            _CanDate = Value
        End Set
    End Property

    Private _Reason As String
    Public Property Reason() As String
        Get
            Return _Reason
        End Get
        Set(ByVal Value As String)
            _Reason = Value
        End Set
    End Property
End Class
