<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InfVenta
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InfVenta))
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtTotRec = New System.Windows.Forms.TextBox()
        Me.TM = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TT = New System.Windows.Forms.TextBox()
        Me.TxtTotDesc = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TE = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtPromImp = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtGan = New System.Windows.Forms.TextBox()
        Me.TxtPromVtas = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtVentas = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtCant = New System.Windows.Forms.TextBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Total = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.IdVentaCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FechaCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HoraCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IdProductoCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescripcionCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CantidadCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrecioCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescuentoUnitCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RecargoUnitCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrecioVtaCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrecioVtaFinalCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TipoVentaCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ControlaStockCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrecioRalvatixCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UsuarioCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ClienteCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TotalVtaCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TotalDescuentoCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TotalRecargoCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImporteDescuentoCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImporteRecargoCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TotalFinalCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PagoEfectivoCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PagoMercadoPagoCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PagoTarjetaCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TipoFactCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumeroFactCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CTipoTarj = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Proveedor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(66, 20)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(200, 20)
        Me.DateTimePicker1.TabIndex = 0
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Location = New System.Drawing.Point(323, 21)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(200, 20)
        Me.DateTimePicker2.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Desde"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(282, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Hasta"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IdVentaCol, Me.FechaCol, Me.HoraCol, Me.IdProductoCol, Me.DescripcionCol, Me.CantidadCol, Me.PrecioCol, Me.DescuentoUnitCol, Me.RecargoUnitCol, Me.PrecioVtaCol, Me.PrecioVtaFinalCol, Me.TipoVentaCol, Me.ControlaStockCol, Me.PrecioRalvatixCol, Me.UsuarioCol, Me.ClienteCol, Me.TotalVtaCol, Me.TotalDescuentoCol, Me.TotalRecargoCol, Me.ImporteDescuentoCol, Me.ImporteRecargoCol, Me.TotalFinalCol, Me.PagoEfectivoCol, Me.PagoMercadoPagoCol, Me.PagoTarjetaCol, Me.TipoFactCol, Me.NumeroFactCol, Me.CTipoTarj, Me.Proveedor})
        Me.DataGridView1.Location = New System.Drawing.Point(12, 56)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(788, 261)
        Me.DataGridView1.TabIndex = 13
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.Location = New System.Drawing.Point(716, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(84, 38)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "Buscar"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(529, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 13)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Controla Stock"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Enabled = False
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"TODOS", "SI", "NO"})
        Me.ComboBox1.Location = New System.Drawing.Point(612, 20)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(98, 21)
        Me.ComboBox1.TabIndex = 36
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtTotRec)
        Me.GroupBox1.Controls.Add(Me.TM)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.TT)
        Me.GroupBox1.Controls.Add(Me.TxtTotDesc)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.TE)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.TxtPromImp)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.TxtGan)
        Me.GroupBox1.Controls.Add(Me.TxtPromVtas)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.TxtVentas)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TxtCant)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 323)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(788, 74)
        Me.GroupBox1.TabIndex = 38
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Datos de Selección"
        '
        'TxtTotRec
        '
        Me.TxtTotRec.Location = New System.Drawing.Point(252, 45)
        Me.TxtTotRec.Name = "TxtTotRec"
        Me.TxtTotRec.ReadOnly = True
        Me.TxtTotRec.Size = New System.Drawing.Size(61, 20)
        Me.TxtTotRec.TabIndex = 54
        Me.TxtTotRec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TM
        '
        Me.TM.Location = New System.Drawing.Point(711, 45)
        Me.TM.Name = "TM"
        Me.TM.ReadOnly = True
        Me.TM.Size = New System.Drawing.Size(62, 20)
        Me.TM.TabIndex = 42
        Me.TM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(170, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 13)
        Me.Label12.TabIndex = 53
        Me.Label12.Text = "Total Recargos"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(604, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(101, 13)
        Me.Label11.TabIndex = 41
        Me.Label11.Text = "MercadoPago Total"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(11, 48)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(91, 13)
        Me.Label13.TabIndex = 52
        Me.Label13.Text = "Total Descuentos"
        '
        'TT
        '
        Me.TT.Location = New System.Drawing.Point(536, 45)
        Me.TT.Name = "TT"
        Me.TT.ReadOnly = True
        Me.TT.Size = New System.Drawing.Size(62, 20)
        Me.TT.TabIndex = 42
        Me.TT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtTotDesc
        '
        Me.TxtTotDesc.Location = New System.Drawing.Point(108, 45)
        Me.TxtTotDesc.Name = "TxtTotDesc"
        Me.TxtTotDesc.ReadOnly = True
        Me.TxtTotDesc.Size = New System.Drawing.Size(56, 20)
        Me.TxtTotDesc.TabIndex = 51
        Me.TxtTotDesc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(462, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 13)
        Me.Label10.TabIndex = 41
        Me.Label10.Text = "Tarjetas total"
        '
        'TE
        '
        Me.TE.Location = New System.Drawing.Point(394, 45)
        Me.TE.Name = "TE"
        Me.TE.ReadOnly = True
        Me.TE.Size = New System.Drawing.Size(62, 20)
        Me.TE.TabIndex = 40
        Me.TE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(319, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 13)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "Efectivo Total"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(489, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(93, 13)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "Prom. Imp. x Prod."
        '
        'TxtPromImp
        '
        Me.TxtPromImp.Location = New System.Drawing.Point(588, 19)
        Me.TxtPromImp.Name = "TxtPromImp"
        Me.TxtPromImp.ReadOnly = True
        Me.TxtPromImp.Size = New System.Drawing.Size(62, 20)
        Me.TxtPromImp.TabIndex = 10
        Me.TxtPromImp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(656, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Ganancia"
        '
        'TxtGan
        '
        Me.TxtGan.Location = New System.Drawing.Point(711, 19)
        Me.TxtGan.Name = "TxtGan"
        Me.TxtGan.ReadOnly = True
        Me.TxtGan.Size = New System.Drawing.Size(62, 20)
        Me.TxtGan.TabIndex = 8
        Me.TxtGan.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtPromVtas
        '
        Me.TxtPromVtas.Location = New System.Drawing.Point(426, 19)
        Me.TxtPromVtas.Name = "TxtPromVtas"
        Me.TxtPromVtas.ReadOnly = True
        Me.TxtPromVtas.Size = New System.Drawing.Size(57, 20)
        Me.TxtPromVtas.TabIndex = 5
        Me.TxtPromVtas.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(319, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Prom. Prod. x Venta"
        '
        'TxtVentas
        '
        Me.TxtVentas.Location = New System.Drawing.Point(260, 19)
        Me.TxtVentas.Name = "TxtVentas"
        Me.TxtVentas.ReadOnly = True
        Me.TxtVentas.Size = New System.Drawing.Size(53, 20)
        Me.TxtVentas.TabIndex = 3
        Me.TxtVentas.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(171, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Cant. de Ventas"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Cant. de Productos"
        '
        'TxtCant
        '
        Me.TxtCant.Location = New System.Drawing.Point(115, 19)
        Me.TxtCant.Name = "TxtCant"
        Me.TxtCant.ReadOnly = True
        Me.TxtCant.Size = New System.Drawing.Size(49, 20)
        Me.TxtCant.TabIndex = 0
        Me.TxtCant.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button6.Location = New System.Drawing.Point(725, 403)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(75, 35)
        Me.Button6.TabIndex = 39
        Me.Button6.Text = "Salir"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Image = CType(resources.GetObject("Button8.Image"), System.Drawing.Image)
        Me.Button8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button8.Location = New System.Drawing.Point(4, 404)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(136, 35)
        Me.Button8.TabIndex = 40
        Me.Button8.Text = "Exportar Vista a Excel"
        Me.Button8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Enabled = False
        Me.Button14.Image = CType(resources.GetObject("Button14.Image"), System.Drawing.Image)
        Me.Button14.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button14.Location = New System.Drawing.Point(144, 404)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(114, 35)
        Me.Button14.TabIndex = 50
        Me.Button14.Text = "Generar Reporte"
        Me.Button14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Total
        '
        Me.Total.Location = New System.Drawing.Point(468, 412)
        Me.Total.Name = "Total"
        Me.Total.ReadOnly = True
        Me.Total.Size = New System.Drawing.Size(74, 20)
        Me.Total.TabIndex = 56
        Me.Total.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(379, 415)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(85, 13)
        Me.Label14.TabIndex = 55
        Me.Label14.Text = "Total de venta $"
        '
        'IdVentaCol
        '
        Me.IdVentaCol.HeaderText = "IdVenta"
        Me.IdVentaCol.Name = "IdVentaCol"
        Me.IdVentaCol.ReadOnly = True
        '
        'FechaCol
        '
        Me.FechaCol.HeaderText = "Fecha"
        Me.FechaCol.Name = "FechaCol"
        Me.FechaCol.ReadOnly = True
        '
        'HoraCol
        '
        Me.HoraCol.HeaderText = "Hora"
        Me.HoraCol.Name = "HoraCol"
        Me.HoraCol.ReadOnly = True
        '
        'IdProductoCol
        '
        Me.IdProductoCol.HeaderText = "IdProducto"
        Me.IdProductoCol.Name = "IdProductoCol"
        Me.IdProductoCol.ReadOnly = True
        '
        'DescripcionCol
        '
        Me.DescripcionCol.HeaderText = "Descripcion"
        Me.DescripcionCol.Name = "DescripcionCol"
        Me.DescripcionCol.ReadOnly = True
        '
        'CantidadCol
        '
        Me.CantidadCol.HeaderText = "Cantidad"
        Me.CantidadCol.Name = "CantidadCol"
        Me.CantidadCol.ReadOnly = True
        '
        'PrecioCol
        '
        Me.PrecioCol.HeaderText = "Precio"
        Me.PrecioCol.Name = "PrecioCol"
        Me.PrecioCol.ReadOnly = True
        '
        'DescuentoUnitCol
        '
        Me.DescuentoUnitCol.HeaderText = "DescuentoUnit"
        Me.DescuentoUnitCol.Name = "DescuentoUnitCol"
        Me.DescuentoUnitCol.ReadOnly = True
        '
        'RecargoUnitCol
        '
        Me.RecargoUnitCol.HeaderText = "RecargoUnit"
        Me.RecargoUnitCol.Name = "RecargoUnitCol"
        Me.RecargoUnitCol.ReadOnly = True
        '
        'PrecioVtaCol
        '
        Me.PrecioVtaCol.HeaderText = "PrecioVta"
        Me.PrecioVtaCol.Name = "PrecioVtaCol"
        Me.PrecioVtaCol.ReadOnly = True
        '
        'PrecioVtaFinalCol
        '
        Me.PrecioVtaFinalCol.HeaderText = "PrecioVtaFinal"
        Me.PrecioVtaFinalCol.Name = "PrecioVtaFinalCol"
        Me.PrecioVtaFinalCol.ReadOnly = True
        '
        'TipoVentaCol
        '
        Me.TipoVentaCol.HeaderText = "TipoVenta"
        Me.TipoVentaCol.Name = "TipoVentaCol"
        Me.TipoVentaCol.ReadOnly = True
        '
        'ControlaStockCol
        '
        Me.ControlaStockCol.HeaderText = "ControlaStock"
        Me.ControlaStockCol.Name = "ControlaStockCol"
        Me.ControlaStockCol.ReadOnly = True
        '
        'PrecioRalvatixCol
        '
        Me.PrecioRalvatixCol.HeaderText = "PrecioRalvatix"
        Me.PrecioRalvatixCol.Name = "PrecioRalvatixCol"
        Me.PrecioRalvatixCol.ReadOnly = True
        '
        'UsuarioCol
        '
        Me.UsuarioCol.HeaderText = "Usuario"
        Me.UsuarioCol.Name = "UsuarioCol"
        Me.UsuarioCol.ReadOnly = True
        '
        'ClienteCol
        '
        Me.ClienteCol.HeaderText = "Cliente"
        Me.ClienteCol.Name = "ClienteCol"
        Me.ClienteCol.ReadOnly = True
        '
        'TotalVtaCol
        '
        Me.TotalVtaCol.HeaderText = "TotalVta"
        Me.TotalVtaCol.Name = "TotalVtaCol"
        Me.TotalVtaCol.ReadOnly = True
        '
        'TotalDescuentoCol
        '
        Me.TotalDescuentoCol.HeaderText = "TotalDescuento"
        Me.TotalDescuentoCol.Name = "TotalDescuentoCol"
        Me.TotalDescuentoCol.ReadOnly = True
        '
        'TotalRecargoCol
        '
        Me.TotalRecargoCol.HeaderText = "TotalRecargo"
        Me.TotalRecargoCol.Name = "TotalRecargoCol"
        Me.TotalRecargoCol.ReadOnly = True
        '
        'ImporteDescuentoCol
        '
        Me.ImporteDescuentoCol.HeaderText = "ImporteDescuento"
        Me.ImporteDescuentoCol.Name = "ImporteDescuentoCol"
        Me.ImporteDescuentoCol.ReadOnly = True
        '
        'ImporteRecargoCol
        '
        Me.ImporteRecargoCol.HeaderText = "ImporteRecargo"
        Me.ImporteRecargoCol.Name = "ImporteRecargoCol"
        Me.ImporteRecargoCol.ReadOnly = True
        '
        'TotalFinalCol
        '
        Me.TotalFinalCol.HeaderText = "TotalFinal"
        Me.TotalFinalCol.Name = "TotalFinalCol"
        Me.TotalFinalCol.ReadOnly = True
        '
        'PagoEfectivoCol
        '
        Me.PagoEfectivoCol.HeaderText = "PagoEfectivo"
        Me.PagoEfectivoCol.Name = "PagoEfectivoCol"
        Me.PagoEfectivoCol.ReadOnly = True
        '
        'PagoMercadoPagoCol
        '
        Me.PagoMercadoPagoCol.HeaderText = "PagoMercadoPago"
        Me.PagoMercadoPagoCol.Name = "PagoMercadoPagoCol"
        Me.PagoMercadoPagoCol.ReadOnly = True
        '
        'PagoTarjetaCol
        '
        Me.PagoTarjetaCol.HeaderText = "PagoTarjeta"
        Me.PagoTarjetaCol.Name = "PagoTarjetaCol"
        Me.PagoTarjetaCol.ReadOnly = True
        '
        'TipoFactCol
        '
        Me.TipoFactCol.HeaderText = "TipoFact"
        Me.TipoFactCol.Name = "TipoFactCol"
        Me.TipoFactCol.ReadOnly = True
        '
        'NumeroFactCol
        '
        Me.NumeroFactCol.HeaderText = "NumeroFact"
        Me.NumeroFactCol.Name = "NumeroFactCol"
        Me.NumeroFactCol.ReadOnly = True
        '
        'CTipoTarj
        '
        Me.CTipoTarj.HeaderText = "EntidadTarjeta"
        Me.CTipoTarj.Name = "CTipoTarj"
        Me.CTipoTarj.ReadOnly = True
        '
        'Proveedor
        '
        Me.Proveedor.HeaderText = "Proveedor"
        Me.Proveedor.Name = "Proveedor"
        Me.Proveedor.ReadOnly = True
        '
        'InfVenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(811, 447)
        Me.Controls.Add(Me.Total)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DateTimePicker2)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "InfVenta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Informe de Venta"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents DateTimePicker2 As DateTimePicker
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Button1 As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TxtCant As TextBox
    Friend WithEvents TxtPromVtas As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents TxtVentas As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents TxtPromImp As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents TxtGan As TextBox
    Friend WithEvents TM As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents TT As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents TE As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Button6 As Button
    Friend WithEvents Button8 As Button
    Friend WithEvents Button14 As Button
    Friend WithEvents TxtTotRec As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents TxtTotDesc As TextBox
    Friend WithEvents Total As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents IdVentaCol As DataGridViewTextBoxColumn
    Friend WithEvents FechaCol As DataGridViewTextBoxColumn
    Friend WithEvents HoraCol As DataGridViewTextBoxColumn
    Friend WithEvents IdProductoCol As DataGridViewTextBoxColumn
    Friend WithEvents DescripcionCol As DataGridViewTextBoxColumn
    Friend WithEvents CantidadCol As DataGridViewTextBoxColumn
    Friend WithEvents PrecioCol As DataGridViewTextBoxColumn
    Friend WithEvents DescuentoUnitCol As DataGridViewTextBoxColumn
    Friend WithEvents RecargoUnitCol As DataGridViewTextBoxColumn
    Friend WithEvents PrecioVtaCol As DataGridViewTextBoxColumn
    Friend WithEvents PrecioVtaFinalCol As DataGridViewTextBoxColumn
    Friend WithEvents TipoVentaCol As DataGridViewTextBoxColumn
    Friend WithEvents ControlaStockCol As DataGridViewTextBoxColumn
    Friend WithEvents PrecioRalvatixCol As DataGridViewTextBoxColumn
    Friend WithEvents UsuarioCol As DataGridViewTextBoxColumn
    Friend WithEvents ClienteCol As DataGridViewTextBoxColumn
    Friend WithEvents TotalVtaCol As DataGridViewTextBoxColumn
    Friend WithEvents TotalDescuentoCol As DataGridViewTextBoxColumn
    Friend WithEvents TotalRecargoCol As DataGridViewTextBoxColumn
    Friend WithEvents ImporteDescuentoCol As DataGridViewTextBoxColumn
    Friend WithEvents ImporteRecargoCol As DataGridViewTextBoxColumn
    Friend WithEvents TotalFinalCol As DataGridViewTextBoxColumn
    Friend WithEvents PagoEfectivoCol As DataGridViewTextBoxColumn
    Friend WithEvents PagoMercadoPagoCol As DataGridViewTextBoxColumn
    Friend WithEvents PagoTarjetaCol As DataGridViewTextBoxColumn
    Friend WithEvents TipoFactCol As DataGridViewTextBoxColumn
    Friend WithEvents NumeroFactCol As DataGridViewTextBoxColumn
    Friend WithEvents CTipoTarj As DataGridViewTextBoxColumn
    Friend WithEvents Proveedor As DataGridViewTextBoxColumn
End Class
