Option Strict Off
Option Explicit On

Namespace WSPSA4
    
    '''<remarks>The registry service's (ws_sr_padron_a4) answer to getPersona, named by getPersonaCompletedEventArgs; nothing calls the service.</remarks>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://a4.soap.ws.server.puc.sr/")>  _
    Partial Public Class personaReturn
    End Class
End Namespace
