' Declares, as part of the BuscarVentas form, the native entry points of EpsonFiscalInterface.dll,
' the integer codes those calls take, and a few connection-related fields. Every entry point
' returns an Int32 status. Text results come back in a caller-sized StringBuilder plus a maximum
' length, some numbers come back through ByRef Int32, and raw command replies come back through an
' IntPtr buffer. Amounts, quantities, prices, dates and paths travel as String, while every
' category argument is an Int32 from the Const blocks, so those values must match what the DLL
' expects. Declare binds lazily, so a missing DLL or export only fails at its first call.
Imports System.Data.OleDb
Imports ClosedXML.Excel
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.Data.Odbc
Imports System.Text
Imports FiscalNET
Imports Gma.QrCodeNet.Encoding
Imports Gma.QrCodeNet.Encoding.Windows.Render
Imports System.Security.Cryptography.X509Certificates
Imports Newtonsoft.Json


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BuscarVentas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A Declare with no Ansi, Unicode or Auto modifier defaults to Ansi, so every String argument
    ''' below is converted to the system ANSI code page. Because no Alias is given, each function
    ''' name is also the export name, and renaming any of these Declare names breaks binding at call
    ''' time.
    ''' </summary>
    Private Declare Function ConfigurarVelocidad Lib "EpsonFiscalInterface.dll" (ByVal velocidad As Int32) As Int32
    Private Declare Function ConfigurarPuerto Lib "EpsonFiscalInterface.dll" (ByVal puerto As String) As Int32
    ''' <summary>
    ''' Conectar takes no arguments, so through these declarations the port and speed set earlier
    ''' with ConfigurarPuerto and ConfigurarVelocidad are the only connection settings the DLL
    ''' receives.
    ''' </summary>
    Private Declare Function Conectar Lib "EpsonFiscalInterface.dll" () As Int32
    Private Declare Function Desconectar Lib "EpsonFiscalInterface.dll" () As Int32
    Private Declare Function Cancelar Lib "EpsonFiscalInterface.dll" () As Int32
    ''' <summary>
    ''' A .NET Boolean in a Declare is marshaled by default as a 4-byte Win32 BOOL, so True arrives
    ''' as a nonzero int.
    ''' </summary>
    Private Declare Function ComenzarLog Lib "EpsonFiscalInterface.dll" (ByVal incluir_tramas_bajo_nivel As Boolean) As Int32
    Private Declare Function DetenerLog Lib "EpsonFiscalInterface.dll" () As Int32
    Private Declare Function PausarLog Lib "EpsonFiscalInterface.dll" () As Int32
    Private Declare Function ReanudarLog Lib "EpsonFiscalInterface.dll" () As Int32
    ''' <summary>
    ''' Returns a bare error number; ConsultarDescripcionDeError below turns that number into text.
    ''' </summary>
    Private Declare Function ConsultarUltimoError Lib "EpsonFiscalInterface.dll" () As Int32
    ''' <summary>
    ''' A StringBuilder passed ByVal is marshaled as an in/out native buffer sized to its capacity.
    ''' respuesta_largo_maximo must not exceed that capacity: for example, New StringBuilder(500)
    ''' paired with 500 is within bounds.
    ''' </summary>
    Private Declare Function ConsultarDescripcionDeError Lib "EpsonFiscalInterface.dll" (ByVal nro_error As Int32, ByVal respuesta As StringBuilder, ByVal respuesta_largo_maximo As Int32) As Int32
    ''' <summary>
    ''' Returns version information twice over, as text in respuesta and as the two integers mayor
    ''' and menor written back by reference.
    ''' </summary>
    Private Declare Function ConsultarVersionDll Lib "EpsonFiscalInterface.dll" (ByVal respuesta As StringBuilder, ByVal respuesta_largo_maximo As Int32, ByRef mayor As Int32, ByRef menor As Int32) As Int32
    Private Declare Function ConsultarVersionEquipo Lib "EpsonFiscalInterface.dll" (ByVal respuesta As StringBuilder, ByVal respuesta_largo_maximo As Int32, ByRef mayor As Int32, ByRef menor As Int32) As Int32
    Private Declare Function ConsultarNumeroPuntoDeVenta Lib "EpsonFiscalInterface.dll" (ByVal respuesta As StringBuilder, ByVal respuesta_largo_maximo As Int32) As Int32
    ''' <summary>
    ''' tipo_de_comprobante is a String here, unlike the Int32 comprobante ids below, so those
    ''' constants must be converted to text before being passed.
    ''' </summary>
    Private Declare Function ConsultarNumeroComprobanteUltimo Lib "EpsonFiscalInterface.dll" (ByVal tipo_de_comprobante As String, ByVal respuesta As StringBuilder, ByVal respuesta_largo_maximo As Int32) As Int32
    Private Declare Function ConsultarNumeroComprobanteActual Lib "EpsonFiscalInterface.dll" (ByVal respuesta As StringBuilder, ByVal respuesta_largo_maximo As Int32) As Int32
    Private Declare Function ConsultarTipoComprobanteActual Lib "EpsonFiscalInterface.dll" (ByVal respuesta As StringBuilder, ByVal respuesta_largo_maximo As Int32) As Int32
    Private Declare Function ConsultarSubTotalBrutoComprobanteActual Lib "EpsonFiscalInterface.dll" (ByVal respuesta As StringBuilder, ByVal respuesta_largo_maximo As Int32) As Int32
    Private Declare Function ConsultarSubTotalNetoComprobanteActual Lib "EpsonFiscalInterface.dll" (ByVal respuesta As StringBuilder, ByVal respuesta_largo_maximo As Int32) As Int32
    ''' <summary>
    ''' id_consulta is a plain Int32 and the answer is written back by reference into respuesta. Any
    ''' of the status-query codes declared near the end can be passed without conversion.
    ''' </summary>
    Private Declare Function ConsultarEstado Lib "EpsonFiscalInterface.dll" (ByVal id_consulta As Int32, ByRef respuesta As Int32) As Int32
    ''' <summary>
    ''' Header and tail lines are addressed by an Int32 line number. Each setter has a matching
    ''' Consultar function that reads the same numbered line back into a buffer.
    ''' </summary>
    Private Declare Function EstablecerEncabezado Lib "EpsonFiscalInterface.dll" (ByVal numero_encabezado As Int32, ByVal descripcion As String) As Int32
    Private Declare Function ConsultarEncabezado Lib "EpsonFiscalInterface.dll" (ByVal numero_encabezado As Int32, ByVal respuesta As StringBuilder, ByVal respuesta_largo_maximo As Int32) As Int32
    Private Declare Function EstablecerCola Lib "EpsonFiscalInterface.dll" (ByVal numero_cola As Int32, ByVal descripcion As String) As Int32
    Private Declare Function ConsultarCola Lib "EpsonFiscalInterface.dll" (ByVal numero_cola As Int32, ByVal respuesta As StringBuilder, ByVal respuesta_largo_maximo As Int32) As Int32
    ''' <summary>
    ''' The date and time travel as a String, so their text format is entirely the caller's
    ''' responsibility; marshaling does not convert a DateTime.
    ''' </summary>
    Private Declare Function EstablecerFechaHora Lib "EpsonFiscalInterface.dll" (ByVal fecha_hora As String) As Int32
    Private Declare Function ConsultarFechaHora Lib "EpsonFiscalInterface.dll" (ByVal respuesta As StringBuilder, ByVal respuesta_largo_maximo As Int32) As Int32
    ''' <summary>
    ''' id_modificador takes one of the 500/501 audit constants. The range desde to hasta is passed
    ''' as two strings.
    ''' </summary>
    Private Declare Function ImprimirAuditoria Lib "EpsonFiscalInterface.dll" (ByVal id_modificador As Int32, ByVal desde As String, ByVal hasta As String) As Int32
    ''' <summary>
    ''' The download functions write to a caller-supplied path. ConfimarDescarga must keep this
    ''' exact spelling, because the name is the export being bound.
    ''' </summary>
    Private Declare Function Descargar Lib "EpsonFiscalInterface.dll" (ByVal desde As String, ByVal hasta As String, ByVal path As String) As Int32
    Private Declare Function DescargarPeriodoPendiente Lib "EpsonFiscalInterface.dll" (ByVal path As String) As Int32
    Private Declare Function ConfimarDescarga Lib "EpsonFiscalInterface.dll" (ByVal hasta As String) As Int32
    ''' <summary>
    ''' This parameter has no ByVal keyword, but ByVal is the Visual Basic default, so this buffer
    ''' is marshaled exactly like the others.
    ''' </summary>
    Private Declare Function ConsultarFechaPrimerJornadaPendiente Lib "EpsonFiscalInterface.dll" (respuesta_periodo_pendiente As StringBuilder, ByVal respuesta_periodo_pendiente_largo_maximo As Int32) As Int32
    ''' <summary>
    ''' Takes eight positional arguments; only order and types matter for marshaling, not parameter
    ''' names. For a DNI holder who is a final consumer, the ids would be ID_TIPO_DOCUMENTO_DNI (1)
    ''' and ID_RESPONSABILIDAD_IVA_CONSUMIDOR_FINAL (5).
    ''' </summary>
    Private Declare Function CargarDatosCliente Lib "EpsonFiscalInterface.dll" (ByVal nombre_o_razon_social1 As String, ByVal nombre_o_razon_social2 As String, ByVal domicilio1 As String, ByVal domicilio2 As String, ByVal domicilio3 As String, ByVal id_tipo_documento As Int32, ByVal numero_documento As String, ByVal id_responsabilidad_iva As Int32) As Int32
    Private Declare Function CargarComprobanteAsociado Lib "EpsonFiscalInterface.dll" (ByVal descripcion As String) As Int32
    ''' <summary>
    ''' Takes a single Int32. For example, ID_TIPO_COMPROBANTE_TIQUE_FACTURA passes 2.
    ''' </summary>
    Private Declare Function AbrirComprobante Lib "EpsonFiscalInterface.dll" (ByVal id_tipo_documento As Int32) As Int32
    Private Declare Function CargarTextoExtra Lib "EpsonFiscalInterface.dll" (ByVal descripcion As String) As Int32
    ''' <summary>
    ''' Eleven arguments. The quantity, price and ii_valor arguments are text. id_tasa_iva, ii_id,
    ''' id_codigo and codigo_unidad_medida take the tax-rate, internal-tax, code-kind and
    ''' unit-of-measure constants respectively.
    ''' </summary>
    Private Declare Function ImprimirItem Lib "EpsonFiscalInterface.dll" (ByVal id_modificador As Int32, ByVal descripcion As String, ByVal cantidad As String, ByVal precio As String, ByVal id_tasa_iva As Int32, ByVal ii_id As Int32, ByVal ii_valor As String, ByVal id_codigo As Int32, ByVal codigo As String, ByVal codigo_unidad_matrix As String, ByVal codigo_unidad_medida As Int32) As Int32
    Private Declare Function ImprimirTextoLibre Lib "EpsonFiscalInterface.dll" (ByVal descripcion As String) As Int32
    ''' <summary>
    ''' id_modificador takes the 400 to 402 adjustment constants, and the amount is a String.
    ''' </summary>
    Private Declare Function CargarAjuste Lib "EpsonFiscalInterface.dll" (ByVal id_modificador As Int32, ByVal descripcion As String, ByVal monto As String, ByVal id_tasa_iva As Int32, ByVal codigo_interno As String) As Int32
    ''' <summary>
    ''' codigo_otros_tributos takes the 1 to 9 or 99 codes declared below.
    ''' </summary>
    Private Declare Function CargarOtrosTributos Lib "EpsonFiscalInterface.dll" (ByVal codigo_otros_tributos As Int32, ByVal descripcion As String, ByVal monto As String, ByVal id_tasa_iva As Int32) As Int32
    ''' <summary>
    ''' The accented parameter name descripción_cupones has no effect on binding, since arguments
    ''' are marshaled by position. codigo_forma_pago takes the 1 to 24 or 99 payment codes.
    ''' </summary>
    Private Declare Function CargarPago Lib "EpsonFiscalInterface.dll" (ByVal id_modificador As Int32, ByVal codigo_forma_pago As Int32, ByVal cantidad_cuotas As Int32, ByVal monto As String, ByVal descripción_cupones As String, ByVal descripcion As String, ByVal descripcion_extra1 As String, ByVal descripcion_extra2 As String) As Int32
    Private Declare Function ImprimirSubtotal Lib "EpsonFiscalInterface.dll" () As Int32
    ''' <summary>
    ''' CerrarComprobante and the two closing reports take no arguments, so they act only on the
    ''' DLL's current state.
    ''' </summary>
    Private Declare Function CerrarComprobante Lib "EpsonFiscalInterface.dll" () As Int32
    Private Declare Function ImprimirCierreX Lib "EpsonFiscalInterface.dll" () As Int32
    Private Declare Function ImprimirCierreZ Lib "EpsonFiscalInterface.dll" () As Int32
    ''' <summary>
    ''' Only a file path crosses the boundary here; the DLL itself reads the logo file.
    ''' </summary>
    Private Declare Function CargarLogo Lib "EpsonFiscalInterface.dll" (ByVal path As String) As Int32
    Private Declare Function EliminarLogo Lib "EpsonFiscalInterface.dll" () As Int32
    ''' <summary>
    ''' Sends a raw command string. MAX_COMMAND (1000) is the command-size constant defined below.
    ''' </summary>
    Private Declare Function EnviarComando Lib "EpsonFiscalInterface.dll" (ByVal comando As String) As Int32
    ''' <summary>
    ''' The reply buffer is an IntPtr, so the caller must allocate native memory of at least
    ''' largo_buffer_salida bytes (for example with Marshal.AllocHGlobal) and free it afterward. The
    ''' byte count actually written comes back in largo_final_buffer_salida.
    ''' </summary>
    Private Declare Function ObtenerRespuesta Lib "EpsonFiscalInterface.dll" (ByVal buffer_salida As IntPtr, ByVal largo_buffer_salida As Int32, ByRef largo_final_buffer_salida As Int32) As Int32
    Private Declare Function ObtenerCodigoRetorno Lib "EpsonFiscalInterface.dll" () As Int32
    Private Declare Function ObtenerEstadoFiscal Lib "EpsonFiscalInterface.dll" () As Int32
    Private Declare Function ObtenerEstadoImpresora Lib "EpsonFiscalInterface.dll" () As Int32
    ''' <summary>
    ''' Returns the number of extended-reply fields. ObtenerRespuestaExtendida then reads one field
    ''' per numero_campo into a caller-owned native buffer, following the same IntPtr rules as
    ''' ObtenerRespuesta.
    ''' </summary>
    Private Declare Function ObtenerCantidadCamposRespuestaExtendida Lib "EpsonFiscalInterface.dll" () As Int32
    Private Declare Function ObtenerRespuestaExtendida Lib "EpsonFiscalInterface.dll" (ByVal numero_campo As Int32, ByVal buffer_salida As IntPtr, ByVal largo_buffer_salida As Int32, ByRef largo_final_buffer_salida As Int32) As Int32

    'Constantes EPSON
    Const ERROR_NINGUNO As Int32 = 0

    ''' <summary>
    ''' Comprobante ids fall in three groups, 1 to 4, 21 to 22 and 51 to 55. No other values are
    ''' named.
    ''' </summary>
    Const ID_TIPO_COMPROBANTE_TIQUET As Int32 = 1
    Const ID_TIPO_COMPROBANTE_TIQUE_FACTURA As Int32 = 2
    Const ID_TIPO_COMPROBANTE_TIQUE_NOTA_DE_CREDITO As Int32 = 3
    Const ID_TIPO_COMPROBANTE_TIQUE_NOTA_DE_DEBITO As Int32 = 4
    Const ID_TIPO_COMPROBANTE_DNFH_GENERIC As Int32 = 21
    Const ID_TIPO_COMPROBANTE_DNFH_INTERNAL_USE As Int32 = 22
    Const ID_TIPO_COMPROBANTE_DNFH_VALORIZADO_REMITO_R As Int32 = 51
    Const ID_TIPO_COMPROBANTE_DNFH_VALORIZADO_REMITO_X As Int32 = 52
    Const ID_TIPO_COMPROBANTE_DNFH_VALORIZADO_RECIBO_X As Int32 = 53
    Const ID_TIPO_COMPROBANTE_DNFH_VALORIZADO_PRESUPUESTO_X As Int32 = 54
    Const ID_TIPO_COMPROBANTE_DNFH_VALORIZADO_DONACION As Int32 = 55

    ''' <summary>
    ''' Document-type ids run consecutively from 0 to 7.
    ''' </summary>
    Const ID_TIPO_DOCUMENTO_NINGUNO As Int32 = 0
    Const ID_TIPO_DOCUMENTO_DNI As Int32 = 1
    Const ID_TIPO_DOCUMENTO_CUIL As Int32 = 2
    Const ID_TIPO_DOCUMENTO_CUIT As Int32 = 3
    Const ID_TIPO_DOCUMENTO_CEDULA_IDENTIDAD As Int32 = 4
    Const ID_TIPO_DOCUMENTO_PASAPORTE As Int32 = 5
    Const ID_TIPO_DOCUMENTO_LIB_CIVICA As Int32 = 6
    Const ID_TIPO_DOCUMENTO_LIB_ENROLAMIENTO As Int32 = 7

    ''' <summary>
    ''' The value 2 is skipped, so no named responsibility maps to it.
    ''' </summary>
    Const ID_RESPONSABILIDAD_IVA_NINGUNO As Int32 = 0
    Const ID_RESPONSABILIDAD_IVA_RESPONSABLE_INSCRIPTO As Int32 = 1
    Const ID_RESPONSABILIDAD_IVA_NO_RESPONSABLE As Int32 = 3
    Const ID_RESPONSABILIDAD_IVA_MONOTRIBUTISTA As Int32 = 4
    Const ID_RESPONSABILIDAD_IVA_CONSUMIDOR_FINAL As Int32 = 5
    Const ID_RESPONSABILIDAD_IVA_EXENTO As Int32 = 6
    Const ID_RESPONSABILIDAD_IVA_NO_CATEGORIZADO As Int32 = 7
    Const ID_RESPONSABILIDAD_IVA_MONOTRIBUTISTA_SOCIAL As Int32 = 8
    Const ID_RESPONSABILIDAD_IVA_CONTRIBUYENTE_EVENTUAL As Int32 = 9
    Const ID_RESPONSABILIDAD_IVA_CONTRIBUYENTE_EVENTUAL_SOCIAL As Int32 = 10
    Const ID_RESPONSABILIDAD_IVA_MONOTRIBUTO_INDEPENDIENTE_PROMOVIDO As Int32 = 11

    ''' <summary>
    ''' Each ANULAR code is its AGREGAR code plus one, so even values add and odd values cancel
    ''' across 200 to 211.
    ''' </summary>
    Const ID_MODIFICADOR_AGREGAR_ITEM As Int32 = 200
    Const ID_MODIFICADOR_ANULAR_ITEM As Int32 = 201
    Const ID_MODIFICADOR_AGREGAR_ITEM_RETORNO_ENVASES As Int32 = 202
    Const ID_MODIFICADOR_ANULAR_ITEM_RETORNO_ENVASES As Int32 = 203
    Const ID_MODIFICADOR_AGREGAR_ITEM_BONIFICACION As Int32 = 204
    Const ID_MODIFICADOR_ANULAR_ITEM_BONIFICACION As Int32 = 205
    Const ID_MODIFICADOR_AGREGAR_ITEM_DESCUENTO As Int32 = 206
    Const ID_MODIFICADOR_ANULAR_ITEM_DESCUENTO As Int32 = 207
    Const ID_MODIFICADOR_AGREGAR_ITEM_ANTICIPO As Int32 = 208
    Const ID_MODIFICADOR_ANULAR_ITEM_ANTICIPO As Int32 = 209
    Const ID_MODIFICADOR_AGREGAR_ITEM_DESCUENTO_ANTICIPO As Int32 = 210
    Const ID_MODIFICADOR_ANULAR_ITEM_DESCUENTO_ANTICIPO As Int32 = 211

    ''' <summary>
    ''' Adjustment modifiers for CargarAjuste occupy 400 to 402, separate from the item range.
    ''' </summary>
    Const ID_MODIFICADOR_DESCUENTO As Int32 = 400
    Const ID_MODIFICADOR_AJUSTE As Int32 = 401
    Const ID_MODIFICADOR_AJUSTE_NEGATIVO As Int32 = 402

    ''' <summary>
    ''' Audit modifiers for ImprimirAuditoria: 500 for detailed and 501 for summarized.
    ''' </summary>
    Const ID_MODIFICADOR_AUDITORIA_DETALLADA As Int32 = 500
    Const ID_MODIFICADOR_AUDITORIA_RESUMIDA As Int32 = 501

    ''' <summary>
    ''' These repeat the values 200 and 201 of ID_MODIFICADOR_AGREGAR_ITEM and
    ''' ID_MODIFICADOR_ANULAR_ITEM, so the two names are interchangeable at any call site.
    ''' </summary>
    Const ID_MODIFICADOR_AGREGAR As Int32 = 200
    Const ID_MODIFICADOR_ANULAR As Int32 = 201

    ''' <summary>
    ''' The ids are not the rates themselves: 21 percent is sent as 5, and 10.5 percent as 4. The
    ''' values 2 and 3 are not named.
    ''' </summary>
    Const ID_TASA_IVA_NINGUNO As Int32 = 0
    Const ID_TASA_IVA_EXENTO As Int32 = 1
    Const ID_TASA_IVA_10_50 As Int32 = 4
    Const ID_TASA_IVA_21_00 As Int32 = 5

    ''' <summary>
    ''' Internal-tax kinds for the ii_id argument of ImprimirItem.
    ''' </summary>
    Const ID_IMPUESTO_NINGUNO As Int32 = 0
    Const ID_IMPUESTO_INTERNO_FIJO As Int32 = 1
    Const ID_IMPUESTO_INTERNO_PORCENTUAL As Int32 = 2

    ''' <summary>
    ''' Code kinds for the id_codigo argument of ImprimirItem, which selects how the codigo text is
    ''' interpreted.
    ''' </summary>
    Const ID_CODIGO_INTERNO As Int32 = 1
    Const ID_CODIGO_MATRIX As Int32 = 2

    ''' <summary>
    ''' Unit-of-measure codes have gaps: 6, 38 to 40, 42 to 46 and 56 to 60 have no constant.
    ''' </summary>
    Const AFIP_CODIGO_UNIDAD_MEDIDA_SIN_DESCRIPCION As Int32 = 0
    Const AFIP_CODIGO_UNIDAD_MEDIDA_KILOGRAMO As Int32 = 1
    Const AFIP_CODIGO_UNIDAD_MEDIDA_METROS As Int32 = 2
    Const AFIP_CODIGO_UNIDAD_MEDIDA_METRO_CUADRADO As Int32 = 3
    Const AFIP_CODIGO_UNIDAD_MEDIDA_METRO_CUBICO As Int32 = 4
    Const AFIP_CODIGO_UNIDAD_MEDIDA_LITROS As Int32 = 5
    Const AFIP_CODIGO_UNIDAD_MEDIDA_UNIDAD As Int32 = 7
    Const AFIP_CODIGO_UNIDAD_MEDIDA_PAR As Int32 = 8
    Const AFIP_CODIGO_UNIDAD_MEDIDA_DOCENA As Int32 = 9
    Const AFIP_CODIGO_UNIDAD_MEDIDA_QUILATE As Int32 = 10
    Const AFIP_CODIGO_UNIDAD_MEDIDA_MILLAR As Int32 = 11
    Const AFIP_CODIGO_UNIDAD_MEDIDA_MEGA_U_INTER_ACT_ANTIB As Int32 = 12
    Const AFIP_CODIGO_UNIDAD_MEDIDA_UNIDAD_INT_ACT_INMUNG As Int32 = 13
    Const AFIP_CODIGO_UNIDAD_MEDIDA_GRAMO As Int32 = 14
    Const AFIP_CODIGO_UNIDAD_MEDIDA_MILIMETRO As Int32 = 15
    Const AFIP_CODIGO_UNIDAD_MEDIDA_MILIMETRO_CUBICO As Int32 = 16
    Const AFIP_CODIGO_UNIDAD_MEDIDA_KILOMETRO As Int32 = 17
    Const AFIP_CODIGO_UNIDAD_MEDIDA_HECTOLITRO As Int32 = 18
    Const AFIP_CODIGO_UNIDAD_MEDIDA_MEGA_UNIDAD_INT_ACT_INMUNG As Int32 = 19
    Const AFIP_CODIGO_UNIDAD_MEDIDA_CENTIMETRO As Int32 = 20
    Const AFIP_CODIGO_UNIDAD_MEDIDA_KILOGRAMO_ACTIVO As Int32 = 21
    Const AFIP_CODIGO_UNIDAD_MEDIDA_GRAMO_ACTIVO As Int32 = 22
    Const AFIP_CODIGO_UNIDAD_MEDIDA_GRAMO_BASE As Int32 = 23
    Const AFIP_CODIGO_UNIDAD_MEDIDA_UIACTHOR As Int32 = 24
    Const AFIP_CODIGO_UNIDAD_MEDIDA_JGO_PQT_MAZO_NAIPES As Int32 = 25
    Const AFIP_CODIGO_UNIDAD_MEDIDA_MUIACTHOR As Int32 = 26
    Const AFIP_CODIGO_UNIDAD_MEDIDA_CENTIMETRO_CUBICO As Int32 = 27
    Const AFIP_CODIGO_UNIDAD_MEDIDA_UIACTANT As Int32 = 28
    Const AFIP_CODIGO_UNIDAD_MEDIDA_TONELADA As Int32 = 29
    Const AFIP_CODIGO_UNIDAD_MEDIDA_DECAMETRO_CUBICO As Int32 = 30
    Const AFIP_CODIGO_UNIDAD_MEDIDA_HECTOMETRO_CUBICO As Int32 = 31
    Const AFIP_CODIGO_UNIDAD_MEDIDA_KILOMETRO_CUBICO As Int32 = 32
    Const AFIP_CODIGO_UNIDAD_MEDIDA_MICROGRAMO As Int32 = 33
    Const AFIP_CODIGO_UNIDAD_MEDIDA_NANOGRAMO As Int32 = 34
    Const AFIP_CODIGO_UNIDAD_MEDIDA_PICOGRAMO As Int32 = 35
    Const AFIP_CODIGO_UNIDAD_MEDIDA_MUIACTANT As Int32 = 36
    Const AFIP_CODIGO_UNIDAD_MEDIDA_UIACTIG As Int32 = 37
    Const AFIP_CODIGO_UNIDAD_MEDIDA_MILIGRAMO As Int32 = 41
    Const AFIP_CODIGO_UNIDAD_MEDIDA_MILILITRO As Int32 = 47
    Const AFIP_CODIGO_UNIDAD_MEDIDA_CURIE As Int32 = 48
    Const AFIP_CODIGO_UNIDAD_MEDIDA_MILICURIE As Int32 = 49
    Const AFIP_CODIGO_UNIDAD_MEDIDA_MICROCURIE As Int32 = 50
    Const AFIP_CODIGO_UNIDAD_MEDIDA_U_INTER_ACT_HORMONAL As Int32 = 51
    Const AFIP_CODIGO_UNIDAD_MEDIDA_MEGA_U_INTER_ACT_HORMONAL As Int32 = 52
    Const AFIP_CODIGO_UNIDAD_MEDIDA_KILOGRAMO_BASE As Int32 = 53
    Const AFIP_CODIGO_UNIDAD_MEDIDA_GRUESA As Int32 = 54
    Const AFIP_CODIGO_UNIDAD_MEDIDA_MUIACTIG As Int32 = 55
    Const AFIP_CODIGO_UNIDAD_MEDIDA_KILOGRAMO_BRUTO As Int32 = 61
    Const AFIP_CODIGO_UNIDAD_MEDIDA_PACK As Int32 = 62
    Const AFIP_CODIGO_UNIDAD_MEDIDA_HORMA As Int32 = 63

    ''' <summary>
    ''' Other-tax codes run from 1 to 9, with 99 as a catch-all.
    ''' </summary>
    Const AFIP_CODIGO_OTROS_TRIBUTOS_IMPUESTOS_NACIONALES As Int32 = 1
    Const AFIP_CODIGO_OTROS_TRIBUTOS_IMPUESTOS_PROVINCIAL As Int32 = 2
    Const AFIP_CODIGO_OTROS_TRIBUTOS_IMPUESTO_MUNICIPAL As Int32 = 3
    Const AFIP_CODIGO_OTROS_TRIBUTOS_IMPUESTO_INTERNOS As Int32 = 4
    Const AFIP_CODIGO_OTROS_TRIBUTOS_INGRESOS_BRUTOS As Int32 = 5
    Const AFIP_CODIGO_OTROS_TRIBUTOS_PERCEPCION_DE_IVA As Int32 = 6
    Const AFIP_CODIGO_OTROS_TRIBUTOS_PERCEPCION_DE_INGRESOS_BRUTOS As Int32 = 7
    Const AFIP_CODIGO_OTROS_TRIBUTOS_PERCEPCION_POR_IMPUESTOS_MUNICIPALES As Int32 = 8
    Const AFIP_CODIGO_OTROS_TRIBUTOS_OTRAS_PERCEPCIONES As Int32 = 9
    Const AFIP_CODIGO_OTROS_TRIBUTOS_OTROS As Int32 = 99

    ''' <summary>
    ''' Payment-form codes run from 1 to 24, with 99 as a catch-all.
    ''' </summary>
    Const AFIP_CODIGO_FORMA_DE_PAGO_CARTA_DE_CREDITO_DOCUMENTARIO As Int32 = 1
    Const AFIP_CODIGO_FORMA_DE_PAGO_CARTAS_DE_CREDITO_SIMPLE As Int32 = 2
    Const AFIP_CODIGO_FORMA_DE_PAGO_CHEQUE As Int32 = 3
    Const AFIP_CODIGO_FORMA_DE_PAGO_CHEQUES_CANCELATORIOS As Int32 = 4
    Const AFIP_CODIGO_FORMA_DE_PAGO_CREDITO_DOCUMENTARIO As Int32 = 5
    Const AFIP_CODIGO_FORMA_DE_PAGO_CUENTA_CORRIENTE As Int32 = 6
    Const AFIP_CODIGO_FORMA_DE_PAGO_DEPOSITO As Int32 = 7
    Const AFIP_CODIGO_FORMA_DE_PAGO_EFECTIVO As Int32 = 8
    Const AFIP_CODIGO_FORMA_DE_PAGO_ENDOSO_DE_CHEQUE As Int32 = 9
    Const AFIP_CODIGO_FORMA_DE_PAGO_FACTURA_DE_CREDITO As Int32 = 10
    Const AFIP_CODIGO_FORMA_DE_PAGO_GARANTIAS_BANCARIAS As Int32 = 11
    Const AFIP_CODIGO_FORMA_DE_PAGO_GIROS As Int32 = 12
    Const AFIP_CODIGO_FORMA_DE_PAGO_LETRAS_DE_CAMBIO As Int32 = 13
    Const AFIP_CODIGO_FORMA_DE_PAGO_MEDIOS_DE_PAGO_DE_COMERCIO_EXTERIOR As Int32 = 14
    Const AFIP_CODIGO_FORMA_DE_PAGO_ORDEN_DE_PAGO_DOCUMENTARIA As Int32 = 15
    Const AFIP_CODIGO_FORMA_DE_PAGO_ORDEN_DE_PAGO_SIMPLE As Int32 = 16
    Const AFIP_CODIGO_FORMA_DE_PAGO_PAGO_CONTRA_REEMBOLSO As Int32 = 17
    Const AFIP_CODIGO_FORMA_DE_PAGO_REMESA_DOCUMENTARIA As Int32 = 18
    Const AFIP_CODIGO_FORMA_DE_PAGO_REMESA_SIMPLE As Int32 = 19
    Const AFIP_CODIGO_FORMA_DE_PAGO_TARJETA_DE_CREDITO As Int32 = 20
    Const AFIP_CODIGO_FORMA_DE_PAGO_TARJETA_DE_DEBITO As Int32 = 21
    Const AFIP_CODIGO_FORMA_DE_PAGO_TICKET As Int32 = 22
    Const AFIP_CODIGO_FORMA_DE_PAGO_TRANSFERENCIA_BANCARIA As Int32 = 23
    Const AFIP_CODIGO_FORMA_DE_PAGO_TRANSFERENCIA_NO_BANCARIA As Int32 = 24
    Const AFIP_CODIGO_FORMA_DE_PAGO_OTROS_MEDIOS As Int32 = 99

    ''' <summary>
    ''' Status-query ids for ConsultarEstado come in three bands: 1003 to 1015, 7001 to 7015, and
    ''' 9003.
    ''' </summary>
    Const DOC_EN_PROGRESO As Int32 = 1003
    Const SUBESTADOS As Int32 = 1006
    Const JORNADA_FISCAL As Int32 = 1007
    Const ESTADO_MEM_TRANSACCIONES As Int32 = 1009
    Const ESTADO_MEM_FISCAL As Int32 = 1011
    Const MODO_TECNICO As Int32 = 1012
    Const ESTADO_CERTIFICADOS_DIGITALES As Int32 = 1013
    Const MODO_FUNCIONAMIENTO_EQUIPO As Int32 = 1015
    Const ESTADO_ESTACION_RECIBOS As Int32 = 7001
    Const ESTADO_ESTACION_JOURNAL As Int32 = 7003
    Const ESTADO_ESTACION_SLIP_SENSOR_VALIDACION As Int32 = 7004
    Const ESTADO_ESTACION_SLIP_SENSOR_TOF As Int32 = 7005
    Const ESTADO_ESTACION_SLIP_SENSOR_BOF As Int32 = 7006
    Const ESTADO_ESTACION_SLIP_VALIDACION_SENSOR_ESPERA As Int32 = 7008
    Const ESTADO_ESTACION_SELECCIONADA As Int32 = 7010
    Const ESTADO_CAJON_DINERO As Int32 = 7012
    Const ESTADO_TAPA As Int32 = 7013
    Const IMPRESORA_CON_ERROR As Int32 = 7014
    Const IMPRESORA_EN_LINEA As Int32 = 7015
    Const ESTADO_CONEXION As Int32 = 9003

    ''' <summary>
    ''' These are buffer capacities in characters. A StringBuilder created with one of them should
    ''' be passed with the same number as its maximum length, for example MAX_ANSWER (200) for both.
    ''' </summary>
    Const MAX_ANSWER As Int32 = 200
    Const MAX_DESCRIPTION As Int32 = 500
    Const MAX_COMMAND As Int32 = 1000

    ''' <summary>
    ''' g_lngPort is the only Public member here, so other code can read and set it. Visual Basic
    ''' Long is 64-bit, and ConfigurarPuerto takes a String, so it must be converted before use.
    ''' </summary>
    Public g_lngPort As Long
    ''' <summary>
    ''' This version-response type comes from a separate fiscal library namespace, unrelated to the
    ''' DLL declared above.
    ''' </summary>
    Private resp As hfl.argentina.HasarImpresoraFiscalRG3561.RespuestaConsultarVersion
    ''' <summary>
    ''' Dim at class level makes these fields Private to the form.
    ''' </summary>
    Dim Puerto As String
    Dim Licencia As String
    Dim Web As String

End Class
