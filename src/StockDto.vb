''' <summary>
''' Carries one product's stock row with barcode, description, four price lists, quantity and update
''' date as text.
''' </summary>
Public Class StockDto

    Public Property IdProducto As String

    Public Property CodigoBarras As String

    Public Property Descripcion As String

    Public Property PrecioPublico As Decimal

    Public Property PrecioProfesional As Decimal

    Public Property PrecioRalvaTix As Decimal

    Public Property PrecioSkinHouse As Decimal

    ''' <summary>
    ''' Quantity is Decimal, so fractional stock is allowed.
    ''' </summary>
    Public Property CantStock As Decimal

    Public Property FechaActualizacion As String
End Class
