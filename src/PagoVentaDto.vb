''' <summary>
''' Carries the payment breakdown of one sale: totals, discount and surcharge, the amounts paid
''' through three payment channels, card details and invoice data.
''' </summary>
Public Class PagoVentaDto
    Public Property IdVenta            As Integer
    Public Property Fecha              As String
    Public Property Hora               As String
    Public Property TotalVta           As Decimal
    ''' <summary>
    ''' Discount and surcharge fields are strings starting at "0", unlike the Decimal totals, so
    ''' arithmetic on them needs a conversion first.
    ''' </summary>
    Public Property TotalDescuento     As String = "0"
    Public Property TotalRecargo       As String = "0"
    Public Property ImporteDescuento   As String = "0"
    Public Property ImporteRecargo     As String = "0"
    Public Property TotalFinal         As Decimal
    ''' <summary>
    ''' Each payment amount starts at 0D, so a channel not set keeps zero.
    ''' </summary>
    Public Property PagoEfectivo       As Decimal = 0D
    Public Property PagoMercadoPago    As Decimal = 0D
    Public Property PagoTarjeta        As Decimal = 0D
    ''' <summary>
    ''' Card fields start as "NO" or "-" rather than Nothing.
    ''' </summary>
    Public Property TipoTarjeta        As String = "NO"
    Public Property EntidadTarjeta     As String = "-"
    Public Property CuponTarjeta       As String = "-"
    Public Property CuotasTarjeta      As String = "-"
    Public Property ComentariosMP      As String = "-"
    ''' <summary>
    ''' Invoice type starts as "Fiscal"; number and notes start as "-".
    ''' </summary>
    Public Property TipoFact           As String = "Fiscal"
    Public Property NumeroFact         As String = "-"
    Public Property Observaciones      As String = "-"
End Class
