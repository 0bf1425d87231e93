''' <summary>
''' Carries one catalog product with code, description, both prices, barcode and supplier, all as
''' text.
''' </summary>
Public Class ProductoCatalogoDto
    Public Property Codigo As String
    Public Property Descripcion As String
    Public Property PrecioPublico As String
    Public Property PrecioProfesional As String
    Public Property CodigoBarras As String
    Public Property Proveedor As String
End Class
