''' <summary>
''' Reports a license lookup: success, existence, whether active, name, raw active text and message.
''' </summary>
Public Class ResultadoLicencia

    Public Property Exitoso As Boolean

    Public Property Existe As Boolean

    Public Property EstaActiva As Boolean

    Public Property Nombre As String


    Public Property ActivoTexto As String

    Public Property Mensaje As String
End Class
