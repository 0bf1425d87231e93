' Draws a one-page invoice layout onto a PDF with iTextSharp: outline boxes, the issuer header,
' the customer block, an item table, totals, an observations line and fiscal footer text. The
' caller must set Pdfw and Cb before any call. ImpresionLineas and FinTabla draw through
' Pdfw.DirectContent, while the text methods draw through Cb. The item table is built in order:
' ImpresionTabla clears the shared table and adds the header row, ImpresionTablaItem appends one
' row per call, and FinTabla writes all rows at once. Coordinates are PDF points with y growing
' upward, so a rectangle with negative height extends downward from its y.
Imports System.Data.OleDb
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Module ImpFactura
    'Estas variables solo son usadas por este modulo
    Dim tabla As New PdfPTable(5)
    ''' <summary>
    ''' A single cell object is reconfigured for every cell, so any property not set again keeps the
    ''' value from the previous cell, even across methods.
    ''' </summary>
    Dim celda As New PdfPCell()
    Public Pdfw As PdfWriter
    Public Cb As PdfContentByte
    ''' <summary>
    ''' Current base font shared by all methods; whatever a method leaves here is what the next
    ''' starts with, and ImpresionTablaItem and ImpresionBaja use it without selecting their own
    ''' first.
    ''' </summary>
    Public Fuente As iTextSharp.text.pdf.BaseFont

    'DIBUJO CUADRADOS Y RECTANGULOS
    Public Sub ImpresionLineas()
        Dim cbLineas As PdfContentByte = Pdfw.DirectContent
        cbLineas.SetLineWidth(0.5)
        cbLineas.SetColorStroke(BaseColor.BLACK)
        ' Negative height draws downward: this box spans x 15 to 575 and y 790 to 815, the strip
        ' where ImpresionEncabezado writes ORIGINAL at y 798.
        cbLineas.Rectangle(15, 815, 560, -25) 'ENCABEZADO TIPO COMPROBANTE x,y,ancho,alto
        cbLineas.Stroke()

        cbLineas = Pdfw.DirectContent
        cbLineas.SetLineWidth(0.5)
        cbLineas.SetColorStroke(BaseColor.BLACK)
        ' The left and right header halves meet at x 295 and span y 670 to 790, sharing their top
        ' edge with the strip above.
        cbLineas.Rectangle(15, 790, 280, -120) 'ENCABEZADO A
        cbLineas.Stroke()

        cbLineas = Pdfw.DirectContent
        cbLineas.SetLineWidth(0.5)
        cbLineas.SetColorStroke(BaseColor.BLACK)
        cbLineas.Rectangle(295, 790, 280, -120) 'ENCABEZADO C
        cbLineas.Stroke()

        cbLineas = Pdfw.DirectContent
        cbLineas.SetLineWidth(0.5)
        cbLineas.SetColorStroke(BaseColor.BLACK)
        cbLineas.SetColorFill(BaseColor.WHITE)
        ' Drawn after both header boxes so its white fill covers their shared edge at x 295
        ' between y 750 and 790; the letter is later centred in it at (295, 765).
        cbLineas.Rectangle(275, 790, 40, -40) 'LETRA A/B/C
        cbLineas.FillStroke()

        cbLineas = Pdfw.DirectContent
        cbLineas.SetLineWidth(0.5)
        cbLineas.SetColorStroke(BaseColor.BLACK)
        ' Customer box, y 590 to 660, holding the four rows ImpresionCliente writes from y 645
        ' down to 600; the item table starts just below it at y 585.
        cbLineas.Rectangle(15, 660, 560, -70) 'CLIENTE
        cbLineas.Stroke()


        cbLineas = Pdfw.DirectContent
        cbLineas.SetLineWidth(0.5)
        cbLineas.SetColorStroke(BaseColor.BLACK)
        ' Totals box, y 160 to 250, around the rows ImpresionTotales writes between y 170 and 235.
        cbLineas.Rectangle(15, 250, 560, -90) 'TOTALES
        cbLineas.Stroke()

        cbLineas = Pdfw.DirectContent
        cbLineas.SetLineWidth(0.5)
        cbLineas.SetColorStroke(BaseColor.BLACK)
        ' This box spans y 130 to 155, where ImpresionBaja writes the Observaciones line at y 140.
        cbLineas.Rectangle(15, 155, 560, -25) 'TABLA DE ITEMS
        cbLineas.Stroke()

    End Sub
    'Pintar TABLA DE ITEMS
    Public Sub ImpresionTabla(Pagina As Integer)
        '////////////////////////////////////////////////////////
        'Para agregar una tabla 
        '////////////////////////////////////////////////////////
        tabla.Rows.Clear()
        ' The widths passed to SetWidths below are relative: weights 1,4,1,1,1 sum to 8, so over
        ' 560 points the columns get 70, 280, 70, 70 and 70 points.
        tabla.TotalWidth = 560

        celda.BackgroundColor = BaseColor.LightGray
        celda.HorizontalAlignment = Element.ALIGN_CENTER
        celda.VerticalAlignment = Element.ALIGN_MIDDLE
        celda.Padding = 3
        ' Border 15 is the sum of the top, bottom, left and right flags (1+2+4+8), a full box
        ' around each header cell.
        celda.Border = 15

        tabla.SetWidths({1, 4, 1, 1, 1})

        ' Only the base font is kept, so the 12 has no effect; the size comes from each Font or
        ' SetFontAndSize that uses it.
        Fuente = FontFactory.GetFont("Helvetica", 12, Font.BOLD).BaseFont

        celda.Phrase = New Phrase("Codigo", New Font(Fuente, 8, Font.BOLD))

        '3 - El agregamos al documento
        tabla.AddCell(celda)
        ' Alignment values 0, 1 and 2 are left, centre and right; among the header cells, only the
        ' product column is left aligned.
        celda.HorizontalAlignment = 0
        celda.Phrase = New Phrase("Producto / Servicio", New Font(Fuente, 8, Font.BOLD))
        tabla.AddCell(celda)
        celda.HorizontalAlignment = 1
        celda.Phrase = New Phrase("Cantidad", New Font(Fuente, 8, Font.BOLD))
        tabla.AddCell(celda)
        celda.Phrase = New Phrase("Precio Unit.", New Font(Fuente, 8, Font.BOLD))
        tabla.AddCell(celda)
        celda.Phrase = New Phrase("Subtotal", New Font(Fuente, 8, Font.BOLD))
        tabla.AddCell(celda)

        ' Leaves Fuente at normal weight so the item rows added next are not bold, as long as no
        ' other method changes Fuente in between.
        Fuente = FontFactory.GetFont("Helvetica", 12, Font.NORMAL).BaseFont

    End Sub

    'AGREGO ITEMS A TABLA
    Public Sub ImpresionTablaItem(Descripcion As String, Codigo As String, Cantidad As String, PrecioUnit As String, Total As String, Unidad As String)
        '4.1 - Llenamos la tabla con informacion sin fomato 

        celda.Phrase = New Phrase(Codigo, New Font(Fuente, 8, Font.NORMAL))
        ' The header left a grey background and a full border on the shared cell; both are reset
        ' here, before the first item cell is added, so item rows have no border and a white
        ' background.
        celda.Border = 0
        celda.BackgroundColor = BaseColor.WHITE
        celda.HorizontalAlignment = Element.ALIGN_CENTER
        '4.2 - El agregamos al documento
        tabla.AddCell(celda)

        celda.Phrase = New Phrase(Descripcion, New Font(Fuente, 8, Font.NORMAL))
        ' Alignment is set again for each cell because the previous value would carry over: code
        ' centred, description left, the three amounts right.
        celda.HorizontalAlignment = 0
        tabla.AddCell(celda)
        celda.Phrase = New Phrase(Cantidad, New Font(Fuente, 8, Font.NORMAL))
        celda.HorizontalAlignment = 2
        tabla.AddCell(celda)
        celda.Phrase = New Phrase(PrecioUnit, New Font(Fuente, 8, Font.NORMAL))
        celda.HorizontalAlignment = 2
        tabla.AddCell(celda)
        celda.Phrase = New Phrase(Total, New Font(Fuente, 8, Font.NORMAL))
        celda.HorizontalAlignment = 2
        tabla.AddCell(celda)

    End Sub

    'FINALIZO TABLA DE ITEMS
    Public Sub FinTabla()
        Dim cbtabla As PdfContentByte = Pdfw.DirectContent
        cbtabla.SetColorFill(BaseColor.BLACK)
        ' Rows 0 to -1 means all rows; the table's top-left corner is placed at (15, 585), just
        ' under the customer box.
        tabla.WriteSelectedRows(0, -1, 15, 585, cbtabla)

    End Sub
    'IMPRESION ENCABEZADO
    Public Sub ImpresionEncabezado(TipoComp As String, NumTipoComp As String, NumeroComp As String, Fecha As String)
        Dim cencabezado As PdfContentByte
        cencabezado = Cb
        Dim cadena As String
        Dim LetraComp As String
        Dim DS As New DataSet
        ' Issuer data comes from the Parametros table through the OleDb connection Conn into a
        ' table named Tabla; only its first row is read below, so an empty table makes Rows(0)
        ' throw.
        Dim DB As New OleDbDataAdapter("Select * from Parametros", Conn)
        DS.Tables.Add("Tabla")
        DB.Fill(DS.Tables("Tabla"))

        Fuente = FontFactory.GetFont("Helvetica", 12, Font.BOLD).BaseFont
        cencabezado.SetFontAndSize(Fuente, 14)
        'CopiaOriginal
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "ORIGINAL", 295, 798, 0)

        'TIPO DE COMPROBANTE LETRA "A, B, C " o X
        If TipoComp = "Factura A" Then
            LetraComp = "A"
            cadena = "FACTURA"
        ElseIf TipoComp = "Nota de Credito A" Then
            LetraComp = "A"
            cadena = "NOTA DE CREDITO"
        ElseIf TipoComp = "Factura B" Then
            LetraComp = "B"
            cadena = "FACTURA"
        ElseIf TipoComp = "Nota de Credito B" Then
            LetraComp = "B"
            cadena = "NOTA DE CREDITO"
        ElseIf TipoComp = "Factura C" Then
            LetraComp = "C"
            cadena = "FACTURA"
        ElseIf TipoComp = "Nota de Credito C" Then
            LetraComp = "C"
            cadena = "NOTA DE CREDITO"
        Else
            LetraComp = "X"
            cadena = "REMITO"
            NumTipoComp = "091"

        End If
        'LETRA COMPROBANTE Y TIPO DE DOCUMENTO
        cencabezado.SetFontAndSize(Fuente, 24)
        ' The letter and its code sit inside the white box drawn by ImpresionLineas.
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_CENTER, LetraComp, 295, 765, 0)
        cencabezado.SetFontAndSize(Fuente, 7)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "COD. " + NumTipoComp, 295, 755, 0)

        'TIPO DE DOCUMENTO (FACTURA, NOTA DE CREDIDO,REMITO)
        cencabezado.SetFontAndSize(Fuente, 18)
        cadena = cadena
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, cadena, 330, 760, 0)

        'PUNTO DE VENTA
        cencabezado.SetFontAndSize(Fuente, 9)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Punto de Venta:", 330, 740, 0)
        ' Sales point from the Puerto column, zero-padded to five characters, e.g. 3 becomes
        ' 00003; PadLeft never shortens a longer value.
        cadena = DS.Tables("Tabla").Rows(0)("Puerto").ToString
        cadena = cadena.PadLeft(5, "0")
        cencabezado.SetFontAndSize(Fuente, 10)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, cadena, 405, 740, 0)

        'COMPROBNTE NUMERO
        cencabezado.SetFontAndSize(Fuente, 9)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Comp. Nro:", 450, 740, 0)
        cadena = NumeroComp
        ' Padded to eight characters, e.g. 125 becomes 00000125.
        cadena = cadena.PadLeft(8, "0")
        cencabezado.SetFontAndSize(Fuente, 10)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, cadena, 505, 740, 0)


        cencabezado.SetFontAndSize(Fuente, 9)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Fecha de Emisión:", 330, 725, 0)
        ' The date is printed exactly as received, with no formatting.
        cadena = Fecha
        cencabezado.SetFontAndSize(Fuente, 10)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, cadena, 415, 725, 0)

        cencabezado.SetFontAndSize(Fuente, 9)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "CUIT:", 330, 700, 0)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Ingresos Brutos:", 330, 690, 0)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Fecha de Inicio de Actividades:", 330, 680, 0)
        ' The labels above are bold; the values that follow are normal weight, placed to the right
        ' of each label.
        Fuente = FontFactory.GetFont("Helvetica", 12, Font.NORMAL).BaseFont
        cencabezado.SetFontAndSize(Fuente, 9)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, DS.Tables("Tabla").Rows(0)("Cuit").ToString, 360, 700, 0)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, DS.Tables("Tabla").Rows(0)("IIBB").ToString, 410, 690, 0)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, DS.Tables("Tabla").Rows(0)("InicioAct").ToString, 475, 680, 0)

        Fuente = FontFactory.GetFont("Helvetica", 12, Font.BOLD).BaseFont
        cencabezado.SetFontAndSize(Fuente, 18)
        ' Centred at x 150, the middle of the left header box (x 15 to 295), in 18-point bold.
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_CENTER, DS.Tables("Tabla").Rows(0)("RalvaTix").ToString, 150, 750, 0)
        cencabezado.SetFontAndSize(Fuente, 9)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Razón Social:", 25, 710, 0)
        cencabezado.SetFontAndSize(Fuente, 9)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Domicilio Comercial:", 25, 700, 0)
        cencabezado.SetFontAndSize(Fuente, 9)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Condición frente al IVA:", 25, 675, 0)
        Fuente = FontFactory.GetFont("Helvetica", 12, Font.NORMAL).BaseFont
        cencabezado.SetFontAndSize(Fuente, 9)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, DS.Tables("Tabla").Rows(0)("Nombre").ToString, 90, 710, 0)
        cadena = DS.Tables("Tabla").Rows(0)("Dir1").ToString
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, cadena, 120, 700, 0)
        ' The second address line joins Dir2 and Dir3 with a space.
        cadena = DS.Tables("Tabla").Rows(0)("Dir2").ToString + " " + DS.Tables("Tabla").Rows(0)("Dir3").ToString
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, cadena, 120, 690, 0)
        Fuente = FontFactory.GetFont("Helvetica", 12, Font.BOLD).BaseFont
        ' C-type receipts, including the string "Remito C", get Monotributo; every other TipoComp,
        ' including remitos of other letters, prints Responsable Inscripto.
        If TipoComp = "Factura C" Or TipoComp = "Nota de Credito C" Or TipoComp = "Remito C" Then
            cencabezado.SetFontAndSize(Fuente, 9)
            cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Monotributo", 135, 675, 0)
        Else
            cencabezado.SetFontAndSize(Fuente, 9)
            cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Responsable Inscripto", 135, 675, 0)
        End If


    End Sub

    'IMPRESION CLIENTE
    Public Sub ImpresionCliente(TipoDocumento As String, Nombre As String, Domicilio As String, CondicionIVA As String, NumeroDocumento As String, Localidad As String, Provincia As String, Telefono As String)

        Dim cencabezado As PdfContentByte
        cencabezado = Cb

        Fuente = FontFactory.GetFont("Helvetica", 12, Font.BOLD).BaseFont
        cencabezado.SetFontAndSize(Fuente, 9)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Nombre / Razón Social:", 25, 645, 0)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Domicilio:", 25, 630, 0)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Cond. IVA:", 25, 615, 0)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Cond. Venta:", 25, 600, 0)

        ' The right column's first label is the document type itself, e.g. "DNI" gives "DNI:" at x
        ' 320.
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, TipoDocumento + ":", 320, 645, 0)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Localidad:", 320, 630, 0)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Provincia:", 320, 615, 0)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Teléfono:", 320, 600, 0)
        Fuente = FontFactory.GetFont("Helvetica", 12, Font.NORMAL).BaseFont
        cencabezado.SetFontAndSize(Fuente, 9)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, Nombre, 135, 645, 0)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, Domicilio, 75, 630, 0)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, CondicionIVA, 75, 615, 0)
        ' The sale condition is fixed text, not taken from a parameter.
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Contado", 85, 600, 0)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, NumeroDocumento, 350, 645, 0)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, Localidad, 370, 630, 0)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, Provincia, 370, 615, 0)
        cencabezado.ShowTextAligned(PdfContentByte.ALIGN_LEFT, Telefono, 370, 600, 0)

    End Sub

    'IMPRESION TOTALES
    Public Sub ImpresionTotales(TipoComp As String, NetoIva21 As String, Iva21 As String, TotalFact As String, LeyIB As String, Leyenda As String, Ley147 As String)

        Dim ctotales As PdfContentByte
        ctotales = Cb
        Dim cadena As String
        Fuente = FontFactory.GetFont("Helvetica", 12, Font.BOLD).BaseFont
        ctotales.SetFontAndSize(Fuente, 9)
        ' Only A-type receipts break out net amount and VAT; all other values, including remitos,
        ' take the Else branch, which shows TotalFact as both subtotal and total.
        If TipoComp = "Factura A" Or TipoComp = "Nota de Credito A" Then
            ctotales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "Importe Neto: $", 475, 235, 0)
            ctotales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "IVA 21: $", 475, 215, 0)
            ctotales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "IVA 10,5: $", 475, 195, 0)
            ' Amounts arrive as text and are converted with the current culture, by CDbl here and
            ' inside FormatNumber for the others; text that cannot be converted throws, and
            ' FormatNumber(x, 2) prints two decimals.
            Dim num As Double = CDbl(NetoIva21)
            ctotales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, FormatNumber(num, 2), 565, 235, 0)
            ctotales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, FormatNumber(Iva21, 2), 565, 215, 0)
            ' The 10.5% VAT line is always zero in this branch.
            ctotales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, FormatNumber("0", 2), 565, 195, 0)
            ctotales.SetFontAndSize(Fuente, 11)
            ctotales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "Importe Total: $", 475, 170, 0)
            ctotales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, FormatNumber(TotalFact, 2), 565, 170, 0)
        Else
            ctotales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "Subtotal: $", 475, 235, 0)
            ctotales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "Otros Tributos: $", 475, 195, 0)
            ctotales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, FormatNumber(TotalFact, 2), 565, 235, 0)
            ' A fixed zero written with a comma decimal, independent of the culture FormatNumber
            ' uses.
            ctotales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "0,00", 565, 195, 0)
            ctotales.SetFontAndSize(Fuente, 11)
            ctotales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "Importe Total: $", 475, 170, 0)
            ctotales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, FormatNumber(TotalFact, 2), 565, 170, 0)
            ' Exact match only: "Remito" skips the legends, while a value such as "Remito C" still
            ' prints them.
            If Not TipoComp = "Remito" Then
                Fuente = FontFactory.GetFont("Helvetica", 12, Font.ITALIC).BaseFont
                ctotales.SetFontAndSize(Fuente, 9)
                ' Leyenda is printed only when LeyIB is exactly "SI", at the height of the
                ' Subtotal row.
                If LeyIB = "SI" Then

                    ctotales.ShowTextAligned(PdfContentByte.ALIGN_LEFT, Leyenda, 25, 235, 0)

                End If

                If Ley147 = "SI" Then
                    ctotales.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "147 - Teléfono Gratuito CABA, Área de Defensa y Protección al Consumidor", 25, 170, 0)
                End If

                ctotales.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Régimen de Transparencia Fiscal al Consumidor (Ley 27.743)", 25, 215, 0)
                ' Fuente ends normal only in this inner branch; for A types and "Remito" it stays
                ' bold, which the next method that uses Fuente without selecting it will inherit.
                Fuente = FontFactory.GetFont("Helvetica", 12, Font.NORMAL).BaseFont
                ctotales.SetFontAndSize(Fuente, 9)
                ' IVA Contenido repeats the Iva21 amount received; the other national taxes line
                ' is a fixed zero.
                ctotales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "IVA Contenido: $", 220, 200, 0)
                ctotales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "Otros Impuestos Nacionales Indirectos: $", 220, 185, 0)
                ctotales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, FormatNumber(Iva21, 2), 290, 200, 0)
                ctotales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "0,00", 290, 185, 0)
            End If
        End If

    End Sub

    'IMPRESION OBSERVACION  
    Public Sub ImpresionBaja(NumPag As Integer, TotPag As Integer, Observaciones As String)
        Dim cobs As PdfContentByte
        cobs = Cb
        ' Uses whatever Fuente the previous call left, so the label and page number are bold or
        ' normal depending on which method ran before.
        cobs.SetFontAndSize(Fuente, 9)


        cobs.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Observaciones:", 25, 140, 0)
        ' Page counter centred at x 295, e.g. NumPag 2 and TotPag 3 print "Pág. 2/3".
        cobs.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "Pág. " + CStr(NumPag) + "/" + CStr(TotPag), 295, 110, 0)
        Fuente = FontFactory.GetFont("Helvetica", 12, Font.NORMAL).BaseFont
        cobs.SetFontAndSize(Fuente, 9)
        ' Observations are drawn as one line starting at x 100, to the right of the label.
        cobs.ShowTextAligned(PdfContentByte.ALIGN_LEFT, Observaciones, 100, 140, 0)

    End Sub

    'IMPRESION DATOS FISCALES
    Public Sub ImpresionFiscal(CodBar As String, CAE As String, CAEVencimiento As String)

        Dim cFiscales As PdfContentByte
        cFiscales = Cb

        Fuente = FontFactory.GetFont("Helvetica", 12, Font.BOLD).BaseFont
        cFiscales.SetFontAndSize(Fuente, 9)
        ' Labels are right-aligned to end at x 455 and values left-aligned from x 465, leaving a
        ' 10-point gap.
        cFiscales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "CAE Nº:", 455, 110, 0)
        cFiscales.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "Vencimiento CAE:", 455, 95, 0)
        Fuente = FontFactory.GetFont("Helvetica", 12, Font.NORMAL).BaseFont
        cFiscales.SetFontAndSize(Fuente, 9)
        cFiscales.ShowTextAligned(PdfContentByte.ALIGN_LEFT, CAE, 465, 110, 0)
        cFiscales.ShowTextAligned(PdfContentByte.ALIGN_LEFT, CAEVencimiento, 465, 95, 0)

        ' Footer lines at y 35 and 25, below every box drawn by ImpresionLineas.
        Fuente = FontFactory.GetFont("Helvetica", 12, Font.BOLDITALIC).BaseFont
        cFiscales.SetFontAndSize(Fuente, 10)
        cFiscales.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Comprobante Autorizado", 140, 35, 0)
        Fuente = FontFactory.GetFont("Helvetica", 12, Font.ITALIC).BaseFont
        cFiscales.SetFontAndSize(Fuente, 7)
        cFiscales.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Esta Administración Federal no se responsabiliza por los datos ingresados en el detalle de la operación", 140, 25, 0)

    End Sub

    ''' <summary>
    ''' Writes one notice at (25, 110), the height of the CAE line of ImpresionFiscal and of the
    ''' page counter in ImpresionBaja; it selects its font before drawing.
    ''' </summary>
    Public Sub ImpresionNoFiscal()
        Fuente = FontFactory.GetFont("Helvetica", 12, Font.NORMAL).BaseFont
        Dim cFiscales As PdfContentByte
        cFiscales = Cb
        cFiscales.SetFontAndSize(Fuente, 9)
        cFiscales.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Documento No Válido como Factura", 25, 110, 0)

    End Sub

End Module
