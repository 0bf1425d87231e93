' Sends email through Gmail's SMTP server using one MailMessage and one SmtpClient kept at module
' level and shared by all three senders. Each sender first clears the recipients, views and
' attachments left by the previous call. It then fills the subject, body, sender and credentials
' and sends, so calls must not overlap. EnviarCorreo can embed an image inline, while
' EnviarCorreo2 and EnviarCorreoFact attach one file whose display name depends on the path or the
' subject. Errors are caught and shown in a message box rather than thrown.
Imports System.Net.Mail
Imports System.Windows

Module Correo

    ''' <summary>
    ''' Shared by every sender, so its recipients, views and attachments persist between calls; that
    ''' is why each method clears them first.
    ''' </summary>
    Dim correos As New System.Net.Mail.MailMessage
    ''' <summary>
    ''' Host, port, TLS and credentials are reassigned on every send, so the last caller's settings
    ''' are the ones in effect.
    ''' </summary>
    Dim envios As New System.Net.Mail.SmtpClient
    ''' <summary>
    ''' Sends mensaje as HTML, optionally with the image at File embedded inline, and shows a
    ''' confirmation or the error text without raising.
    ''' </summary>
    Public Sub EnviarCorreo(emisor As String, password As String, mensaje As String, asunto As String, destinatario As String, File As String, Arch As Boolean, Mostrar As String)
        Dim resource As LinkedResource = Nothing
        Try
            correos.To.Clear()
            correos.Attachments.Clear()
            correos.Body = ""
            correos.Subject = ""
            correos.Body = mensaje
            correos.Subject = asunto
            correos.IsBodyHtml = True

            ' Trim drops surrounding spaces; a malformed address throws here and goes to the
            ' Catch.
            correos.To.Add(Trim(destinatario))

            ' The img tag points at Content-ID "logo", which matches the LinkedResource below, so
            ' the picture shows inside the message instead of as a separate attachment.
            Dim body As String = "<html><body><h1>" & mensaje & "</h1><br>" & "<img src=""cid:logo"">" & "</body></html>"
            Dim vista As AlternateView = AlternateView.CreateAlternateViewFromString(body, Nothing, "text/html")
            vista.LinkedResources.Clear()
            correos.AlternateViews.Clear()

            ' The view is added only when Arch is True; otherwise AlternateViews stays empty and
            ' the plain Body is sent.
            If Arch Then
                resource = New LinkedResource(File)
                resource.ContentId = "logo"
                vista.LinkedResources.Add(resource)
                correos.AlternateViews.Add(vista)
            End If

            correos.From = New System.Net.Mail.MailAddress(emisor, Mostrar, System.Text.Encoding.UTF8)
            envios.Credentials = New System.Net.NetworkCredential(emisor, password)

            ' Port 587 with EnableSsl upgrades the connection by STARTTLS before logging in as
            ' emisor.
            envios.Host = "smtp.gmail.com"
            envios.Port = 587
            envios.EnableSsl = True
            envios.Send(correos)
            MsgBox("El mensaje fue enviado correctamente. ", vbInformation, "Mensaje")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Mensajeria 1.0 vb.net ®", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Releases the image file opened by LinkedResource.
            If resource IsNot Nothing Then resource.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Attaches a sales or cash spreadsheet and shows no confirmation on success. Returns whether
    ''' the message was sent; a failure shows its error here.
    ''' </summary>
    Public Function EnviarCorreo2(emisor As String, password As String, mensaje As String, asunto As String, destinatario As String, File As String, Arch As Boolean, Mostrar As String) As Boolean
        Dim attachment As System.Net.Mail.Attachment = Nothing
        Try
            correos.To.Clear()
            correos.Body = ""
            correos.Subject = ""
            correos.Body = mensaje
            correos.Subject = asunto
            correos.IsBodyHtml = True

            correos.To.Add(Trim(destinatario))

            Dim body As String = "<html><body><h1>" & mensaje & "</h1><br>" & "<img src=""cid:logo"">" & "</body></html>"
            Dim vista As AlternateView = AlternateView.CreateAlternateViewFromString(body, Nothing, "text/html")
            vista.LinkedResources.Clear()
            correos.AlternateViews.Clear()
            correos.Attachments.Clear()

            ' In VB an unset File compares equal to "", so both cases skip the attachment and send
            ' only the text.
            If File <> "" Then
                attachment = New System.Net.Mail.Attachment(File)
                ' Only this exact path is labelled Ventas; any other non-empty path, such as
                ' "c:\descargas\caja.xlsx", is named Caja.xls.
                If File = "c:\descargas\ventas.xlsx" Then
                    attachment.Name = "Ventas.xls"
                Else
                    attachment.Name = "Caja.xls"
                End If
                correos.Attachments.Add(attachment)
            End If

            correos.From = New System.Net.Mail.MailAddress(emisor, Mostrar, System.Text.Encoding.UTF8)
            envios.Credentials = New System.Net.NetworkCredential(emisor, password)

            envios.Host = "smtp.gmail.com"
            envios.Port = 587
            envios.EnableSsl = True
            envios.Send(correos)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Mensajeria 1.0 vb.net ®", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            ' Removing the attachment from the shared message before disposing it keeps the next
            ' send from carrying a closed file stream.
            correos.Attachments.Clear()
            If attachment IsNot Nothing Then attachment.Dispose()
        End Try

    End Function
    Public Sub EnviarCorreoFact(emisor As String, password As String, mensaje As String, asunto As String, destinatario As String, File As String, Arch As Boolean, Mostrar As String)
        Dim attachment As System.Net.Mail.Attachment = Nothing
        Try
            correos.To.Clear()
            correos.Body = ""
            correos.Subject = ""
            correos.Body = mensaje
            correos.Subject = asunto
            correos.IsBodyHtml = True

            correos.To.Add(Trim(destinatario))

            Dim body As String = "<html><body><h1>" & mensaje & "</h1><br>" & "<img src=""cid:logo"">" & "</body></html>"
            Dim vista As AlternateView = AlternateView.CreateAlternateViewFromString(body, Nothing, "text/html")
            vista.LinkedResources.Clear()
            correos.AlternateViews.Clear()
            correos.Attachments.Clear()

            If File <> "" Then
                attachment = New System.Net.Mail.Attachment(File)
            End If
            ' The name follows the subject: exactly "Factura Electrónica" gives Factura.pdf, and
            ' any other subject, such as "Remito 0012", gives Remito.pdf. And evaluates both
            ' sides, but attachment is dereferenced only when File is non-empty.
            If File <> "" And asunto = "Factura Electrónica" Then
                attachment.Name = "Factura.pdf"
                correos.Attachments.Add(attachment)
            ElseIf File <> "" Then
                attachment.Name = "Remito.pdf"
                correos.Attachments.Add(attachment)
            End If

            correos.From = New System.Net.Mail.MailAddress(emisor, Mostrar, System.Text.Encoding.UTF8)
            envios.Credentials = New System.Net.NetworkCredential(emisor, password)

            envios.Host = "smtp.gmail.com"
            envios.Port = 587
            envios.EnableSsl = True
            envios.Send(correos)

            MsgBox("El mensaje fue enviado correctamente. ", vbInformation, "Mensaje")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Mensajeria 1.0 vb.net ®", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            correos.Attachments.Clear()
            If attachment IsNot Nothing Then attachment.Dispose()
        End Try

    End Sub

End Module
