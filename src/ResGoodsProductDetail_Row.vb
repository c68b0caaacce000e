''' <summary>
''' Holds ten text values for one product sub-line as plain get and set properties over private
''' fields. It shares reference_no, Item_no and the P-prefixed group with ResGoodsDetail_Row and
''' adds Item_no_sub. Nothing is validated or converted here, and each property stays Nothing until
''' it is set.
''' </summary>
Public Class ResGoodsProductDetail_Row

    Private _reference_no As String
    Public Property reference_no() As String
        Get
            Return _reference_no
        End Get
        Set(ByVal Value As String)
            _reference_no = Value
        End Set
    End Property

    Private _Item_no As String
    Public Property Item_no() As String
        Get
            Return _Item_no
        End Get
        Set(ByVal Value As String)
            _Item_no = Value
        End Set
    End Property

    ''' <summary>
    ''' Item_no_sub is a String like Item_no, so ordering by it is textual and "10" sorts before
    ''' "2".
    ''' </summary>
    Private _Item_no_sub As String
    Public Property Item_no_sub() As String
        Get
            Return _Item_no_sub
        End Get
        Set(ByVal Value As String)
            _Item_no_sub = Value
        End Set
    End Property

    Private _PLot As String
    Public Property PLot() As String
        Get
            Return _PLot
        End Get
        Set(ByVal Value As String)
            _PLot = Value
        End Set
    End Property

    ''' <summary>
    ''' Dates here are text, so no format is enforced and comparisons order them as strings.
    ''' </summary>
    Private _PManuDate As String
    Public Property PManuDate() As String
        Get
            Return _PManuDate
        End Get
        Set(ByVal Value As String)
            _PManuDate = Value
        End Set
    End Property

    Private _PExdate As String
    Public Property PExdate() As String
        Get
            Return _PExdate
        End Get
        Set(ByVal Value As String)
            _PExdate = Value
        End Set
    End Property

    Private _PMeasure As String
    Public Property PMeasure() As String
        Get
            Return _PMeasure
        End Get
        Set(ByVal Value As String)
            _PMeasure = Value
        End Set
    End Property

    Private _PMeasureU As String
    Public Property PMeasureU() As String
        Get
            Return _PMeasureU
        End Get
        Set(ByVal Value As String)
            _PMeasureU = Value
        End Set
    End Property

    ''' <summary>
    ''' PQty is not parsed; empty or non-numeric text is stored as given and must be converted
    ''' before arithmetic.
    ''' </summary>
    Private _PQty As String
    Public Property PQty() As String
        Get
            Return _PQty
        End Get
        Set(ByVal Value As String)
            _PQty = Value
        End Set
    End Property

    Private _PQtyU As String
    Public Property PQtyU() As String
        Get
            Return _PQtyU
        End Get
        Set(ByVal Value As String)
            _PQtyU = Value
        End Set
    End Property

End Class
