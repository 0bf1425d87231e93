''' <summary>
''' The main window: LoginForm1 fills the status labels (Usuario, NivelAcceso, Licencia) and Web,
''' and the menu opens the screens as MDI children.
''' </summary>
Public Class MDIParent1

    ''' <summary>
    ''' Parametros.Web as read at login; "NO" turns online sync off.
    ''' </summary>
    Public Web As String

    Private Sub AbrirHijo(ByVal Hijo As Form)
        Hijo.MdiParent = Me
        Hijo.Show()
        Hijo.Activate()
    End Sub

    Private Sub IngProductoMenuItem_Click(sender As Object, e As EventArgs) Handles IngProductoMenuItem.Click
        AbrirHijo(IngProducto)
    End Sub

    Private Sub ActProdMenuItem_Click(sender As Object, e As EventArgs) Handles ActProdMenuItem.Click
        AbrirHijo(ActProd)
    End Sub

    Private Sub ActExcelMenuItem_Click(sender As Object, e As EventArgs) Handles ActExcelMenuItem.Click
        AbrirHijo(ActExcel)
    End Sub

    Private Sub StockyPrecioMenuItem_Click(sender As Object, e As EventArgs) Handles StockyPrecioMenuItem.Click
        AbrirHijo(StockyPrecio)
    End Sub

    Private Sub MySqlMenuItem_Click(sender As Object, e As EventArgs) Handles MySqlMenuItem.Click
        AbrirHijo(MySql)
    End Sub

    Private Sub SalidaStockMenuItem_Click(sender As Object, e As EventArgs) Handles SalidaStockMenuItem.Click
        AbrirHijo(SalidaStock)
    End Sub

    Private Sub VerStockMenuItem_Click(sender As Object, e As EventArgs) Handles VerStockMenuItem.Click
        AbrirHijo(VerStock)
    End Sub

    Private Sub ControlStockMenuItem_Click(sender As Object, e As EventArgs) Handles ControlStockMenuItem.Click
        AbrirHijo(ControlStock)
    End Sub

    Private Sub StockOnlineMenuItem_Click(sender As Object, e As EventArgs) Handles StockOnlineMenuItem.Click
        AbrirHijo(StockOnline)
    End Sub

    ' VerListado lists the table named in its hidden VerSQL box, so each listing is its own form.
    Private Sub VerListadoMovimientosMenuItem_Click(sender As Object, e As EventArgs) Handles VerListadoMovimientosMenuItem.Click
        Dim Listado As New VerListado
        Listado.VerSQL.Text = "MovimientosStock"
        AbrirHijo(Listado)
    End Sub

    Private Sub VerListadoDepositoMenuItem_Click(sender As Object, e As EventArgs) Handles VerListadoDepositoMenuItem.Click
        Dim Listado As New VerListado
        Listado.VerSQL.Text = "ProductosDeposito"
        AbrirHijo(Listado)
    End Sub

    Private Sub DepositoIngresoMenuItem_Click(sender As Object, e As EventArgs) Handles DepositoIngresoMenuItem.Click
        AbrirHijo(DepositoIngreso)
    End Sub

    Private Sub DepositoEgresoMenuItem_Click(sender As Object, e As EventArgs) Handles DepositoEgresoMenuItem.Click
        AbrirHijo(DepositoEgreso)
    End Sub

    Private Sub DepositoAsignarMenuItem_Click(sender As Object, e As EventArgs) Handles DepositoAsignarMenuItem.Click
        AbrirHijo(DepositoAsignar)
    End Sub

    Private Sub DepositoStockMenuItem_Click(sender As Object, e As EventArgs) Handles DepositoStockMenuItem.Click
        AbrirHijo(DepositoStock)
    End Sub

    Private Sub CajaMenuItem_Click(sender As Object, e As EventArgs) Handles CajaMenuItem.Click
        AbrirHijo(Caja)
    End Sub

    Private Sub CajaGralMenuItem_Click(sender As Object, e As EventArgs) Handles CajaGralMenuItem.Click
        AbrirHijo(CajaGral)
    End Sub

    ' CierreZ runs the close in its Load and closes itself there: a tool window of its own (as an MDI
    ' child, Mono's MDI manager fails on a form closed in its Load).
    Private Sub CierreZMenuItem_Click(sender As Object, e As EventArgs) Handles CierreZMenuItem.Click
        CierreZ.Show()
    End Sub

    Private Sub BuscarVentasMenuItem_Click(sender As Object, e As EventArgs) Handles BuscarVentasMenuItem.Click
        AbrirHijo(BuscarVentas)
    End Sub

    Private Sub CITIVentasMenuItem_Click(sender As Object, e As EventArgs) Handles CITIVentasMenuItem.Click
        AbrirHijo(CITIVentas)
    End Sub

    Private Sub InfVentaMenuItem_Click(sender As Object, e As EventArgs) Handles InfVentaMenuItem.Click
        AbrirHijo(InfVenta)
    End Sub

    Private Sub ClientesMenuItem_Click(sender As Object, e As EventArgs) Handles ClientesMenuItem.Click
        AbrirHijo(Clientes)
    End Sub

    Private Sub ClientesCCMenuItem_Click(sender As Object, e As EventArgs) Handles ClientesCCMenuItem.Click
        AbrirHijo(ClientesCC)
    End Sub

    Private Sub UsuarioContMenuItem_Click(sender As Object, e As EventArgs) Handles UsuarioContMenuItem.Click
        AbrirHijo(UsuarioCont)
    End Sub

    Private Sub UsuariosADMMenuItem_Click(sender As Object, e As EventArgs) Handles UsuariosADMMenuItem.Click
        AbrirHijo(UsuariosADM)
    End Sub

    Private Sub ImpFiscalMenuItem_Click(sender As Object, e As EventArgs) Handles ImpFiscalMenuItem.Click
        AbrirHijo(ImpFiscal)
    End Sub

    ' ActualizarSistema downloads the zip at the address it is given; a window of its own, as Cierre Z
    ' (on a wrong address its Load closes it).
    Private Sub ActualizarSistemaMenuItem_Click(sender As Object, e As EventArgs) Handles ActualizarSistemaMenuItem.Click
        Dim Url As String = InputBox("Dirección de la actualización (.zip)", "Actualizar Sistema")
        If Url <> "" Then Call New ActualizarSistema(Url).Show()
    End Sub

End Class
