''' <summary>
''' Holds one receipt's header data, namely type, sales point, number, customer document and name,
''' and amounts, all as plain strings.
''' </summary>
Public Class Factura

    Public Property TipoComprobante As String
    Public Property PuntoVentas As String
    Public Property NumeroComprobante As String
    Public Property CodDocumento As String
    Public Property NumDocumento As String
    Public Property ApellidoyNombre As String
    Public Property TotalFinal As String
    Public Property Neto As String
    Public Property Iva As String
End Class
