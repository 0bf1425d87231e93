<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClienteIng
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ClienteIng))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DiaNac = New System.Windows.Forms.ComboBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Mail = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Direccion = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Telefono = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Celular = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Documento = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Descripcion = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CodCliente = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MesNac = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Fact = New System.Windows.Forms.ComboBox()
        Me.Observaciones = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 93)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 53
        Me.Label1.Text = "Dia Nacimiento"
        '
        'DiaNac
        '
        Me.DiaNac.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DiaNac.FormattingEnabled = True
        Me.DiaNac.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.DiaNac.Location = New System.Drawing.Point(115, 90)
        Me.DiaNac.Name = "DiaNac"
        Me.DiaNac.Size = New System.Drawing.Size(86, 21)
        Me.DiaNac.TabIndex = 3
        '
        'Button7
        '
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button7.Location = New System.Drawing.Point(486, 209)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(108, 35)
        Me.Button7.TabIndex = 10
        Me.Button7.Text = "Guardar"
        Me.Button7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(611, 209)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(104, 35)
        Me.Button4.TabIndex = 11
        Me.Button4.Text = "Cancelar"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Mail
        '
        Me.Mail.Location = New System.Drawing.Point(515, 129)
        Me.Mail.Name = "Mail"
        Me.Mail.Size = New System.Drawing.Size(216, 20)
        Me.Mail.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(483, 132)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(26, 13)
        Me.Label10.TabIndex = 52
        Me.Label10.Text = "Mail"
        '
        'Direccion
        '
        Me.Direccion.Location = New System.Drawing.Point(486, 90)
        Me.Direccion.Name = "Direccion"
        Me.Direccion.Size = New System.Drawing.Size(245, 20)
        Me.Direccion.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(428, 93)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 13)
        Me.Label9.TabIndex = 51
        Me.Label9.Text = "Dirección"
        '
        'Telefono
        '
        Me.Telefono.Location = New System.Drawing.Point(320, 129)
        Me.Telefono.Name = "Telefono"
        Me.Telefono.Size = New System.Drawing.Size(120, 20)
        Me.Telefono.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(269, 132)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 50
        Me.Label8.Text = "Teléfono"
        '
        'Celular
        '
        Me.Celular.Location = New System.Drawing.Point(114, 129)
        Me.Celular.Name = "Celular"
        Me.Celular.Size = New System.Drawing.Size(120, 20)
        Me.Celular.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(22, 132)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 49
        Me.Label7.Text = "Celular"
        '
        'Documento
        '
        Me.Documento.Location = New System.Drawing.Point(567, 53)
        Me.Documento.Name = "Documento"
        Me.Documento.Size = New System.Drawing.Size(165, 20)
        Me.Documento.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(499, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 48
        Me.Label6.Text = "Documento"
        '
        'Descripcion
        '
        Me.Descripcion.Location = New System.Drawing.Point(116, 53)
        Me.Descripcion.Name = "Descripcion"
        Me.Descripcion.Size = New System.Drawing.Size(360, 20)
        Me.Descripcion.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 47
        Me.Label5.Text = "Descripción"
        '
        'CodCliente
        '
        Me.CodCliente.Location = New System.Drawing.Point(116, 19)
        Me.CodCliente.Name = "CodCliente"
        Me.CodCliente.Size = New System.Drawing.Size(100, 20)
        Me.CodCliente.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 13)
        Me.Label4.TabIndex = 46
        Me.Label4.Text = "Código Cliente"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(227, 93)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 55
        Me.Label2.Text = "Mes Nacimiento"
        '
        'MesNac
        '
        Me.MesNac.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MesNac.FormattingEnabled = True
        Me.MesNac.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.MesNac.Location = New System.Drawing.Point(320, 90)
        Me.MesNac.Name = "MesNac"
        Me.MesNac.Size = New System.Drawing.Size(86, 21)
        Me.MesNac.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 171)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 57
        Me.Label3.Text = "Observaciones"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(499, 22)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(87, 13)
        Me.Label11.TabIndex = 58
        Me.Label11.Text = "Tipo Facturación"
        '
        'Fact
        '
        Me.Fact.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Fact.FormattingEnabled = True
        Me.Fact.Items.AddRange(New Object() {"Consumidor Final", "Resp Inscripto", "Exento"})
        Me.Fact.Location = New System.Drawing.Point(592, 19)
        Me.Fact.Name = "Fact"
        Me.Fact.Size = New System.Drawing.Size(139, 21)
        Me.Fact.TabIndex = 59
        '
        'Observaciones
        '
        Me.Observaciones.FormattingEnabled = True
        Me.Observaciones.Items.AddRange(New Object() {"PROFESIONAL"})
        Me.Observaciones.Location = New System.Drawing.Point(113, 168)
        Me.Observaciones.Name = "Observaciones"
        Me.Observaciones.Size = New System.Drawing.Size(618, 21)
        Me.Observaciones.TabIndex = 9
        '
        'ClienteIng
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(751, 262)
        Me.Controls.Add(Me.Observaciones)
        Me.Controls.Add(Me.Fact)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.MesNac)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DiaNac)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Mail)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Direccion)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Telefono)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Celular)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Documento)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Descripcion)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CodCliente)
        Me.Controls.Add(Me.Label4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "ClienteIng"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ingreso Nuevo Cliente"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DiaNac As System.Windows.Forms.ComboBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Mail As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Direccion As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Telefono As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Celular As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Documento As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Descripcion As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CodCliente As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MesNac As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Fact As System.Windows.Forms.ComboBox
    Friend WithEvents Observaciones As System.Windows.Forms.ComboBox
End Class
