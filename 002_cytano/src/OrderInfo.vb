''' <summary>
''' Holds one order line's values as public fields, filled positionally by the constructor.
''' </summary>
Friend Class OrderInfo
    Public prid As Integer
    Public tid As Integer
    ''' <summary>
    ''' The constructor does not set this field, so it stays 0 until assigned directly.
    ''' </summary>
    Public tableRow As Integer
    Public type As Integer
    Public name As String
    Public cost As Decimal
    Public discount As Decimal
    Public discountPerc As Decimal
    Public totalCost As Decimal
    Public quantity As Decimal
    Public totalCostPvm As Decimal
    Public PvmPerc As Decimal
    Public PvmSum As Decimal
    Public Sub New(p As Integer, t As Integer, n As String, c As Decimal, d As Decimal, dp As Decimal, tc As Decimal, q As Decimal, tcp As Decimal, pp As Decimal, ps As Decimal, tp As Integer)
        ' Each argument is copied as given, with no calculation or check; tp is the last parameter
        ' but fills type.
        prid = p : tid = t : name = n : cost = c : discount = d : discountPerc = dp : totalCost = tc : quantity = q : totalCostPvm = tcp : PvmPerc = pp : PvmSum = ps : type = tp
    End Sub
End Class
