<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MDIParent1
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.ProductosMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.IngProductoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActProdMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActExcelMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StockyPrecioMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MySqlMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StockMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalidaStockMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerStockMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlStockMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StockOnlineMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerListadoMovimientosMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DepositoMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DepositoIngresoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DepositoEgresoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DepositoAsignarMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DepositoStockMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerListadoDepositoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CajaMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CajaMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CajaGralMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CierreZMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuscarVentasMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CITIVentasMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfVentaMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientesCCMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SistemaMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.UsuarioContMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UsuariosADMMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImpFiscalMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActualizarSistemaMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.NivelAcceso = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Licencia = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProductosMenu, Me.StockMenu, Me.DepositoMenu, Me.CajaMenu, Me.ClientesMenu, Me.SistemaMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1008, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'ProductosMenu
        '
        Me.ProductosMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IngProductoMenuItem, Me.ActProdMenuItem, Me.ActExcelMenuItem, Me.StockyPrecioMenuItem, Me.MySqlMenuItem})
        Me.ProductosMenu.Name = "ProductosMenu"
        Me.ProductosMenu.Text = "&Productos"
        '
        'IngProductoMenuItem
        '
        Me.IngProductoMenuItem.Name = "IngProductoMenuItem"
        Me.IngProductoMenuItem.Text = "Ingreso de Productos"
        '
        'ActProdMenuItem
        '
        Me.ActProdMenuItem.Name = "ActProdMenuItem"
        Me.ActProdMenuItem.Text = "Actualizar Productos Online"
        '
        'ActExcelMenuItem
        '
        Me.ActExcelMenuItem.Name = "ActExcelMenuItem"
        Me.ActExcelMenuItem.Text = "Actualizar Precios desde Excel"
        '
        'StockyPrecioMenuItem
        '
        Me.StockyPrecioMenuItem.Name = "StockyPrecioMenuItem"
        Me.StockyPrecioMenuItem.Text = "Stock y Precio"
        '
        'MySqlMenuItem
        '
        Me.MySqlMenuItem.Name = "MySqlMenuItem"
        Me.MySqlMenuItem.Text = "Productos MySQL"
        '
        'StockMenu
        '
        Me.StockMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SalidaStockMenuItem, Me.VerStockMenuItem, Me.ControlStockMenuItem, Me.StockOnlineMenuItem, Me.VerListadoMovimientosMenuItem})
        Me.StockMenu.Name = "StockMenu"
        Me.StockMenu.Text = "&Stock"
        '
        'SalidaStockMenuItem
        '
        Me.SalidaStockMenuItem.Name = "SalidaStockMenuItem"
        Me.SalidaStockMenuItem.Text = "Salida de Stock"
        '
        'VerStockMenuItem
        '
        Me.VerStockMenuItem.Name = "VerStockMenuItem"
        Me.VerStockMenuItem.Text = "Stock a Fecha"
        '
        'ControlStockMenuItem
        '
        Me.ControlStockMenuItem.Name = "ControlStockMenuItem"
        Me.ControlStockMenuItem.Text = "Control de Stock"
        '
        'StockOnlineMenuItem
        '
        Me.StockOnlineMenuItem.Name = "StockOnlineMenuItem"
        Me.StockOnlineMenuItem.Text = "Stock Online"
        '
        'VerListadoMovimientosMenuItem
        '
        Me.VerListadoMovimientosMenuItem.Name = "VerListadoMovimientosMenuItem"
        Me.VerListadoMovimientosMenuItem.Text = "Movimientos de Stock"
        '
        'DepositoMenu
        '
        Me.DepositoMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DepositoIngresoMenuItem, Me.DepositoEgresoMenuItem, Me.DepositoAsignarMenuItem, Me.DepositoStockMenuItem, Me.VerListadoDepositoMenuItem})
        Me.DepositoMenu.Name = "DepositoMenu"
        Me.DepositoMenu.Text = "&Depósito"
        '
        'DepositoIngresoMenuItem
        '
        Me.DepositoIngresoMenuItem.Name = "DepositoIngresoMenuItem"
        Me.DepositoIngresoMenuItem.Text = "Ingreso a Depósito"
        '
        'DepositoEgresoMenuItem
        '
        Me.DepositoEgresoMenuItem.Name = "DepositoEgresoMenuItem"
        Me.DepositoEgresoMenuItem.Text = "Egreso de Depósito"
        '
        'DepositoAsignarMenuItem
        '
        Me.DepositoAsignarMenuItem.Name = "DepositoAsignarMenuItem"
        Me.DepositoAsignarMenuItem.Text = "Asignar a Local"
        '
        'DepositoStockMenuItem
        '
        Me.DepositoStockMenuItem.Name = "DepositoStockMenuItem"
        Me.DepositoStockMenuItem.Text = "Stock Local y Depósito"
        '
        'VerListadoDepositoMenuItem
        '
        Me.VerListadoDepositoMenuItem.Name = "VerListadoDepositoMenuItem"
        Me.VerListadoDepositoMenuItem.Text = "Productos en Depósito"
        '
        'CajaMenu
        '
        Me.CajaMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CajaMenuItem, Me.CajaGralMenuItem, Me.CierreZMenuItem, Me.BuscarVentasMenuItem, Me.CITIVentasMenuItem, Me.InfVentaMenuItem})
        Me.CajaMenu.Name = "CajaMenu"
        Me.CajaMenu.Text = "&Caja"
        '
        'CajaMenuItem
        '
        Me.CajaMenuItem.Name = "CajaMenuItem"
        Me.CajaMenuItem.Text = "Caja"
        '
        'CajaGralMenuItem
        '
        Me.CajaGralMenuItem.Name = "CajaGralMenuItem"
        Me.CajaGralMenuItem.Text = "Caja General"
        '
        'CierreZMenuItem
        '
        Me.CierreZMenuItem.Name = "CierreZMenuItem"
        Me.CierreZMenuItem.Text = "Cierre Z"
        '
        'BuscarVentasMenuItem
        '
        Me.BuscarVentasMenuItem.Name = "BuscarVentasMenuItem"
        Me.BuscarVentasMenuItem.Text = "Buscar Ventas"
        '
        'CITIVentasMenuItem
        '
        Me.CITIVentasMenuItem.Name = "CITIVentasMenuItem"
        Me.CITIVentasMenuItem.Text = "CITI Ventas"
        '
        'InfVentaMenuItem
        '
        Me.InfVentaMenuItem.Name = "InfVentaMenuItem"
        Me.InfVentaMenuItem.Text = "Informe de Ventas"
        '
        'ClientesMenu
        '
        Me.ClientesMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClientesMenuItem, Me.ClientesCCMenuItem})
        Me.ClientesMenu.Name = "ClientesMenu"
        Me.ClientesMenu.Text = "&Clientes"
        '
        'ClientesMenuItem
        '
        Me.ClientesMenuItem.Name = "ClientesMenuItem"
        Me.ClientesMenuItem.Text = "Clientes"
        '
        'ClientesCCMenuItem
        '
        Me.ClientesCCMenuItem.Name = "ClientesCCMenuItem"
        Me.ClientesCCMenuItem.Text = "Cuentas Corrientes"
        '
        'SistemaMenu
        '
        Me.SistemaMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UsuarioContMenuItem, Me.UsuariosADMMenuItem, Me.ImpFiscalMenuItem, Me.ActualizarSistemaMenuItem})
        Me.SistemaMenu.Name = "SistemaMenu"
        Me.SistemaMenu.Text = "&Sistema"
        '
        'UsuarioContMenuItem
        '
        Me.UsuarioContMenuItem.Name = "UsuarioContMenuItem"
        Me.UsuarioContMenuItem.Text = "Cambiar Contraseña"
        '
        'UsuariosADMMenuItem
        '
        Me.UsuariosADMMenuItem.Name = "UsuariosADMMenuItem"
        Me.UsuariosADMMenuItem.Text = "Usuarios"
        '
        'ImpFiscalMenuItem
        '
        Me.ImpFiscalMenuItem.Name = "ImpFiscalMenuItem"
        Me.ImpFiscalMenuItem.Text = "Impresora Fiscal"
        '
        'ActualizarSistemaMenuItem
        '
        Me.ActualizarSistemaMenuItem.Name = "ActualizarSistemaMenuItem"
        Me.ActualizarSistemaMenuItem.Text = "Actualizar Sistema"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.Usuario, Me.ToolStripStatusLabel3, Me.NivelAcceso, Me.ToolStripStatusLabel5, Me.Licencia})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 707)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(1008, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Text = "Usuario:"
        '
        'Usuario
        '
        Me.Usuario.Name = "Usuario"
        Me.Usuario.Text = "ToolStripStatusLabel2"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Text = "Nivel:"
        '
        'NivelAcceso
        '
        Me.NivelAcceso.Name = "NivelAcceso"
        Me.NivelAcceso.Text = "ToolStripStatusLabel4"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Text = "Licencia:"
        '
        'Licencia
        '
        Me.Licencia.Name = "Licencia"
        Me.Licencia.Text = "ToolStripStatusLabel6"
        '
        'MDIParent1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 729)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "MDIParent1"
        Me.Text = "DrateZo"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents ProductosMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IngProductoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActProdMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActExcelMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockyPrecioMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MySqlMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalidaStockMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerStockMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ControlStockMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockOnlineMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerListadoMovimientosMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DepositoMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DepositoIngresoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DepositoEgresoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DepositoAsignarMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DepositoStockMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerListadoDepositoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CajaMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CajaMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CajaGralMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CierreZMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BuscarVentasMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CITIVentasMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfVentaMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClientesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClientesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClientesCCMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SistemaMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UsuarioContMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UsuariosADMMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImpFiscalMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActualizarSistemaMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents NivelAcceso As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Licencia As System.Windows.Forms.ToolStripStatusLabel

End Class
