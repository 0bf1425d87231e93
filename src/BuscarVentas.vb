Imports System.Data.OleDb

Partial Public Class BuscarVentas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declaring each control WithEvents lets any method whose Handles clause names the field
    ''' attach to it automatically. Assigning a new control to the field moves those handlers over
    ''' to it. Friend scope leaves the controls reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents CuponNumero As System.Windows.Forms.TextBox
    Friend WithEvents Entidad As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    ''' <summary>
    ''' A TextBox exposes its contents only as a String, so any arithmetic on this or the other text
    ''' fields needs an explicit conversion first.
    ''' </summary>
    Friend WithEvents TImporte As System.Windows.Forms.TextBox
    Friend WithEvents Cuotas As System.Windows.Forms.ComboBox
    Friend WithEvents TipoTarjeta As System.Windows.Forms.ComboBox
    Friend WithEvents MImporte As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtEfect As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents TxtResto As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' A DataGridViewButtonColumn has no click event of its own; clicks in its cells surface
    ''' through the owning grid's CellContentClick event.
    ''' </summary>
    Friend WithEvents DataGridViewButtonColumn1 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Informacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Entidad1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Cuotas1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TxtTarj As System.Windows.Forms.TextBox
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Cliente As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Button14 As System.Windows.Forms.Button
    ''' <summary>
    ''' This control comes from the Gma.QrCodeNet library and draws a QR code image from the text it
    ''' is given, so that assembly must be referenced alongside Windows Forms.
    ''' </summary>
    Friend WithEvents QrCodeImgControl1 As Gma.QrCodeNet.Encoding.Windows.Forms.QrCodeImgControl
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TxtObservaciones As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Each field here is only a declaration and stays Nothing until a control is assigned to it,
    ''' so touching one earlier raises a NullReferenceException.
    ''' </summary>
    Friend WithEvents Button15 As System.Windows.Forms.Button

End Class
