' Runs a fiscal printer day-end report, a Z report when Button1's caption is "Z" and an X report
' otherwise, on the printer kind named in the first row of the Parametros table. For a Z with info
' sending enabled, it then exports today's sales payments and cash records to Excel and mails
' them. The Load handler copies printer type, IP, port and speed into fields and calls
' Button1_Click at once, so the confirmation appears as the form opens. Each printer kind has its
' own driver: the EpsonTicket object, FiscalPrinterLib.HASAR, the HasarImpresoraFiscalRG3561
' network class, or functions declared from EpsonFiscalInterface.dll. Llenar loads a query into
' DataGridView1, and the export loops read the rows back from that grid. g_lngPort is shared with
' the Closed handler, which closes the EpsonTicket port unless the handle is -1.
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System.Text
Imports System.Runtime.InteropServices
Imports FiscalNET
Imports hfl.argentina

Public Class CierreZ
    ''' <summary>
    ''' Handle returned by IF_OPEN in the "EPSON 1GEN" branch. The value -1 means the port is not
    ''' open, and the Closed handler then skips IF_CLOSE.
    ''' </summary>
    Public g_lngPort As Long  'Port handle
    ''' <summary>
    ''' Driver for the "EPSON 1GEN" branch. ReportarError and Diagnostico read its IF_ERROR1
    ''' (printer mechanism) and IF_ERROR2 (fiscal controller) status bits.
    ''' </summary>
    Public g_objIFiscal As New EpsonTicket()    'Objeto de La Interface Fiscal
    ''' <summary>
    ''' Network driver used only by the "HASAR 2GEN" branch, which connects to it through the IP
    ''' field.
    ''' </summary>
    Dim WithEvents hasar As New HasarImpresoraFiscalRG3561
    Dim estilo As New Hasar_Funcs.AtributosDeTexto
    Dim resp As HasarImpresoraFiscalRG3561.RespuestaConsultarVersion
    Dim pos As Long = 1
    ''' <summary>
    ''' The four fields are filled by Load from row 0 of Parametros. Impresora picks the branch by
    ''' exact string match, so a value matching none of the four names runs no printer code.
    ''' </summary>
    Dim Impresora As String
    Dim IP As String
    Dim Puerto As String
    Dim Velocidad As String

    ''' <summary>
    ''' The native functions use the default ANSI marshaling of Declare. Functions taking a
    ''' StringBuilder write their answer into it up to the given maximum length. The code treats a
    ''' return of 0 as success.
    ''' </summary>
    Private Declare Function ConfigurarVelocidad Lib "EpsonFiscalInterface.dll" (ByVal velocidad As Integer) As Integer
    Private Declare Function ConfigurarPuerto Lib "EpsonFiscalInterface.dll" (ByVal puerto As String) As Integer
    Private Declare Function Conectar Lib "EpsonFiscalInterface.dll" () As Integer
    Private Declare Function Desconectar Lib "EpsonFiscalInterface.dll" () As Integer
    Private Declare Function Cancelar Lib "EpsonFiscalInterface.dll" () As Integer
    Private Declare Function ComenzarLog Lib "EpsonFiscalInterface.dll" (ByVal incluir_tramas_bajo_nivel As Boolean) As Integer
    Private Declare Function DetenerLog Lib "EpsonFiscalInterface.dll" () As Integer
    Private Declare Function PausarLog Lib "EpsonFiscalInterface.dll" () As Integer
    Private Declare Function ReanudarLog Lib "EpsonFiscalInterface.dll" () As Integer
    Private Declare Function ConsultarUltimoError Lib "EpsonFiscalInterface.dll" () As Integer
    Private Declare Function ConsultarDescripcionDeError Lib "EpsonFiscalInterface.dll" (ByVal nro_error As Integer, ByVal respuesta As System.Text.StringBuilder, ByVal respuesta_largo_maximo As Integer) As Integer
    Private Declare Function ConsultarVersionDll Lib "EpsonFiscalInterface.dll" (ByVal respuesta As System.Text.StringBuilder, ByVal respuesta_largo_maximo As Integer, ByRef mayor As Integer, ByRef menor As Integer) As Integer
    Private Declare Function ConsultarVersionEquipo Lib "EpsonFiscalInterface.dll" (ByVal respuesta As System.Text.StringBuilder, ByVal respuesta_largo_maximo As Integer, ByRef mayor As Integer, ByRef menor As Integer) As Integer
    Private Declare Function ConsultarNumeroPuntoDeVenta Lib "EpsonFiscalInterface.dll" (ByVal respuesta As System.Text.StringBuilder, ByVal respuesta_largo_maximo As Integer) As Integer
    Private Declare Function ConsultarNumeroComprobanteUltimo Lib "EpsonFiscalInterface.dll" (ByVal tipo_de_comprobante As String, ByVal respuesta As System.Text.StringBuilder, ByVal respuesta_largo_maximo As Integer) As Integer
    Private Declare Function ConsultarNumeroComprobanteActual Lib "EpsonFiscalInterface.dll" (ByVal respuesta As System.Text.StringBuilder, ByVal respuesta_largo_maximo As Integer) As Integer
    Private Declare Function ConsultarTipoComprobanteActual Lib "EpsonFiscalInterface.dll" (ByVal respuesta As System.Text.StringBuilder, ByVal respuesta_largo_maximo As Integer) As Integer
    Private Declare Function ConsultarSubTotalBrutoComprobanteActual Lib "EpsonFiscalInterface.dll" (ByVal respuesta As System.Text.StringBuilder, ByVal respuesta_largo_maximo As Integer) As Integer
    Private Declare Function ConsultarSubTotalNetoComprobanteActual Lib "EpsonFiscalInterface.dll" (ByVal respuesta As System.Text.StringBuilder, ByVal respuesta_largo_maximo As Integer) As Integer
    Private Declare Function ConsultarEstado Lib "EpsonFiscalInterface.dll" (ByVal id_consulta As Integer, ByRef respuesta As Integer) As Integer
    Private Declare Function EstablecerEncabezado Lib "EpsonFiscalInterface.dll" (ByVal numero_encabezado As Integer, ByVal descripcion As String) As Integer
    Private Declare Function ConsultarEncabezado Lib "EpsonFiscalInterface.dll" (ByVal numero_encabezado As Integer, ByVal respuesta As System.Text.StringBuilder, ByVal respuesta_largo_maximo As Integer) As Integer
    Private Declare Function EstablecerCola Lib "EpsonFiscalInterface.dll" (ByVal numero_cola As Integer, ByVal descripcion As String) As Integer
    Private Declare Function ConsultarCola Lib "EpsonFiscalInterface.dll" (ByVal numero_cola As Integer, ByVal respuesta As System.Text.StringBuilder, ByVal respuesta_largo_maximo As Integer) As Integer
    Private Declare Function EstablecerFechaHora Lib "EpsonFiscalInterface.dll" (ByVal fecha_hora As String) As Integer
    Private Declare Function ConsultarFechaHora Lib "EpsonFiscalInterface.dll" (ByVal respuesta As System.Text.StringBuilder, ByVal respuesta_largo_maximo As Integer) As Integer
    Private Declare Function ImprimirAuditoria Lib "EpsonFiscalInterface.dll" (ByVal id_modificador As Integer, ByVal desde As String, ByVal hasta As String) As Integer
    Private Declare Function Descargar Lib "EpsonFiscalInterface.dll" (ByVal desde As String, ByVal hasta As String, ByVal path As String) As Integer
    Private Declare Function DescargarPeriodoPendiente Lib "EpsonFiscalInterface.dll" (ByVal path As String) As Integer
    Private Declare Function ConfimarDescarga Lib "EpsonFiscalInterface.dll" (ByVal hasta As String) As Integer
    Private Declare Function ConsultarFechaPrimerJornadaPendiente Lib "EpsonFiscalInterface.dll" (ByVal respuesta_periodo_pendiente As System.Text.StringBuilder, ByVal respuesta_periodo_pendiente_largo_maximo As Integer) As Integer
    Private Declare Function CargarDatosCliente Lib "EpsonFiscalInterface.dll" (ByVal nombre_o_razon_social1 As String, ByVal nombre_o_razon_social2 As String, ByVal domicilio1 As String, ByVal domicilio2 As String, ByVal domicilio3 As String, ByVal id_tipo_documento As Integer, ByVal numero_documento As String, ByVal id_responsabilidad_iva As Integer) As Integer
    Private Declare Function CargarComprobanteAsociado Lib "EpsonFiscalInterface.dll" (ByVal descripcion As String) As Integer
    Private Declare Function AbrirComprobante Lib "EpsonFiscalInterface.dll" (ByVal id_tipo_documento As Integer) As Integer
    Private Declare Function CargarTextoExtra Lib "EpsonFiscalInterface.dll" (ByVal descripcion As String) As Integer
    Private Declare Function ImprimirItem Lib "EpsonFiscalInterface.dll" (ByVal id_modificador As Integer, ByVal descripcion As String, ByVal cantidad As String, ByVal precio As String, ByVal id_tasa_iva As Integer, ByVal ii_id As Integer, ByVal ii_valor As String, ByVal id_codigo As Integer, ByVal codigo As String, ByVal codigo_unidad_matrix As String, ByVal codigo_unidad_medida As Integer) As Integer
    Private Declare Function ImprimirTextoLibre Lib "EpsonFiscalInterface.dll" (ByVal descripcion As String) As Integer
    Private Declare Function CargarAjuste Lib "EpsonFiscalInterface.dll" (ByVal id_modificador As Integer, ByVal descripcion As String, ByVal monto As String, ByVal id_tasa_iva As Integer, ByVal codigo_interno As String) As Integer
    Private Declare Function CargarOtrosTributos Lib "EpsonFiscalInterface.dll" (ByVal codigo_otros_tributos As Integer, ByVal descripcion As String, ByVal monto As String, ByVal id_tasa_iva As Integer) As Integer
    Private Declare Function CargarPago Lib "EpsonFiscalInterface.dll" (ByVal id_modificador As Integer, ByVal codigo_forma_pago As Integer, ByVal cantidad_cuotas As Integer, ByVal monto As String, ByVal descripción_cupones As String, ByVal descripcion As String, ByVal descripcion_extra1 As String, ByVal descripcion_extra2 As String) As Integer
    Private Declare Function ImprimirSubtotal Lib "EpsonFiscalInterface.dll" () As Integer
    Private Declare Function CerrarComprobante Lib "EpsonFiscalInterface.dll" () As Integer
    Private Declare Function ImprimirCierreX Lib "EpsonFiscalInterface.dll" () As Integer
    Private Declare Function ImprimirCierreZ Lib "EpsonFiscalInterface.dll" () As Integer
    Private Declare Function CargarLogo Lib "EpsonFiscalInterface.dll" (ByVal path As String) As Integer
    Private Declare Function EliminarLogo Lib "EpsonFiscalInterface.dll" () As Integer
    Private Declare Function EnviarComando Lib "EpsonFiscalInterface.dll" (ByVal comando As String) As Integer
    Private Declare Function ObtenerRespuesta Lib "EpsonFiscalInterface.dll" (ByVal buffer_salida As IntPtr, ByVal largo_buffer_salida As Integer, ByRef largo_final_buffer_salida As Integer) As Integer
    Private Declare Function ObtenerCodigoRetorno Lib "EpsonFiscalInterface.dll" () As Integer
    Private Declare Function ObtenerEstadoFiscal Lib "EpsonFiscalInterface.dll" () As Integer
    Private Declare Function ObtenerEstadoImpresora Lib "EpsonFiscalInterface.dll" () As Integer
    Private Declare Function ObtenerCantidadCamposRespuestaExtendida Lib "EpsonFiscalInterface.dll" () As Integer
    Private Declare Function ObtenerRespuestaExtendida Lib "EpsonFiscalInterface.dll" (ByVal numero_campo As Integer, ByVal buffer_salida As IntPtr, ByVal largo_buffer_salida As Integer, ByRef largo_final_buffer_salida As Integer) As Integer


    Private Const DOC_EN_PROGRESO As Integer = 1003

    Private Const SUBESTADOS As Integer = 1006

    Private Const JORNADA_FISCAL As Integer = 1007

    Private Const ESTADO_MEM_TRANSACCIONES As Integer = 1009

    Private Const ESTADO_MEM_FISCAL As Integer = 1011

    Private Const MODO_TECNICO As Integer = 1012

    Private Const ESTADO_CERTIFICADOS_DIGITALES As Integer = 1013

    Private Const MODO_FUNCIONAMIENTO_EQUIPO As Integer = 1015

    Private Const ESTADO_ESTACION_RECIBOS As Integer = 7001

    Private Const ESTADO_ESTACION_JOURNAL As Integer = 7003

    Private Const ESTADO_ESTACION_SLIP_SENSOR_VALIDACION As Integer = 7004

    Private Const ESTADO_ESTACION_SLIP_SENSOR_TOF As Integer = 7005

    Private Const ESTADO_ESTACION_SLIP_SENSOR_BOF As Integer = 7006

    Private Const ESTADO_ESTACION_SLIP_VALIDACION_SENSOR_ESPERA As Integer = 7008

    Private Const ESTADO_ESTACION_SELECCIONADA As Integer = 7010

    Private Const ESTADO_CAJON_DINERO As Integer = 7012

    Private Const ESTADO_TAPA As Integer = 7013

    Private Const IMPRESORA_CON_ERROR As Integer = 7014

    Private Const IMPRESORA_EN_LINEA As Integer = 7015

    Private Const ESTADO_CONEXION As Integer = 9003

    ''' <summary>
    ''' Capacity used for the answer buffer created in the "EPSON 2GEN" branch.
    ''' </summary>
    Private Const MAX_ANSWER As Integer = 200

    Private Const MAX_DESCRIPTION As Integer = 500

    Private Const MAX_COMMAND As Integer = 1000

    ''' <summary>
    ''' Last result code from the native DLL calls, kept at class level so it outlives a single
    ''' click.
    ''' </summary>
    Dim retorno As Integer = 0

    ''' <summary>
    ''' Uses row 0 of Parametros, so an empty table throws here before any field is set. The direct
    ''' call to Button1_Click at the end starts the whole close process as soon as the form loads.
    ''' </summary>
    Private Sub Tarjeta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Ds As New DataSet
        Dim da As New OleDbDataAdapter("Select * from Parametros", Conn)
        Ds.Tables.Add("Tabla")
        da.Fill(Ds.Tables("Tabla"))
        Impresora = Ds.Tables("Tabla").Rows(0)("Impresora").ToString
        IP = Ds.Tables("Tabla").Rows(0)("IP").ToString
        Puerto = Ds.Tables("Tabla").Rows(0)("Puerto").ToString
        Velocidad = Ds.Tables("Tabla").Rows(0)("Velocidad").ToString
        If Impresora = "HASAR 1GEN" Then
            Button2.Visible = False
        Else
            Button2.Visible = False
        End If
        Button1_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Each call builds a fresh DataSet and rebinds the grid, so the previous result is replaced.
    ''' The export code relies on this to switch the grid from sales rows to cash rows between its
    ''' two workbooks.
    ''' </summary>
    Public Sub Llenar(ByVal SQLString As String)
        Dim Ds As New DataSet
        Dim da As New OleDbDataAdapter(SQLString, Conn)
        Ds.Tables.Add("Tabla")
        da.Fill(Ds.Tables("Tabla"))
        DataGridView1.DataSource = Ds.Tables("Tabla")
    End Sub
    ''' <summary>
    ''' Bits are tested from 1 to 16; index 0 of both arrays stays empty and is never tested. For
    ''' each nonzero bit the matching text is appended, so IF_ERROR2(4) nonzero adds the "Comando NO
    ''' Reconocido" line. Both lists are shown in message boxes, but only the controller list is
    ''' returned.
    ''' </summary>
    Public Function ReportarError()
        Dim i As Long
        Dim Errores(16) As String
        Dim Estado(16) As String

        Errores(1) = "Bit 1No se Usa"
        Errores(2) = "Bit 2 No se Usa"
        Errores(3) = "Bit 3 Error / falla de impresora"
        Errores(4) = "Bit 4 Impresora fuera de línea"
        Errores(5) = "Bit 5 Poco papel para la cinta de auditoria (solo impresoras de Ticket)"
        Errores(6) = "Bit 6 Poco papel para comprobantes o Tiques (solo impresoras de Ticket)"
        Errores(7) = "Bit 7 Buffer de impresora lleno"
        Errores(8) = "Bit 8 Buffer de impresora vacío"
        Errores(9) = "Bit 9 Toma de hojas sueltas frontal preparada"
        Errores(10) = "Bit 10 Hoja suelta frontal preparada"
        Errores(11) = "Bit 11 Toma de hojas para validación preparada"
        Errores(12) = "Bit 12 Papel para validación presente"
        Errores(13) = "Bit 13 Gaveta de dinero 1 o 2 abierto (solo impresoras de Ticket)"
        Errores(14) = "Bit 14 Sin uso"
        Errores(15) = "Bit 15 Impresora sin Papel"
        Errores(16) = "Bit 16 OR lógico de los bits 1 al 7 y 15"

        Estado(1) = "Bit 1 Error de comprobación de Memoria Fiscal."
        Estado(2) = "Bit 2 Error de comprobación de la Memoria de Trabajo."
        Estado(3) = "Bit 3 Poca batería "
        Estado(4) = "Bit 4 Comando NO Reconocido"
        Estado(5) = "Bit 5 Campo de Datos INVALIDO "
        Estado(6) = "Bit 6 Comando inválido para el Estado L¢gico del Equipo"
        Estado(7) = "Bit 7 Se va a producir un desbordamiento de totales en los acumuladores del equipo"
        Estado(8) = "Bit 8 La memoria Fiscal esta LLENA "
        Estado(9) = "Bit 9 La memoria fiscal se esta por LLENAR"
        Estado(10) = "Bit 10 El Impresor tiene Numero de Serie(Certificado)"
        Estado(11) = "Bit 11 El controlador Fiscal esta Fiscalizado"
        Estado(12) = "Bit 12 Se llego al Maximo de Items o se requiere un cierrez del dia"
        Estado(13) = "Bit 13 Documento fiscal abierto"
        Estado(14) = "Bit 14 Documento Fiscal abierto o documento no fiscal abierto que se emite por el rollo de papel."
        Estado(15) = "Bit 15 Sin uso"
        Estado(16) = "Bit 16 OR lógico de los bits 1 - 9"

        Dim strResult As String = "Estado del mecanismo impresor:" & vbCrLf

        For i = 1 To 16
            If g_objIFiscal.IF_ERROR1(i) <> 0 Then
                strResult = strResult & Errores(i) & vbCrLf
            End If
        Next

        MsgBox(strResult)

        strResult = "Estado del controlador fiscal:" & vbCrLf

        For i = 1 To 16
            If g_objIFiscal.IF_ERROR2(i) <> 0 Then
                strResult = strResult & Estado(i) & vbCrLf
            End If
        Next

        MsgBox(strResult)

        Return strResult
    End Function
    ''' <summary>
    ''' Builds "command|OK|e1|e2", or "command|ERROR|e1|e2" when lngErr is nonzero, where e1 and e2
    ''' are the hex forms of IF_ERROR1(0) and IF_ERROR2(0). For example, strComando "Z" with lngErr
    ''' 0 gives "Z|OK|" followed by the two hex fields.
    ''' </summary>
    Public Function Diagnostico(ByVal strComando As String, ByVal lngErr As Long)
        Dim strE1 As Object
        Dim strE2 As Object
        Dim strDiag As String

        strE1 = Format(Hex(g_objIFiscal.IF_ERROR1(0)), "0000")
        strE2 = Format(Hex(g_objIFiscal.IF_ERROR2(0)), "0000")

        If lngErr <> 0 Then
            strDiag = strComando & "|ERROR|" & strE1 & "|" & strE2
        Else
            strDiag = strComando & "|OK|" & strE1 & "|" & strE2
        End If

        Return strDiag
    End Function
    ''' <summary>
    ''' The four printer checks are separate If blocks, not ElseIf, but one Impresora value can
    ''' match only one of them. Me.Close inside a branch does not leave this method, so a branch
    ''' that ends without Exit Sub or Return continues into the export section.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim resp As Integer
        Dim PuertoSerie As String
        Dim Lineas As Long
        Dim lngErr As Long
        ' Answering No only closes the form: no report is printed and nothing is exported.
        resp = MsgBox("Esta seguro que desea realizar el cierre " & Button1.Text, MsgBoxStyle.YesNo, "Confirmación")
        If resp = vbYes Then
            'Imp Tic Fiscal
            If Impresora = "EPSON 1GEN" Then

                ' Preset to -1 so that a failed open leaves the "not open" marker that the Closed
                ' handler checks.
                g_lngPort = -1 'Port Handle
                PuertoSerie = Me.Puerto 'Puerto Serie
                ' Velocidad is text and is converted implicitly to Long here; a non-numeric value
                ' throws at this line.
                Lineas = Velocidad
                g_objIFiscal.SerialNumber = "27-0163848-435" 'NumeroSerie en version S50x

                g_lngPort = g_objIFiscal.IF_OPEN(PuertoSerie, Lineas)
                If g_lngPort = -1 Then
                    MsgBox("Error en la Apertura del puerto")
                    Me.Close()
                    Exit Sub
                End If
                If Button1.Text = "Z" Then
                    ' CIERREZ returns nothing that is kept, so success is judged afterwards from
                    ' the status bits checked below.
                    g_objIFiscal.CIERREZ()
                    ' Printer failure, or a command rejected as unknown, with invalid data or in an
                    ' invalid state, stops here before any export.
                    If g_objIFiscal.IF_ERROR1(3) <> 0 Or g_objIFiscal.IF_ERROR2(4) <> 0 Or _
                       g_objIFiscal.IF_ERROR2(5) <> 0 Or g_objIFiscal.IF_ERROR2(6) <> 0 Then
                        ' On error, both bit lists are shown, the port is closed, and Exit Sub
                        ' skips the mail export.
                        ReportarError()
                        lngErr = g_objIFiscal.IF_CLOSE()
                        Me.Close()
                        Exit Sub
                    End If
                Else
                    ' The X report has no status-bit check; the port is closed either way.
                    g_objIFiscal.CIERREX()
                End If
                lngErr = g_objIFiscal.IF_CLOSE()
                ' Execution continues after this Close, so a successful Z can still reach the
                ' export section.
                Me.Close()
            End If
            If Impresora = "HASAR 1GEN" Then
                Try
                    ' The model and serial transport are fixed in code. Port and baud rate come
                    ' from the configuration, and the controller is then autodetected before the
                    ' report.
                    Dim impresoraFiscal As FiscalPrinterLib.HASAR
                    impresoraFiscal = New FiscalPrinterLib.HASAR()
                    impresoraFiscal.Modelo = FiscalPrinterLib.ModelosDeImpresoras.MODELO_P441
                    ' Especifico el tipo de transporte
                    impresoraFiscal.Transporte = FiscalPrinterLib.TiposDeTransporte.PUERTO_SERIE
                    ' Especifico el puerto y la velocidad
                    impresoraFiscal.Puerto = Puerto
                    ' Implicit conversion of the speed text; a non-numeric value throws and lands
                    ' in the Catch below.
                    impresoraFiscal.Baudios = Velocidad
                    ' Pido a la DLL que detecte el puerto donde se encuentra conectada la impresora
                    impresoraFiscal.AutodetectarControlador()
                    If Button1.Text = "Z" Then
                        ' All optional arguments are omitted, leaving them to the library's
                        ' defaults.
                        impresoraFiscal.ReporteZ(, , , , , , , , , , , , , , , , , , , , , , , , )
                    Else
                        impresoraFiscal.ReporteX(, , , , , , , , , , , , , , , , , , , , , , , , )
                    End If
                    Me.Close()
                Catch exc As Exception
                    ' Any failure in this branch, whether setup, detection or the report, shows
                    ' the same message and exits before the export.
                    MsgBox("Error en Impresión Fiscal", MsgBoxStyle.Critical, "ERROR conexión...")
                    Me.Close()
                    Exit Sub
                End Try
            End If
            'Imp Fiscal Hasar
            If Impresora = "HASAR 2GEN" Then
                Try

                    ' The wait cursor is shown around each blocking call and reset to the arrow
                    ' afterwards. The call order is: log file, the two timeouts, then connect by
                    ' IP.
                    Me.Cursor = Cursors.WaitCursor
                    hasar.archivoRegistro("DLL_IFH2G.log")
                    hasar.establecerTiempoDeEspera(30000)
                    hasar.establecerTiempoDeEsperaLecturaEscritura(35000)
                    hasar.conectar(IP)
                    Me.Cursor = Cursors.Arrow

                    Me.Cursor = Cursors.WaitCursor
                    ' A version query straight after connecting makes an unreachable printer fail
                    ' inside this Try, before any report is requested.
                    Dim rVer As HasarImpresoraFiscalRG3561.RespuestaConsultarVersion = hasar.ConsultarVersion()
                    Me.Cursor = Cursors.Arrow

                Catch ex As Exception

                    Me.Cursor = Cursors.Arrow

                    ' In a Catch block, the VB Err object reflects the caught exception, so
                    ' Err.Number and Err.Description describe it.
                    Dim msg As String = "Código: " & vbTab & Err.Number & vbCrLf & _
                                        "Mensaje: " + vbTab + Err.Description & vbCrLf & vbCrLf & _
                                        "Luego de ACEPTAR ..." & vbCrLf & _
                                        "Haga click en el botón TERMINAR ..."


                    MsgBox(msg, MsgBoxStyle.Critical, "ERROR conexión...")
                    Me.Close()
                    Exit Sub
                End Try
                ' The report calls below are outside the Try, so an exception from
                ' CerrarJornadaFiscal is not caught in this method.
                If Button1.Text = "Z" Then
                    Dim r As HasarImpresoraFiscalRG3561.RespuestaCerrarJornadaFiscal
                    r = hasar.CerrarJornadaFiscal(HasarImpresoraFiscalRG3561.TipoReporte.Z)
                    Dim z As HasarImpresoraFiscalRG3561.CerrarJornadaFiscalZ = r.Z
                Else
                    Dim r As HasarImpresoraFiscalRG3561.RespuestaCerrarJornadaFiscal
                    r = hasar.CerrarJornadaFiscal(HasarImpresoraFiscalRG3561.TipoReporte.X)
                    Dim z As HasarImpresoraFiscalRG3561.CerrarJornadaFiscalX = r.X
                End If
                Me.Close()
            End If
            If Impresora = "EPSON 2GEN" Then

                Dim ans_param As New StringBuilder(MAX_ANSWER)

                'Configuro el puerto serie y la velocidad a utilizar
                ConfigurarPuerto(Puerto)
                ConfigurarVelocidad(Velocidad)
                'Realizo la conexion con el equipo
                retorno = Conectar()
                ' A nonzero connect result is shown as a raw number. Return then leaves the method
                ' without closing the form and without exporting.
                If retorno <> 0 Then
                    MsgBox(retorno)
                    Return
                End If
                If Button1.Text = "Z" Then
                    retorno = ImprimirCierreZ()
                Else
                    retorno = ImprimirCierreX()
                End If
                ' A failed report disconnects, shows the code, closes the form and returns, so
                ' nothing is exported.
                If retorno <> 0 Then
                    Desconectar()
                    MsgBox(retorno)
                    Me.Close()
                    Return
                End If

                ' Reached only when the report succeeded. Only the disconnect result is
                ' kept in retorno.
                retorno = Desconectar()

            End If
            ' Reached by every path that did not exit above, including an Impresora value that
            ' matched no branch. Parametros is read again to get the mail settings.
            Dim Ds As New DataSet
            Dim da As New OleDbDataAdapter("Select * from Parametros", Conn)
            Ds.Tables.Add("Tabla")
            da.Fill(Ds.Tables("Tabla"))
            ' Export happens only for a Z report and only when EnvioInfo is anything but exactly
            ' "NO"; an X report never exports.
            If Not Ds.Tables("Tabla").Rows(0)("EnvioInfo").ToString = "NO" And Button1.Text = "Z" Then
                ' InputBox gives an empty string on Cancel or blank input. That case is replaced
                ' by "-" so the second mail subject still ends with a value; entering 125 ends the
                ' subject with "numero 125".
                Dim cierrez As String = InputBox("Ingrese el numero de Z")
                If cierrez = "" Then cierrez = "-"
                ' The backslashes in the format make the slashes literal whatever the culture's
                ' date separator. This yields the month/day/year #…# date literal that the
                ' database query expects.
                Llenar("Select * from pagoventas where fecha = #" & Format(Date.Now, "MM\/dd\/yyyy") & "#")

                ' Removing the old file first means SaveAs never finds an existing workbook at
                ' that path.
                If File.Exists("c:\descargas\ventas.xlsx") Then
                    My.Computer.FileSystem.DeleteFile("c:\descargas\ventas.xlsx")
                End If

                ' f is the sheet row being written. For grid row 0, headers go to sheet row 1 and
                ' f becomes 2; after each grid row f increases by one. With 2 grid rows and 3
                ' columns, headers fill A1:C1 and data fills A2:C3. An empty grid writes no header
                ' row.
                Dim f As Integer = 1
                Dim exApp As New Excel.Application
                Dim exLibro As Excel.Workbook
                Dim exHoja As Excel.Worksheet
                Dim Columnas As Integer = DataGridView1.Columns.Count
                Try
                    exLibro = exApp.Workbooks.Add
                    exHoja = exLibro.Worksheets(1)
                    'cabeceras
                    For x As Integer = 0 To DataGridView1.Rows.Count - 1
                        For y As Integer = 0 To DataGridView1.Columns.Count - 1
                            If x = 0 Then
                                f = 1
                                exHoja.Cells(f, y + 1) = DataGridView1.Columns(y).HeaderText
                                f = 2
                            End If
                            exHoja.Cells(f, y + 1) = DataGridView1.Rows(x).Cells(y).Value.ToString
                        Next
                        f = f + 1
                    Next
                    ' xlOpenXMLWorkbook matches the .xlsx extension of the target path.
                    exLibro.SaveAs("c:\descargas\ventas.xlsx", Excel.XlFileFormat.xlOpenXMLWorkbook)
                    exLibro.Close(True)
                Finally
                    ' Runs even when filling or saving throws. LiberarExcel skips book and sheet
                    ' when they are Nothing, which happens if Workbooks.Add failed.
                    LiberarExcel(exApp, exLibro, exHoja)
                End Try
                ' The Boolean result is kept in enviado and later combined with the second send.
                ' All addressing and subject parts come from row 0 of Parametros.
                Dim enviado As Boolean = EnviarCorreo2(Ds.Tables("Tabla").Rows(0)("mailn").ToString, _
                                   Ds.Tables("Tabla").Rows(0)("mailc").ToString, _
                                   "Envio Automatico DrateZo", _
                                   "Ventas del dia " & Date.Now.ToShortDateString & " " & _
                                   Ds.Tables("Tabla").Rows(0)("Licencia").ToString, _
                                   Ds.Tables("Tabla").Rows(0)("EnvioInfo").ToString, _
                                   "c:\descargas\ventas.xlsx", True, _
                                   Ds.Tables("Tabla").Rows(0)("mailm").ToString)
                ' Rebinds the grid to today's Caja rows; the loop below reads whatever the grid
                ' now holds.
                Llenar("Select * from Caja where fecha = #" & Format(Date.Now, "MM\/dd\/yyyy") & "#")

                If File.Exists("c:\descargas\Caja.xlsx") Then
                    My.Computer.FileSystem.DeleteFile("c:\descargas\Caja.xlsx")
                End If

                f = 1
                ' LiberarExcel set exApp to Nothing through ByRef, so a new Excel instance is
                ' needed for the second workbook.
                exApp = New Excel.Application
                Try
                    exLibro = exApp.Workbooks.Add
                    exHoja = exLibro.Worksheets(1)
                    Columnas = DataGridView1.Columns.Count
                    'cabeceras
                    For x As Integer = 0 To DataGridView1.Rows.Count - 1
                        For y As Integer = 0 To DataGridView1.Columns.Count - 1
                            If x = 0 Then
                                f = 1
                                exHoja.Cells(f, y + 1) = DataGridView1.Columns(y).HeaderText
                                f = 2
                            End If
                            exHoja.Cells(f, y + 1) = DataGridView1.Rows(x).Cells(y).Value.ToString
                        Next
                        f = f + 1
                    Next


                    exLibro.SaveAs("c:\descargas\Caja.xlsx", Excel.XlFileFormat.xlOpenXMLWorkbook)
                    exLibro.Close(True)
                Finally
                    LiberarExcel(exApp, exLibro, exHoja)
                End Try
                ' The second send runs whatever the first returned, because the call is evaluated
                ' before And is applied. enviado stays true only if both sends returned true.
                enviado = EnviarCorreo2(Ds.Tables("Tabla").Rows(0)("mailn").ToString, _
                                   Ds.Tables("Tabla").Rows(0)("mailc").ToString, _
                                   "Envio Automatico DrateZo. Cierre Z numero " & cierrez, _
                                   "Caja del dia " & Date.Now.ToShortDateString & " " & _
                                   Ds.Tables("Tabla").Rows(0)("Licencia").ToString, _
                                   Ds.Tables("Tabla").Rows(0)("EnvioInfo").ToString, _
                                   "c:\descargas\Caja.xlsx", True, _
                                   Ds.Tables("Tabla").Rows(0)("mailm").ToString) And enviado
                ' A failed mail shows its own error, and then this message is not shown.
                If enviado Then
                    MsgBox("Envío de información correcto")
                End If
            End If
            ' Closes the form after a Z export, after an X report, and when export is turned off.
            Me.Close()
        Else
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Fires on every close. IF_CLOSE is skipped only when g_lngPort is -1.
    ''' </summary>
    Private Sub CierreZ_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Dim ret As Long
        If g_lngPort = -1 Then
            Exit Sub
        End If


        ret = g_objIFiscal.IF_CLOSE()
    End Sub
    ''' <summary>
    ''' DisplayAlerts is turned off before Quit so Excel does not prompt about unsaved books. COM
    ''' references are released from sheet to book to application. ByRef parameters let the caller's
    ''' variables end as Nothing, ready to be recreated. exApp must not be Nothing.
    ''' </summary>
    Private Sub LiberarExcel(ByRef exApp As Excel.Application, ByRef exLibro As Excel.Workbook, ByRef exHoja As Excel.Worksheet)
        exApp.DisplayAlerts = False
        exApp.Quit()
        If exHoja IsNot Nothing Then Marshal.ReleaseComObject(exHoja)
        If exLibro IsNot Nothing Then Marshal.ReleaseComObject(exLibro)
        Marshal.ReleaseComObject(exApp)
        exHoja = Nothing
        exLibro = Nothing
        exApp = Nothing
    End Sub
    ''' <summary>
    ''' Applies only to "HASAR 1GEN" and sets the printer's fiscal date and time from this PC's
    ''' clock.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        If Impresora = "HASAR 1GEN" Then
            ' Now is turned into culture text and implicitly parsed back into a Date, so fractions
            ' of a second are dropped.
            Dim fechahora As Date = System.DateTime.Now.ToString
            Try
                Dim impresoraFiscal As FiscalPrinterLib.HASAR
                impresoraFiscal = New FiscalPrinterLib.HASAR()
                impresoraFiscal.Modelo = FiscalPrinterLib.ModelosDeImpresoras.MODELO_P441
                ' Especifico el tipo de transporte
                impresoraFiscal.Transporte = FiscalPrinterLib.TiposDeTransporte.PUERTO_SERIE
                ' Especifico el puerto y la velocidad
                impresoraFiscal.Puerto = Puerto
                impresoraFiscal.Baudios = Velocidad
                ' Pido a la DLL que detecte el puerto donde se encuentra conectada la impresora
                impresoraFiscal.AutodetectarControlador()
                ' The date and time are set after controller autodetection, on the same connection
                ' settings used for the reports.
                impresoraFiscal.FechaHoraFiscal = fechahora
                Me.Close()
            Catch exc As Exception
                ' Any failure shows the generic error and closes the form, the same way the report
                ' branch does.
                MsgBox("Error en Impresión Fiscal", MsgBoxStyle.Critical, "ERROR conexión...")
                Me.Close()
                Exit Sub
            End Try
        End If
    End Sub
End Class
