Imports System.IO
Imports System.Net

''' <summary>ActualizarSistema downloads the update from a local HTTP server the test starts; a refused download or a wrong address gets its message.</summary>
<Collection("Programa")>
Public Class ActualizarSistemaPruebas

    ''' <summary>Starts a local HTTP server that answers one request as told; returns its address.</summary>
    Private Shared Function Servir(servidor As HttpListener, responder As Action(Of HttpListenerResponse)) As String
        ' Binding a listener to port 0 lets the system pick a free loopback port. It is stopped at
        ' once so that HttpListener can take that same port under an http prefix.
        Dim libre As New Sockets.TcpListener(IPAddress.Loopback, 0)
        libre.Start()
        ' The address ends in "/" because HttpListener accepts only prefixes that end in a slash.
        ' Any path under it, such as update.zip, reaches this server.
        Dim url = $"http://127.0.0.1:{CType(libre.LocalEndpoint, IPEndPoint).Port}/"
        libre.Stop()
        servidor.Prefixes.Add(url)
        servidor.Start()
        ' BeginGetContext is called once, so the server serves a single request. Closing the
        ' response after the responder runs ends the reply, so the client sees the body complete.
        servidor.BeginGetContext(Sub(r)
                                     Dim c = servidor.EndGetContext(r)
                                     responder(c.Response)
                                     c.Response.Close()
                                 End Sub, Nothing)
        Return url
    End Function

    <Fact>
    Sub DescargaLaActualizacion()
        Programa.NuevaBase()
        ' 200000 bytes from a Random seeded with 1 give the same content on every run.
        Dim datos(199999) As Byte
        Call New Random(1).NextBytes(datos)
        Using servidor As New HttpListener
            Dim url = Servir(servidor, Sub(r)
                                           ' Setting the length before writing sends the reply
                                           ' with a Content-Length rather than chunked, so the
                                           ' full size is known to the downloader.
                                           r.ContentLength64 = datos.Length
                                           r.OutputStream.Write(datos, 0, datos.Length)
                                       End Sub)
            ' The target is deleted first, so the comparison below can only pass on bytes written
            ' by this run. File.Delete does nothing when the file is missing.
            Dim destino = Path.Combine(Path.GetTempPath(), "update.zip")
            File.Delete(destino)
            Programa.Respuestas.Enqueue(url & "update.zip")
            Dim principal = Programa.Entrar()
            Dim f = Programa.Ui(Function()
                                    principal.ActualizarSistemaMenuItem.PerformClick()
                                    Return Application.OpenForms.OfType(Of ActualizarSistema).Last()
                                End Function)
            ' The restart needs Windows: under Mono starting update.bat fails (access denied) before
            ' Application.Exit; should it start, the window refuses the exit that would end the tests' UI thread.
            Programa.Ui(Sub() AddHandler f.FormClosing, Sub(s, e) e.Cancel = e.CloseReason = CloseReason.ApplicationExitCall)
            Assert.True(Programa.Esperar(Function() Programa.Mensajes.Contains("Descarga finalizada. Se va a reiniciar la aplicación")))
            Assert.Equal(datos, File.ReadAllBytes(destino))
            ' A full 200000-byte download must leave the window's progress bar at 100.
            Assert.Equal(100, Programa.Ui(Function() f.Controls.OfType(Of ProgressBar).Single().Value))
        End Using
    End Sub

    <Fact>
    Sub UnaDescargaRechazadaAvisaYNoActualiza()
        Programa.NuevaBase()
        Using servidor As New HttpListener
            ' The responder only sets 404 and writes no body.
            Programa.Respuestas.Enqueue(Servir(servidor, Sub(r) r.StatusCode = 404) & "update.zip")
            Dim principal = Programa.Entrar()
            Programa.Ui(Sub() principal.ActualizarSistemaMenuItem.PerformClick())
            ' The test waits until a message appears, because the click may return before the
            ' refused download is reported.
            Assert.True(Programa.Esperar(Function() Programa.Mensajes.Count > 0))
            Assert.Equal("Error al intentar actualizar", Programa.Vistos())
        End Using
    End Sub

    <Fact>
    Sub UnaDireccionSinHttpAvisaSinExcepcion()
        Programa.NuevaBase()
        ' This address has no scheme; the test checks that the error message is shown instead of
        ' an exception.
        Programa.Respuestas.Enqueue("actualizaciones.example/update.zip")
        Dim principal = Programa.Entrar()
        Programa.Ui(Sub() principal.ActualizarSistemaMenuItem.PerformClick())
        Assert.Equal("Error al intentar actualizar", Programa.Vistos())
        ' All is also true when no ActualizarSistema window is open, so a window that never opened
        ' passes as well as one that closed.
        Assert.True(Programa.Ui(Function() Application.OpenForms.OfType(Of ActualizarSistema).All(Function(f) f.IsDisposed)))
    End Sub
End Class
