' Draws an Interleaved 2 of 5 barcode from a digit string using iTextSharp and returns it as a
' GDI+ Bitmap. It can optionally add a 14-pixel white strip below the bars with the code printed
' in it.
Imports iTextSharp.text.pdf
Public Class Codigos
    Public Shared Function codigo25(ByVal _code As String, Optional ByVal vertexto As Boolean = False, Optional ByVal Height As Single = 0) As Object
        Dim barcode As BarcodeInter25 = New BarcodeInter25()
        barcode.StartStopText = False
        ' A Height of 0 keeps the library's default bar height.
        If Height <> 0 Then
            barcode.BarHeight = Height
        End If
        barcode.Code = _code
        Try
            ' The library draws black bars on white with no text, and the result is copied into a
            ' Bitmap.
            Dim bm As Bitmap = New Bitmap(barcode.CreateDrawingImage(Color.Black, Color.White))
            If vertexto = False Then
                Return bm
            Else
                ' The new canvas is 14 pixels taller than the barcode to make room for one line of
                ' 8-point text below the bars.
                Dim img As Image = New Bitmap(bm.Width, bm.Height + 14)
                Dim Xlocacion As Single
                Dim gfx As Graphics = Graphics.FromImage(img)
                Using fondo As SolidBrush = New SolidBrush(Color.White)
                    gfx.FillRectangle(fondo, 0, 0, bm.Width, bm.Height + 14)
                End Using
                Dim font As Font = New Font("Arial", 8)
                Dim brush As SolidBrush = New SolidBrush(Color.Black)
                Dim StringSize As SizeF = New SizeF()
                StringSize = gfx.MeasureString(_code, font)

                ' The text is centred by its measured width. For example, a 200-pixel barcode and
                ' 60-pixel text start at x = 70.
                Xlocacion = (bm.Width - StringSize.Width) / 2
                Dim centrox As Single = Xlocacion
                Dim centroy As Single = bm.Height
                Dim format1 As StringFormat = New StringFormat()
                format1.FormatFlags = StringFormatFlags.NoWrap
                gfx.DrawImage(bm, 0, 0)
                ' Drops the first and last characters, so "123456" is shown as "2345". A code
                ' shorter than 2 characters makes Substring throw.
                Dim strchars As String = _code.Substring(1, _code.Length - 2)
                gfx.DrawString(strchars, font, brush, centrox, centroy, format1)
                format1.Dispose()
                brush.Dispose()
                font.Dispose()
                gfx.Dispose()
                bm.Dispose()
                Return img
            End If
        Catch ex As Exception
            ' Any failure is rethrown as a new exception whose message includes the full text of
            ' the original.
            Throw New Exception("Error al generar el codigo" + ex.ToString)
        End Try
    End Function
End Class
