<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IngProducto
    Inherits System.Windows.Forms.Form

    'Descartar reemplazos de formularios para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IngProducto))
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.TxtStock = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtPrecioSH = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtPrecioProfesional = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtPrecioPublico = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtDescrip = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtCodBarras = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtCodigo = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbProveedor = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'Button7
        '
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button7.Location = New System.Drawing.Point(486, 128)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(108, 35)
        Me.Button7.TabIndex = 9
        Me.Button7.Text = "Guardar"
        Me.Button7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(611, 128)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(104, 35)
        Me.Button4.TabIndex = 10
        Me.Button4.Text = "Cancelar"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.UseVisualStyleBackColor = True
        '
        'TxtStock
        '
        Me.TxtStock.Location = New System.Drawing.Point(665, 86)
        Me.TxtStock.Name = "TxtStock"
        Me.TxtStock.ReadOnly = True
        Me.TxtStock.Size = New System.Drawing.Size(66, 20)
        Me.TxtStock.TabIndex = 8
        Me.TxtStock.Text = "0"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(624, 89)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 13)
        Me.Label10.TabIndex = 29
        Me.Label10.Text = "Stock"
        '
        'TxtPrecioSH
        '
        Me.TxtPrecioSH.Location = New System.Drawing.Point(511, 86)
        Me.TxtPrecioSH.Name = "TxtPrecioSH"
        Me.TxtPrecioSH.Size = New System.Drawing.Size(100, 20)
        Me.TxtPrecioSH.TabIndex = 7
        Me.TxtPrecioSH.Text = "0"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(438, 89)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(67, 13)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "Precio Costo"
        '
        'TxtPrecioProfesional
        '
        Me.TxtPrecioProfesional.Location = New System.Drawing.Point(325, 86)
        Me.TxtPrecioProfesional.Name = "TxtPrecioProfesional"
        Me.TxtPrecioProfesional.Size = New System.Drawing.Size(100, 20)
        Me.TxtPrecioProfesional.TabIndex = 6
        Me.TxtPrecioProfesional.Text = "0"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(227, 89)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(92, 13)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Precio Profesional"
        '
        'TxtPrecioPublico
        '
        Me.TxtPrecioPublico.Location = New System.Drawing.Point(115, 86)
        Me.TxtPrecioPublico.Name = "TxtPrecioPublico"
        Me.TxtPrecioPublico.Size = New System.Drawing.Size(100, 20)
        Me.TxtPrecioPublico.TabIndex = 5
        Me.TxtPrecioPublico.Text = "0"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(23, 89)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 13)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Precio Público"
        '
        'TxtDescrip
        '
        Me.TxtDescrip.Location = New System.Drawing.Point(397, 52)
        Me.TxtDescrip.Name = "TxtDescrip"
        Me.TxtDescrip.Size = New System.Drawing.Size(335, 20)
        Me.TxtDescrip.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(328, 55)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Descripción"
        '
        'TxtCodBarras
        '
        Me.TxtCodBarras.Location = New System.Drawing.Point(116, 52)
        Me.TxtCodBarras.Name = "TxtCodBarras"
        Me.TxtCodBarras.Size = New System.Drawing.Size(186, 20)
        Me.TxtCodBarras.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Código de Barras"
        '
        'TxtCodigo
        '
        Me.TxtCodigo.Location = New System.Drawing.Point(116, 18)
        Me.TxtCodigo.Name = "TxtCodigo"
        Me.TxtCodigo.Size = New System.Drawing.Size(100, 20)
        Me.TxtCodigo.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Código"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"SI", "NO"})
        Me.ComboBox1.Location = New System.Drawing.Point(634, 17)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(98, 21)
        Me.ComboBox1.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(551, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Controla Stock"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(257, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "Proveedor"
        '
        'cbProveedor
        '
        Me.cbProveedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProveedor.FormattingEnabled = True
        Me.cbProveedor.Location = New System.Drawing.Point(319, 17)
        Me.cbProveedor.Name = "cbProveedor"
        Me.cbProveedor.Size = New System.Drawing.Size(186, 21)
        Me.cbProveedor.TabIndex = 1
        '
        'IngProducto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(750, 175)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbProveedor)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.TxtStock)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TxtPrecioSH)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtPrecioProfesional)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TxtPrecioPublico)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TxtDescrip)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtCodBarras)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxtCodigo)
        Me.Controls.Add(Me.Label4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "IngProducto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ingreso Nuevo Producto"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button7 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents TxtStock As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents TxtPrecioSH As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents TxtPrecioProfesional As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents TxtPrecioPublico As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents TxtDescrip As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents TxtCodBarras As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TxtCodigo As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cbProveedor As ComboBox
End Class
