' Stand-in for hfl.argentina, the driver of the second-generation Hasar fiscal printers (RG 3561)
' on the network (HASAR 2GEN), as BuscarVentas and CierreZ call it: HasarImpresoraFiscalRG3561 with
' its nested types, and Hasar_Funcs.AtributosDeTexto. The printer is the HasarImpresoraFiscalRG3561
' object: it keeps the open document and its totals, numbers documents, Z closes and X reports,
' and prints on CintaFiscal (Impresora.txt) as "HASAR 2GEN", and also into the file archivoRegistro
' names. It throws on what it refuses, as the callers expect (they catch).
Namespace Global.hfl.argentina

    Public Class HasarImpresoraFiscalRG3561
        Private Const Equipo As String = "HASAR 2GEN"
        Private registro, direccion As String
        Private abierto As Boolean
        Private numero As Integer
        Private total, pagado As Double

        Public Enum TiposComprobante
            TIQUE_NOTA_CREDITO
        End Enum
        Public Enum CondicionesIVA
            GRAVADO
        End Enum
        Public Enum ModosDeMonto
            MODO_SUMA_MONTO
        End Enum
        Public Enum ModosDeImpuestosInternos
            IIVARIABLE_PORCENTUAL
        End Enum
        Public Enum ModosDeDisplay
            DISPLAY_NO
        End Enum
        Public Enum ModosDePrecio
            MODO_PRECIO_TOTAL
        End Enum
        Public Enum UnidadesMedida
            UNIDAD
        End Enum
        Public Enum TiposDeAjustes
            DESCUENTO_EN_PESOS
            RECARGO_EN_PESOS
        End Enum
        Public Enum ModosDePago
            PAGAR
        End Enum
        Public Enum TiposPago
            EFECTIVO
            TARJETA_DE_CREDITO
            TARJETA_DE_DEBITO
            OTRAS_FORMAS_PAGO
        End Enum
        Public Enum TipoReporte
            REPORTE_Z
            REPORTE_X
        End Enum

        Public Class RespuestaConsultarVersion
        End Class
        Public Class RespuestaAbrirDocumento
            Friend Numero As Integer
            Public Function getNumeroComprobante() As Integer
                Return Numero
            End Function
        End Class
        Public Class RespuestaImprimirItem
        End Class
        Public Class RespuestaImprimirPago
        End Class
        Public Class RespuestaConsultarSubtotal
        End Class
        Public Class RespuestaCerrarDocumento
        End Class
        Public Class CerrarJornadaFiscalZ
        End Class
        Public Class CerrarJornadaFiscalX
        End Class
        Public Class RespuestaCerrarJornadaFiscal
            Public Z As CerrarJornadaFiscalZ
            Public X As CerrarJornadaFiscalX
        End Class

        Public Sub archivoRegistro(archivo As String)
            registro = archivo
        End Sub

        ' No line to wait on: the printer answers at once.
        Public Sub establecerTiempoDeEspera(milisegundos As Integer)
        End Sub

        Public Sub establecerTiempoDeEsperaLecturaEscritura(milisegundos As Integer)
        End Sub

        Public Sub conectar(ip As String, puerto As Integer)
            ' Only a blank address is refused here: no connection is attempted and the port number
            ' is ignored, whereas the real driver connects to the printer at that address and
            ' port.
            If String.IsNullOrWhiteSpace(ip) Then Throw New InvalidOperationException("No hay impresora fiscal en la dirección indicada")
            direccion = ip
        End Sub

        Private Sub Imprimir(valido As Boolean, texto As String)
            If direccion Is Nothing Then Throw New InvalidOperationException("Impresora fiscal no conectada")
            If Not valido Then Throw New InvalidOperationException("Comando inválido para el estado de la impresora")
            CintaFiscal.Imprimir(Equipo, texto)
            If registro <> "" Then IO.File.AppendAllText(registro, texto & Environment.NewLine)
        End Sub

        Public Function ConsultarVersion() As RespuestaConsultarVersion
            If direccion Is Nothing Then Throw New InvalidOperationException("Impresora fiscal no conectada")
            Return New RespuestaConsultarVersion
        End Function

        Public Function AbrirDocumento(tipo As TiposComprobante) As RespuestaAbrirDocumento
            Dim n = CintaFiscal.Ultimo(Equipo, "Comprobante") + 1
            Imprimir(Not abierto, $"Comprobante {n:D8} abierto: {tipo}")
            abierto = True : numero = n : total = 0 : pagado = 0
            Return New RespuestaAbrirDocumento With {.Numero = n}
        End Function

        Public Function ImprimirItem(descripcion As String, cantidad As Double, precio As Double, condicion As CondicionesIVA, iva As Double, modoMonto As ModosDeMonto,
                                     modoImpuestos As ModosDeImpuestosInternos, impuestosInternos As Double, display As ModosDeDisplay, modoPrecio As ModosDePrecio,
                                     bultos As Integer, codigo As String, codigoUnidad As String, unidad As UnidadesMedida) As RespuestaImprimirItem
            Imprimir(abierto, $"  {codigo} {descripcion} {cantidad} x {CintaFiscal.Monto(precio)} IVA {iva}%")
            total += cantidad * precio
            Return New RespuestaImprimirItem
        End Function

        Public Sub ImprimirAjuste(descripcion As String, monto As Double, display As ModosDeDisplay, modoPrecio As ModosDePrecio, codigo As String, tipo As TiposDeAjustes)
            Dim descuento = tipo = TiposDeAjustes.DESCUENTO_EN_PESOS
            Imprimir(abierto, $"  {descripcion} {If(descuento, "-", "")}{CintaFiscal.Monto(monto)}")
            total += If(descuento, -monto, monto)
        End Sub

        Public Function ImprimirPago(descripcion As String, monto As Double, modo As ModosDePago, display As ModosDeDisplay, detalle As String, tipo As TiposPago,
                                     ParamArray resto() As Object) As RespuestaImprimirPago
            Imprimir(abierto, $"  {descripcion} {detalle} {tipo} {CintaFiscal.Monto(monto)}")
            pagado += monto
            Return New RespuestaImprimirPago
        End Function

        Public Function ConsultarSubtotal() As RespuestaConsultarSubtotal
            If Not abierto Then Throw New InvalidOperationException("No hay comprobante abierto")
            Return New RespuestaConsultarSubtotal
        End Function

        Public Function CerrarDocumento() As RespuestaCerrarDocumento
            Imprimir(abierto, $"Comprobante {numero:D8} cerrado, total {CintaFiscal.Monto(total)}, pagado {CintaFiscal.Monto(pagado)}")
            abierto = False
            Return New RespuestaCerrarDocumento
        End Function

        Public Function CerrarJornadaFiscal(tipo As TipoReporte) As RespuestaCerrarJornadaFiscal
            Dim clave = If(tipo = TipoReporte.REPORTE_Z, "Cierre Z", "Informe X")
            Imprimir(Not abierto, $"{clave} {CintaFiscal.Ultimo(Equipo, clave) + 1:D8}, último comprobante {CintaFiscal.Ultimo(Equipo, "Comprobante"):D8}")
            If tipo = TipoReporte.REPORTE_Z Then Return New RespuestaCerrarJornadaFiscal With {.Z = New CerrarJornadaFiscalZ}
            Return New RespuestaCerrarJornadaFiscal With {.X = New CerrarJornadaFiscalX}
        End Function
    End Class

End Namespace

Namespace Global.hfl.argentina.Hasar_Funcs

    ''' <summary>Text attributes (bold, double width, centred, erased) for the printer's free text lines.</summary>
    Public Class AtributosDeTexto
        Private negrita, dobleAncho, centrado, borrado As Boolean

        Public Sub setNegrita(valor As Boolean)
            negrita = valor
        End Sub

        Public Sub setDobleAncho(valor As Boolean)
            dobleAncho = valor
        End Sub

        Public Sub setCentrado(valor As Boolean)
            centrado = valor
        End Sub

        Public Sub setBorradoTexto(valor As Boolean)
            borrado = valor
        End Sub
    End Class

End Namespace
