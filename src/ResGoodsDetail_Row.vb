''' <summary>
''' Holds eighteen text values for one detail line as plain get and set properties over private
''' fields. It carries reference_no and Item_no, and a group of P-prefixed properties that
''' ResGoodsProductDetail_Row also declares with the same names and types. Because every value is a
''' String, none of the numbers or dates are checked or converted here. Each property returns
''' Nothing until it is set.
''' </summary>
Public Class ResGoodsDetail_Row

    Private _reference_no As String
    Public Property reference_no() As String
        Get
            Return _reference_no
        End Get
        Set(ByVal Value As String)
            _reference_no = Value
        End Set
    End Property

    ''' <summary>
    ''' Item_no is text, so sorting by it is textual: "10" comes before "9" unless values are padded
    ''' to a fixed width.
    ''' </summary>
    Private _Item_no As String
    Public Property Item_no() As String
        Get
            Return _Item_no
        End Get
        Set(ByVal Value As String)
            _Item_no = Value
        End Set
    End Property

    Private _Item_inv As String
    Public Property Item_inv() As String
        Get
            Return _Item_inv
        End Get
        Set(ByVal Value As String)
            _Item_inv = Value
        End Set
    End Property

    Private _License_no As String
    Public Property License_no() As String
        Get
            Return _License_no
        End Get
        Set(ByVal Value As String)
            _License_no = Value
        End Set
    End Property

    Private _Tradename As String
    Public Property Tradename() As String
        Get
            Return _Tradename
        End Get
        Set(ByVal Value As String)
            _Tradename = Value
        End Set
    End Property

    Private _Productname As String
    Public Property Productname() As String
        Get
            Return _Productname
        End Get
        Set(ByVal Value As String)
            _Productname = Value
        End Set
    End Property

    Private _Markername As String
    Public Property Markername() As String
        Get
            Return _Markername
        End Get
        Set(ByVal Value As String)
            _Markername = Value
        End Set
    End Property

    Private _OriginCode As String
    Public Property OriginCode() As String
        Get
            Return _OriginCode
        End Get
        Set(ByVal Value As String)
            _OriginCode = Value
        End Set
    End Property

    Private _Originname As String
    Public Property Originname() As String
        Get
            Return _Originname
        End Get
        Set(ByVal Value As String)
            _Originname = Value
        End Set
    End Property

    ''' <summary>
    ''' Qty and QtyU are held as separate strings; Qty is not parsed, so "" or non-numeric text is
    ''' kept as given.
    ''' </summary>
    Private _Qty As String
    Public Property Qty() As String
        Get
            Return _Qty
        End Get
        Set(ByVal Value As String)
            _Qty = Value
        End Set
    End Property

    Private _QtyU As String
    Public Property QtyU() As String
        Get
            Return _QtyU
        End Get
        Set(ByVal Value As String)
            _QtyU = Value
        End Set
    End Property

    ''' <summary>
    ''' PLot through PQtyU match ResGoodsProductDetail_Row property for property, so values can be
    ''' copied across one by one without conversion.
    ''' </summary>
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
    ''' PManuDate and PExdate are plain strings, so no date format or order between the two is
    ''' enforced.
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
    ''' PQty is text like Qty, so any totals need a numeric conversion that handles empty or invalid
    ''' values.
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
