<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClienteCursos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ClienteCursos))
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Descripcion = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CodCliente = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.FecDia = New System.Windows.Forms.DateTimePicker()
        Me.txtImporteCurso = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnAgregarRango = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FecHasta = New System.Windows.Forms.DateTimePicker()
        Me.FecDesde = New System.Windows.Forms.DateTimePicker()
        Me.txtCurso = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cbItem = New System.Windows.Forms.ComboBox()
        Me.txtImporteItem = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnAgregarItem = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.FecVencimiento = New System.Windows.Forms.DateTimePicker()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupEditar = New System.Windows.Forms.GroupBox()
        Me.editBtnCerrar = New System.Windows.Forms.Button()
        Me.editBtnEliminar = New System.Windows.Forms.Button()
        Me.editBtnActualizar = New System.Windows.Forms.Button()
        Me.editTxtTotal = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.editTxtBonif = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblIdItem = New System.Windows.Forms.Label()
        Me.editTxtImporte = New System.Windows.Forms.TextBox()
        Me.editTxtDescripcion = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.editFecVenc = New System.Windows.Forms.DateTimePicker()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox5.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupEditar.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCerrar
        '
        Me.btnCerrar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCerrar.Image = CType(resources.GetObject("btnCerrar.Image"), System.Drawing.Image)
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(695, 464)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(97, 35)
        Me.btnCerrar.TabIndex = 16
        Me.btnCerrar.Text = "   Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Descripcion)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.CodCliente)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(785, 57)
        Me.GroupBox5.TabIndex = 55
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Datos del Cliente"
        '
        'Descripcion
        '
        Me.Descripcion.Location = New System.Drawing.Point(342, 21)
        Me.Descripcion.Name = "Descripcion"
        Me.Descripcion.ReadOnly = True
        Me.Descripcion.Size = New System.Drawing.Size(413, 20)
        Me.Descripcion.TabIndex = 0
        Me.Descripcion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(273, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 71
        Me.Label5.Text = "Descripción"
        '
        'CodCliente
        '
        Me.CodCliente.Location = New System.Drawing.Point(117, 21)
        Me.CodCliente.Name = "CodCliente"
        Me.CodCliente.ReadOnly = True
        Me.CodCliente.Size = New System.Drawing.Size(116, 20)
        Me.CodCliente.TabIndex = 2
        Me.CodCliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(36, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(75, 13)
        Me.Label11.TabIndex = 70
        Me.Label11.Text = "Código Cliente"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 75)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(785, 176)
        Me.DataGridView1.TabIndex = 56
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.FecDia)
        Me.GroupBox1.Controls.Add(Me.txtImporteCurso)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.btnAgregarRango)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.FecHasta)
        Me.GroupBox1.Controls.Add(Me.FecDesde)
        Me.GroupBox1.Controls.Add(Me.txtCurso)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 257)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(785, 123)
        Me.GroupBox1.TabIndex = 57
        Me.GroupBox1.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(550, 30)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 81
        Me.Label10.Text = "Día Venc."
        '
        'FecDia
        '
        Me.FecDia.CustomFormat = "dd"
        Me.FecDia.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.FecDia.Location = New System.Drawing.Point(607, 27)
        Me.FecDia.Name = "FecDia"
        Me.FecDia.ShowUpDown = True
        Me.FecDia.Size = New System.Drawing.Size(40, 20)
        Me.FecDia.TabIndex = 80
        Me.FecDia.Value = New Date(2022, 10, 15, 0, 0, 0, 0)
        '
        'txtImporteCurso
        '
        Me.txtImporteCurso.Location = New System.Drawing.Point(701, 27)
        Me.txtImporteCurso.Name = "txtImporteCurso"
        Me.txtImporteCurso.Size = New System.Drawing.Size(78, 20)
        Me.txtImporteCurso.TabIndex = 78
        Me.txtImporteCurso.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(653, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 13)
        Me.Label4.TabIndex = 79
        Me.Label4.Text = "Importe"
        '
        'btnAgregarRango
        '
        Me.btnAgregarRango.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAgregarRango.Image = CType(resources.GetObject("btnAgregarRango.Image"), System.Drawing.Image)
        Me.btnAgregarRango.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAgregarRango.Location = New System.Drawing.Point(352, 70)
        Me.btnAgregarRango.Name = "btnAgregarRango"
        Me.btnAgregarRango.Size = New System.Drawing.Size(97, 35)
        Me.btnAgregarRango.TabIndex = 77
        Me.btnAgregarRango.Text = "   Agregar"
        Me.btnAgregarRango.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(401, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 76
        Me.Label3.Text = "Hasta"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(249, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 75
        Me.Label2.Text = "Desde"
        '
        'FecHasta
        '
        Me.FecHasta.CustomFormat = "MMMM yyyy"
        Me.FecHasta.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.FecHasta.Location = New System.Drawing.Point(442, 27)
        Me.FecHasta.Name = "FecHasta"
        Me.FecHasta.ShowUpDown = True
        Me.FecHasta.Size = New System.Drawing.Size(102, 20)
        Me.FecHasta.TabIndex = 74
        Me.FecHasta.Value = New Date(2022, 8, 1, 0, 0, 0, 0)
        '
        'FecDesde
        '
        Me.FecDesde.CustomFormat = "MMMM yyyy"
        Me.FecDesde.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.FecDesde.Location = New System.Drawing.Point(293, 27)
        Me.FecDesde.Name = "FecDesde"
        Me.FecDesde.ShowUpDown = True
        Me.FecDesde.Size = New System.Drawing.Size(102, 20)
        Me.FecDesde.TabIndex = 73
        Me.FecDesde.Value = New Date(2022, 8, 1, 0, 0, 0, 0)
        '
        'txtCurso
        '
        Me.txtCurso.Location = New System.Drawing.Point(46, 27)
        Me.txtCurso.Name = "txtCurso"
        Me.txtCurso.Size = New System.Drawing.Size(197, 20)
        Me.txtCurso.TabIndex = 71
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 72
        Me.Label1.Text = "Curso"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbItem)
        Me.GroupBox2.Controls.Add(Me.txtImporteItem)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.btnAgregarItem)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.FecVencimiento)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 386)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(785, 72)
        Me.GroupBox2.TabIndex = 58
        Me.GroupBox2.TabStop = False
        '
        'cbItem
        '
        Me.cbItem.FormattingEnabled = True
        Me.cbItem.Items.AddRange(New Object() {"Matricula", "Der. de examen", "Certificado"})
        Me.cbItem.Location = New System.Drawing.Point(37, 29)
        Me.cbItem.Name = "cbItem"
        Me.cbItem.Size = New System.Drawing.Size(308, 21)
        Me.cbItem.TabIndex = 80
        '
        'txtImporteItem
        '
        Me.txtImporteItem.Location = New System.Drawing.Point(598, 29)
        Me.txtImporteItem.Name = "txtImporteItem"
        Me.txtImporteItem.Size = New System.Drawing.Size(78, 20)
        Me.txtImporteItem.TabIndex = 78
        Me.txtImporteItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(550, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 13)
        Me.Label6.TabIndex = 79
        Me.Label6.Text = "Importe"
        '
        'btnAgregarItem
        '
        Me.btnAgregarItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAgregarItem.Image = CType(resources.GetObject("btnAgregarItem.Image"), System.Drawing.Image)
        Me.btnAgregarItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAgregarItem.Location = New System.Drawing.Point(682, 20)
        Me.btnAgregarItem.Name = "btnAgregarItem"
        Me.btnAgregarItem.Size = New System.Drawing.Size(97, 35)
        Me.btnAgregarItem.TabIndex = 77
        Me.btnAgregarItem.Text = "   Agregar"
        Me.btnAgregarItem.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(351, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 13)
        Me.Label7.TabIndex = 76
        Me.Label7.Text = "Vencimiento"
        '
        'FecVencimiento
        '
        Me.FecVencimiento.CustomFormat = "dd MMMM yyyy"
        Me.FecVencimiento.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.FecVencimiento.Location = New System.Drawing.Point(422, 29)
        Me.FecVencimiento.Name = "FecVencimiento"
        Me.FecVencimiento.ShowUpDown = True
        Me.FecVencimiento.Size = New System.Drawing.Size(122, 20)
        Me.FecVencimiento.TabIndex = 74
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(27, 13)
        Me.Label9.TabIndex = 72
        Me.Label9.Text = "Item"
        '
        'GroupEditar
        '
        Me.GroupEditar.Controls.Add(Me.editBtnCerrar)
        Me.GroupEditar.Controls.Add(Me.editBtnEliminar)
        Me.GroupEditar.Controls.Add(Me.editBtnActualizar)
        Me.GroupEditar.Controls.Add(Me.editTxtTotal)
        Me.GroupEditar.Controls.Add(Me.Label13)
        Me.GroupEditar.Controls.Add(Me.editTxtBonif)
        Me.GroupEditar.Controls.Add(Me.Label8)
        Me.GroupEditar.Controls.Add(Me.lblIdItem)
        Me.GroupEditar.Controls.Add(Me.editTxtImporte)
        Me.GroupEditar.Controls.Add(Me.editTxtDescripcion)
        Me.GroupEditar.Controls.Add(Me.Label12)
        Me.GroupEditar.Controls.Add(Me.Label15)
        Me.GroupEditar.Controls.Add(Me.editFecVenc)
        Me.GroupEditar.Controls.Add(Me.Label14)
        Me.GroupEditar.Location = New System.Drawing.Point(804, 12)
        Me.GroupEditar.Name = "GroupEditar"
        Me.GroupEditar.Size = New System.Drawing.Size(786, 496)
        Me.GroupEditar.TabIndex = 59
        Me.GroupEditar.TabStop = False
        Me.GroupEditar.Text = "Editar Item"
        Me.GroupEditar.Visible = False
        '
        'editBtnCerrar
        '
        Me.editBtnCerrar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editBtnCerrar.Image = CType(resources.GetObject("editBtnCerrar.Image"), System.Drawing.Image)
        Me.editBtnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.editBtnCerrar.Location = New System.Drawing.Point(471, 359)
        Me.editBtnCerrar.Name = "editBtnCerrar"
        Me.editBtnCerrar.Size = New System.Drawing.Size(106, 35)
        Me.editBtnCerrar.TabIndex = 86
        Me.editBtnCerrar.Text = "   Cerrar"
        Me.editBtnCerrar.UseVisualStyleBackColor = True
        '
        'editBtnEliminar
        '
        Me.editBtnEliminar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editBtnEliminar.Image = CType(resources.GetObject("editBtnEliminar.Image"), System.Drawing.Image)
        Me.editBtnEliminar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.editBtnEliminar.Location = New System.Drawing.Point(344, 359)
        Me.editBtnEliminar.Name = "editBtnEliminar"
        Me.editBtnEliminar.Size = New System.Drawing.Size(108, 35)
        Me.editBtnEliminar.TabIndex = 84
        Me.editBtnEliminar.Text = "   Eliminar"
        Me.editBtnEliminar.UseVisualStyleBackColor = True
        '
        'editBtnActualizar
        '
        Me.editBtnActualizar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editBtnActualizar.Image = CType(resources.GetObject("editBtnActualizar.Image"), System.Drawing.Image)
        Me.editBtnActualizar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.editBtnActualizar.Location = New System.Drawing.Point(213, 359)
        Me.editBtnActualizar.Name = "editBtnActualizar"
        Me.editBtnActualizar.Size = New System.Drawing.Size(108, 35)
        Me.editBtnActualizar.TabIndex = 85
        Me.editBtnActualizar.Text = "   Actualizar"
        Me.editBtnActualizar.UseVisualStyleBackColor = True
        '
        'editTxtTotal
        '
        Me.editTxtTotal.Location = New System.Drawing.Point(461, 233)
        Me.editTxtTotal.Name = "editTxtTotal"
        Me.editTxtTotal.ReadOnly = True
        Me.editTxtTotal.Size = New System.Drawing.Size(78, 20)
        Me.editTxtTotal.TabIndex = 82
        Me.editTxtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(424, 236)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 83
        Me.Label13.Text = "Total"
        '
        'editTxtBonif
        '
        Me.editTxtBonif.Location = New System.Drawing.Point(289, 233)
        Me.editTxtBonif.Name = "editTxtBonif"
        Me.editTxtBonif.Size = New System.Drawing.Size(78, 20)
        Me.editTxtBonif.TabIndex = 80
        Me.editTxtBonif.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(218, 236)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 13)
        Me.Label8.TabIndex = 81
        Me.Label8.Text = "Bonificacion"
        '
        'lblIdItem
        '
        Me.lblIdItem.AutoSize = True
        Me.lblIdItem.Location = New System.Drawing.Point(331, 28)
        Me.lblIdItem.Name = "lblIdItem"
        Me.lblIdItem.Size = New System.Drawing.Size(39, 13)
        Me.lblIdItem.TabIndex = 0
        Me.lblIdItem.Text = "Label8"
        Me.lblIdItem.Visible = False
        '
        'editTxtImporte
        '
        Me.editTxtImporte.Location = New System.Drawing.Point(487, 166)
        Me.editTxtImporte.Name = "editTxtImporte"
        Me.editTxtImporte.Size = New System.Drawing.Size(78, 20)
        Me.editTxtImporte.TabIndex = 78
        Me.editTxtImporte.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'editTxtDescripcion
        '
        Me.editTxtDescripcion.Location = New System.Drawing.Point(192, 107)
        Me.editTxtDescripcion.Name = "editTxtDescripcion"
        Me.editTxtDescripcion.Size = New System.Drawing.Size(445, 20)
        Me.editTxtDescripcion.TabIndex = 71
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(439, 169)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(42, 13)
        Me.Label12.TabIndex = 79
        Me.Label12.Text = "Importe"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(123, 110)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(63, 13)
        Me.Label15.TabIndex = 72
        Me.Label15.Text = "Descripcion"
        '
        'editFecVenc
        '
        Me.editFecVenc.CustomFormat = "dd MMMM yyyy"
        Me.editFecVenc.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.editFecVenc.Location = New System.Drawing.Point(295, 166)
        Me.editFecVenc.Name = "editFecVenc"
        Me.editFecVenc.ShowUpDown = True
        Me.editFecVenc.Size = New System.Drawing.Size(119, 20)
        Me.editFecVenc.TabIndex = 73
        Me.editFecVenc.Value = New Date(2022, 8, 1, 0, 0, 0, 0)
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(194, 169)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(95, 13)
        Me.Label14.TabIndex = 75
        Me.Label14.Text = "FechaVencimiento"
        '
        'ClienteCursos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(810, 514)
        Me.Controls.Add(Me.GroupEditar)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.btnCerrar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "ClienteCursos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cliente Cursos"
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupEditar.ResumeLayout(False)
        Me.GroupEditar.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnCerrar As Button
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents Descripcion As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents CodCliente As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents FecDesde As DateTimePicker
    Friend WithEvents txtCurso As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents FecHasta As DateTimePicker
    Friend WithEvents txtImporteCurso As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents btnAgregarRango As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtImporteItem As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents btnAgregarItem As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents FecVencimiento As DateTimePicker
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents FecDia As DateTimePicker
    Friend WithEvents cbItem As ComboBox
    Friend WithEvents GroupEditar As GroupBox
    Friend WithEvents lblIdItem As Label
    Friend WithEvents editTxtTotal As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents editTxtBonif As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents editTxtImporte As TextBox
    Friend WithEvents editTxtDescripcion As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents editFecVenc As DateTimePicker
    Friend WithEvents Label14 As Label
    Friend WithEvents editBtnCerrar As Button
    Friend WithEvents editBtnEliminar As Button
    Friend WithEvents editBtnActualizar As Button
End Class
