Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WSFE
    
    '''<remarks>AFIP's electronic invoice service (wsfev1): the two operations the program calls.</remarks>
    <System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://ar.gov.afip.dif.FEV1/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings; callers set their own Url afterwards.
            Me.Url = My.MySettings.Default.RalvaTix_WSFE_Service
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ar.gov.afip.dif.FEV1/FECAESolicitar", RequestNamespace:="http://ar.gov.afip.dif.FEV1/", ResponseNamespace:="http://ar.gov.afip.dif.FEV1/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FECAESolicitar(ByVal Auth As FEAuthRequest, ByVal FeCAEReq As FECAERequest) As FECAEResponse
            ' Invoke sends one SOAP request whose wrapped FECAESolicitar element holds the
            ' arguments in this order, each named after its parameter; a SOAP fault from the
            ' server arrives as a SoapException rather than as a result.
            Dim results() As Object = Me.Invoke("FECAESolicitar", New Object() {Auth, FeCAEReq})
            ' Invoke returns one slot per return value; slot 0 holds the deserialized
            ' FECAESolicitarResult element, typed here as FECAEResponse.
            Return CType(results(0),FECAEResponse)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ar.gov.afip.dif.FEV1/FECompUltimoAutorizado", RequestNamespace:="http://ar.gov.afip.dif.FEV1/", ResponseNamespace:="http://ar.gov.afip.dif.FEV1/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FECompUltimoAutorizado(ByVal Auth As FEAuthRequest, ByVal PtoVta As Integer, ByVal CbteTipo As Integer) As FERecuperaLastCbteResponse
            ' PtoVta and CbteTipo are written as plain integer elements after Auth; faults surface
            ' as a SoapException, as in FECAESolicitar.
            Dim results() As Object = Me.Invoke("FECompUltimoAutorizado", New Object() {Auth, PtoVta, CbteTipo})
            Return CType(results(0),FERecuperaLastCbteResponse)
        End Function
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.FEV1/")>  _
    Partial Public Class FEAuthRequest
        ''' <summary>
        ''' XmlSerializer writes public properties as child elements in declaration order, so
        ''' reordering declarations here or in the classes below changes the element order on the
        ''' wire.
        ''' </summary>
        Public Property Token As String
        Public Property Sign As String
        ''' <summary>
        ''' Cuit is a Long, so it is always written as a bare digit string, and an unset value goes
        ''' out as 0.
        ''' </summary>
        Public Property Cuit As Long
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.FEV1/")>  _
    Partial Public Class FECAERequest
        ''' <summary>
        ''' A Nothing FeCabReq is left out of the request rather than sent as an empty element.
        ''' </summary>
        Public Property FeCabReq As FECAECabRequest
        ''' <summary>
        ''' The array goes out as a FeDetReq wrapper with one FECAEDetRequest element per entry;
        ''' with IsNullable false, Nothing entries are skipped and a Nothing array leaves out the
        ''' wrapper.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property FeDetReq As FECAEDetRequest()
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.FEV1/")>  _
    Partial Public Class FECAECabRequest
        ''' <summary>
        ''' Integer properties have no Specified flag, so they are always sent, 0 included.
        ''' </summary>
        Public Property CantReg As Integer
        Public Property PtoVta As Integer
        Public Property CbteTipo As Integer
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.FEV1/")>  _
    Partial Public Class FECAEDetRequest
        Public Property Concepto As Integer
        Public Property DocTipo As Integer
        Public Property DocNro As Long
        Public Property CbteDesde As Long
        Public Property CbteHasta As Long
        ''' <summary>
        ''' CbteFch is sent exactly as the caller formats it; no date conversion happens here, and
        ''' Nothing leaves the element out.
        ''' </summary>
        Public Property CbteFch As String
        ''' <summary>
        ''' Doubles are written through XmlConvert in invariant form with a period decimal point,
        ''' whatever the regional settings; an unrounded sum such as 0.1 + 0.2 goes out as
        ''' 0.30000000000000004.
        ''' </summary>
        Public Property ImpTotal As Double
        Public Property ImpTotConc As Double
        Public Property ImpNeto As Double
        Public Property ImpOpEx As Double
        Public Property ImpTrib As Double
        Public Property ImpIVA As Double
        Public Property MonId As String
        ''' <summary>
        ''' MonCotiz is written only when MonCotizSpecified is True: XmlSerializer pairs a property
        ''' with its nameSpecified flag, and XmlIgnore keeps the flag itself out of the XML, so
        ''' setting MonCotiz alone sends nothing.
        ''' </summary>
        Public Property MonCotiz As Double
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property MonCotizSpecified As Boolean
        ''' <summary>
        ''' The same pairing applies: CondicionIVAReceptorId is omitted unless
        ''' CondicionIVAReceptorIdSpecified is True, whatever value it holds.
        ''' </summary>
        Public Property CondicionIVAReceptorId As Integer
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property CondicionIVAReceptorIdSpecified As Boolean
        ''' <summary>
        ''' Entries are written as CbteAsoc elements inside a CbtesAsoc wrapper; a Nothing array
        ''' sends no CbtesAsoc element at all.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property CbtesAsoc As CbteAsoc()
        ''' <summary>
        ''' Entries are written as AlicIva elements inside an Iva wrapper; a Nothing array sends no
        ''' Iva element at all.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property Iva As AlicIva()
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.FEV1/")>  _
    Partial Public Class CbteAsoc
        Public Property Tipo As Integer
        Public Property PtoVta As Integer
        Public Property Nro As Long
        ''' <summary>
        ''' Unlike FEAuthRequest.Cuit, this Cuit is a String, so its text passes through untouched,
        ''' and Nothing omits the element.
        ''' </summary>
        Public Property Cuit As String
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.FEV1/")>  _
    Partial Public Class AlicIva
        Public Property Id As Integer
        ''' <summary>
        ''' BaseImp and Importe follow the same Double formatting as the amounts in FECAEDetRequest.
        ''' </summary>
        Public Property BaseImp As Double
        Public Property Importe As Double
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.FEV1/")>  _
    Partial Public Class FECAEResponse
        ''' <summary>
        ''' On reading, an element absent from the response leaves its property Nothing, so callers
        ''' test FeCabResp and each array before indexing; elements not declared in these classes
        ''' are skipped without error.
        ''' </summary>
        Public Property FeCabResp As FECAECabResponse
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property FeDetResp As FECAEDetResponse()
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property Events As Evt()
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property Errors As Err()
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.FEV1/")>  _
    Partial Public Class FECAECabResponse
        ''' <summary>
        ''' Resultado is kept as the raw string the server sent; nothing here maps it to a value.
        ''' </summary>
        Public Property Resultado As String
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.FEV1/")>  _
    Partial Public Class FECAEDetResponse
        Public Property CbteDesde As Long
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property Observaciones As Obs()
        ''' <summary>
        ''' CAE and CAEFchVto stay as the text received, with no date parsing; an absent element
        ''' reads as Nothing.
        ''' </summary>
        Public Property CAE As String
        Public Property CAEFchVto As String
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.FEV1/")>  _
    Partial Public Class FERecuperaLastCbteResponse
        ''' <summary>
        ''' CbteNro is an Integer while the request numbers vouchers as Long, so a response value
        ''' above Integer.MaxValue makes deserialization throw.
        ''' </summary>
        Public Property CbteNro As Integer
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property Errors As Err()
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property Events As Evt()
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.FEV1/")>  _
    Partial Public Class Obs
        ''' <summary>
        ''' Obs, Err and Evt have the same Code and Msg shape but are separate types, so code
        ''' written for one does not accept the others.
        ''' </summary>
        Public Property Code As Integer
        Public Property Msg As String
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.FEV1/")>  _
    Partial Public Class Err
        Public Property Code As Integer
        Public Property Msg As String
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.FEV1/")>  _
    Partial Public Class Evt
        Public Property Code As Integer
        Public Property Msg As String
    End Class
    
    '''<remarks>The results of an asynchronous call, for the handlers WSFEV1.Designer.vb declares; the program makes only synchronous calls.</remarks>
    Public Class FECompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        ''' <summary>
        ''' Only subclasses can construct these, and every instance reports no Error, Cancelled
        ''' False and no UserState, because this is the only constructor.
        ''' </summary>
        Protected Sub New()
            MyBase.New(Nothing, False, Nothing)
        End Sub
    End Class
    
    ''' <summary>
    ''' None of these subclasses adds a result property, so a handler receiving one learns only what
    ''' the base class reports.
    ''' </summary>
    Public Class FEDummyCompletedEventArgs : Inherits FECompletedEventArgs : End Class
    Public Class FEParamGetPtosVentaCompletedEventArgs : Inherits FECompletedEventArgs : End Class
    Public Class FEParamGetTiposCbteCompletedEventArgs : Inherits FECompletedEventArgs : End Class
    Public Class FEParamGetTiposConceptoCompletedEventArgs : Inherits FECompletedEventArgs : End Class
    Public Class FEParamGetTiposDocCompletedEventArgs : Inherits FECompletedEventArgs : End Class
    Public Class FEParamGetTiposIvaCompletedEventArgs : Inherits FECompletedEventArgs : End Class
    Public Class FEParamGetCotizacionCompletedEventArgs : Inherits FECompletedEventArgs : End Class
    Public Class FEParamGetCondicionIvaReceptorCompletedEventArgs : Inherits FECompletedEventArgs : End Class
    Public Class FECompTotXRequestCompletedEventArgs : Inherits FECompletedEventArgs : End Class
    Public Class FECAEASolicitarCompletedEventArgs : Inherits FECompletedEventArgs : End Class
    Public Class FECAEAConsultarCompletedEventArgs : Inherits FECompletedEventArgs : End Class
    Public Class FECAEASinMovimientoInformarCompletedEventArgs : Inherits FECompletedEventArgs : End Class
    Public Class FECAEASinMovimientoConsultarCompletedEventArgs : Inherits FECompletedEventArgs : End Class
    Public Class FECAEARegInformativoCompletedEventArgs : Inherits FECompletedEventArgs : End Class
    Public Class FEParamGetActividadesCompletedEventArgs : Inherits FECompletedEventArgs : End Class
    Public Class FECAESolicitarCompletedEventArgs : Inherits FECompletedEventArgs : End Class
    Public Class FECompUltimoAutorizadoCompletedEventArgs : Inherits FECompletedEventArgs : End Class
    Public Class FECompConsultarCompletedEventArgs : Inherits FECompletedEventArgs : End Class
End Namespace
