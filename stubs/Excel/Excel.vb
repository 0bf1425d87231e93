' Stand-in for Microsoft Excel's interop (Microsoft.Office.Interop.Excel). Excel is a host
' program that cannot be had here, so these classes keep the names and shapes of the members
' that ControlStock, Caja and CierreZ call, and write the workbook with ClosedXML instead.
' SaveAs always writes an .xlsx workbook to the given path; as Excel does, it refuses a file format
' argument that the file's extension does not fit.
Imports System.IO
Imports ClosedXML.Excel

Namespace Global.Microsoft.Office.Interop.Excel

    Public Enum XlFileFormat
        xlWorkbookNormal = -4143
        xlOpenXMLWorkbook = 51
    End Enum

    ''' <summary>An "Excel instance": only the workbooks it has opened.</summary>
    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks()

        ''' <summary>Closes every workbook still open, without saving it.</summary>
        Public Sub Quit()
            For Each libro In Workbooks.Abiertos.ToArray()
                libro.Close(False)
            Next
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly Abiertos As New List(Of Workbook)

        ''' <summary>A new workbook with one empty sheet, as a new workbook in Excel.</summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Dim libro As New Workbook(Me)
            Abiertos.Add(libro)
            Return libro
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly _Lista As Workbooks
        Private ReadOnly _Libro As New XLWorkbook()
        Private _Ruta As String
        ' ClosedXML saves only to names ending in .xlsx (the callers' dialogs give .xls) and can
        ' save a workbook to a stream only once, so the workbook is kept in a temporary .xlsx,
        ' which each SaveAs updates and copies to the path asked for.
        Private ReadOnly _Temporal As String = Path.Combine(Path.GetTempPath(), "DrateZo-" & Guid.NewGuid().ToString("N") & ".xlsx")

        Friend Sub New(lista As Workbooks)
            _Lista = lista
            _Libro.Worksheets.Add("Hoja1")
            Worksheets = New Sheets(_Libro)
        End Sub

        Public ReadOnly Property Worksheets As Sheets

        ''' <summary>Writes the workbook as .xlsx to Filename. A format given with the other format's
        ''' extension (.xlsx for xlWorkbookNormal, .xls for xlOpenXMLWorkbook) is refused, as Excel does.</summary>
        Public Sub SaveAs(Filename As Object, Optional FileFormat As Object = Nothing)
            If FileFormat IsNot Nothing AndAlso LCase(Path.GetExtension(CStr(Filename))) = If(CInt(FileFormat) = XlFileFormat.xlWorkbookNormal, ".xlsx", ".xls") Then
                Throw New Global.System.Runtime.InteropServices.COMException("This extension can not be used with the selected file type.")
            End If
            _Libro.SaveAs(_Temporal)
            File.Copy(_Temporal, CStr(Filename), True)
            _Ruta = CStr(Filename)
        End Sub

        ''' <summary>Closes the workbook; with SaveChanges True it is written again to the path it was saved to.</summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing)
            Try
                If _Ruta IsNot Nothing AndAlso SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then SaveAs(_Ruta)
            Finally
                _Libro.Dispose()
                If File.Exists(_Temporal) Then File.Delete(_Temporal)
                _Lista.Abiertos.Remove(Me)
            End Try
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly _Libro As XLWorkbook

        Friend Sub New(libro As XLWorkbook)
            _Libro = libro
        End Sub

        ''' <summary>A sheet by 1-based position or by name.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then Return New Worksheet(_Libro.Worksheet(CStr(Index)))
                Return New Worksheet(_Libro.Worksheet(CInt(Index)))
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly _Hoja As IXLWorksheet

        Friend Sub New(hoja As IXLWorksheet)
            _Hoja = hoja
        End Sub

        ''' <summary>All cells of the sheet; Cells(r, c) = value writes one cell through Range's default property.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(_Hoja, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber)
            End Get
        End Property

        ''' <summary>Range("A1"), Range("A1:B2"), Range("A1", "B2"), or Range(Cells(..), Cells(..)).</summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                ' The smallest block holding both corners, as Excel's Range(Cell1, Cell2).
                Dim a As IXLRangeAddress = _Hoja.Range(Direccion(Cell1)).RangeAddress
                Dim b As IXLRangeAddress = If(Cell2 Is Nothing, a, _Hoja.Range(Direccion(Cell2)).RangeAddress)
                Return New Range(_Hoja,
                    Math.Min(a.FirstAddress.RowNumber, b.FirstAddress.RowNumber), Math.Min(a.FirstAddress.ColumnNumber, b.FirstAddress.ColumnNumber),
                    Math.Max(a.LastAddress.RowNumber, b.LastAddress.RowNumber), Math.Max(a.LastAddress.ColumnNumber, b.LastAddress.ColumnNumber))
            End Get
        End Property

        Private Shared Function Direccion(celda As Object) As String
            If TypeOf celda Is Range Then Return DirectCast(celda, Range).Direccion
            Return CStr(celda)
        End Function
    End Class

    ''' <summary>A block of cells, from (Fila1, Col1) to (Fila2, Col2).</summary>
    Public Class Range
        Private ReadOnly _Hoja As IXLWorksheet
        Private ReadOnly _Fila1, _Col1, _Fila2, _Col2 As Integer

        Friend Sub New(hoja As IXLWorksheet, fila1 As Integer, col1 As Integer, fila2 As Integer, col2 As Integer)
            _Hoja = hoja : _Fila1 = fila1 : _Col1 = col1 : _Fila2 = fila2 : _Col2 = col2
        End Sub

        Friend ReadOnly Property Celdas As IXLRange
            Get
                Return _Hoja.Range(_Fila1, _Col1, _Fila2, _Col2)
            End Get
        End Property

        Friend ReadOnly Property Direccion As String
            Get
                Return Celdas.RangeAddress.ToStringRelative()
            End Get
        End Property

        ''' <summary>The cell at (RowIndex, ColumnIndex) counted from this range's top left corner.
        ''' Setting it stores the value as Excel would take typed input (numeric text becomes a number).</summary>
        Default Public Property Item(RowIndex As Object, ColumnIndex As Object) As Object
            Get
                Dim f As Integer = _Fila1 + CInt(RowIndex) - 1, c As Integer = _Col1 + CInt(ColumnIndex) - 1
                Return New Range(_Hoja, f, c, f, c)
            End Get
            Set(value As Object)
                _Hoja.Cell(_Fila1 + CInt(RowIndex) - 1, _Col1 + CInt(ColumnIndex) - 1).Value = value
            End Set
        End Property

        ''' <summary>The top left cell's value; setting it fills every cell of the range.</summary>
        Public Property Value As Object
            Get
                Return _Hoja.Cell(_Fila1, _Col1).Value
            End Get
            Set(valor As Object)
                Celdas.Value = valor
            End Set
        End Property

        ''' <summary>Width, in characters, of every column the range spans.</summary>
        Public Property ColumnWidth As Double
            Get
                Return _Hoja.Column(_Col1).Width
            End Get
            Set(valor As Double)
                _Hoja.Columns(_Col1, _Col2).Width = valor
            End Set
        End Property

        Public ReadOnly Property Font As New Font(Me)
        Public ReadOnly Property Borders As New Borders(Me)
        Public ReadOnly Property Interior As New Interior(Me)
    End Class

    Public Class Font
        Private ReadOnly _Rango As Range

        Friend Sub New(rango As Range)
            _Rango = rango
        End Sub

        Public Property Bold As Boolean
            Get
                Return _Rango.Celdas.FirstCell().Style.Font.Bold
            End Get
            Set(valor As Boolean)
                _Rango.Celdas.Style.Font.Bold = valor
            End Set
        End Property
    End Class

    ''' <summary>All borders of the range, outer edges and inner lines, as Range.Borders in Excel.</summary>
    Public Class Borders
        Private ReadOnly _Rango As Range
        Private _Estilo As Integer = -4142

        Friend Sub New(rango As Range)
            _Rango = rango
        End Sub

        ''' <summary>XlLineStyle: 1 (continuous) draws thin lines; anything else removes them.</summary>
        Public Property LineStyle As Integer
            Get
                Return _Estilo
            End Get
            Set(valor As Integer)
                Dim trazo = If(valor = 1, XLBorderStyleValues.Thin, XLBorderStyleValues.None)
                Dim borde = _Rango.Celdas.Style.Border
                borde.OutsideBorder = trazo
                borde.InsideBorder = trazo
                _Estilo = valor
            End Set
        End Property
    End Class

    Public Class Interior
        Private ReadOnly _Rango As Range
        Private _Indice As Integer = -4142

        Friend Sub New(rango As Range)
            _Rango = rango
        End Sub

        ''' <summary>Fill colour as an index 1 to 56 of Excel's default palette (15 light grey, 16 grey),
        ''' written as the same indexed colour; 0 or -4142 (none) or -4105 (automatic) clear the fill.</summary>
        Public Property ColorIndex As Integer
            Get
                Return _Indice
            End Get
            Set(valor As Integer)
                Dim relleno = _Rango.Celdas.Style.Fill
                If valor >= 1 AndAlso valor <= 56 Then
                    ' The file's indexed palette puts Excel's ColorIndex 1 at position 8.
                    relleno.PatternType = XLFillPatternValues.Solid
                    relleno.BackgroundColor = XLColor.FromIndex(valor + 7)
                Else
                    relleno.PatternType = XLFillPatternValues.None
                End If
                _Indice = valor
            End Set
        End Property
    End Class

End Namespace
