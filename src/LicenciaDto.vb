''' <summary>
''' Carries a license name and its active flag, both kept as text.
''' </summary>
Public Class LicenciaDto

    Public Property Nombre As String

    Public Property Activo As String
End Class
