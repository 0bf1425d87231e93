Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports Newtonsoft.Json

''' <summary>
''' All members are Shared, so every caller uses one HttpClient and one bearer header. Failures come
''' back as ResultadoApi with the HTTP status code. Code 0 means no response was received or the
''' input was rejected locally. The catalogue downloads are the exception: they throw instead.
''' </summary>
Public Class DratezoApiClient
    ''' <summary>
    ''' A single shared client means the Authorization header set by IniciarSesionAsync applies to
    ''' every later request from any method. The 125-second timeout covers each request. A timeout
    ''' surfaces as an exception, which each method catches and reports with code 0.
    ''' </summary>
    Private Shared ReadOnly client As New HttpClient With {
    .Timeout = TimeSpan.FromSeconds(125)
}
    ''' <summary>
    ''' Holds the last token received. It is written only when a login succeeds and returns a
    ''' "token" key.
    ''' </summary>
    Private Shared token As String = String.Empty

    Public Shared Property BaseUrl As String = "https://api.servicio.example"

    ''' <summary>
    ''' Envía un objeto de pago a la API para registrarlo en la base de datos del cliente.
    ''' </summary>
    ''' <param name="cliente">El nombre de la licencia o cliente para el endpoint.</param>
    ''' <param name="pago">Un objeto PagoVentaDto con toda la información a enviar.</param>
    ''' <returns>Un objeto ResultadoApi que indica el resultado de la operación.</returns>
    Public Shared Async Function EnviarPagoVentaAsync(cliente As String, pago As PagoVentaDto) As Task(Of ResultadoApi)
        ' 1. Validaciones iniciales
        If pago Is Nothing Then
            ' Code 0 with an empty detail marks a rejection made before any request is sent.
            Return ResultadoApi.Fallo("El objeto de pago es nulo.", 0, "")
        End If

        Try
            ' 2. Construir la URL del endpoint y serializar el objeto
            Dim url As String = $"{BaseUrl}/api/{cliente}/pagos"
            ' The body is serialized once so that a retry after re-login sends exactly the same
            ' JSON.
            Dim jsonContent As String = JsonConvert.SerializeObject(pago)
            Dim content As New StringContent(jsonContent, Encoding.UTF8, "application/json")

            ' 3. Enviar la petición POST
            Dim response As HttpResponseMessage = Await client.PostAsync(url, content)

            Dim responseBody As String = Await response.Content.ReadAsStringAsync()

            ' 4. Procesar la respuesta (esta parte es idéntica a la de EnviarVentasAsync)
            If response.IsSuccessStatusCode Then
                Return ResultadoApi.Ok("Pago registrado exitosamente.", CInt(response.StatusCode))
            Else
                ' --- MANEJO DE ERROR 401 (TOKEN EXPIRADO) ---
                If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
                    ' The login result is not checked. The second POST is sent regardless, and if
                    ' login failed it carries whatever header was set before. Only one retry is
                    ' made, so a second 401 is returned as Fallo with code 401.
                    Await IniciarSesionAsync("Sistema", "<API_PASSWORD>")
                    ' A new StringContent is needed because HttpClient on .NET Framework disposes
                    ' the request content after sending it. Reusing the first content would throw
                    ' ObjectDisposedException.
                    Dim content2 As New StringContent(jsonContent, Encoding.UTF8, "application/json")
                    Dim response2 As HttpResponseMessage = Await client.PostAsync(url, content2)
                    Dim responseBody2 As String = Await response2.Content.ReadAsStringAsync()

                    If response2.IsSuccessStatusCode Then
                        Return ResultadoApi.Ok("Pago registrado exitosamente después de reautenticación.", CInt(response2.StatusCode))
                    Else
                        ' The status code and body come from the second response; the first
                        ' response body is discarded.
                        Return ResultadoApi.Fallo($"El servidor rechazó el pago: {responseBody2}", CInt(response2.StatusCode), "")
                    End If
                End If

                ' Error genérico
                Return ResultadoApi.Fallo($"Error al enviar el pago: {responseBody}", CInt(response.StatusCode), "")
            End If

        Catch ex As Exception
            ' Error de red, timeout, etc.
            Return ResultadoApi.Fallo($"No se pudo enviar el pago (sin conexión): {ex.Message}", 0, ex.ToString())
        End Try
    End Function


    ''' <summary>
    ''' Registra un evento de usuario (inicio/cierre de sesión) en la API.
    ''' </summary>
    ''' <param name="cliente">Nombre del cliente/base para armar la ruta.</param>
    ''' <param name="usuario">Nombre de usuario.</param>
    ''' <param name="perfil">Perfil del usuario.</param>
    ''' <param name="tipo">Tipo de evento: "inicio", "cierre", "error_login", etc.</param>
    ''' <returns>Resultado tipado con éxito/error.</returns>
    Public Shared Async Function RegistrarControlUsuarioAsync(cliente As String,
                                                          usuario As String,
                                                          perfil As String,
                                                          tipo As String) As Task(Of ResultadoApi)
        Try
            ' 1. Construir la URL
            Dim url As String = $"{BaseUrl}/api/{cliente}/control-usuarios"

            ' 2. Serializar el objeto usando el DTO centralizado
            Dim item As New ControlUsuarioDto With {
            .Usuario = usuario,
            .Perfil = perfil,
            .Fecha = DateTime.Now.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture),
            .Hora = DateTime.Now.ToString("HH:mm:ss"),
            .Tipo = tipo
        }

            ' Fecha is local time formatted "dd/MM/yyyy" and Hora is local time in 24-hour
            ' "HH:mm:ss". Fecha uses the invariant culture, so "/" stays as the date separator.
            Dim jsonContent As String = JsonConvert.SerializeObject(item)
            Dim content As New StringContent(jsonContent, Encoding.UTF8, "application/json")

            ' 3. Enviar la petición POST
            Dim response As HttpResponseMessage = Await client.PostAsync(url, content)

            Dim responseBody As String = Await response.Content.ReadAsStringAsync()

            ' 4. Evaluar resultado
            If response.IsSuccessStatusCode Then
                Return ResultadoApi.Ok("Evento de usuario registrado.", CInt(response.StatusCode))
            Else
                ' --- MANEJO DE ERROR 401 (TOKEN EXPIRADO) ---
                If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
                    ' Same single retry after re-login as in EnviarPagoVentaAsync.
                    Await IniciarSesionAsync("Sistema", "<API_PASSWORD>")
                    Dim content2 As New StringContent(jsonContent, Encoding.UTF8, "application/json")
                    Dim response2 As HttpResponseMessage = Await client.PostAsync(url, content2)
                    Dim responseBody2 As String = Await response2.Content.ReadAsStringAsync()

                    If response2.IsSuccessStatusCode Then
                        Return ResultadoApi.Ok("Evento de usuario registrado exitosamente después de reautenticación.", CInt(response2.StatusCode))
                    Else
                        Return ResultadoApi.Fallo($"El servidor rechazó Evento de usuario: {responseBody2}", CInt(response2.StatusCode), "")
                    End If
                End If

                ' Error genérico
                Return ResultadoApi.Fallo($"Error al enviar el Evento de usuario: {responseBody}", CInt(response.StatusCode), "")
            End If
        Catch ex As Exception
            ' Captura errores de red, timeout, JSON, etc.
            Return ResultadoApi.Fallo($"No se pudo registrar control usuario (sin conexión): {ex.Message}", 0, ex.ToString())
        End Try
    End Function


    ''' <summary>
    ''' Envía una lista de objetos StockDto a la API para sincronizar el inventario.
    ''' Por defecto reemplazar=false para no eliminar productos no incluidos.
    ''' </summary>
    ''' <param name="cliente">El nombre de la licencia o cliente para el endpoint.</param>
    ''' <param name="itemsStock">La lista de objetos StockDto a enviar.</param>
    ''' <returns>Un objeto ResultadoApi que indica el resultado de la operación.</returns>
    Public Shared Async Function EnviarStockAsync(cliente As String, itemsStock As List(Of StockDto), Optional reemplazar As Boolean = False) As Task(Of ResultadoApi)
        ' 1. Validaciones iniciales
        If itemsStock Is Nothing OrElse itemsStock.Count = 0 Then
            ' A null or empty list is rejected with code 0 without contacting the server.
            Return ResultadoApi.Fallo("No hay productos de stock para enviar.", 0, "")
        End If

        ' The reemplazar flag travels in the query string as "true" or "false". Boolean.ToString
        ' gives "True"/"False", so it is lowercased first.
        Try
            ' 2. URL con parámetro reemplazar para indicar si se eliminan productos faltantes
            Dim url As String = $"{BaseUrl}/api/{cliente}/stock?reemplazar={reemplazar.ToString().ToLowerInvariant()}"

            Dim jsonContent As String = JsonConvert.SerializeObject(itemsStock)
            Dim content As New StringContent(jsonContent, Encoding.UTF8, "application/json")

            ' 3. Enviar la petición POST
            Dim response As HttpResponseMessage = Await client.PostAsync(url, content)

            Dim responseBody As String = Await response.Content.ReadAsStringAsync()

            ' 4. Evaluar resultado
            If response.IsSuccessStatusCode Then
                Return ResultadoApi.Ok("Stock sincronizado exitosamente sin duplicados.", CInt(response.StatusCode))
            Else
                ' --- MANEJO DE ERROR 401 ---
                If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
                    Await IniciarSesionAsync("Sistema", "<API_PASSWORD>")
                    Dim content2 As New StringContent(jsonContent, Encoding.UTF8, "application/json")
                    Dim response2 As HttpResponseMessage = Await client.PostAsync(url, content2)
                    Dim responseBody2 As String = Await response2.Content.ReadAsStringAsync()

                    If response2.IsSuccessStatusCode Then
                        Return ResultadoApi.Ok("Stock sincronizado exitosamente después de reautenticación.", CInt(response2.StatusCode))
                    Else
                        Return ResultadoApi.Fallo($"El servidor rechazó Stock: {responseBody2}", CInt(response2.StatusCode), "")
                    End If
                End If

                Return ResultadoApi.Fallo($"Error al enviar el Stock: {responseBody}", CInt(response.StatusCode), "")
            End If
        Catch ex As Exception
            Return ResultadoApi.Fallo($"No se pudo enviar stock (sin conexión): {ex.Message}", 0, ex.ToString())
        End Try
    End Function


    ''' <summary>
    ''' Verifica si una licencia existe y está activa en el servicio web.
    ''' </summary>
    Public Shared Async Function VerificarLicenciaAsync(nombreLicencia As String) As Task(Of ResultadoLicencia)
        ' A null, empty or whitespace-only name returns Exitoso = False without any request.
        If String.IsNullOrWhiteSpace(nombreLicencia) Then
            Return New ResultadoLicencia With {.Exitoso = False, .Existe = False, .EstaActiva = False, .Mensaje = "El nombre de la licencia no puede estar vacío."}
        End If

        Try
            ' The name is trimmed and then escaped so spaces, slashes or "?" stay inside one path
            ' segment. For example, " Mi Tienda " becomes "Mi%20Tienda".
            Dim nombreSeguro As String = Uri.EscapeDataString(nombreLicencia.Trim())
            Dim url As String = $"{BaseUrl}/api/licencias/{nombreSeguro}"
            ' This call has no 401 re-login retry.
            Dim response As HttpResponseMessage = Await client.GetAsync(url)

            If response.IsSuccessStatusCode Then
                Dim jsonContent As String = Await response.Content.ReadAsStringAsync()
                Dim licenciaApi As LicenciaDto = JsonConvert.DeserializeObject(Of LicenciaDto)(jsonContent)
                ' If the body is JSON null (licenciaApi is Nothing) or Activo is missing, valor
                ' becomes "". The licence is then reported as existing but inactive.
                Dim valor As String = If(licenciaApi?.Activo, "").Trim().ToUpperInvariant()
                ' Only "SI", "1" and "TRUE" count as active, compared after trimming and
                ' uppercasing. For example, " si " is active, while "S" or "yes" is inactive.
                Dim activaReal As Boolean = (valor = "SI" OrElse valor = "1" OrElse valor = "TRUE")

                Return New ResultadoLicencia With {
                    .Exitoso = True,
                    .Existe = True,
                    .EstaActiva = activaReal,
                    .Nombre = licenciaApi?.Nombre,
                    .ActivoTexto = licenciaApi?.Activo,
                    .Mensaje = If(activaReal, "Licencia activa y autorizada.", "La licencia existe pero se encuentra DESACTIVADA.")
                }

            ElseIf response.StatusCode = Net.HttpStatusCode.NotFound Then
                ' A 404 still counts as a completed check: Exitoso = True with Existe = False.
                Return New ResultadoLicencia With {
                    .Exitoso = True,
                    .Existe = False,
                    .EstaActiva = False,
                    .Mensaje = "La licencia no existe en el sistema."
                }
            Else
                ' Any other status gives Exitoso = False. Callers must check Exitoso before
                ' reading Existe as "licence not found".
                Return New ResultadoLicencia With {
                    .Exitoso = False,
                    .Existe = False,
                    .EstaActiva = False,
                    .Mensaje = $"Error del servidor: {response.StatusCode}"
                }
            End If

        Catch ex As Exception
            Return New ResultadoLicencia With {
                .Exitoso = False,
                .Existe = False,
                .EstaActiva = False,
                .Mensaje = $"No se pudo verificar la licencia (sin conexión): {ex.Message}"
            }
        End Try
    End Function

    ''' <summary>
    ''' Descarga un catálogo de productos desde el servidor según el tipo indicado.
    ''' </summary>
    ''' <param name="tipoCatalogo">Tipo de catálogo: "productos", "mixto", "multi" o "productosmulti".</param>
    ''' <param name="busqueda">Término de búsqueda opcional.</param>
    ''' <returns>Una lista de productos del catálogo.</returns>
    Public Shared Async Function DescargarCatalogoAsync(tipoCatalogo As String, Optional busqueda As String = "") As Task(Of List(Of ProductoCatalogoDto))
        Try
            ' 1. Determinar el segmento de la ruta basado en el tipoCatalogo
            Dim segmentoRuta As String = "productos"
            ' A Nothing tipoCatalogo throws inside the Try and is rethrown wrapped. Matching
            ' ignores case and surrounding spaces, and any unrecognised value falls back to
            ' "productos".
            Select Case tipoCatalogo.Trim().ToLowerInvariant()
                Case "mixto", "productosmixto"
                    segmentoRuta = "productos/mixto"
                Case "multi", "productosmulti"
                    segmentoRuta = "productos/multi"
                Case Else
                    segmentoRuta = "productos" ' Ruta base por defecto
            End Select

            ' 2. CONSTRUIR LA URL FINAL
            Dim url = $"{BaseUrl}/api/{segmentoRuta}?limit=5000"

            ' limit=5000 is sent on every call and no further pages are requested. The search
            ' term, if given, is trimmed and escaped.
            If Not String.IsNullOrWhiteSpace(busqueda) Then
                url += $"&search={Uri.EscapeDataString(busqueda.Trim())}"
            End If

            ' 3. HACER LA LLAMADA
            Dim response As HttpResponseMessage = Await client.GetAsync(url)

            If response.IsSuccessStatusCode Then
                Dim jsonContent = Await response.Content.ReadAsStringAsync()
                ' Asumimos que ProductoCatalogoDto se usa para todos los catálogos para simplificar
                Return JsonConvert.DeserializeObject(Of List(Of ProductoCatalogoDto))(jsonContent)
            Else
                ' A non-success status returns an empty list, which looks the same as a catalogue
                ' with no rows. Only exceptions reach the caller as errors. A body of "null"
                ' deserializes to Nothing rather than an empty list.
                Return New List(Of ProductoCatalogoDto)
            End If

        Catch ex As Exception
            ' Unlike the ResultadoApi methods, this rethrows. The original exception is kept as
            ' InnerException.
            Throw New Exception($"Error al descargar catálogo '{tipoCatalogo}': {ex.Message}", ex)
        End Try
    End Function


    ''' <summary>
    ''' Descarga TODOS los productos básicos (tabla "productos").
    ''' </summary>
    Public Shared Async Function DescargarProductosAsync() As Task(Of List(Of ProductoCatalogoDto))
        ' Llama al método genérico DescargarCatalogoAsync
        Return Await DescargarCatalogoAsync("productos", "")
    End Function


    ''' <summary>
    ''' Descarga TODOS los productos mixtos (tabla "productos" + "productos_cantidad").
    ''' </summary>
    Public Shared Async Function DescargarProductosMixtoAsync() As Task(Of List(Of ProductoCatalogoDto))
        ' Llama al método genérico indicando "mixto"
        Return Await DescargarCatalogoAsync("mixto", "")
    End Function

    ''' <summary>
    ''' Descarga los productos de la tabla "productosmulti".
    ''' </summary>
    Public Shared Async Function DescargarProductosMultiAsync(Optional proveedor As String = "") As Task(Of List(Of ProductoCatalogoDto))
        Try
            ' This hits the same endpoint as DescargarCatalogoAsync("multi"), but filters with
            ' proveedor instead of search.
            Dim url = $"{BaseUrl}/api/productos/multi?limit=5000"

            ' Aplicar filtro por proveedor si se especificó
            If Not String.IsNullOrWhiteSpace(proveedor) Then
                url += $"&proveedor={Uri.EscapeDataString(proveedor.Trim())}"
            End If

            Dim response As HttpResponseMessage = Await client.GetAsync(url)

            If response.IsSuccessStatusCode Then
                Dim jsonContent = Await response.Content.ReadAsStringAsync()
                Return JsonConvert.DeserializeObject(Of List(Of ProductoCatalogoDto))(jsonContent)
            Else
                Return New List(Of ProductoCatalogoDto)
            End If
        Catch ex As Exception
            Throw New Exception($"Error al descargar productosmulti: {ex.Message}", ex)
        End Try
    End Function


    ''' <summary>
    ''' Elimina todos los ítems (renglones) de una venta específica en el servidor.
    ''' Usa DELETE /api/{cliente}/ventas/{idVenta}.
    ''' </summary>
    Public Shared Async Function EliminarVentaAsync(cliente As String, idVenta As Integer) As Task(Of ResultadoApi)
        Try
            Dim url As String = $"{BaseUrl}/api/{cliente}/ventas/{idVenta}"
            ' The delete and update calls have no 401 re-login retry.
            Dim response As HttpResponseMessage = Await client.DeleteAsync(url)

            Dim responseBody As String = Await response.Content.ReadAsStringAsync()

            If response.IsSuccessStatusCode Then
                ' Any 2xx status, including 204, is reported as 200.
                Return ResultadoApi.Ok($"Líneas de la venta {idVenta} eliminadas correctamente.", 200)
            ElseIf response.StatusCode = Net.HttpStatusCode.NotFound Then
                ' A 404 is a failure here. EliminarVentaCompletaAsync combines this with the
                ' payment result.
                Return ResultadoApi.Fallo($"La venta {idVenta} no existe o ya fue eliminada.", 404, "")
            Else
                Return ResultadoApi.Fallo($"Error al eliminar venta: {responseBody}", CInt(response.StatusCode), "")
            End If

        Catch ex As Exception
            Return ResultadoApi.Fallo($"Sin conexión al eliminar venta: {ex.Message}", 0, ex.ToString())
        End Try
    End Function

    ''' <summary>
    ''' Elimina todos los registros de pago de una venta específica en el servidor.
    ''' Usa DELETE /api/{cliente}/pagos/{idVenta}.
    ''' </summary>
    Public Shared Async Function EliminarPagoVentaAsync(cliente As String, idVenta As Integer) As Task(Of ResultadoApi)
        Try
            Dim url As String = $"{BaseUrl}/api/{cliente}/pagos/{idVenta}"
            Dim response As HttpResponseMessage = Await client.DeleteAsync(url)

            Dim responseBody As String = Await response.Content.ReadAsStringAsync()

            If response.IsSuccessStatusCode Then
                Return ResultadoApi.Ok($"Registro de pago de la venta {idVenta} eliminado correctamente.", 200)
            ElseIf response.StatusCode = Net.HttpStatusCode.NotFound Then
                Return ResultadoApi.Fallo($"El pago de la venta {idVenta} no existe o ya fue eliminado.", 404, "")
            Else
                Return ResultadoApi.Fallo($"Error al eliminar pago: {responseBody}", CInt(response.StatusCode), "")
            End If

        Catch ex As Exception
            Return ResultadoApi.Fallo($"Sin conexión al eliminar pago: {ex.Message}", 0, ex.ToString())
        End Try
    End Function

    ''' <summary>
    ''' Elimina por completo una venta del servidor y su registro de pago asociado.
    ''' Llama a EliminarVentaAsync y EliminarPagoVentaAsync.
    ''' </summary>
    Public Shared Async Function EliminarVentaCompletaAsync(cliente As String, idVenta As Integer) As Task(Of ResultadoApi)
        ' Both deletions always run in this order. The payment deletion is attempted even when the
        ' sale deletion failed.
        Dim resultadoVenta As ResultadoApi = Await EliminarVentaAsync(cliente, idVenta)
        Dim resultadoPago As ResultadoApi = Await EliminarPagoVentaAsync(cliente, idVenta)

        ' Success if the sale lines were deleted, or were already absent (404) and the payment was
        ' deleted. For example, if the sale lines are deleted but the payment returns 404, the
        ' result is still Ok. Otherwise the two messages are joined with " | " and the code is 0.
        If resultadoVenta.Exitoso OrElse (resultadoVenta.CodigoEstado = 404 AndAlso resultadoPago.Exitoso) Then
            Return ResultadoApi.Ok($"Venta {idVenta} eliminada por completo del servidor.", 200)
        Else
            Return ResultadoApi.Fallo($"No se pudo eliminar la venta {idVenta}: {resultadoVenta.Mensaje} | {resultadoPago.Mensaje}", 0, "")
        End If
    End Function

    ''' <summary>
    ''' Envía (UPSERT) un registro de pago a la API en la colección "pagos".
    ''' </summary>
    Public Shared Async Function ActualizarPagoVentaAsync(cliente As String, idVenta As Integer, pago As PagoVentaDto) As Task(Of ResultadoApi)
        Try
            ' This overwrites IdVenta on the caller's object. A Nothing pago throws here and is
            ' caught below, returning code 0.
            pago.IdVenta = idVenta 'Forzamos el IdVenta que tiene el renglón

            Dim json As String = JsonConvert.SerializeObject(pago)
            Dim content As New StringContent(json, Encoding.UTF8, "application/json")
            Dim url As String = $"{BaseUrl}/api/{cliente}/pagos/{idVenta}" 'Pasamos el IdVenta como parámetro

            Dim response As HttpResponseMessage = Await client.PutAsync(url, content)
            Dim responseBody As String = Await response.Content.ReadAsStringAsync()

            If response.IsSuccessStatusCode Then
                ' On success the raw response body is kept in DetalleError.
                Return New ResultadoApi With {
                    .Exitoso = True,
                    .CodigoEstado = CInt(response.StatusCode),
                    .Mensaje = $"Pago actualizado correctamente.",
                    .DetalleError = responseBody
                }
            Else
                If response.StatusCode = Net.HttpStatusCode.NotFound Then
                    ' The 404 result leaves DetalleError unset.
                    Return New ResultadoApi With {
                        .Exitoso = False,
                        .CodigoEstado = 404,
                        .Mensaje = $"No se encontró ningún registro de pago para el IdVenta {idVenta}."
                    }
                End If

                Return New ResultadoApi With {
                    .Exitoso = False,
                    .CodigoEstado = CInt(response.StatusCode),
                    .Mensaje = $"Error al actualizar pago: {response.StatusCode} - {responseBody}"
                }
            End If

        Catch ex As Exception
            ' Unlike the other methods, the catch here does not put ex.ToString() in DetalleError.
            Return New ResultadoApi With {
                .Exitoso = False,
                .CodigoEstado = 0,
                .Mensaje = $"Error de conexión al actualizar pago: {ex.Message}"
            }
        End Try
    End Function

    ''' <summary>
    ''' Inicia sesión en la API y obtiene un token de autenticación.
    ''' </summary>
    Public Shared Async Function IniciarSesionAsync(usuario As String, password As String) As Task(Of ResultadoApi)
        Try
            Dim url As String = $"{BaseUrl}/api/auth/login"
            Dim body = New With {.Usuario = usuario, .Password = password}
            Dim json As String = JsonConvert.SerializeObject(body)
            Dim content As New StringContent(json, Encoding.UTF8, "application/json")

            Dim response As HttpResponseMessage = Await client.PostAsync(url, content)
            Dim responseBody As String = Await response.Content.ReadAsStringAsync()

            If response.IsSuccessStatusCode Then
                ' The response is read as a loose dictionary; only the "token" key is used.
                Dim dict = JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(responseBody)
                If dict Is Nothing OrElse Not dict.ContainsKey("token") Then
                    Return ResultadoApi.Fallo($"Error de credenciales o respuesta no esperada: {responseBody}", CInt(response.StatusCode), "")
                End If
                ' If "token" is JSON null, ToString on Nothing throws. The catch below then
                ' reports it as "Sin conexión" with code 0.
                token = dict("token").ToString()
                ' This replaces the header on the shared client for all later requests. A failed
                ' login leaves the previous header in place.
                client.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("Bearer", token)
                Return ResultadoApi.Ok("Sesión iniciada correctamente.", CInt(response.StatusCode))
            Else
                Return ResultadoApi.Fallo($"Error de credenciales o respuesta no esperada: {responseBody}", CInt(response.StatusCode), "")
            End If
        Catch ex As Exception
            Return ResultadoApi.Fallo($"Sin conexión con la API: {ex.Message}", 0, ex.ToString())
        End Try
    End Function

    ''' <summary>
    ''' Envía una lista de ventas a la API para registrarlas en la base de datos del cliente.
    ''' </summary>
    ''' <param name="cliente">El nombre de la licencia o cliente para el endpoint.</param>
    ''' <param name="ventas">La lista de objetos VentaDto a enviar.</param>
    ''' <returns>Un objeto ResultadoApi que indica el resultado de la operación.</returns>
    Public Shared Async Function EnviarVentasAsync(cliente As String, ventas As List(Of VentaDto)) As Task(Of ResultadoApi)
        ' 1. Validaciones iniciales
        If ventas Is Nothing OrElse ventas.Count = 0 Then
            ' A null or empty list is rejected with code 0 without contacting the server.
            Return ResultadoApi.Fallo("No hay registros de ventas para enviar.", 0, "")
        End If

        Try
            ' 2. Construir la URL del endpoint y serializar la lista
            Dim url As String = $"{BaseUrl}/api/{cliente}/ventas"
            Dim jsonContent As String = JsonConvert.SerializeObject(ventas)
            Dim content As New StringContent(jsonContent, Encoding.UTF8, "application/json")

            ' 3. Enviar la petición POST
            Dim response As HttpResponseMessage = Await client.PostAsync(url, content)

            Dim responseBody As String = Await response.Content.ReadAsStringAsync()

            ' 4. Procesar la respuesta
            If response.IsSuccessStatusCode Then
                Return ResultadoApi.Ok("Ventas registradas exitosamente.", CInt(response.StatusCode))
            Else
                ' --- MANEJO DE ERROR 401 (TOKEN EXPIRADO) ---
                If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
                    ' Same single retry after re-login as in EnviarPagoVentaAsync.
                    Await IniciarSesionAsync("Sistema", "<API_PASSWORD>")
                    Dim content2 As New StringContent(jsonContent, Encoding.UTF8, "application/json")
                    Dim response2 As HttpResponseMessage = Await client.PostAsync(url, content2)
                    Dim responseBody2 As String = Await response2.Content.ReadAsStringAsync()

                    If response2.IsSuccessStatusCode Then
                        Return ResultadoApi.Ok("Ventas registradas exitosamente después de reautenticación.", CInt(response2.StatusCode))
                    Else
                        Return ResultadoApi.Fallo($"El servidor rechazó las ventas: {responseBody2}", CInt(response2.StatusCode), "")
                    End If
                End If

                ' Error genérico
                Return ResultadoApi.Fallo($"Error al enviar ventas: {responseBody}", CInt(response.StatusCode), "")
            End If

        Catch ex As Exception
            ' Error de red, timeout, etc.
            Return ResultadoApi.Fallo($"No se pudo enviar ventas (sin conexión): {ex.Message}", 0, ex.ToString())
        End Try
    End Function

End Class
