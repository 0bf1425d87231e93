''' <summary>
''' Carries one user record: user, profile, date, time and type as text.
''' </summary>
Public Class ControlUsuarioDto

    Public Property Usuario As String

    Public Property Perfil As String

    Public Property Fecha As String
    Public Property Hora As String
    Public Property Tipo As String
End Class
