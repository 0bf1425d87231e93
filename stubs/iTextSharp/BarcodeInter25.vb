' Stands in for iTextSharp's BarcodeInter25 as Codigos.codigo25 uses it: the served iTextSharp.LGPLv2.Core
' draws its barcodes as SkiaSharp bitmaps, where the code wants a System.Drawing image. Interleaved 2 of 5:
' the digits in pairs, the first of each pair in the bars, the second in the spaces; a narrow element is
' one pixel, a wide one two. Characters other than digits are left out, as the library does.
Imports System.Drawing

Namespace Global.iTextSharp.text.pdf
    Public Class BarcodeInter25
        ' Narrow (0) and wide (1) elements of each digit.
        Private Shared ReadOnly Digitos As String() = {"00110", "10001", "01001", "11000", "00101", "10100", "01100", "00011", "10010", "01010"}
        Public Property StartStopText As Boolean
        Public Property BarHeight As Single = 30
        Public Property Code As String

        Public Function CreateDrawingImage(foreground As Color, background As Color) As System.Drawing.Image
            Dim cifras = New String(Code.Where(AddressOf Char.IsDigit).ToArray())
            If cifras.Length Mod 2 = 1 Then Throw New ArgumentException("Interleaved 2 of 5 needs an even number of digits: " & cifras)
            Dim barras As New System.Text.StringBuilder("0000")
            For i = 0 To cifras.Length - 1 Step 2
                For j = 0 To 4
                    barras.Append(Digitos(AscW(cifras(i)) - 48)(j)).Append(Digitos(AscW(cifras(i + 1)) - 48)(j))
                Next
            Next
            barras.Append("100")
            Dim bmp As New Bitmap(barras.ToString().Sum(Function(b) If(b = "1"c, 2, 1)), Math.Max(1, CInt(BarHeight)))
            Using g = Graphics.FromImage(bmp), tinta As New SolidBrush(foreground)
                g.Clear(background)
                Dim x = 0
                For i = 0 To barras.Length - 1
                    Dim w = If(barras(i) = "1"c, 2, 1)
                    ' Elements alternate bar, space, bar...: the even ones are inked.
                    If i Mod 2 = 0 Then g.FillRectangle(tinta, x, 0, w, bmp.Height)
                    x += w
                Next
            End Using
            Return bmp
        End Function
    End Class
End Namespace
