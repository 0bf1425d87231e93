''' <summary>
''' Carries one line item of a sale, keyed by sale id and product id, with quantity, prices and
''' control flags.
''' </summary>
Public Class VentaDto
    Public Property IdVenta      As Integer
    Public Property Fecha        As String
    Public Property IdProducto   As String
    Public Property Descripcion  As String
    Public Property Cantidad     As Integer
    Public Property Precio       As Decimal
    ''' <summary>
    ''' Discount and surcharge are strings starting at "0", unlike the Decimal prices.
    ''' </summary>
    Public Property Descuento    As String = "0"
    Public Property Recargo      As String = "0"
    Public Property PrecioVta    As Decimal
    ''' <summary>
    ''' Price type starts as "Publico", client as "-" and stock control as "SI".
    ''' </summary>
    Public Property TipoVenta    As String = "Publico"
    Public Property Usuario      As String
    Public Property Cliente      As String = "-"
    Public Property ControlaStock As String = "SI"


End Class
