' Runs a stock count on a form. Products with positive stock whose controlastock flag is 'SI' are
' loaded into DataGridView1. A code can be entered in TextBox1 and confirmed with Enter,
' double-clicked in DataGridView1, or picked from the search panel's DataGridView3. Each of these
' goes through Ingresar, which asks for a quantity, lowers the grid stock and adds the quantity to
' that barcode's total in DataGridView2. The two grids are the state the handlers share, linked by
' the barcode in column 1. Either grid can be exported to Excel, and the shown code only reads
' from the database.
Imports System.Data.OleDb
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Public Class ControlStock
    Private Sub ControlStock_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim DS As New DataSet()
        ' Only rows that still have stock and are stock-controlled are loaded. Codes outside this
        ' set are handled by the not-found branch of Ingresar.
        Dim DA As New OleDbDataAdapter("Select IdProducto, CodigoBarras, Descripcion, PrecioRalvaTix, cantstock from Productos where CantStock > 0 and controlastock = 'SI' order by Descripcion", Conn)
        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables("Tabla"))

        ' Each row is copied cell by cell as text rather than bound. This lets Ingresar add rows
        ' and remove rows from DataGridView1 later.
        If DS.Tables("Tabla").Rows.Count > 0 Then
            For i As Integer = 0 To DS.Tables("Tabla").Rows.Count - 1
                DataGridView1.Rows.Add()
                ' Column indexes 0 to 4 follow the designer order: IdProducto, CodigoBarras,
                ' Descripcion, PrecioRalvaTix, CantStock.
                DataGridView1(0, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(i)("IdProducto").ToString
                DataGridView1(1, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(i)("CodigoBarras").ToString
                DataGridView1(2, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(i)("Descripcion").ToString
                DataGridView1(3, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(i)("PrecioRalvaTix").ToString
                DataGridView1(4, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(i)("CantStock").ToString

            Next
        End If
        DataGridView1.AutoResizeColumns()
        TextBox1.Select()
    End Sub
    ''' <summary>
    ''' Builds a new DataSet on each call and binds its table to DataGridView3, so the previous
    ''' result is replaced instead of appended.
    ''' </summary>
    Sub Llenar(SQLString As String)
        Dim DS As New DataSet()
        Dim DA As New OleDbDataAdapter(SQLString, Conn)

        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables("Tabla"))
        DataGridView3.DataSource = DS.Tables("Tabla")
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Shows the product search panel at the top-left of the form with the full product list.
        ' Focus goes to its filter box.
        GroupBox1.Visible = True
        GroupBox1.Location = New Point(3, 12)
        Llenar("Select IdProducto, CodigoBarras, Descripcion, Precioralvatix from productos")
        DataGridView3.AutoResizeColumns()
        TextBox3.Select()
    End Sub

    Private Sub DataGridView3_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView3.CellDoubleClick
        ' A double-click on the header row gives RowIndex -1 and is ignored.
        If e.RowIndex < 0 Then Exit Sub
        Ingresar(DataGridView3(1, e.RowIndex).Value.ToString, False)

        GroupBox1.Visible = False
        ' Clearing the filter raises TextBox3_TextChanged, which reloads the unfiltered list for
        ' the next time the panel opens.
        TextBox3.Text = ""
        TextBox1.Select()
    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
        ' Reruns the query on every keystroke. Doubling single quotes keeps a typed apostrophe
        ' inside the SQL literal, so "O'Neil" is sent as 'O''Neil'.
        Llenar("Select IdProducto, CodigoBarras, Descripcion, Precioralvatix from productos where descripcion like '%" & Replace(TextBox3.Text, "'", "''") & "%'")
        DataGridView3.AutoResizeColumns()
    End Sub
    ''' <summary>
    ''' Matches Cod against the barcode in column 1 of DataGridView1. Every matching row is
    ''' prompted, and the loop stops early only when a row's stock reaches zero and is removed.
    ''' </summary>
    Sub Ingresar(Cod As String, Tip As Boolean)
        Dim Cont As String
        Dim Enc As Boolean = False
        Dim EncSinCod As Boolean = False

        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1(1, i).Value.ToString = Cod Then

                Cont = InputBox("Ingrese la cantidad, hay en stock aun " & DataGridView1(4, i).Value.ToString)
                Enc = True
                ' InputBox returns an empty string on Cancel, so the whole entry is abandoned with
                ' no change.
                If Cont = "" Then
                    Exit Sub
                End If
                ' Non-numeric input becomes "0", which skips the update below, so nothing is
                ' recorded.
                If Not IsNumeric(Cont) Then
                    Cont = "0"
                End If

                If Not Cont = "0" Then
                    ' Stock is reduced by the counted amount. For example, stock 5 with input 2
                    ' leaves 3. An input larger than the stock leaves a negative value in the row.
                    DataGridView1(4, i).Value = Val(DataGridView1(4, i).Value.ToString) - Val(Cont)

                    For a As Integer = 0 To DataGridView2.Rows.Count - 1
                        If DataGridView2(1, a).Value.ToString = Cod Then
                            EncSinCod = True
                            ' Cont is a string, but VB converts it to a number when it is added to
                            ' the Double from Val. An existing total of 2 plus input "3" gives 5.
                            DataGridView2(3, a).Value = Val(DataGridView2(3, a).Value) + Cont

                        End If
                    Next
                    If EncSinCod = False Then
                        DataGridView2.Rows.Add()
                        DataGridView2(0, DataGridView2.Rows.Count - 1).Value = DataGridView1(0, i).Value.ToString
                        DataGridView2(1, DataGridView2.Rows.Count - 1).Value = DataGridView1(1, i).Value.ToString
                        DataGridView2(2, DataGridView2.Rows.Count - 1).Value = DataGridView1(2, i).Value.ToString
                        DataGridView2(3, DataGridView2.Rows.Count - 1).Value = Cont

                    End If

                    ' Only an exact zero removes the row. Exit For is needed because removing at i
                    ' shifts the later rows and shortens the loop's range.
                    If DataGridView1(4, i).Value.ToString = 0 Then
                        DataGridView1.Rows().RemoveAt(i)
                        Exit For
                    End If
                End If
            End If

        Next

        ' Reached only when no grid row had this barcode. Cancel or non-numeric input becomes 0
        ' and exits.
        If Enc = False Then
            Cont = InputBox("Producto no encontrado en stock, ingrese la cantidad")
            If Not IsNumeric(Cont) Then
                Cont = 0
            End If
            If Cont = 0 Then
                Exit Sub
            End If
            ' OleDb binds ? placeholders by position, so the parameter name is ignored. The code
            ' is compared for equality. Only the first matching row is used, and if none matches
            ' the count is dropped.
            Dim DA As New OleDb.OleDbDataAdapter("Select * from productos where codigobarras = ?", Conn)
            DA.SelectCommand.Parameters.AddWithValue("@codigobarras", Cod)
            Dim DS As New DataSet()
            DS.Tables.Add("Tabla")
            DA.Fill(DS.Tables("Tabla"))
            If DS.Tables("Tabla").Rows.Count > 0 Then
                DataGridView1.Rows.Add()
                DataGridView1(0, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(0)("IdProducto").ToString
                DataGridView1(1, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(0)("CodigoBarras").ToString
                DataGridView1(2, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(0)("Descripcion").ToString
                DataGridView1(3, DataGridView1.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(0)("PrecioRalvaTix").ToString
                ' Stock is stored as minus the counted amount, because the product had no positive
                ' controlled stock. Entering 3 shows -3.
                DataGridView1(4, DataGridView1.Rows.Count - 1).Value = -Cont

                ' EncSinCod is still False here because the found branch did not run. Any earlier
                ' DataGridView2 total for this barcode is increased.
                For a As Integer = 0 To DataGridView2.Rows.Count - 1
                    If DataGridView2(1, a).Value.ToString = DataGridView1(1, DataGridView1.Rows.Count - 1).Value.ToString Then
                        EncSinCod = True
                        DataGridView2(3, a).Value = Val(DataGridView2(3, a).Value) + Cont
                    End If
                Next
                If EncSinCod = False Then
                    DataGridView2.Rows.Add()
                    DataGridView2(0, DataGridView2.Rows.Count - 1).Value = DataGridView1(0, DataGridView1.Rows.Count - 1).Value.ToString
                    DataGridView2(1, DataGridView2.Rows.Count - 1).Value = DataGridView1(1, DataGridView1.Rows.Count - 1).Value.ToString
                    DataGridView2(2, DataGridView2.Rows.Count - 1).Value = DataGridView1(2, DataGridView1.Rows.Count - 1).Value.ToString
                    DataGridView2(3, DataGridView2.Rows.Count - 1).Value = Cont
                End If
            End If
        End If
        TextBox1.Select()

    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' Errors are suppressed throughout, so a failing cell write does not stop the export. Only
        ' the result of SaveAs is checked.
        On Error Resume Next
        Dim myExcelApp As Microsoft.Office.Interop.Excel.Application
        Dim myExcelWorksheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim myExcelWorkbook As Microsoft.Office.Interop.Excel.Workbook
        Dim fila As Integer = 1
        Dim f As New SaveFileDialog
        f.Filter = "Excel (*.xls)|*.xls"
        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then

            myExcelApp = New Microsoft.Office.Interop.Excel.Application
            myExcelWorkbook = myExcelApp.Workbooks.Add

            myExcelWorksheet = myExcelWorkbook.Worksheets(1)

            Dim columnas = DataGridView1.Columns.Count
            For i = 0 To DataGridView1.Rows.Count - 1
                For I2 As Integer = 0 To DataGridView1.Columns.Count - 1
                    ' The header row is written at row 1 during the first data row, and data
                    ' starts at row 2. An empty grid produces a workbook with no header at all.
                    If i = 0 Then
                        fila = 1
                        myExcelWorksheet.Cells(fila, I2 + 1) = DataGridView1.Columns(I2).HeaderText
                        fila = 2
                    End If
                    ' Excel cells are 1-based, which is why the grid column index is shifted by
                    ' one.
                    myExcelWorksheet.Cells(fila, I2 + 1) = DataGridView1.Rows(i).Cells(I2).Value.ToString

                Next
                fila += 1
            Next
            ' Err is cleared just before SaveAs, so guardado reflects only the save and not
            ' earlier suppressed errors.
            Err.Clear()
            myExcelWorkbook.SaveAs(f.FileName, Microsoft.Office.Interop.Excel.XlFileFormat.xlWorkbookNormal)
            Dim guardado As Boolean = (Err.Number = 0)
            myExcelWorkbook.Close(True)
            ' Quitting releases the Excel instance started for this export, whether or not the
            ' save worked.
            myExcelApp.Quit()

            If guardado Then
                MsgBox("Se exportó correctamente")
            Else
                MsgBox("No se pudo exportar el archivo")
            End If
            TextBox1.Select()

        End If
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter (character 13) submits the scanned or typed code. The box is cleared afterwards so
        ' it is ready for the next code.
        If e.KeyChar = ChrW(13) Then
            Ingresar(TextBox1.Text, True)
            TextBox1.Text = ""
        End If
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Closes the search panel without picking a product. Clearing the filter reloads the full
        ' list.
        GroupBox1.Visible = False
        TextBox3.Text = ""
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        ' Lets the user count the same product again, with the remaining stock shown in the
        ' prompt.
        Ingresar(DataGridView1(1, e.RowIndex).Value, True)

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Rta As String = MsgBox("Esta seguro que quiere Salir?", MsgBoxStyle.YesNo, "Salir Control Stock")
        ' Yes closes the form. Any other answer returns focus to the code box so counting can
        ' continue.
        If Rta = MsgBoxResult.Yes Then
            Me.Close()
        Else
            TextBox1.Select()
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Exports the counted totals in DataGridView2, with the same header, row and error
        ' handling as the DataGridView1 export.
        On Error Resume Next
        Dim myExcelApp As Microsoft.Office.Interop.Excel.Application
        Dim myExcelWorksheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim myExcelWorkbook As Microsoft.Office.Interop.Excel.Workbook
        Dim fila As Integer = 1
        Dim f As New SaveFileDialog
        f.Filter = "Excel (*.xls)|*.xls"
        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then

            myExcelApp = New Microsoft.Office.Interop.Excel.Application
            myExcelWorkbook = myExcelApp.Workbooks.Add

            myExcelWorksheet = myExcelWorkbook.Worksheets(1)

            Dim columnas = DataGridView2.Columns.Count
            For i = 0 To DataGridView2.Rows.Count - 1
                For I2 As Integer = 0 To DataGridView2.Columns.Count - 1
                    If i = 0 Then
                        fila = 1
                        myExcelWorksheet.Cells(fila, I2 + 1) = DataGridView2.Columns(I2).HeaderText
                        fila = 2
                    End If
                    myExcelWorksheet.Cells(fila, I2 + 1) = DataGridView2.Rows(i).Cells(I2).Value.ToString

                Next
                fila += 1
            Next
            ' Only the save error decides which message is shown. Earlier suppressed errors are
            ' discarded here.
            Err.Clear()
            myExcelWorkbook.SaveAs(f.FileName, Microsoft.Office.Interop.Excel.XlFileFormat.xlWorkbookNormal)
            Dim guardado As Boolean = (Err.Number = 0)
            myExcelWorkbook.Close(True)
            myExcelApp.Quit()

            If guardado Then
                MsgBox("Se exportó correctamente")
            Else
                MsgBox("No se pudo exportar el archivo")
            End If
            TextBox1.Select()

        End If
    End Sub

    Private Sub DataGridView3_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView3.CellContentClick

    End Sub
End Class
