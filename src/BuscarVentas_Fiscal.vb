' Declares the fiscal-printer fields of the sales search form: an Epson ticket driver, an
' event-raising Hasar RG3561 printer and string buffers.
Imports FiscalNET
Imports hfl.argentina
Imports hfl.argentina.Hasar_Funcs

Partial Public Class BuscarVentas
    Public g_objIFiscal As New FiscalNET.EpsonTicket
    Private WithEvents hasar As New HasarImpresoraFiscalRG3561
    Dim estilo As New hfl.argentina.Hasar_Funcs.AtributosDeTexto
    Dim pos As Long = 1


    ''' <summary>
    ''' VB array bounds are inclusive, so this holds ten elements (0 to 9).
    ''' </summary>
    Private DatosFiscales(9) As String
    Private FF(3) As String
    Private Fdatos(7) As String
    Private F As New Factura
    Private retorno As Integer = 0
    Private url As String = "https://wsaa.afip.gov.ar/ws/services/LoginCms?wsdl"

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
