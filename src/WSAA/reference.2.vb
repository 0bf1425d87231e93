' Acts as a client proxy for the LoginCms SOAP service. loginCms sends one string and returns the
' string found in loginCmsReturn, either blocking through Invoke or in the background through
' InvokeAsync. The async path keeps one callback delegate, which wraps the base class's completion
' data in loginCmsCompletedEventArgs and raises loginCmsCompleted. The endpoint comes from
' application settings, and the Url and UseDefaultCredentials wrappers turn default credentials on
' automatically only for a localhost endpoint the caller has not configured.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WSAA

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="LoginCmsSoapBinding", [Namespace]:="https://wsaa.afip.gov.ar/ws/services/LoginCms")>  _
    Public Class LoginCMSService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Created on the first async call and reused for every later one.
        ''' </summary>
        Private loginCmsOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Once true, Url changes no longer alter the credentials setting.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        Public Sub New()
            MyBase.New()
            Me.Url = My.MySettings.Default.RalvaTix_ar_gov_afip_wsaa_LoginCMSService
            ' A localhost endpoint on port 1024 or above gets default credentials automatically.
            ' Marking them as not explicit lets a later Url change undo that.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Credentials are turned off only when moving from a local endpoint to a non-local
                ' one, and only if they were set automatically, so automatic local credentials do
                ' not carry over to a remote endpoint.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property

        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any explicit set, even to the same value, pins the choice against later Url
                ' changes.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        Public Event loginCmsCompleted As loginCmsCompletedEventHandler

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://wsaa.view.sua.dvadac.desein.afip.gov", ResponseNamespace:="http://wsaa.view.sua.dvadac.desein.afip.gov", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function loginCms(ByVal in0 As String) As <System.Xml.Serialization.XmlElementAttribute("loginCmsReturn")> String
            ' Invoke returns the response parts in order, and the single return value is element
            ' 0.
            Dim results() As Object = Me.Invoke("loginCms", New Object() {in0})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub loginCmsAsync(ByVal in0 As String)
            Me.loginCmsAsync(in0, Nothing)
        End Sub

        Public Overloads Sub loginCmsAsync(ByVal in0 As String, ByVal userState As Object)
            If (Me.loginCmsOperationCompleted Is Nothing) Then
                Me.loginCmsOperationCompleted = AddressOf Me.OnloginCmsOperationCompleted
            End If
            Me.InvokeAsync("loginCms", New Object() {in0}, Me.loginCmsOperationCompleted, userState)
        End Sub

        Private Sub OnloginCmsOperationCompleted(ByVal arg As Object)
            ' If no handler is attached, the result is dropped.
            If (Not (Me.loginCmsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent loginCmsCompleted(Me, New loginCmsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' A missing or empty URL counts as remote. A non-empty string that is not an absolute URI
        ''' makes the Uri constructor throw. For example, a localhost URL on port 8080 is local,
        ''' while the same host on port 80 is not.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class loginCmsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' Throws the stored exception, or an error for a cancelled call, before any result
                ' is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

End Namespace
