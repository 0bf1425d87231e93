' Form for entering a new product. On load it fills the supplier list from Proveedores and sets
' the stock-control choice to "SI". On save it checks that neither the product code nor the
' barcode is already in productos. If both are unused and non-empty, it builds an INSERT statement
' in the shared SQL variable, then calls Conectarse() and closes the form.
Imports System.Data.OleDb
Public Class IngProducto
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim Mensaje As String
        ' Only a Yes answer closes the form; No keeps what the user has entered.
        Mensaje = MsgBox("Esta seguro que quiere cancelar?", MsgBoxStyle.YesNo, "Cancelar Ingreso")
        If Mensaje = vbYes Then
            Me.Close()
        Else

        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' Existe is set to True if either the product code or the barcode matches a row, so both
        ' must be unused.
        Dim Existe As Boolean = False

        Dim DS As New DataSet
        ' OleDb binds "?" parameters by position, so the name given to AddWithValue does not
        ' affect the match.
        Dim DA As New OleDbDataAdapter("Select * from productos where IdProducto = ?", Conn)
        DA.SelectCommand.Parameters.AddWithValue("IdProducto", TxtCodigo.Text)
        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables("Tabla"))
        If DS.Tables("Tabla").Rows.Count > 0 Then
            Existe = True

        End If

        Dim DS2 As New DataSet
        Dim DA2 As New OleDbDataAdapter("Select * from productos where codigobarras = ?", Conn)
        DA2.SelectCommand.Parameters.AddWithValue("codigobarras", TxtCodBarras.Text)
        DS2.Tables.Add("Tabla")
        DA2.Fill(DS2.Tables("Tabla"))
        If DS2.Tables("Tabla").Rows.Count > 0 Then
            Existe = True

        End If

        ' Blank codes are rejected even when no match was found, but description and public price
        ' are not checked and can be saved empty.
        If Existe = False And TxtCodigo.Text <> "" And TxtCodBarras.Text <> "" Then
            ' Blank stock and prices are set to "0" in the text boxes themselves, before the
            ' statement is built.
            If TxtStock.Text = "" Then
                TxtStock.Text = "0"

            End If

            If TxtPrecioProfesional.Text = "" Then
                TxtPrecioProfesional.Text = "0"

            End If

            If TxtPrecioSH.Text = "" Then
                TxtPrecioSH.Text = "0"

            End If

            SQL = "Insert into Productos (IdProducto, CodigoBarras, Descripcion, PrecioPublico, PrecioProfesional, PrecioRalvaTix, CantStock, ControlaStock, Proveedor) "
            ' Each value is quoted as text with single quotes doubled, so O'Neil becomes
            ' 'O''Neil'.
            SQL = SQL & "values ('" & TxtCodigo.Text.Replace("'", "''") & "','" & TxtCodBarras.Text.Replace("'", "''") & "','" & TxtDescrip.Text.Replace("'", "''") & "','" & TxtPrecioPublico.Text.Replace("'", "''") & "','" & TxtPrecioProfesional.Text.Replace("'", "''") & "','" & TxtPrecioSH.Text.Replace("'", "''") & "','" & TxtStock.Text.Replace("'", "''") & "','" & ComboBox1.Text.Replace("'", "''") & "','" & cbProveedor.Text.Replace("'", "''") & "')"
            ' The statement is passed through the shared SQL variable, so it must be assigned
            ' before Conectarse() is called.
            Conectarse()
            MsgBox("Se Ingreso Correctamente")
            Me.Close()
        Else
            ' The same message covers both a duplicate code and a blank code.
            MsgBox("Se a encontrado un error, verifique codigo de producto y de barras")
        End If
    End Sub

    Private Sub IngProducto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBox1.Text = "SI"

        Dim DS3 As New DataSet
        Dim DA3 As New OleDbDataAdapter("Select Proveedor from Proveedores", Conn)
        DS3.Tables.Add("Tabla")
        DA3.Fill(DS3.Tables("Tabla"))
        For I = 0 To DS3.Tables("Tabla").Rows.Count - 1
            cbProveedor.Items.Add(DS3.Tables("Tabla").Rows(I).Item("Proveedor").ToString)

        Next
        If DS3.Tables("Tabla").Rows.Count > 0 Then
            ' Selects the first supplier if any exist; with none, the combo stays blank.
            cbProveedor.Text = DS3.Tables("Tabla").Rows(0).Item("Proveedor").ToString
        End If
    End Sub
End Class
