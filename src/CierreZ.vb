Imports System.Text

''' <summary>
''' Runs a daily Z closing or an X report on whichever fiscal printer model the Parametros table
''' names, and after a Z can export the day's pagoventas and Caja rows to Excel and mail them. Load
''' reads the model and its connection settings into fields and calls the Button1 handler at once,
''' so opening the form starts the confirmation prompt immediately. That handler picks a driver path
''' by comparing the model text: the FiscalNET Epson object, two Hasar libraries, or the Epson DLL
''' entry points declared here. The export uses DataGridView1 as staging, filled by Llenar. The
''' Closed handler releases the Epson port.
''' </summary>
Public Class CierreZ

''' <summary>
''' Port handle from IF_OPEN on the EPSON 1GEN path, where -1 means the open failed. A Long starts
''' at 0, so the Closed handler treats the port as open unless IF_OPEN actually returned -1.
''' </summary>
Public g_lngPort As Long
''' <summary>
''' Driver object for the EPSON 1GEN path. ReportarError and Diagnostico read its IF_ERROR1 and
''' IF_ERROR2 status bits.
''' </summary>
Public g_objIFiscal As New FiscalNET.EpsonTicket
''' <summary>
''' Connection used only by the HASAR 2GEN path. The HASAR 1GEN code declares locals with the same
''' name, which hide this field inside those blocks.
''' </summary>
Private WithEvents hasar As New hfl.argentina.HasarImpresoraFiscalRG3561
Dim estilo As New hfl.argentina.Hasar_Funcs.AtributosDeTexto
''' <summary>
''' Holds the ConsultarVersion reply. The 2GEN path requests it right after connecting, so an
''' unreachable printer fails inside the same Try as the connection.
''' </summary>
Dim resp As hfl.argentina.HasarImpresoraFiscalRG3561.RespuestaConsultarVersion
Dim pos As Long = 1
''' <summary>
''' Model text compared literally against "EPSON 1GEN", "HASAR 1GEN", "HASAR 2GEN" and "EPSON 2GEN".
''' Any other value matches no branch, so nothing is printed, but the Parametros read and the
''' optional export still run.
''' </summary>
Dim Impresora As String
''' <summary>
''' IP is used only by HASAR 2GEN; Puerto and Velocidad are used by the serial paths. Velocidad is
''' text and is converted implicitly wherever a number is expected, so a non-numeric value throws at
''' that point.
''' </summary>
Dim IP As String
Dim Puerto As String
Dim Velocidad As String

''' <summary>
''' Entry points of the Epson 2GEN DLL. A Declare without Ansi or Unicode marshals String arguments
''' as ANSI. StringBuilder arguments are reply buffers, and their capacity should be at least the
''' matching largo_maximo value passed with them.
''' </summary>
Private Declare Function ConfigurarVelocidad Lib "EpsonFiscalInterface.dll" _
  (ByVal velocidad As Integer) As Integer

Private Declare Function ConfigurarPuerto Lib "EpsonFiscalInterface.dll" _
  (ByVal puerto As String) As Integer

Private Declare Function Conectar Lib "EpsonFiscalInterface.dll" _
  (            ) As Integer

Private Declare Function Desconectar Lib "EpsonFiscalInterface.dll" _
  (            ) As Integer

Private Declare Function Cancelar Lib "EpsonFiscalInterface.dll" _
  (            ) As Integer

Private Declare Function ComenzarLog Lib "EpsonFiscalInterface.dll" _
  (ByVal incluir_tramas_bajo_nivel As Boolean) As Integer

Private Declare Function DetenerLog Lib "EpsonFiscalInterface.dll" _
  (            ) As Integer

Private Declare Function PausarLog Lib "EpsonFiscalInterface.dll" _
  (            ) As Integer

Private Declare Function ReanudarLog Lib "EpsonFiscalInterface.dll" _
  (            ) As Integer

Private Declare Function ConsultarUltimoError Lib "EpsonFiscalInterface.dll" _
  (            ) As Integer

Private Declare Function ConsultarDescripcionDeError Lib "EpsonFiscalInterface.dll" _
  (ByVal nro_error As Integer, _
   ByVal respuesta As StringBuilder, _
   ByVal respuesta_largo_maximo As Integer) As Integer

Private Declare Function ConsultarVersionDll Lib "EpsonFiscalInterface.dll" _
  (ByVal respuesta As StringBuilder, _
   ByVal respuesta_largo_maximo As Integer, _
   ByRef mayor As Integer, _
   ByRef menor As Integer) As Integer

Private Declare Function ConsultarVersionEquipo Lib "EpsonFiscalInterface.dll" _
  (ByVal respuesta As StringBuilder, _
   ByVal respuesta_largo_maximo As Integer, _
   ByRef mayor As Integer, _
   ByRef menor As Integer) As Integer

Private Declare Function ConsultarNumeroPuntoDeVenta Lib "EpsonFiscalInterface.dll" _
  (ByVal respuesta As StringBuilder, _
   ByVal respuesta_largo_maximo As Integer) As Integer

Private Declare Function ConsultarNumeroComprobanteUltimo Lib "EpsonFiscalInterface.dll" _
  (ByVal tipo_de_comprobante As String, _
   ByVal respuesta As StringBuilder, _
   ByVal respuesta_largo_maximo As Integer) As Integer

Private Declare Function ConsultarNumeroComprobanteActual Lib "EpsonFiscalInterface.dll" _
  (ByVal respuesta As StringBuilder, _
   ByVal respuesta_largo_maximo As Integer) As Integer

Private Declare Function ConsultarTipoComprobanteActual Lib "EpsonFiscalInterface.dll" _
  (ByVal respuesta As StringBuilder, _
   ByVal respuesta_largo_maximo As Integer) As Integer

Private Declare Function ConsultarSubTotalBrutoComprobanteActual Lib "EpsonFiscalInterface.dll" _
  (ByVal respuesta As StringBuilder, _
   ByVal respuesta_largo_maximo As Integer) As Integer

Private Declare Function ConsultarSubTotalNetoComprobanteActual Lib "EpsonFiscalInterface.dll" _
  (ByVal respuesta As StringBuilder, _
   ByVal respuesta_largo_maximo As Integer) As Integer

Private Declare Function ConsultarEstado Lib "EpsonFiscalInterface.dll" _
  (ByVal id_consulta As Integer, _
   ByRef respuesta As Integer) As Integer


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


Private Declare Function EstablecerEncabezado Lib "EpsonFiscalInterface.dll" _
  (ByVal numero_encabezado As Integer, _
   ByVal descripcion As String) As Integer

Private Declare Function ConsultarEncabezado Lib "EpsonFiscalInterface.dll" _
  (ByVal numero_encabezado As Integer, _
   ByVal respuesta As StringBuilder, _
   ByVal respuesta_largo_maximo As Integer) As Integer

Private Declare Function EstablecerCola Lib "EpsonFiscalInterface.dll" _
  (ByVal numero_cola As Integer, _
   ByVal descripcion As String) As Integer

Private Declare Function ConsultarCola Lib "EpsonFiscalInterface.dll" _
  (ByVal numero_cola As Integer, _
   ByVal respuesta As StringBuilder, _
   ByVal respuesta_largo_maximo As Integer) As Integer

Private Declare Function EstablecerFechaHora Lib "EpsonFiscalInterface.dll" _
  (ByVal fecha_hora As String) As Integer

Private Declare Function ConsultarFechaHora Lib "EpsonFiscalInterface.dll" _
  (ByVal respuesta As StringBuilder, _
   ByVal respuesta_largo_maximo As Integer) As Integer

Private Declare Function ImprimirAuditoria Lib "EpsonFiscalInterface.dll" _
  (ByVal id_modificador As Integer, _
   ByVal desde As String, _
   ByVal hasta As String) As Integer

Private Declare Function Descargar Lib "EpsonFiscalInterface.dll" _
  (ByVal desde As String, _
   ByVal hasta As String, _
   ByVal path As String) As Integer

Private Declare Function DescargarPeriodoPendiente Lib "EpsonFiscalInterface.dll" _
  (ByVal path As String) As Integer

Private Declare Function ConfimarDescarga Lib "EpsonFiscalInterface.dll" _
  (ByVal hasta As String) As Integer

Private Declare Function ConsultarFechaPrimerJornadaPendiente Lib "EpsonFiscalInterface.dll" _
  (ByVal respuesta_periodo_pendiente As StringBuilder, _
   ByVal respuesta_periodo_pendiente_largo_maximo As Integer) As Integer

Private Declare Function CargarDatosCliente Lib "EpsonFiscalInterface.dll" _
  (ByVal nombre_o_razon_social1 As String, _
   ByVal nombre_o_razon_social2 As String, _
   ByVal domicilio1 As String, _
   ByVal domicilio2 As String, _
   ByVal domicilio3 As String, _
   ByVal id_tipo_documento As Integer, _
   ByVal numero_documento As String, _
   ByVal id_responsabilidad_iva As Integer) As Integer

Private Declare Function CargarComprobanteAsociado Lib "EpsonFiscalInterface.dll" _
  (ByVal descripcion As String) As Integer

Private Declare Function AbrirComprobante Lib "EpsonFiscalInterface.dll" _
  (ByVal id_tipo_documento As Integer) As Integer

Private Declare Function CargarTextoExtra Lib "EpsonFiscalInterface.dll" _
  (ByVal descripcion As String) As Integer

Private Declare Function ImprimirItem Lib "EpsonFiscalInterface.dll" _
  (ByVal id_modificador As Integer, _
   ByVal descripcion As String, _
   ByVal cantidad As String, _
   ByVal precio As String, _
   ByVal id_tasa_iva As Integer, _
   ByVal ii_id As Integer, _
   ByVal ii_valor As String, _
   ByVal id_codigo As Integer, _
   ByVal codigo As String, _
   ByVal codigo_unidad_matrix As String, _
   ByVal codigo_unidad_medida As Integer) As Integer

Private Declare Function ImprimirTextoLibre Lib "EpsonFiscalInterface.dll" _
  (ByVal descripcion As String) As Integer

Private Declare Function CargarAjuste Lib "EpsonFiscalInterface.dll" _
  (ByVal id_modificador As Integer, _
   ByVal descripcion As String, _
   ByVal monto As String, _
   ByVal id_tasa_iva As Integer, _
     ByVal codigo_interno As String) As Integer

Private Declare Function CargarOtrosTributos Lib "EpsonFiscalInterface.dll" _
  (ByVal codigo_otros_tributos As Integer, _
   ByVal descripcion As String, _
   ByVal monto As String, _
   ByVal id_tasa_iva As Integer) As Integer

Private Declare Function CargarPago Lib "EpsonFiscalInterface.dll" _
  (ByVal id_modificador As Integer, _
   ByVal codigo_forma_pago As Integer, _
   ByVal cantidad_cuotas As Integer, _
   ByVal monto As String, _
   ByVal descripción_cupones As String, _
   ByVal descripcion As String, _
   ByVal descripcion_extra1 As String, _
   ByVal descripcion_extra2 As String) As Integer

Private Declare Function ImprimirSubtotal Lib "EpsonFiscalInterface.dll" _
  (            ) As Integer

Private Declare Function CerrarComprobante Lib "EpsonFiscalInterface.dll" _
  (            ) As Integer

Private Declare Function ImprimirCierreX Lib "EpsonFiscalInterface.dll" _
  (            ) As Integer

Private Declare Function ImprimirCierreZ Lib "EpsonFiscalInterface.dll" _
  (            ) As Integer

Private Declare Function CargarLogo Lib "EpsonFiscalInterface.dll" _
  (ByVal path As String) As Integer

Private Declare Function EliminarLogo Lib "EpsonFiscalInterface.dll" _
  (            ) As Integer

Private Declare Function EnviarComando Lib "EpsonFiscalInterface.dll" _
  (ByVal comando As String) As Integer

''' <summary>
''' These two take a raw IntPtr rather than a StringBuilder, so a caller must supply unmanaged
''' memory of largo_buffer_salida bytes and read back only largo_final_buffer_salida of them.
''' </summary>
Private Declare Function ObtenerRespuesta Lib "EpsonFiscalInterface.dll" _
  (ByVal buffer_salida As IntPtr, _
   ByVal largo_buffer_salida As Integer, _
   ByRef largo_final_buffer_salida As Integer) As Integer

Private Declare Function ObtenerCodigoRetorno Lib "EpsonFiscalInterface.dll" _
  (            ) As Integer

Private Declare Function ObtenerEstadoFiscal Lib "EpsonFiscalInterface.dll" _
  (            ) As Integer

Private Declare Function ObtenerEstadoImpresora Lib "EpsonFiscalInterface.dll" _
  (            ) As Integer

Private Declare Function ObtenerCantidadCamposRespuestaExtendida Lib "EpsonFiscalInterface.dll" _
  (            ) As Integer

Private Declare Function ObtenerRespuestaExtendida Lib "EpsonFiscalInterface.dll" _
  (ByVal numero_campo As Integer, _
   ByVal buffer_salida As IntPtr, _
   ByVal largo_buffer_salida As Integer, _
   ByRef largo_final_buffer_salida As Integer) As Integer


''' <summary>
''' Capacity for StringBuilder reply buffers; AnswerW on the EPSON 2GEN path is sized with it.
''' </summary>
Const MAX_ANSWER As Integer = 200
Const MAX_DESCRIPTION As Integer = 500
Const MAX_COMMAND As Integer = 1000

    ''' <summary>
    ''' Return code of the latest Epson DLL call. Only the code from Conectar is tested, with
    ''' nonzero treated as failure; later calls overwrite it.
    ''' </summary>
    Dim retorno As Integer = 0

    ''' <summary>
    ''' Checks bits 1 to 16 of the mechanism word through IF_ERROR1 and of the fiscal-controller
    ''' word through IF_ERROR2, adding the text of every set bit. Each list is shown in its own
    ''' MsgBox. Slot 0 of both arrays stays empty because the loops start at 1. Only the
    ''' fiscal-controller text is returned, because strStatus is reassigned before the second loop.
    ''' With no bits set, each box shows just its header line.
    ''' </summary>
    Public Function ReportarError()

        Dim I As Long
        Dim strStatus As String
        Dim arrErrorMecanico(16) As String
        Dim arrErrorFiscal(16) As String

        arrErrorMecanico(1) = "Bit 1No se Usa"
        arrErrorMecanico(2) = "Bit 2 No se Usa"
        arrErrorMecanico(3) = "Bit 3 Error / falla de impresora"
        arrErrorMecanico(4) = "Bit 4 Impresora fuera de línea"
        arrErrorMecanico(5) = "Bit 5 Poco papel para la cinta de auditoria (solo impresoras de Ticket)"
        arrErrorMecanico(6) = "Bit 6 Poco papel para comprobantes o Tiques (solo impresoras de Ticket)"
        arrErrorMecanico(7) = "Bit 7 Buffer de impresora lleno"
        arrErrorMecanico(8) = "Bit 8 Buffer de impresora vacío"
        arrErrorMecanico(9) = "Bit 9 Toma de hojas sueltas frontal preparada"
        arrErrorMecanico(10) = "Bit 10 Hoja suelta frontal preparada"
        arrErrorMecanico(11) = "Bit 11 Toma de hojas para validación preparada"
        arrErrorMecanico(12) = "Bit 12 Papel para validación presente"
        arrErrorMecanico(13) = "Bit 13 Gaveta de dinero 1 o 2 abierto (solo impresoras de Ticket)"
        arrErrorMecanico(14) = "Bit 14 Sin uso"
        arrErrorMecanico(15) = "Bit 15 Impresora sin Papel"
        arrErrorMecanico(16) = "Bit 16 OR lógico de los bits 1 al 7 y 15"

        arrErrorFiscal(1) = "Bit 1 Error de comprobación de Memoria Fiscal."
        arrErrorFiscal(2) = "Bit 2 Error de comprobación de la Memoria de Trabajo."
        arrErrorFiscal(3) = "Bit 3 Poca batería "
        arrErrorFiscal(4) = "Bit 4 Comando NO Reconocido"
        arrErrorFiscal(5) = "Bit 5 Campo de Datos INVALIDO "
        arrErrorFiscal(6) = "Bit 6 Comando inválido para el Estado L¢gico del Equipo"
        arrErrorFiscal(7) = "Bit 7 Se va a producir un desbordamiento de totales en los acumuladores del equipo"
        arrErrorFiscal(8) = "Bit 8 La memoria Fiscal esta LLENA "
        arrErrorFiscal(9) = "Bit 9 La memoria fiscal se esta por LLENAR"
        arrErrorFiscal(10) = "Bit 10 El Impresor tiene Numero de Serie(Certificado)"
        arrErrorFiscal(11) = "Bit 11 El controlador Fiscal esta Fiscalizado"
        arrErrorFiscal(12) = "Bit 12 Se llego al Maximo de Items o se requiere un cierrez del dia"
        arrErrorFiscal(13) = "Bit 13 Documento fiscal abierto"
        arrErrorFiscal(14) = "Bit 14 Documento Fiscal abierto o documento no fiscal abierto que se emite por el rollo de papel."
        arrErrorFiscal(15) = "Bit 15 Sin uso"
        arrErrorFiscal(16) = "Bit 16 OR lógico de los bits 1 - 9"

        strStatus = "Estado del mecanismo impresor:" & vbCrLf

        ' Example: if only bits 3 and 15 test true, the first box shows the header followed by the
        ' printer-failure line and the out-of-paper line.
        For I = 1 To 16
            If g_objIFiscal.IF_ERROR1(I) Then
                strStatus = strStatus & arrErrorMecanico(I) & vbCrLf
            End If
        Next

        MsgBox(strStatus)

        strStatus = "Estado del controlador fiscal:" & vbCrLf

        For I = 1 To 16
            If g_objIFiscal.IF_ERROR2(I) Then
                strStatus = strStatus & arrErrorFiscal(I) & vbCrLf
            End If
        Next

        MsgBox(strStatus)

        Return strStatus

    End Function

    ''' <summary>
    ''' Returns one pipe-separated line: the command text, then OK, or ERROR when lngErr is nonzero,
    ''' then the hex text of IF_ERROR1(0) and IF_ERROR2(0). For example, a command "CIERREZ" with
    ''' lngErr 0 yields "CIERREZ|OK|" followed by the two status fields.
    ''' </summary>
    Public Function Diagnostico(ByVal strComando As String, ByVal lngErr As Long)

        Dim strStatus1
        Dim strStatus2
        Dim strCadena As String

        strStatus1 = Format(Hex(g_objIFiscal.IF_ERROR1(0)), "0000")
        strStatus2 = Format(Hex(g_objIFiscal.IF_ERROR2(0)), "0000")

        If lngErr <> 0 Then
            strCadena = strComando & "|ERROR|" & strStatus1 & "|" & strStatus2
        Else
            strCadena = strComando & "|OK|" & strStatus1 & "|" & strStatus2
        End If

        Diagnostico = strCadena

    End Function
    ''' <summary>
    ''' The handler name does not matter; Handles MyBase.Load binds it to this form. Only the first
    ''' Parametros row is read, so an empty table makes Rows(0) throw before any printer work
    ''' starts.
    ''' </summary>
    Private Sub Tarjeta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim lds As New DataSet
        Dim lda As New OleDb.OleDbDataAdapter("Select * from Parametros", Conn)
        lds.Tables.Add("Tabla")
        lda.Fill(lds.Tables("Tabla"))
        Impresora = lds.Tables("Tabla").Rows(0).Item("Impresora").ToString
        IP = lds.Tables("Tabla").Rows(0).Item("IP").ToString
        Puerto = lds.Tables("Tabla").Rows(0).Item("Puerto").ToString
        Velocidad = lds.Tables("Tabla").Rows(0).Item("Velocidad").ToString

        If Impresora = "HASAR 1GEN" Then
            Button2.Visible = False

        Else
            Button2.Visible = False

        End If
        ' Button1.Text is "Z" from the designer, so the X-report branches run only if that text
        ' was changed before Load fires.
        Button1_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Runs the query into a new DataSet and binds its table to DataGridView1. The export then
    ''' reads cells back from the grid, so each call replaces the previous query's columns and rows.
    ''' </summary>
    Sub Llenar(ByVal SQLString As String)
        Dim cnx As New DataSet
        Dim dta As New OleDb.OleDbDataAdapter(SQLString, Conn)
        cnx.Tables.Add("Tabla")
        dta.Fill(cnx.Tables("Tabla"))
        DataGridView1.DataSource = cnx.Tables("Tabla")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim strPort As String
        Dim lngSpeed As Long
        Dim CuenReportex As Long
        Dim zz As String

        ' MsgBox returns a MsgBoxResult. Stored in the String zz it becomes "6" for Yes, which
        ' then compares equal to 6. Any other answer skips straight to closing the form.
        zz = MsgBox("Esta seguro que desea realizar el cierre " & Button1.Text, MsgBoxStyle.YesNo, "Confirmación")
        If zz = 6 Then

            ' After a branch prints, execution continues through the other model checks, which do
            ' not match, to the Parametros read and optional export below; the form closes at the end.
            If Impresora = "EPSON 1GEN" Then
                g_lngPort = -1
                strPort = Puerto
                lngSpeed = Velocidad
                ' Actualizando nuevo numero Serie de  impresora
                g_objIFiscal.SerialNumber = "00-0000000-000"

                ' Only a -1 result is treated as failure; it closes the form and leaves the
                ' handler before anything is printed.
                g_lngPort = g_objIFiscal.IF_OPEN(strPort, lngSpeed)

                If g_lngPort = -1 Then
                    MsgBox("Error en la Apertura del puerto")
                    Me.Close()
                    Exit Sub
                End If
                If Button1.Text = "Z" Then
                    g_objIFiscal.CIERREZ()
                    ' Printer failure, or a command rejected as unknown, with invalid data or in an
                    ' invalid state, stops here before any export.
                    If g_objIFiscal.IF_ERROR1(3) <> 0 Or g_objIFiscal.IF_ERROR2(4) <> 0 Or _
                       g_objIFiscal.IF_ERROR2(5) <> 0 Or g_objIFiscal.IF_ERROR2(6) <> 0 Then
                        ReportarError()
                        CuenReportex = g_objIFiscal.IF_CLOSE
                        Me.Close()
                        Exit Sub
                    End If
                Else
                    g_objIFiscal.CIERREX()
                End If
                ' The port is released here, but g_lngPort still holds the opened value, so the
                ' Closed handler calls IF_CLOSE again.
                CuenReportex = g_objIFiscal.IF_CLOSE


            End If


            If Impresora = "HASAR 1GEN" Then
                ' Local HASAR object for this block. It is fixed to model P441 over a serial port,
                ' using Puerto and Velocidad from Parametros.
                Dim hasar As FiscalPrinterLib.HASAR
                Try

                    hasar = New FiscalPrinterLib.HASAR()

                    hasar.Modelo = FiscalPrinterLib.ModelosDeImpresoras.MODELO_P441
                    hasar.Transporte = FiscalPrinterLib.TiposDeTransporte.PUERTO_SERIE
                    hasar.Puerto = Puerto
                    hasar.Baudios = Velocidad

                    ' Runs only after Modelo, Transporte, Puerto and Baudios are set. The
                    ' parameterless Catch takes any exception from detection or from the report,
                    ' shows a generic message, closes the form and skips the export.
                    hasar.AutodetectarControlador()

                    If Button1.Text = "Z" Then
                        hasar.ReporteZ()
                    Else
                        hasar.ReporteX()
                    End If

                Catch

                    MsgBox("Error en Impresión Fiscal", _
                           MsgBoxStyle.Critical, _
                           "ERROR conexión...")
                    Me.Close()
                    Exit Sub
                End Try
            End If

            ' Uses the class-level RG3561 object over the network address in IP. Logging, both
            ' timeouts, the connection and the version query all sit inside the Try. Any failure
            ' there shows the error code and message, closes the form and exits before a report is
            ' attempted.
            If Impresora = "HASAR 2GEN" Then
                Try
                    Cursor = Cursors.WaitCursor
                    hasar.archivoRegistro("DLL_IFH2G.log")
                    hasar.establecerTiempoDeEspera(30000)
                    hasar.establecerTiempoDeEsperaLecturaEscritura(35000)
                    hasar.conectar(IP, 300)
                    Cursor = Cursors.Arrow
                    Cursor = Cursors.WaitCursor
                    resp = hasar.ConsultarVersion()
                    Cursor = Cursors.Arrow
                Catch ex As Exception
                    Cursor = Cursors.Arrow
                    Dim sFrase As String

                    sFrase = "Código: " & vbTab & Err.Number & vbCrLf _
                           & "Mensaje: " & vbTab & Err.Description & vbCrLf _
                           & vbCrLf _
                           & "Luego de ACEPTAR ..." & vbCrLf _
                           & "Haga click en el botón TERMINAR ..."
                    MsgBox(sFrase, MsgBoxStyle.Critical, "ERROR conexión...")

                    Me.Close()
                    Exit Sub

                End Try

                ' CerrarJornadaFiscal runs outside the Try, so an exception from the closing
                ' itself is not handled in this method. The returned Z or X data is only held in
                ' locals.
                If Button1.Text = "Z" Then
                    Dim cerrada As hfl.argentina.HasarImpresoraFiscalRG3561.RespuestaCerrarJornadaFiscal = hasar.CerrarJornadaFiscal(hfl.argentina.HasarImpresoraFiscalRG3561.TipoReporte.REPORTE_Z)
                    Dim z As hfl.argentina.HasarImpresoraFiscalRG3561.CerrarJornadaFiscalZ = cerrada.Z
                Else
                    Dim cerrada As hfl.argentina.HasarImpresoraFiscalRG3561.RespuestaCerrarJornadaFiscal = hasar.CerrarJornadaFiscal(hfl.argentina.HasarImpresoraFiscalRG3561.TipoReporte.REPORTE_X)

                    Dim x As hfl.argentina.HasarImpresoraFiscalRG3561.CerrarJornadaFiscalX = cerrada.X
                End If
            End If


            ' Port and speed are set before Conectar. A nonzero code from Conectar is shown as a
            ' raw number, and the Sub returns without closing the form or running the export.
            ' A nonzero code from the closing is shown the same way and closes the form. The
            ' code from Desconectar is stored in retorno without being shown.
            If Impresora = "EPSON 2GEN" Then
                Dim AnswerW As New StringBuilder(MAX_ANSWER) 'Contiene la respuesta a una operación

                ConfigurarPuerto(Puerto)
                ConfigurarVelocidad(Velocidad)
                retorno = Conectar()

                If retorno <> 0 Then
                    MsgBox(retorno)
                    Exit Sub
                End If
                If Button1.Text = "Z" Then
                    retorno = ImprimirCierreZ()
                Else
                    retorno = ImprimirCierreX()

                End If
                If retorno <> 0 Then
                    Desconectar()
                    MsgBox(retorno)
                    Me.Close()
                    Exit Sub
                End If
                retorno = Desconectar()
            End If


            ' Parametros is read again for the mail settings. The export runs only for a Z and
            ' only when EnvioInfo is anything other than "NO", regardless of which printer branch
            ' ran. And evaluates both sides, so EnvioInfo is read even for an X.
            Dim ds As New DataSet
            Dim da As New OleDb.OleDbDataAdapter("Select * from Parametros", Conn)
            ds.Tables.Add("Tabla")
            da.Fill(ds.Tables("Tabla"))

            If ds.Tables("Tabla").Rows(0).Item("EnvioInfo").ToString <> "NO" And Button1.Text = "Z" Then
                Dim z As String
                ' The number the user types appears only in the second mail's subject. An empty
                ' answer is replaced with "-".
                z = InputBox("Ingrese el numero de Z")
                If z = "" Then
                    z = "-"
                End If
                ' The backslashes in MM\/dd\/yyyy force literal slashes instead of the culture's
                ' date separator, giving the month-first #...# literal that Access SQL expects.
                ' For example, month 3 day 5 becomes #03/05/ followed by the year and #. Only rows
                ' dated today are exported.
                Llenar("Select * from pagoventas where fecha = #" + Format(Date.Now, "MM\/dd\/yyyy") + "#")

                ' The old workbook is removed first so that SaveAs writes a fresh file. Nothing
                ' creates c:\descargas, so the folder must already exist or SaveAs fails.
                If IO.File.Exists("c:\descargas\ventas.xlsx") = True Then
                    My.Computer.FileSystem.DeleteFile("c:\descargas\ventas.xlsx")
                End If
                Dim a As Integer = 1
                Dim oExcel As New Microsoft.Office.Interop.Excel.Application
                Dim oBooK As Microsoft.Office.Interop.Excel.Workbook
                Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet
                oBooK = oExcel.Workbooks.Add
                oSheet = oBooK.Worksheets.Item(1)
                Dim jj As Integer = DataGridView1.Columns.Count
                Dim FOR1 As Integer = DataGridView1.Rows.Count - 1
                Dim row1 As Integer
                Dim Column1 As Integer

                ' Trace: when row1 is 0, column headers go to sheet row 1, a becomes 2, data goes
                ' to row 2, and then a becomes 3. When row1 is 1, data goes to row 3, so N grid
                ' rows fill sheet rows 2 to N+1. Every value is written as text, and DBNull cells
                ' become empty strings. With zero rows the loop never runs and even the headers
                ' are left out.
                Try
                    For row1 = 0 To FOR1
                        For Column1 = 0 To DataGridView1.Columns.Count - 1
                            ' agrego encabezado, insertar titulos, nombres de columnas
                            If row1 = 0 Then
                                a = 1
                                oSheet.Cells(a, Column1 + 1) = DataGridView1.Columns.Item(Column1).HeaderText
                                a = 2
                            End If
                            oSheet.Cells(a, Column1 + 1) = DataGridView1.Rows.Item(row1).Cells(Column1).Value.ToString
                        Next
                        a = a + 1
                    Next

                    ' The workbook is saved and Excel is quit before EnviarCorreo2 runs, so the
                    ' attachment is complete and no longer held by Excel.
                    oBooK.SaveAs("c:\descargas\ventas.xlsx")
                Finally
                    ' Closing without saving again also ends Excel when the export failed.
                    oBooK.Close(False)
                    oExcel.Quit()
                End Try
                ' The sales workbook is sent before the cash query replaces the grid, so each mail
                ' carries a single attachment. Settings are read from the mailn, mailc, EnvioInfo
                ' and mailm columns, and Licencia is appended to the text.
                Dim enviado As Boolean = Correo.EnviarCorreo2(ds.Tables("Tabla").Rows(0).Item("mailn").ToString, ds.Tables("Tabla").Rows(0).Item("mailc").ToString, "Envio Automatico DrateZo", "Ventas del dia " + Date.Now.ToShortDateString + " " + ds.Tables("Tabla").Rows(0).Item("Licencia").ToString, ds.Tables("Tabla").Rows(0).Item("EnvioInfo").ToString, "c:\descargas\ventas.xlsx", True, ds.Tables("Tabla").Rows(0).Item("mailm").ToString)

                ' Same export pattern for the Caja table. The row counter and the Excel objects
                ' are set again because the first Excel instance has already quit.
                Llenar("Select * from Caja where fecha = #" + Format(Date.Now, "MM\/dd\/yyyy") + "#")

                If IO.File.Exists("c:\descargas\Caja.xlsx") = True Then
                    My.Computer.FileSystem.DeleteFile("c:\descargas\Caja.xlsx")
                End If
                a = 1
                oExcel = New Microsoft.Office.Interop.Excel.Application
                oBooK = oExcel.Workbooks.Add
                oSheet = oBooK.Worksheets.Item(1)
                jj = DataGridView1.Columns.Count
                FOR1 = DataGridView1.Rows.Count - 1
                Try
                    For row1 = 0 To FOR1
                        For Column1 = 0 To DataGridView1.Columns.Count - 1
                            ' agrego encabezado, insertar titulos, nombres de columnas
                            If row1 = 0 Then
                                a = 1
                                oSheet.Cells(a, Column1 + 1) = DataGridView1.Columns.Item(Column1).HeaderText
                                a = 2
                            End If
                            oSheet.Cells(a, Column1 + 1) = DataGridView1.Rows.Item(row1).Cells(Column1).Value.ToString
                        Next
                        a = a + 1
                    Next

                    oBooK.SaveAs("c:\descargas\Caja.xlsx")
                Finally
                    ' Closing without saving again also ends Excel when the export failed.
                    oBooK.Close(False)
                    oExcel.Quit()
                End Try

                enviado = Correo.EnviarCorreo2(ds.Tables("Tabla").Rows(0).Item("mailn").ToString, ds.Tables("Tabla").Rows(0).Item("mailc").ToString, "Envio Automatico DrateZo. Cierre Z numero " + z, "Caja del dia " + Date.Now.ToShortDateString + " " + ds.Tables("Tabla").Rows(0).Item("Licencia").ToString, ds.Tables("Tabla").Rows(0).Item("EnvioInfo").ToString, "c:\descargas\Caja.xlsx", True, ds.Tables("Tabla").Rows(0).Item("mailm").ToString) And enviado


                ' Nothing in this handler catches exceptions from the queries or Excel, so any
                ' failure there escapes before this message is shown. A failed mail shows its own
                ' error, and then this message is not shown.
                If enviado Then
                    MsgBox("Envío de información correcto")
                End If

            End If
            Me.Close()

        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Because g_lngPort starts at 0, IF_CLOSE is called here for every printer model, including
    ''' ones that never opened the EPSON 1GEN port. It is skipped only when IF_OPEN returned -1.
    ''' </summary>
    Private Sub CierreZ_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        Dim H As Long
        If g_lngPort <> -1 Then
            H = g_objIFiscal.IF_CLOSE()
        End If

    End Sub

    ''' <summary>
    ''' Works only for HASAR 1GEN; other models do nothing. It sets the printer's clock from the PC
    ''' time. FH is assigned from the text form of Now, so fractional seconds are dropped.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Impresora = "HASAR 1GEN" Then
            Dim FH As New Date
            FH = DateTime.Now.ToString

            Try

                Dim hasar As New FiscalPrinterLib.HASAR()
                hasar.Modelo = FiscalPrinterLib.ModelosDeImpresoras.MODELO_P441
                hasar.Transporte = FiscalPrinterLib.TiposDeTransporte.PUERTO_SERIE
                hasar.Puerto = Puerto
                hasar.Baudios = Velocidad
                hasar.AutodetectarControlador()

                ' FechaHoraFiscal receives twelve characters: the date as yyMMdd followed by the
                ' time as HHmmss. Any exception from detection or this assignment goes to the
                ' Catch, which shows a generic error and closes the form.
                hasar.FechaHoraFiscal = FH.ToString("yyMMdd") & FH.ToString("HHmmss")

                Me.Close()
            Catch
                MsgBox("Error en Impresión Fiscal", _
                           MsgBoxStyle.Critical, _
                           "ERROR conexión...")
                Me.Close()
                Exit Sub
            End Try
        End If
    End Sub
End Class
