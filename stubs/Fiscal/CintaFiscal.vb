' The paper of the fiscal printer stand-ins (EpsonFiscalNET.vb, HasarFiscalPrinterLib.vb,
' HasarRG3561.vb): each printer prints by appending lines to one plain text file, Impresora.txt in
' the current folder, as "date time PRINTER | text". The printers' counters (vouchers, Z closes,
' X reports) are read back from that paper, so numbering goes on from one run to the next.
Imports System.Globalization

Namespace Global

    Friend NotInheritable Class CintaFiscal
        Public Const Archivo As String = "Impresora.txt"

        Public Shared Sub Imprimir(equipo As String, texto As String)
            IO.File.AppendAllText(Archivo, $"{Date.Now:yyyy-MM-dd HH:mm:ss} {equipo} | {texto}{Environment.NewLine}")
        End Sub

        ''' <summary>The highest number this printer printed right after "clave " (0 if none).</summary>
        Public Shared Function Ultimo(equipo As String, clave As String) As Integer
            If Not IO.File.Exists(Archivo) Then Return 0
            Dim marca = $" {equipo} | {clave} ", n = 0
            For Each linea In IO.File.ReadLines(Archivo)
                Dim i = linea.IndexOf(marca, StringComparison.Ordinal)
                If i >= 0 Then n = Math.Max(n, CInt("0" & New String(linea.Substring(i + marca.Length).TakeWhile(AddressOf Char.IsDigit).ToArray())))
            Next
            Return n
        End Function

        Public Shared Function Monto(importe As Double) As String
            Return importe.ToString("0.00", CultureInfo.InvariantCulture)
        End Function
    End Class

End Namespace
