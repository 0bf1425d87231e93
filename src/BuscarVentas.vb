Imports System.Data.OleDb

Partial Public Class BuscarVentas
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents QrCodeImgControl1 As Gma.QrCodeNet.Encoding.Windows.Forms.QrCodeImgControl
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TxtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents Button15 As System.Windows.Forms.Button

    Private WithEvents hasar As hfl.argentina.HasarImpresoraFiscalRG3561 '' hasar como clase ppal

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs)

        If CheckBox1.Checked = True Then
            If MDIParent1.NivelAcceso.Text = 3 Then Exit Sub 'Niveles de acceso permitidos solo para Gerente.

            DateTimePicker1.Enabled = True
            DateTimePicker2.Enabled = True
        Else
            DateTimePicker1.Enabled = False
            DateTimePicker2.Enabled = False
        End If
    End Sub

    Private Sub BuscarVentas_Load(sender As Object, e As EventArgs)

        Dim DS As DataSet = New DataSet
        Dim DA As OleDbDataAdapter
        DateTimePicker1.Value = Date.Today
        DateTimePicker2.Value = Date.Today
        Campo1.Text = "Usuario"
        Campo2.Text = "IdProducto"


        DA = New OleDbDataAdapter("Select * from Parametros", Funcionesbd.Conn)
        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables.Item("Tabla"))

        Web = DS.Tables.Item("Tabla").Rows(0).Item("Web").ToString
        Impresora = DS.Tables.Item("Tabla").Rows(0).Item("Impresora").ToString
        IP = DS.Tables.Item("Tabla").Rows(0).Item("IP").ToString
        Puerto = DS.Tables.Item("Tabla").Rows(0).Item("Puerto").ToString
        Velocidad = DS.Tables.Item("Tabla").Rows(0).Item("Velocidad").ToString
        F.PuntoVentas = DS.Tables.Item("Tabla").Rows(0).Item("PuntoVta").ToString
        DatosFiscales(1) = DS.Tables.Item("Tabla").Rows(0).Item("Cuit").ToString
        DatosFiscales(2) = DS.Tables.Item("Tabla").Rows(0).Item("Skinhouse").ToString
        DatosFiscales(3) = DS.Tables.Item("Tabla").Rows(0).Item("Nombre").ToString
        DatosFiscales(4) = DS.Tables.Item("Tabla").Rows(0).Item("Dir1").ToString
        DatosFiscales(5) = DS.Tables.Item("Tabla").Rows(0).Item("Dir2").ToString
        DatosFiscales(6) = DS.Tables.Item("Tabla").Rows(0).Item("IIBB").ToString
        DatosFiscales(7) = DS.Tables.Item("Tabla").Rows(0).Item("InicioAct").ToString
        DatosFiscales(8) = DS.Tables.Item("Tabla").Rows(0).Item("Puerto").ToString
        DatosFiscales(9) = DS.Tables.Item("Tabla").Rows(0).Item("QR").ToString
        Licencia = DS.Tables.Item("Tabla").Rows(0).Item("Licencia").ToString
        LeyIB = DS.Tables.Item("Tabla").Rows(0).Item("CollectorId").ToString
        Leyenda = DS.Tables.Item("Tabla").Rows(0).Item("AccessToken").ToString
        Ley147 = DS.Tables.Item("Tabla").Rows(0).Item("StoreId").ToString

        If MDIParent1.NivelAcceso.Text = 3 Then CheckBox2.Checked = False : CheckBox3.Checked = False : CheckBox3.Enabled = False : Button12.Enabled = False 'Niveles de acceso permitidos solo para Gerente.


    End Sub

    Public Sub Llenar(ByVal SQLString As String)
        Dim DS As DataSet = New DataSet
        Dim DA As OleDbDataAdapter
        DA = New OleDbDataAdapter(SQLString, Funcionesbd.Conn)
        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables.Item("Tabla"))
        DataGridView1.DataSource = DS.Tables.Item("Tabla")
        DataGridView1.AutoResizeColumns()

    End Sub
    Public Sub Llenar2(ByVal SQLString As String)
        Dim DS As DataSet = New DataSet
        Dim DA As OleDbDataAdapter
        DA = New OleDbDataAdapter(SQLString, Funcionesbd.Conn)
        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables.Item("Tabla"))
        DataGridView2.DataSource = DS.Tables.Item("Tabla")
        DataGridView2.AutoResizeColumns()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)

        If CheckBox1.Checked = False And CheckBox2.Checked = False And CheckBox3.Checked = False Then Exit Sub
        SQL = "Select * from CVentas where "
        If CheckBox1.Checked = True Then
            SQL = SQL + "ventas.Fecha >= #" + Format(DateTimePicker1.Value, "MM\/dd\/yyyy") + "# and ventas.Fecha <= #" + Format(DateTimePicker2.Value, "MM\/dd\/yyyy") + "#"
        End If
        If CheckBox2.Checked = True Then
            If CheckBox1.Checked = True Then SQL = SQL + " and "
            SQL = SQL + Campo1.Text + " like '" + Dato1.Text.Replace("'", "''") + "' "
        End If
        If CheckBox3.Checked = True Then
            If CheckBox1.Checked = True Or CheckBox2.Checked = True Then SQL = SQL + " and "
            SQL = SQL + Campo2.Text + " like '" + Dato2.Text.Replace("'", "''") + "' "
        End If
        SQL = SQL + " Order by IdVenta"
        DataGridView1.DataSource = Nothing
        DataGridView1.Rows.Clear()
        DataGridView1.Columns.Clear()
        Llenar(SQL)
        TxtCant.Text = DataGridView1.Rows.Count
        Dim CantProd As Integer = 0
        Dim IdVenta As Integer
        Dim IdVentaAnt As String
        Dim Ventas(3), SubTotal, PVP, Subvalor As Double
        IdVentaAnt = "NO"

        If DataGridView1.Rows.Count > 0 Then

            For I As Integer = 0 To DataGridView1.Rows.Count - 1

                CantProd = CantProd + Val(DataGridView1(6, I).Value.ToString) 'Cantidad
                Subvalor = Val(DataGridView1(10, I).Value.ToString)
                If DataGridView1(12, I).Value.ToString <> "0" Then Subvalor = Subvalor - (Subvalor * DataGridView1(12, I).Value.ToString / 100) 'Descuento
                If DataGridView1(13, I).Value.ToString <> "0" Then Subvalor = Subvalor + (Subvalor * DataGridView1(13, I).Value.ToString / 100) 'Recargo
                If DataGridView1(14, I).Value.ToString <> "0" Then Subvalor = Subvalor - DataGridView1(14, I).Value.ToString 'Desc.$
                If DataGridView1(15, I).Value.ToString <> "0" Then Subvalor = Subvalor + DataGridView1(15, I).Value.ToString 'rec.$

                SubTotal += (Subvalor * Val(DataGridView1(6, I).Value.ToString))

                Subvalor = Subvalor - DataGridView1(24, I).Value.ToString
                Subvalor = Subvalor * DataGridView1(6, I).Value.ToString
                PVP += Subvalor

                If IdVentaAnt <> DataGridView1(0, I).Value.ToString Then
                    IdVenta = IdVenta + 1

                    Ventas(1) = Ventas(1) + DataGridView1(17, I).Value.ToString 'efectivo
                    Ventas(2) = Ventas(2) + DataGridView1(19, I).Value.ToString 'transferencia
                    Ventas(3) = Ventas(3) + DataGridView1(18, I).Value.ToString 'tarjeta

                End If
                IdVentaAnt = DataGridView1(0, I).Value.ToString


            Next I
        End If

        Ventas(0) = Ventas(1) + Ventas(2) + Ventas(3)
        TxtCantProd.Text = CantProd
        TxtImpVend.Text = "$" + FormatNumber(Ventas(0), 2) 'Utilizo el mismo dato
        TxtPromVen.Text = "$" + FormatNumber(Ventas(0) / CantProd, 2) 'Utilizo el mismo dato
    End Sub

    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs)
        If CheckBox3.Checked = True Then
            Campo2.Enabled = True
            Dato2.Enabled = True
        Else
            Campo2.Enabled = False
            Dato2.Enabled = False
        End If
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

End Class
