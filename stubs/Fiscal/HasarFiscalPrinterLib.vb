' Stand-in for FiscalPrinterLib, the driver of the first-generation Hasar fiscal printers on a
' serial port (HASAR 1GEN), as BuscarVentas and CierreZ call it. The printer is the HASAR object:
' it keeps the open document and its totals, numbers documents, Z closes and X reports, keeps its
' clock, and prints on CintaFiscal (Impresora.txt) as "HASAR 1GEN". It throws on what it refuses,
' as the callers expect (they catch).
Imports System.Globalization

Namespace Global.FiscalPrinterLib

    Public Enum ModelosDeImpresoras
        MODELO_P441
    End Enum

    Public Enum TiposDeTransporte
        PUERTO_SERIE
    End Enum

    Public Enum TiposDeDocumento
        TIPO_DNI
    End Enum

    Public Enum TiposDeResponsabilidades
        CONSUMIDOR_FINAL
    End Enum

    Public Enum DocumentosNoFiscales
        TICKET_NOTA_CREDITO_B
    End Enum

    Public Enum TiposDeDescuentos
        DESCUENTO_RECARGO
    End Enum

    Public Class HASAR
        Private Const Equipo As String = "HASAR 1GEN"
        Public Property Modelo As ModelosDeImpresoras
        Public Property Transporte As TiposDeTransporte
        Public Property Puerto As String
        Public Property Baudios As Long
        Private detectado, abierto As Boolean
        Private ReadOnly encabezados(10) As String
        Private cliente As String
        Private total, pagado As Double
        Private reloj As TimeSpan

        ''' <summary>Finds the printer on "COMn" at Baudios.</summary>
        Public Sub AutodetectarControlador()
            If Not UCase(Puerto) Like "COM#*" OrElse Baudios <= 0 Then Throw New InvalidOperationException($"No hay controlador fiscal en '{Puerto}' a {Baudios} baudios")
            detectado = True
        End Sub

        Private Sub Imprimir(valido As Boolean, texto As String)
            If Not detectado Then Throw New InvalidOperationException("Controlador fiscal no detectado")
            If Not valido Then Throw New InvalidOperationException("Comando inválido para el estado del controlador")
            CintaFiscal.Imprimir(Equipo, texto)
        End Sub

        ''' <summary>Header line n of the next documents.</summary>
        Public Property Encabezado(linea As Integer) As String
            Get
                Return encabezados(linea)
            End Get
            Set(value As String)
                encabezados(linea) = value
            End Set
        End Property

        ''' <summary>The printer's clock as yyMMddHHmmss; setting it prints the new date and time.</summary>
        Public Property FechaHoraFiscal As String
            Get
                Return (Date.Now + reloj).ToString("yyMMddHHmmss")
            End Get
            Set(value As String)
                Dim fecha = Date.ParseExact(value, "yyMMddHHmmss", CultureInfo.InvariantCulture)
                Imprimir(Not abierto, $"Fecha y hora fiscal {fecha:dd/MM/yyyy HH:mm:ss}")
                reloj = fecha - Date.Now
            End Set
        End Property

        Public Sub DatosCliente(nombre As String, documento As String, tipoDocumento As TiposDeDocumento, responsabilidad As TiposDeResponsabilidades, domicilio As String)
            cliente = $"{nombre} {tipoDocumento} {documento} {responsabilidad}"
        End Sub

        Public Sub AbrirDNFH(tipo As DocumentosNoFiscales)
            Imprimir(Not abierto, $"Abre {tipo}{String.Concat(encabezados.Where(Function(e) e <> "").Select(Function(e) " " & e))}: {cliente}")
            abierto = True : total = 0 : pagado = 0
        End Sub

        Public Sub ImprimirItem(descripcion As String, cantidad As Double, precio As Double, iva As Double, impuestosInternos As Double)
            Imprimir(abierto, $"  {descripcion} {cantidad} x {CintaFiscal.Monto(precio)} IVA {iva}%")
            total += cantidad * precio
        End Sub

        ''' <summary>A discount when descuento is True, else a surcharge.</summary>
        Public Sub DevolucionDescuento(descripcion As String, monto As Double, iva As Double, impuestosInternos As Double, descuento As Boolean, tipo As TiposDeDescuentos)
            Imprimir(abierto, $"  {descripcion} {If(descuento, "-", "")}{CintaFiscal.Monto(monto)}")
            total += If(descuento, -monto, monto)
        End Sub

        Public Sub ImprimirPago(descripcion As String, monto As Double)
            Imprimir(abierto, $"  {descripcion} {CintaFiscal.Monto(monto)}")
            pagado += monto
        End Sub

        ''' <summary>Closes the document and answers its number.</summary>
        Public Sub CerrarDNFH(copias As Integer, ByRef numero As Long)
            Dim n = CintaFiscal.Ultimo(Equipo, "Comprobante") + 1
            Imprimir(abierto, $"Comprobante {n:D8} cerrado, total {CintaFiscal.Monto(total)}, pagado {CintaFiscal.Monto(pagado)}")
            abierto = False
            numero = n
        End Sub

        Public Sub ReporteZ()
            Imprimir(Not abierto, $"Cierre Z {CintaFiscal.Ultimo(Equipo, "Cierre Z") + 1:D8}, último comprobante {CintaFiscal.Ultimo(Equipo, "Comprobante"):D8}")
        End Sub

        Public Sub ReporteX()
            Imprimir(Not abierto, $"Informe X {CintaFiscal.Ultimo(Equipo, "Informe X") + 1:D8}, último comprobante {CintaFiscal.Ultimo(Equipo, "Comprobante"):D8}")
        End Sub
    End Class

End Namespace
