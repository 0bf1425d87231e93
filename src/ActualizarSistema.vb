Imports System.Net
Imports System.IO

Public Class ActualizarSistema

    ''' <summary>
    ''' Holds the download address given to the constructor and is read once, when the download
    ''' starts.
    ''' </summary>
    Dim UrlZip As String = ""

    ''' <summary>
    ''' The URL is stored before the form is built, so it is already set when the Load event starts
    ''' the download.
    ''' </summary>
    Public Sub New(ByVal url As String)
        UrlZip = url
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
    End Sub

    ' genera el método de descarga + progreso + actualización
    Private Sub ActualizarSistema_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DescargarConProgreso()
    End Sub
    Private Sub DescargarConProgreso()
        ' Ruta destino de descarga
        Dim archivoDestino As String = Path.Combine(Path.GetTempPath(), "update.zip")

        ' WebClient raises its async events on the UI thread when started from the form, which is
        ' why the handlers below can touch controls directly.
        Dim cliente As New Net.WebClient()

        ' Evento de progreso de descarga
        AddHandler cliente.DownloadProgressChanged, Sub(s, e)
                                                        progressBar1.Value = e.ProgressPercentage
                                                        ' Sizes use integer division. For example, 512000
                                                        ' bytes received out of 2048000 shows "25% (500 KB /
                                                        ' 2000 KB)".
                                                        label1.Text = $"Descargando: {e.ProgressPercentage}% " & $"({e.BytesReceived \ 1024} KB / " & $"{e.TotalBytesToReceive \ 1024} KB)"
                                                    End Sub

        ' Evento cuando termina la descarga
        AddHandler cliente.DownloadFileCompleted, Sub(s, e)
                                                      ' A failed or cancelled download closes the form and
                                                      ' skips the whole replacement step.
                                                      If e.Error IsNot Nothing OrElse e.Cancelled Then
                                                          MessageBox.Show("Error al intentar actualizar", "Error")
                                                          Me.Close()
                                                          Return
                                                      End If
                                                      MessageBox.Show("Descarga finalizada. Se va a reiniciar la aplicación", "Actualizar")

                                                      ' Ruta del ejecutable actual
                                                      Dim appPath As String = Application.ExecutablePath
                                                      ' The script lives in the temp folder, outside the
                                                      ' application folder it overwrites.
                                                      Dim batPath As String = Path.Combine(Path.GetTempPath(), "update.bat")
                                                      ' The zip is expanded straight into the folder of
                                                      ' the running executable, and -Force overwrites the
                                                      ' existing files.
                                                      Dim extractPath As String = Path.GetDirectoryName(appPath)

                                                      ' Crear archivo .bat que se ejecutará después de cerrar la app
                                                      File.WriteAllText(batPath, $"@echo off{vbCrLf}" &
                                                                                 $"timeout /t 2{vbCrLf}" &
                                                                                 $"taskkill /f /im {Path.GetFileName(appPath)}{vbCrLf}" &
                                                                                 $"powershell -Command ""Expand-Archive -Force '{archivoDestino.Replace("'", "''")}' '{extractPath.Replace("'", "''")}'""{vbCrLf}" &
                                                                                 $"start """" ""{appPath}""{vbCrLf}" &
                                                                                 $"del ""{archivoDestino}""{vbCrLf}" &
                                                                                 $"del ""%~f0""{vbCrLf}")

                                                      ' Ejecutar el .bat
                                                      Dim psi As New ProcessStartInfo() With {
                                                          .FileName = batPath,
                                                          .WindowStyle = ProcessWindowStyle.Hidden
                                                      }
                                                      ' The script runs in a hidden window. It waits 2
                                                      ' seconds, force-kills the process by its file name
                                                      ' if it is still running, expands the zip, and
                                                      ' restarts the app. It then deletes the zip and
                                                      ' itself, since %~f0 is the batch file's own full
                                                      ' path.
                                                      Process.Start(psi)

                                                      ' The app exits right away so the script can replace
                                                      ' its files, which would be locked while it runs.
                                                      Application.Exit()
                                                  End Sub

        ' Inicia la descarga asíncrona
        Try
            ' Only errors raised before the download starts, such as a malformed URL, reach this
            ' Catch. Later failures arrive in the completion handler.
            cliente.DownloadFileAsync(New Uri(UrlZip), archivoDestino)
        Catch ex As Exception
            MessageBox.Show("Error al intentar actualizar", "Error")
            Me.Close()
        End Try
    End Sub

End Class
