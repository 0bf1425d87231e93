' Defines an operation result with success flag, message, status code and error detail, built
' through two shared factory methods.
Imports System
''' <summary>Resultado estándar de operaciones.</summary>
Public Class ResultadoApi
    Public Property Exitoso   As Boolean
    Public Property Mensaje   As String
    Public Property CodigoEstado As Integer
    Public Property DetalleError As String


    ''' <summary>
    ''' Code defaults to 200, and DetalleError is left as Nothing.
    ''' </summary>
    Public Shared Function Ok(mensaje As String, Optional codigo As Integer = 200) As ResultadoApi
        Return New ResultadoApi With {.Exitoso = True, .Mensaje = mensaje, .CodigoEstado = codigo}
    End Function

    ''' <summary>
    ''' Failures default to code 0 and an empty detail, so DetalleError is never Nothing here.
    ''' </summary>
    Public Shared Function Fallo(mensaje As String, Optional codigo As Integer = 0,
                                 Optional detalle As String = "") As ResultadoApi
        Return New ResultadoApi With {.Exitoso = False, .Mensaje = mensaje,
                                      .CodigoEstado = codigo, .DetalleError = detalle}
    End Function

End Class
