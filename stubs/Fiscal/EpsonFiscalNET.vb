' Stand-in for FiscalNET, the driver of the first-generation Epson fiscal printers on a serial
' port (EPSON 1GEN), as BuscarVentas and CierreZ call it: EpsonTicket, cast to DriverFiscal for the
' port calls. The printer is this object: it keeps the open ticket and its totals, numbers tickets,
' Z closes and X reports, and prints on CintaFiscal (Impresora.txt) as "EPSON 1GEN".
' EPSON 2GEN is not here: the code calls EpsonFiscalInterface.dll, a native Windows library,
' through Declare functions, and that path stays as written.
Namespace Global.FiscalNET

    Public Class DriverFiscal
        Protected Const Equipo As String = "EPSON 1GEN"
        Public Property SerialNumber As String
        Private puertoAbierto As Boolean
        Protected Abierto As Boolean
        ' Status words after the last command: printer (IF_ERROR1) and fiscal controller (IF_ERROR2).
        Private estado1, estado2 As Long
        Private respuesta As String() = {}

        ''' <summary>Opens "COMn" at the given speed: the port's handle n, or -1.</summary>
        Public Function IF_OPEN(puerto As String, velocidad As Long) As Long
            If Not UCase(puerto) Like "COM#*" OrElse velocidad <= 0 Then Return -1
            puertoAbierto = True
            Return CLng(Mid(puerto, 4))
        End Function

        Public Function IF_CLOSE() As Long
            puertoAbierto = False
            Return 0
        End Function

        ''' <summary>Field n (from 1) of the last answer: the two status words in hex, then the number.</summary>
        Public Function IF_READ(campo As Integer) As String
            Return If(campo >= 1 AndAlso campo <= respuesta.Length, respuesta(campo - 1), "")
        End Function

        ''' <summary>Bit n (1 to 16) of the printer's status word, or the whole word for 0.</summary>
        Public Function IF_ERROR1(bit As Integer) As Long
            Return Leer(estado1, bit)
        End Function

        ''' <summary>Bit n (1 to 16) of the fiscal controller's status word (bit 13: ticket open), or the whole word for 0.</summary>
        Public Function IF_ERROR2(bit As Integer) As Long
            Return Leer(estado2 Or If(Abierto, &H1000, 0), bit)
        End Function

        Private Shared Function Leer(palabra As Long, bit As Integer) As Long
            Return If(bit = 0, palabra, (palabra >> (bit - 1)) And 1)
        End Function

        ''' <summary>Prints when the port is open (else printer bit 4, off line) and the command fits the
        ''' printer's state (else fiscal bit 6); 0 when done, 1 when refused.</summary>
        Protected Function Comando(valido As Boolean, texto As String, Optional numero As Integer = 0) As Long
            estado1 = If(puertoAbierto, 0, &H8)
            estado2 = If(puertoAbierto AndAlso Not valido, &H20, 0)
            respuesta = {Hex(estado1), Hex(estado2), numero.ToString()}
            If estado1 <> 0 OrElse estado2 <> 0 Then Return 1
            CintaFiscal.Imprimir(Equipo, texto)
            Return 0
        End Function

        Public Function CIERREZ() As Long
            Dim n = CintaFiscal.Ultimo(Equipo, "Cierre Z") + 1
            Return Comando(Not Abierto, $"Cierre Z {n:D8}, último tique {CintaFiscal.Ultimo(Equipo, "Tique"):D8}", n)
        End Function

        Public Function CIERREX() As Long
            Dim n = CintaFiscal.Ultimo(Equipo, "Informe X") + 1
            Return Comando(Not Abierto, $"Informe X {n:D8}, último tique {CintaFiscal.Ultimo(Equipo, "Tique"):D8}", n)
        End Function
    End Class

    Public Class EpsonTicket
        Inherits DriverFiscal
        Private total, pagado As Double

        ''' <summary>Opens a ticket; of its 19 data the code's letter (3rd), name (9th), document (11th,
        ''' 12th) and text line (17th) are printed.</summary>
        Public Function FACTABRE(ParamArray datos() As Object) As Long
            Dim r = Comando(Not Abierto, $"Abre comprobante {datos(2)}: {datos(8)} {datos(10)} {datos(11)} {datos(16)}")
            If r = 0 Then Abierto = True : total = 0 : pagado = 0
            Return r
        End Function

        Public Function FACTITEM(descripcion As String, cantidad As Double, precio As Double, iva As Double, ParamArray resto() As Object) As Long
            Dim r = Comando(Abierto, $"  {descripcion} {cantidad} x {CintaFiscal.Monto(precio)} IVA {iva}%")
            If r = 0 Then total += cantidad * precio
            Return r
        End Function

        ''' <summary>Kind "D" a discount, "R" a surcharge, "T" a payment.</summary>
        Public Function FACTPAGO(descripcion As String, monto As Double, tipo As String) As Long
            Dim r = Comando(Abierto, $"  {descripcion} {If(tipo = "D", "-", "")}{CintaFiscal.Monto(monto)}")
            If r = 0 Then
                If tipo = "D" Then total -= monto
                If tipo = "R" Then total += monto
                If tipo = "T" Then pagado += monto
            End If
            Return r
        End Function

        Public Function FACTCIERRA(ParamArray datos() As Object) As Long
            Dim n = CintaFiscal.Ultimo(Equipo, "Tique") + 1
            Dim r = Comando(Abierto, $"Tique {n:D8} cerrado, total {CintaFiscal.Monto(total)}, pagado {CintaFiscal.Monto(pagado)}", n)
            If r = 0 Then Abierto = False
            Return r
        End Function
    End Class

End Namespace
