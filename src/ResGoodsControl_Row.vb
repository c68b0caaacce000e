''' <summary>
''' Holds eleven text values for one control row as plain get and set properties over private
''' fields. Every value, including dates and the count, is a String, so any parsing, formatting or
''' checking must happen in the code that fills or reads the row. Each property returns Nothing
''' until it is set.
''' </summary>
Public Class ResGoodsControl_Row

    ''' <summary>
    ''' reference_no also appears, with the same String type and no checks, on the cancel, detail
    ''' and product-detail row classes.
    ''' </summary>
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

    ''' <summary>
    ''' Permit_date and Expired_date are stored as text, so comparing them as strings will not
    ''' follow date order unless every value uses a sortable format.
    ''' </summary>
    Private _Permit_date As String
    Public Property Permit_date() As String
        Get
            Return _Permit_date
        End Get
        Set(ByVal Value As String)
            _Permit_date = Value
        End Set
    End Property

    Private _Expired_date As String
    Public Property Expired_date() As String
        Get
            Return _Expired_date
        End Get
        Set(ByVal Value As String)
            _Expired_date = Value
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

    Private _CompanyAddr As String
    Public Property CompanyAddr() As String
        Get
            Return _CompanyAddr
        End Get
        Set(ByVal Value As String)
            _CompanyAddr = Value
        End Set
    End Property

    Private _CompanyBranch As String
    Public Property CompanyBranch() As String
        Get
            Return _CompanyBranch
        End Get
        Set(ByVal Value As String)
            _CompanyBranch = Value
        End Set
    End Property

    Private _InvoiceNo As String
    Public Property InvoiceNo() As String
        Get
            Return _InvoiceNo
        End Get
        Set(ByVal Value As String)
            _InvoiceNo = Value
        End Set
    End Property

    Private _InvoiceDate As String
    Public Property InvoiceDate() As String
        Get
            Return _InvoiceDate
        End Get
        Set(ByVal Value As String)
            _InvoiceDate = Value
        End Set
    End Property

    ''' <summary>
    ''' DetailCnt is text, not a number: empty or non-numeric values are accepted, and callers must
    ''' convert it before any arithmetic or comparison by size.
    ''' </summary>
    Private _DetailCnt As String
    Public Property DetailCnt() As String
        Get
            Return _DetailCnt
        End Get
        Set(ByVal Value As String)
            _DetailCnt = Value
        End Set
    End Property
End Class
