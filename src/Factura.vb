Imports System.Net.Mail
''' <summary>
''' Plain holder for invoice header fields. Every value, including totals and tax, is stored as a
''' string.
''' </summary>
Public Class Factura
    Property TipoComprobante As String
    Property PuntoVentas As String
    Property NumeroComprobante As String
    Property CodDocumento As String
    Property NumDocumento As String
    Property ApellidoyNombre As String
    Property TotalFinal As String
    Property Neto As String
    Property Iva As String

End Class
