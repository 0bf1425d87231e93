Imports System.Reflection

''' <summary>What a user does on the stock screens that a plain property cannot: typing a code and
''' pressing Enter, and choosing a file in a SaveFileDialog (under Mono a form of its own).</summary>
Public Module StockAyuda
    Private Const Oculto As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>Types the text and presses Enter in the box (on the UI thread).</summary>
    Public Sub Teclear(caja As TextBox, texto As String)
        caja.Text = texto
        GetType(Control).GetMethod("OnKeyPress", Oculto).Invoke(caja, {New KeyPressEventArgs(ChrW(13))})
    End Sub

    ''' <summary>Answers the next SaveFileDialog with this file, as typing it and pressing Save.</summary>
    Public Sub GuardarComo(archivo As String)
        Programa.Ui(Sub()
                        Dim reloj As New Timer With {.Interval = 100}
                        AddHandler reloj.Tick,
                            Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                    Dim d = TryCast(f.GetType().GetField("owner", Oculto)?.GetValue(f), FileDialog)
                                    If d Is Nothing OrElse Not f.Visible Then Continue For
                                    reloj.Stop()
                                    CType(GetType(FileDialog).GetField("fileNameComboBox", Oculto).GetValue(d), ComboBox).Text = archivo
                                    CType(GetType(FileDialog).GetField("openSaveButton", Oculto).GetValue(d), Button).PerformClick()
                                Next
                            End Sub
                        reloj.Start()
                    End Sub)
    End Sub

    ''' <summary>A product in the shop (Productos), stock-controlled.</summary>
    Public Sub Producto(id As String, barras As String, stock As Integer, Optional precio As Double = 100, Optional profesional As Double = 80, Optional costo As Double = 50, Optional controla As String = "SI")
        Programa.Consulta(String.Format(Globalization.CultureInfo.InvariantCulture,
            "insert into Productos (IdProducto, CodigoBarras, Descripcion, PrecioPublico, PrecioProfesional, PrecioRalvaTix, CantStock, ControlaStock, Proveedor) values ('{0}', '{1}', 'Producto {0}', {2}, {3}, {4}, {5}, '{6}', 'Sur')",
            id, barras, precio, profesional, costo, stock, controla))
    End Sub

    ''' <summary>A product in the warehouse (ProductosDeposito).</summary>
    Public Sub EnDeposito(id As String, barras As String, stock As Integer, factura As String)
        Programa.Consulta($"insert into ProductosDeposito values ('{id}', '{barras}', 'Producto {id}', {stock}, '{factura}')")
    End Sub
End Module
