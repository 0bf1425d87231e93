' Manages the course installments and extra charges of one client, whose code is read from the
' shared Cli value at load time. Loading checks that the client exists, sets the date pickers, and
' fills the grid through LlenarDatos, which every add, update and delete calls again to refresh
' it. Writes build a statement in the shared SQL variable and then call Conectarse().
' Double-clicking an unpaid row opens the GroupEditar panel; its Id is kept in lblIdItem so that
' the update and delete handlers target that row.
Imports System.Data.OleDb
Public Class ClienteCursos
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub ClienteCursos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Datos As DataSet
        Dim DataAdapter As OleDbDataAdapter
        Datos = New DataSet
        ' The client code goes in as an OleDb positional parameter, so the "?" name only matters
        ' by its position.
        DataAdapter = New OleDbDataAdapter("Select * from Clientes where codcliente = ?", Conn)
        DataAdapter.SelectCommand.Parameters.AddWithValue("?", Cli)
        Datos.Tables.Add("Tabla")
        DataAdapter.Fill(Datos.Tables("Tabla"))
        If (Datos.Tables("Tabla").Rows.Count > 0) Then
            CodCliente.Text = Cli
            Descripcion.Text = Datos.Tables("Tabla").Rows(0).Item("DescCliente").ToString
        Else
            MsgBox("No se encontro el cliente", MsgBoxStyle.OkOnly, "Error")
            Me.Close()
        End If
        ' On days 29 to 31 the default moves back three days (31 becomes 28, 29 becomes 26), so
        ' the suggested day exists in every month.
        If Date.Now.Day > 28 Then
            FecDesde.Value = Date.Now.AddDays(-3)
            FecHasta.Value = Date.Now.AddDays(-3)
        Else
            FecDesde.Value = Date.Now
            FecHasta.Value = Date.Now
        End If

        FecVencimiento.Value = Date.Now
        LlenarDatos()

    End Sub
    Private Sub LlenarDatos()
        Dim Datos As DataSet
        Dim DataAdapter As OleDbDataAdapter
        Datos = New DataSet
        ' The grid lists this client's rows ordered by Id, which is also the order they were
        ' inserted in.
        DataAdapter = New OleDbDataAdapter("Select * from ClientesCursos where codcliente = ? Order by Id", Conn)
        DataAdapter.SelectCommand.Parameters.AddWithValue("?", CodCliente.Text)
        Datos.Tables.Add("Tabla")
        DataAdapter.Fill(Datos.Tables("Tabla"))
        DataGridView1.DataSource = Datos.Tables("Tabla")
        DataGridView1.AutoResizeColumns()
    End Sub

    Private Sub btnAgregarRango_Click(sender As Object, e As EventArgs) Handles btnAgregarRango.Click
        If FecDesde.Value >= FecHasta.Value Then
            MessageBox.Show("Error la fecha Desde debe ser menor a la fecha Hasta")
            Exit Sub
        End If
        If txtImporteCurso.Text = "" Then
            MessageBox.Show("Error el importe no puede estar vacío")
            Exit Sub
        End If
        If Not IsNumeric(txtImporteCurso.Text) Then
            MessageBox.Show("Error el importe debe ser numérico")
            Exit Sub
        End If
        ' Only the day is taken from FecDia; each installment's month and year come from the loop
        ' below.
        Dim DiaVenc As String = FecDia.Value.Day
        Dim Mes As String
        Dim Año As String
        Dim FechaVenc As Date
        FechaVenc = FecDesde.Value
        ' Starts one month before FecDesde because the loop adds a month before building each row.
        ' Only month and year are read later, so AddMonths clamping the day (31 to 30) does no
        ' harm.
        FechaVenc = FechaVenc.AddMonths(-1)
        Dim continuar As Boolean = False
        Dim Nro As Integer = 0
        Dim sVenc As String
        Dim sDesc As String

        ' Adds one installment per month from FecDesde's month through FecHasta's month. For
        ' example, months 3 to 5 with a due day of 31 give Cuota 1 to 3, due on the 31st, the 30th
        ' and the 31st. Because FecDesde must be earlier than FecHasta, the loop reaches
        ' FecHasta's month and stops.
        Do
            FechaVenc = FechaVenc.AddMonths(1)
            Nro += 1
            Mes = FechaVenc.Month
            Año = FechaVenc.Year
            ' Caps the due day at the month's length, so day 31 in February becomes 28 or 29. The
            ' string has no zero padding, in the form day/month/year.
            sVenc = Math.Min(CInt(DiaVenc), Date.DaysInMonth(FechaVenc.Year, FechaVenc.Month)) & "/" & Mes & "/" & Año
            sDesc = txtCurso.Text & " Cuota " & Nro & " Mes " & Mes & "/" & Año
            SQL = "Insert into ClientesCursos (CodCliente, Descripcion, FechaVenc, Importe, Bonificacion, Total, Pago) "
            ' New rows always start with Bonificacion 0, Total equal to Importe and Pago 'NO'.
            SQL &= "values ('" & Replace(CodCliente.Text, "'", "''") & "','" & Replace(sDesc, "'", "''") & "','" & sVenc & "','" & Replace(txtImporteCurso.Text, "'", "''") & "',0,'" & Replace(txtImporteCurso.Text, "'", "''") & "','NO')"
            Conectarse()

            ' The loop ends only when both year and month match FecHasta, so the month of FecHasta
            ' gets the last installment.
            If FechaVenc.Year = FecHasta.Value.Year Then
                If FechaVenc.Month = FecHasta.Value.Month Then
                    continuar = True
                End If
            End If

        Loop Until continuar = True
        txtCurso.Text = ""
        txtImporteCurso.Text = ""
        LlenarDatos()
    End Sub

    Private Sub btnAgregarItem_Click(sender As Object, e As EventArgs) Handles btnAgregarItem.Click
        If cbItem.Text = "" Then
            MessageBox.Show("La descripcion del item no puede estar vacía")
            Exit Sub
        End If
        If txtImporteItem.Text = "" Then
            MessageBox.Show("Error el importe no puede estar vacío")
            Exit Sub
        End If
        If Not IsNumeric(txtImporteItem.Text) Then
            MessageBox.Show("Error el importe debe ser numérico")
            Exit Sub
        End If
        SQL = "Insert into ClientesCursos (CodCliente, Descripcion, FechaVenc, Importe, Bonificacion, Total, Pago) "
        ' A single item gets one row due on FecVencimiento, written as dd/MM/yyyy, with the same
        ' defaults as the installments.
        SQL &= "values ('" & Replace(CodCliente.Text, "'", "''") & "','" & Replace(cbItem.Text, "'", "''") & "','" & FecVencimiento.Value.ToString("dd/MM/yyyy") & "','" & Replace(txtImporteItem.Text, "'", "''") & "',0,'" & Replace(txtImporteItem.Text, "'", "''") & "','NO')"
        Conectarse()
        cbItem.Text = ""
        txtImporteItem.Text = ""
        LlenarDatos()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A negative RowIndex means the header row was clicked, so nothing happens.
        If e.RowIndex < 0 Then Exit Sub
        Dim Id As Integer
        ' Reads the first grid column as the row Id and uses it to load that row again from the
        ' table.
        Id = DataGridView1.Item(0, e.RowIndex).Value.ToString
        Dim Datos As DataSet
        Dim DataAdapter As OleDbDataAdapter
        Datos = New DataSet
        DataAdapter = New OleDbDataAdapter("Select * from ClientesCursos where Id = " & Id, Conn)
        Datos.Tables.Add("Tabla")
        DataAdapter.Fill(Datos.Tables("Tabla"))
        If (Datos.Tables("Tabla").Rows.Count > 0) Then
            ' Rows marked Pago "SI" cannot be edited. The add handlers insert rows as "NO", so
            ' only rows changed elsewhere are blocked.
            If Datos.Tables("Tabla").Rows(0).Item("Pago").ToString = "SI" Then
                MessageBox.Show("Error no se puede editar un item ya pago")
            Else
                GroupEditar.Visible = True
                ' The panel is moved to the top-left corner so it sits over the grid.
                GroupEditar.Location = New System.Drawing.Point(12, 11)
                ' lblIdItem holds the edited row's Id, which the update and delete handlers read.
                lblIdItem.Text = Id
                editTxtDescripcion.Text = Datos.Tables("Tabla").Rows(0).Item("Descripcion").ToString
                editFecVenc.Value = Datos.Tables("Tabla").Rows(0).Item("FechaVenc").ToString
                editTxtImporte.Text = Datos.Tables("Tabla").Rows(0).Item("Importe").ToString
                editTxtBonif.Text = Datos.Tables("Tabla").Rows(0).Item("Bonificacion").ToString
                editTxtTotal.Text = Datos.Tables("Tabla").Rows(0).Item("Total").ToString
            End If
        Else
            MsgBox("No se encontro el dato", MsgBoxStyle.OkOnly, "Error")
        End If

    End Sub

    Private Sub editBtnCerrar_Click(sender As Object, e As EventArgs) Handles editBtnCerrar.Click
        GroupEditar.Visible = False
    End Sub

    Private Sub editTxtBonif_KeyPress(sender As Object, e As KeyPressEventArgs) Handles editTxtBonif.KeyPress
        ' Enter becomes Tab, so focus leaves the discount box and the LostFocus total below is
        ' recalculated.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub editTxtBonif_LostFocus(sender As Object, e As EventArgs) Handles editTxtBonif.LostFocus
        ' A discount that is not numeric is reset to 0 before the total is computed.
        If Not IsNumeric(editTxtBonif.Text) Then
            editTxtBonif.Text = "0"
        End If
        If Not IsNumeric(editTxtImporte.Text) Then
            MessageBox.Show("Error el importe no es numérico")
            editTxtBonif.Text = "0"
        Else
            ' Total is Importe minus the Bonificacion percentage, rounded to 2 decimals. For
            ' example, 1000 with 15 gives 1000 - 150 = 850.00.
            editTxtTotal.Text = FormatNumber(CDbl(editTxtImporte.Text) - CDbl(editTxtImporte.Text * CDbl(editTxtBonif.Text) / 100), 2)
        End If

    End Sub

    Private Sub editTxtImporte_LostFocus(sender As Object, e As EventArgs) Handles editTxtImporte.LostFocus
        If Not IsNumeric(editTxtImporte.Text) Then
            MessageBox.Show("Error el importe no es numérico")
            editTxtImporte.Text = "0"
        Else
            ' Same formula as the discount handler, so changing either the amount or the discount
            ' refreshes Total.
            editTxtTotal.Text = FormatNumber(CDbl(editTxtImporte.Text) - CDbl(editTxtImporte.Text * CDbl(editTxtBonif.Text) / 100), 2)
        End If
    End Sub

    Private Sub editBtnActualizar_Click(sender As Object, e As EventArgs) Handles editBtnActualizar.Click
        ' Only Importe is checked here; Total keeps whatever the LostFocus handlers last computed.
        If Not IsNumeric(editTxtImporte.Text) Then
            MessageBox.Show("Error el importe no es numérico")
            Exit Sub
        End If
        SQL = "Update ClientesCursos set "
        SQL &= "Descripcion = '" & Replace(editTxtDescripcion.Text, "'", "''") & "', "
        SQL &= "FechaVenc = '" & editFecVenc.Value.ToString("dd/MM/yyyy") & "', "
        SQL &= "Importe = '" & Replace(editTxtImporte.Text, "'", "''") & "', "
        SQL &= "Bonificacion = '" & Replace(editTxtBonif.Text, "'", "''") & "', "
        SQL &= "Total = '" & Replace(editTxtTotal.Text, "'", "''") & "' "
        ' Updates the single row whose Id was stored in lblIdItem when the row was opened.
        SQL &= " where Id = " & lblIdItem.Text
        Conectarse()
        MessageBox.Show("Actualizado Correctamente")
        GroupEditar.Visible = False
        LlenarDatos()
    End Sub

    Private Sub editTxtBonif_TextChanged(sender As Object, e As EventArgs) Handles editTxtBonif.TextChanged

    End Sub

    Private Sub editBtnEliminar_Click(sender As Object, e As EventArgs) Handles editBtnEliminar.Click
        Dim resp As String
        resp = MsgBox("Realmente desea eliminar el Item?", MsgBoxStyle.YesNoCancel, "Atención")
        ' Of the Yes, No and Cancel answers, only Yes deletes the row; the other two leave the
        ' panel open.
        If resp = vbYes Then
            SQL = "DELETE FROM ClientesCursos WHERE Id = " & lblIdItem.Text
            Conectarse()
            MsgBox("El item fue eliminido correctamente")
            GroupEditar.Visible = False
            LlenarDatos()
        End If
    End Sub
End Class
