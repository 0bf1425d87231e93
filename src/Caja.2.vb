' Cash-register screen over the Caja table. Rows whose Cierre is 'NO' form the open period: they
' are listed in DataGridView1 and totalled by Calcular into the labels and the shared IMP array.
' Manual income, expense and withdrawal entries are added as new open rows by putting an INSERT in
' the shared SQL variable and calling Conectarse, and Calcular then refreshes the totals. Button3
' closes the period: it takes the next number from Numeradores, stamps it on the open rows and
' records the IMP totals in CierreCaja. It then builds a day summary in DataGridView2 from today's
' Caja and PagoVentas rows, which Info also builds without closing. Depending on
' Parametros.EnvioInfo, that summary is saved to a fixed workbook and passed to EnviarCorreo2, or
' offered for export to a file the user picks.
Imports System.IO
Imports System.IO.File
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

''' <summary>
''' The database connection Conn, the SQL string and Conectarse are used here but declared outside
''' this class. Every query builds its own DataSet and adapter, so no result set is kept between
''' calls except the IMP totals.
''' </summary>
Public Class Caja
    ''' <summary>
    ''' Totals shared between Calcular and the close in Button3. Slot 0 is the running cash balance,
    ''' and slots 1 to 3 are the open-period income for Efectivo, Tarjeta and MercadoPago. Only
    ''' slots 1 to 3 are written to CierreCaja.
    ''' </summary>
    Dim IMP(3) As Double
    ''' <summary>
    ''' First display: list the open movements, size the columns to their content, compute the
    ''' totals and give the grid focus.
    ''' </summary>
    Private Sub Caja_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Llenar("Select * from Caja where Cierre like 'NO'")
        DataGridView1.AutoResizeColumns()
        Calcular()
        DataGridView1.Select()


    End Sub

    ''' <summary>
    ''' Repeats the Load work each time the form regains focus. Rows written by other screens, or by
    ''' the insert buttons here, then appear in the list and the totals.
    ''' </summary>
    Private Sub Caja_Activated(sender As Object, e As EventArgs) Handles Me.Activated

        Llenar("Select * from Caja where Cierre like 'NO'")
        DataGridView1.AutoResizeColumns()

        Calcular()

        DataGridView1.Select()

    End Sub
    ''' <summary>
    ''' Runs SQLString on Conn and binds the resulting table to DataGridView1, replacing whatever it
    ''' showed before. Info and Button3 also use it to load today's rows, so after a summary the
    ''' main grid holds today's movements rather than the open ones until it is refilled.
    ''' </summary>
    Sub Llenar(ByVal SQLString As String)
        Dim DS As New DataSet
        Dim DA As New OleDbDataAdapter(SQLString, Conn)
        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables("Tabla"))
        ' Conn is closed after the fill, so the next caller finds it closed.
        Conn.Close()
        DataGridView1.DataSource = DS.Tables("Tabla")


    End Sub
    ''' <summary>
    ''' Same as Llenar, but it binds the result to the sale-lines grid DataGridView3 and sizes its
    ''' columns.
    ''' </summary>
    Sub Llenar2(ByVal SQLString As String)
        Dim DS As New DataSet
        Dim DA As New OleDbDataAdapter(SQLString, Conn)
        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables("Tabla"))
        Conn.Close()
        DataGridView3.DataSource = DS.Tables("Tabla")
        DataGridView3.AutoResizeColumns()


    End Sub
    ''' <summary>
    ''' Fills DataGridView3 with the sale lines of one sale number. The value is passed as a
    ''' parameter rather than joined into the SQL text.
    ''' </summary>
    Private Sub LlenarVenta(ByVal SQLString As String, ByVal IdVentaValor As String)
        Dim DS As New DataSet
        Dim DA As New OleDbDataAdapter(SQLString, Conn)
        ' OleDb binds parameters to the ? marks by position, so the name "@IdVenta" is only a
        ' label. Because the value holds no wildcards, the LIKE in the callers' queries matches
        ' the exact text.
        DA.SelectCommand.Parameters.AddWithValue("@IdVenta", IdVentaValor)
        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables("Tabla"))
        Conn.Close()
        DataGridView3.DataSource = DS.Tables("Tabla")
        DataGridView3.AutoResizeColumns()
    End Sub
    ''' <summary>
    ''' Computes the four totals shown in the labels and copies them into IMP for Button3.
    ''' </summary>
    Sub Calcular()
        Dim IMPORTES As Double
        Dim DS As New DataSet
        ' This query has no Cierre filter, so the cash balance covers every Efectivo row in the
        ' table, including closed periods. Closing the register therefore does not reset it; only
        ' withdrawals and expenses lower it.
        Dim DA As New OleDbDataAdapter("Select ingreso,egreso from caja where TipoCaja = 'Efectivo'", Conn)
        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables("Tabla"))
        Conn.Close()
        IMPORTES = 0

        ' Balance = sum of Ingreso minus sum of Egreso. The values arrive as text and are
        ' converted to Double by the arithmetic. Example: rows (1000, 0), (0, 200) and a
        ' withdrawal (0, 300) give 500.
        For I = 0 To DS.Tables("Tabla").Rows().Count() - 1
            IMPORTES = IMPORTES + DS.Tables("Tabla").Rows(I)("Ingreso").ToString
            IMPORTES = IMPORTES - DS.Tables("Tabla").Rows(I)("Egreso").ToString
        Next

        ' Index 0 of this array is left unused, so that indices 1 to 3 line up with IMP(1) to
        ' IMP(3).
        Dim ImportesTipocaja(3) As Double

        Dim DS2 As New DataSet
        ' Second pass, over the open period only. Here only Ingreso is summed for each payment
        ' type; egresos do not reduce these three figures.
        Dim DA2 As New OleDbDataAdapter("Select ingreso,egreso,TipoCaja from caja where Cierre = 'NO'", Conn)
        DS2.Tables.Add("Tabla")
        DA2.Fill(DS2.Tables("Tabla"))
        Conn.Close()


        ' A row whose TipoCaja is not one of the three exact strings is not counted in any of
        ' these totals.
        For I = 0 To DS2.Tables("Tabla").Rows().Count() - 1
            If DS2.Tables("Tabla").Rows(I)("TipoCaja").ToString = "Efectivo" Then
                ImportesTipocaja(1) = ImportesTipocaja(1) + DS2.Tables("Tabla").Rows(I)("Ingreso").ToString
            ElseIf DS2.Tables("Tabla").Rows(I)("TipoCaja").ToString = "Tarjeta" Then

                ImportesTipocaja(2) = ImportesTipocaja(2) + DS2.Tables("Tabla").Rows(I)("Ingreso").ToString

            ElseIf DS2.Tables("Tabla").Rows(I)("TipoCaja").ToString = "MercadoPago" Then

                ImportesTipocaja(3) = ImportesTipocaja(3) + DS2.Tables("Tabla").Rows(I)("Ingreso").ToString

            End If
        Next

        ' The cash balance is shown with two decimals. The three per-type labels below use
        ' FormatNumber's default number of digits.
        EfectCaja.Text = "$ " & FormatNumber(IMPORTES, 2)
        Efectivo.Text = "$ " & FormatNumber(ImportesTipocaja(1))
        Tarjeta.Text = "$ " & FormatNumber(ImportesTipocaja(2))
        MercadoPago.Text = "$ " & FormatNumber(ImportesTipocaja(3))


        ' IMP must be refreshed here because Button3 reads it right after calling Calcular, while
        ' the rows are still marked 'NO'.
        IMP(0) = IMPORTES
        IMP(1) = ImportesTipocaja(1)
        IMP(2) = ImportesTipocaja(2)
        IMP(3) = ImportesTipocaja(3)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows all open movements again, undoing a type filter. The totals are not recomputed, since
    ''' the filters only change the list.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click

        Llenar("Select * from Caja where Cierre like 'NO'")
        DataGridView1.AutoResizeColumns()


    End Sub

    ''' <summary>
    ''' Lists only open cash movements. The filter buttons below do the same for card and
    ''' MercadoPago rows.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        Llenar("Select * from Caja where Cierre like 'NO' and tipocaja = 'Efectivo'")
        DataGridView1.AutoResizeColumns()


    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

        Llenar("Select * from Caja where Cierre like 'NO' and tipocaja = 'Tarjeta'")
        DataGridView1.AutoResizeColumns()


    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        Llenar("Select * from Caja where Cierre like 'NO' and tipocaja = 'MercadoPago'")
        DataGridView1.AutoResizeColumns()


    End Sub

    ''' <summary>
    ''' Lists open rows with any amount in Egreso, whatever their payment type. This includes the
    ''' "Retiro Cierre Caja" withdrawals.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click

        Llenar("Select * from Caja where Cierre like 'NO' and egreso > 0")
        DataGridView1.AutoResizeColumns()

    End Sub

    ''' <summary>
    ''' Opens the entry panel for an income movement. LblTipo is what Button11 later reads to decide
    ''' whether the amount goes to Ingreso or to Egreso.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        GroupBox5.Location = New Point(12, 93)
        GroupBox5.Visible = True
        LblTipo.Text = "INGRESO"
        ' The payment type is reset to Efectivo each time, so a value left from the previous entry
        ' is not reused.
        TipoCaja.Text = "Efectivo"

        TxtDescrip.Select()

        TxtDescrip.Text = ""
        TxtImporte.Text = ""


    End Sub

    ''' <summary>
    ''' Hides the entry panel without saving anything.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click

        GroupBox5.Visible = False

    End Sub

    ''' <summary>
    ''' Opens the same entry panel for an expense, marked "EGRESO", with cleared fields and cash
    ''' preselected.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        GroupBox5.Location = New Point(12, 93)
        GroupBox5.Visible = True
        LblTipo.Text = "EGRESO"
        TipoCaja.Text = "Efectivo"

        TxtDescrip.Select()

        TxtDescrip.Text = ""
        TxtImporte.Text = ""


    End Sub

    ''' <summary>
    ''' Validates the amount on every keystroke by clearing the box whenever its text is not
    ''' numeric. Example: typing "12a" empties the field.
    ''' </summary>
    Private Sub TxtImporte_TextChanged(sender As Object, e As EventArgs) Handles TxtImporte.TextChanged

        ' The empty-text test is needed because clearing the box raises TextChanged again; the
        ' empty string passes, so the check does not loop. A lone "-" is not numeric and is
        ' cleared, so a negative amount cannot be typed character by character.
        If Not IsNumeric(TxtImporte.Text) And TxtImporte.Text <> "" Then
            MsgBox("Error solo acepta valores numéricos")
            TxtImporte.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Saves the entry panel as a new open Caja row and refreshes the totals.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click

        ' While the user status label on the main window still shows the text
        ' "ToolStripStatusLabel2", nothing is saved. No row is then written with that text as its
        ' user.
        If MDIParent1.Usuario.Text = "ToolStripStatusLabel2" Then
            MsgBox("Error se cerró la pantalla principal debe reiniciar el sistema")
            Exit Sub

        End If

        ' AndAlso ensures the "> 0" comparison, which converts the text to a number, only runs
        ' once IsNumeric has accepted it. Example: "0" passes IsNumeric but is rejected here.
        If TxtDescrip.Text <> "" And IsNumeric(TxtImporte.Text) AndAlso TxtImporte.Text > 0 Then

            If LblTipo.Text = "INGRESO" Then

                ' IdVenta '0' marks a movement not tied to a sale, and Cierre 'NO' puts it in the
                ' open period. The date and time are joined in as text in the current format
                ' settings, and single quotes in user text are doubled so they stay inside the SQL
                ' literals.
                SQL = "Insert into Caja (IdVenta, Fecha, Hora, Descripcion, TipoCaja, Ingreso, Egreso, Cierre, Usuario) "
                ' For an income, the amount goes to Ingreso and Egreso is '0'. The else branch
                ' swaps the two.
                SQL = SQL + "values ('0','" & Date.Now.Date & "','" & TimeString & "','" & Strings.Replace(TxtDescrip.Text, "'", "''") & "','" & Strings.Replace(TipoCaja.Text, "'", "''") & "','" & Strings.Replace(TxtImporte.Text, "'", "''") & "','0','NO','" & Strings.Replace(MDIParent1.Usuario.Text, "'", "''") & "')"
                Conectarse()

            Else

                SQL = "Insert into Caja (IdVenta, Fecha, Hora, Descripcion, TipoCaja, Ingreso, Egreso, Cierre, Usuario) "
                SQL = SQL + "values ('0','" & Date.Now.Date & "','" & TimeString & "','" & Strings.Replace(TxtDescrip.Text, "'", "''") & "','" & Strings.Replace(TipoCaja.Text, "'", "''") & "','0','" & Strings.Replace(TxtImporte.Text, "'", "''") & "','NO','" & Strings.Replace(MDIParent1.Usuario.Text, "'", "''") & "')"
                Conectarse()

            End If

            MsgBox("Se Guardó Correctamente")
            ' Only the totals are recomputed here. DataGridView1 is not refilled, so the new row
            ' appears in the list on the next Activated, a filter button or Button9.
            Calcular()
            GroupBox5.Visible = False

        Else
            MsgBox("No puede dejar campos en blanco o el importe debe ser mayor a 0", MsgBoxStyle.OkOnly, "Atención")
        End If

    End Sub

    ''' <summary>
    ''' Closes the open period and then builds the day summary. It may also export it to Excel, or
    ''' save it and call EnviarCorreo2, depending on Parametros.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Dim Resp As String
        Dim ID As Long
        Dim IMPFISC, IMPFECT As Double

        If MDIParent1.Usuario.Text = "ToolStripStatusLabel2" Then
            MsgBox("Error se cerró la pantalla principal debe reiniciar el sistema")
            Exit Sub

        End If
        ' MsgBox returns vbYes (6) or vbNo (7). The result is stored as text and compared with 6
        ' below.
        Resp = MsgBox("Esta seguro que desea realizar el cierre de caja?", vbYesNo, "Cierre de Caja")

        Dim DS As New DataSet
        Dim DA As New OleDbDataAdapter("Select * from caja where Cierre = 'NO'", Conn)
        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables("Tabla"))
        Conn.Close()
        ' With no open rows the answer is forced to "No", so nothing is numbered or written even
        ' if the user confirmed.
        If DS.Tables("tabla").Rows.Count < 1 Then
            Resp = 7
        End If


        ' Order of the steps: take the next close number, store it, compute IMP while the rows are
        ' still open, stamp the rows, then record the totals under the same number.
        If Resp = 6 Then
            Dim DS2 As New DataSet
            Dim DA2 As New OleDbDataAdapter("Select cierrecaja from Numeradores", Conn)
            DS2.Tables.Add("Tabla")
            DA2.Fill(DS2.Tables("Tabla"))
            Conn.Close()

            ' The next close number is the stored counter plus one. Example: 41 gives 42. Val
            ' turns an empty or non-numeric value into 0, so the first close is numbered 1. The
            ' table must hold at least one row, because Rows(0) is read.
            ID = Val(DS2.Tables("Tabla").Rows(0)("cierrecaja").ToString) + 1

            ' This UPDATE has no WHERE clause, so it sets CierreCaja on every row of Numeradores.
            SQL = "UPDATE Numeradores SET "
            SQL = SQL & "CierreCaja = " & ID
            Conectarse()

            ' Calcular must run before the UPDATE below. Once the rows carry the close number
            ' instead of 'NO', the open-period sums it reads would all be zero.
            Calcular()

            ' Replaces 'NO' with the close number on every open row. From then on, Cierre holds
            ' either 'NO' or the number of the close that took the row.
            SQL = "UPDATE Caja SET "
            SQL = SQL & "Cierre = '" & ID & "' " 'Numero Cierre
            SQL = SQL & "WHERE Cierre = 'NO'" 'Estado anterior SIN CONFIRMAR
            Conectarse()

            ' Records the close with the per-type income sums from IMP(1) to IMP(3). The cash
            ' balance in IMP(0) is not stored here.
            SQL = "Insert into CierreCaja (Cierre, Fecha, Hora, Efectivo, Tarjeta, MercadoPago, Usuario) "
            SQL = SQL + "values ('" & ID & "','" & Date.Now.Date & "','" & TimeString & "','" & IMP(1) & "','" & IMP(2) & "','" & IMP(3) & "','" & Strings.Replace(MDIParent1.Usuario.Text, "'", "''") & "')" 'Usuario que inserta
            Conectarse()

            MsgBox("Se realizó el cierre de caja")


            ' Holds the cash figures for the summary: index 1 is income, index 2 is expenses other
            ' than withdrawals, and index 0 is withdrawals until it is reused for the net total.
            ' The card and MercadoPago arrays below use 1 for income, 2 for expenses and 0 for the
            ' net.
            Dim IMPCIERRE(2) As Double 'ARRAY EFECT SIN RETIROS - EGRESOS      /1 SIN RETIROS    2 ECRESOS A PROVEEDOS
            Dim IMPCIERRE3(2) As Double 'ARRAY TARJ SIN RETIROS - EGRESOS       /1 Ingreso        2 egreso
            Dim IMPCIERRE4(2) As Double 'MP

            ' Loads every Caja row dated today into DataGridView1, whether it was just closed,
            ' closed earlier today or is still open. In the format string the backslashes make
            ' each slash literal, so the #MM/dd/yyyy# literal does not depend on the regional date
            ' separator.
            Llenar("Select * from Caja where Fecha = #" & Format(Date.Today, "MM\/dd\/yyyy") & "# order by id")
            ' DataGridView2 is filled row by row in code, so it is cleared first to avoid stacking
            ' a second summary under an earlier one.
            DataGridView2.Rows.Clear()
            If DataGridView1.Rows.Count > 0 Then

                ' Cells are read by position from the Caja column order: 4 is the description,
                ' compared with the withdrawal text Button17 writes; 5 is TipoCaja; 6 and 7 are
                ' Ingreso and Egreso. Reordering the table's columns would change these sums.
                For I = 0 To DataGridView1.Rows.Count - 1

                    If DataGridView1.Item(5, I).Value.ToString = "Efectivo" Then

                        IMPCIERRE(1) = IMPCIERRE(1) + DataGridView1.Item(6, I).Value.ToString

                        ' Only rows whose description is exactly "Retiro Cierre Caja" count as
                        ' withdrawals. Any other cash Egreso counts as an expense.
                        If DataGridView1.Item(4, I).Value.ToString = "Retiro Cierre Caja" Then
                            IMPCIERRE(0) = IMPCIERRE(0) + DataGridView1.Item(7, I).Value.ToString
                        Else
                            IMPCIERRE(2) = IMPCIERRE(2) + DataGridView1.Item(7, I).Value.ToString
                        End If

                    End If

                    ' Card and MercadoPago rows have no withdrawal case; their whole Egreso counts
                    ' as an expense.
                    If DataGridView1.Item(5, I).Value.ToString = "Tarjeta" Then
                        IMPCIERRE3(1) = IMPCIERRE3(1) + DataGridView1.Item(6, I).Value.ToString
                        IMPCIERRE3(2) = IMPCIERRE3(2) + DataGridView1.Item(7, I).Value.ToString
                    End If


                    If DataGridView1.Item(5, I).Value.ToString = "MercadoPago" Then
                        IMPCIERRE4(1) = IMPCIERRE4(1) + DataGridView1.Item(6, I).Value.ToString
                        IMPCIERRE4(2) = IMPCIERRE4(2) + DataGridView1.Item(7, I).Value.ToString
                    End If

                Next
            End If

            ' Each summary line is added as a new row, and its label and value are written into
            ' the last row of the grid.
            DataGridView2.Rows.Add()
            DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Ingreso Efectivo"
            DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE(1), 2)

            DataGridView2.Rows.Add()
            DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Egreso Efectivo"
            DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE(2), 2)

            DataGridView2.Rows.Add()
            DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Retiro de Caja"
            DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE(0), 2)

            ' Index 0 is reused as net cash = income - expenses - withdrawals. Example: 1000 - 200
            ' - 300 = 500. The withdrawal line must be written before this overwrite, or it would
            ' show the net.
            IMPCIERRE(0) = IMPCIERRE(1) - IMPCIERRE(2) - IMPCIERRE(0)

            DataGridView2.Rows.Add()
            DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Efectivo Total"
            DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE(0))

            DataGridView2.Rows.Add()
            DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Ingreso Tarjeta"
            DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE3(1), 2)

            DataGridView2.Rows.Add()
            DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Egreso Tarjeta"
            DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE3(2), 2)

            ' Net card = card income minus card expenses. Example: 800 - 50 = 750.
            IMPCIERRE3(0) = IMPCIERRE3(1) - IMPCIERRE3(2)

            DataGridView2.Rows.Add()
            DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Tarjeta Total"
            DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE3(0))


            DataGridView2.Rows.Add()
            DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Ingreso MercadoPago"
            DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE4(1), 2)

            DataGridView2.Rows.Add()
            DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Egreso MercadoPago"
            DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE4(2), 2)

            IMPCIERRE4(0) = IMPCIERRE4(1) - IMPCIERRE4(2)

            DataGridView2.Rows.Add()
            DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "MercadoPago Total"
            DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE4(0), 2)

            Dim IMPTARJ As Double = 0

            Dim info1(10, 2) As String
            Dim info2(10, 2) As String

            Dim DS8 As New DataSet
            ' Today's sale payments feed the invoice-type totals and the per-entity card
            ' breakdown. These lines are added only when PagoVentas has rows for today.
            Dim DA8 As New OleDbDataAdapter("Select * from PagoVentas where Fecha = #" & Format(Date.Today, "MM\/dd\/yyyy") & "#", Conn)
            DS8.Tables.Add("Tabla")
            DA8.Fill(DS8.Tables("Tabla"))
            Conn.Close()

            If DS8.Tables("Tabla").Rows.Count > 0 Then
                For i = 0 To DS8.Tables("Tabla").Rows().Count() - 1


                    ' Fiscal and Manual invoices each sum all three payment columns. Example: cash
                    ' 100, MercadoPago 0 and card 250 add 350 to the matching total. A payment row
                    ' with any other TipoFact adds to neither.
                    If DS8.Tables("Tabla").Rows(i)("TipoFact").ToString = "Fiscal" Then
                        IMPFISC = IMPFISC + CDbl(DS8.Tables("Tabla").Rows(i)("PagoEfectivo").ToString)
                        IMPFISC = IMPFISC + CDbl(DS8.Tables("Tabla").Rows(i)("PagoMercadoPago").ToString)
                        IMPFISC = IMPFISC + CDbl(DS8.Tables("Tabla").Rows(i)("PagoTarjeta").ToString)
                    End If


                    Dim CADENA As String

                    Dim adc As Boolean

                    If DS8.Tables("Tabla").Rows(i)("TipoFact").ToString = "Manual" Then

                        IMPFECT = IMPFECT + CDbl(DS8.Tables("Tabla").Rows(i)("PagoEfectivo").ToString)
                        IMPFECT = IMPFECT + CDbl(DS8.Tables("Tabla").Rows(i)("PagoMercadoPago").ToString)
                        IMPFECT = IMPFECT + CDbl(DS8.Tables("Tabla").Rows(i)("PagoTarjeta").ToString)

                    End If


                    ' TipoTarjeta and EntidadTarjeta can hold several "/"-separated values that
                    ' line up by position, one for each card payment in the sale.
                    CADENA = DS8.Tables("Tabla").Rows(i)("TipoTarjeta").ToString
                    Dim words As String() = CADENA.Split(New Char() {"/"c})

                    CADENA = DS8.Tables("Tabla").Rows(i)("EntidadTarjeta").ToString
                    Dim words2 As String() = CADENA.Split(New Char() {"/"c})

                    ' With a single type, the amount is the whole PagoTarjeta. With several, the
                    ' amounts are taken from the "/"-separated ComentariosMP in the same order.
                    ' Example: types "CREDITO/DEBITO", entities "A/B" and comments "300/200" add
                    ' 300 to A's credit line and 200 to B's debit line.
                    If words.Length = 1 Then

                        CADENA = DS8.Tables("Tabla").Rows(i)("PagoTarjeta").ToString

                    Else

                        CADENA = DS8.Tables("Tabla").Rows(i)("ComentariosMP").ToString
                    End If

                    Dim words3 As String() = CADENA.Split(New Char() {"/"c})

                    ' An empty TipoTarjeta splits into one empty word, which matches none of the
                    ' three types, so the row adds nothing here.
                    For Y = 0 To words.Length - 1

                        If words(Y) = "CREDITO" Then ''***************CREDITO
                            adc = False
                            ' info1 keeps credit totals by entity, with the name in column 1 and a
                            ' running total stored as text in column 2, across 11 slots. An unset
                            ' slot is Nothing, which VB compares as equal to "", so the second
                            ' loop finds the first free slot. When all 11 slots hold other names,
                            ' the amount is not counted.
                            For j = 0 To 10
                                If info1(j, 1) = words2(Y) Then
                                    info1(j, 2) = CDbl(info1(j, 2)) + CDbl(words3(Y))
                                    adc = True
                                End If
                            Next
                            ' The adc flag stops the amount from being written into more than one
                            ' free slot.
                            If adc = False Then
                                For j = 0 To 10
                                    If info1(j, 1) = "" And adc = False Then
                                        info1(j, 1) = words2(Y)
                                        info1(j, 2) = CDbl(words3(Y))
                                        adc = True
                                    End If
                                Next
                            End If
                        End If

                        ' info2 keeps debit totals by entity, using the same matching and
                        ' first-free-slot rule as credit.
                        If words(Y) = "DEBITO" Then ''*****DEBITO
                            adc = False
                            For j = 0 To 10
                                If info2(j, 1) = words2(Y) Then
                                    info2(j, 2) = CDbl(info2(j, 2)) + CDbl(words3(Y))
                                    adc = True
                                End If
                            Next
                            If adc = False Then
                                For j = 0 To 10
                                    If info2(j, 1) = "" And adc = False Then
                                        info2(j, 1) = words2(Y)
                                        info2(j, 2) = CDbl(words3(Y))
                                        adc = True
                                    End If
                                Next
                            End If
                        End If

                        ' Transfer amounts are summed into one total with no breakdown by entity,
                        ' and shown as "Transferencias".
                        If words(Y) = "TRANSFERENCIA" Then
                            IMPTARJ = IMPTARJ + words3(Y)
                        End If

                    Next

                Next

                ' These lines follow the net totals: the invoice totals, then a credit header with
                ' one line per entity, a debit header and the transfer total.
                DataGridView2.Rows.Add()
                DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Total Factura Fiscal"
                DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPFISC, 2)

                IMPCIERRE4(0) = IMPCIERRE4(1) - IMPCIERRE4(2)

                DataGridView2.Rows.Add()
                DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Total Factura Manual"
                DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPFECT, 2)

                ' A row whose value is only dashes acts as a header for the entity lines below it.
                DataGridView2.Rows.Add()
                DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Tarj. de Crédito"
                DataGridView2(1, DataGridView2.Rows.Count - 1).Value = "--------------"

                For i = 0 To 10
                    If info1(i, 1) <> "" Then
                        DataGridView2.Rows.Add()
                        DataGridView2(0, DataGridView2.Rows.Count - 1).Value = info1(i, 1)
                        DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(info1(i, 2), 2)
                    End If
                Next


                DataGridView2.Rows.Add()
                DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Tarj. de Débito"
                DataGridView2(1, DataGridView2.Rows.Count - 1).Value = "--------------"

                For i = 0 To 10
                    If info2(i, 1) <> "" Then
                        DataGridView2.Rows.Add()
                        DataGridView2(0, DataGridView2.Rows.Count - 1).Value = info2(i, 1)
                        DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(info2(i, 2), 2)
                    End If
                Next

                DataGridView2.Rows.Add()
                DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Transferencias"
                DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPTARJ, 2)

            End If

            ' The summary panel is shown whether or not the Excel or mail steps below run.
            DataGridView2.AutoResizeColumns()
            GroupBox8.Visible = True
            GroupBox8.Location = New Point(0, 3)

            'para enviar informacion del cierre
            Dim DS7 As New DataSet
            ' The first row of Parametros decides what follows. When EnvioInfo is not "NO", the
            ' summary is saved to a fixed path and mailed; otherwise the user is only offered an
            ' export.
            Dim DA7 As New OleDbDataAdapter("Select * from Parametros", Conn)

            DS7.Tables.Add("Tabla")
            DA7.Fill(DS7.Tables("Tabla"))
            If DS7.Tables("Tabla").Rows(0).Item("EnvioInfo").ToString <> "NO" Then
                ' Any earlier workbook at the fixed path is deleted first, so the new one can be
                ' saved under the same name.
                If File.Exists("c:\descargas\CierreCaja.xlsx") Then
                    My.Computer.FileSystem.DeleteFile("c:\descargas\CierreCaja.xlsx")
                End If

                Dim CantCod1, CantCod2 As Integer

                Dim DS6 As New DataSet
                ' Sums today's sold quantities split by ControlaStock: "SI" rows go to CantCod1,
                ' shown as products, and all others go to CantCod2, shown as services. Val treats
                ' a non-numeric quantity as 0.
                Dim DA6 As New OleDbDataAdapter("Select Cantidad, ControlaStock from cventas where ventas.fecha = #" & Format(Date.Today, "MM\/dd\/yyyy") & "#", Conn)
                DS6.Tables.Add("Tabla")
                DA6.Fill(DS6.Tables("Tabla"))

                Dim adc1 As String

                For I = 0 To DS6.Tables("Tabla").Rows().Count() - 1
                    adc1 = DS6.Tables("Tabla").Rows(I)("ControlaStock").ToString
                    If adc1 = "SI" Then
                        CantCod1 = CantCod1 + Val((DS6.Tables("Tabla").Rows(I)("Cantidad").ToString))
                    Else
                        CantCod2 = CantCod2 + Val((DS6.Tables("Tabla").Rows(I)("Cantidad").ToString))
                    End If
                Next

                ' From here to the end of the procedure, any error jumps to the handler at the end,
                ' which reports it instead of the success message. A failed send shows its own error.
                On Error GoTo ErrorHandler
                ' k is the sheet row being written. Row 1 holds the grid's column headers, and
                ' grid row i lands on sheet row i + 2.
                Dim k As Integer = 1

                Dim appExcel As Microsoft.Office.Interop.Excel.Application
                Dim libroExcel As Microsoft.Office.Interop.Excel.Workbook
                Dim hojaExcel As Microsoft.Office.Interop.Excel.Worksheet

                'Asignar varible appExcel a un objeto nuevo
                appExcel = New Microsoft.Office.Interop.Excel.Application
                'Obtener el libro de Trabajo
                libroExcel = appExcel.Workbooks.Add
                'Obtener la primera hoja
                hojaExcel = libroExcel.Worksheets(1)

                Dim columns As Integer = DataGridView2.Columns.Count

                For i = 0 To DataGridView2.Rows.Count - 1
                    For j = 0 To DataGridView2.Columns.Count - 1

                        ' On the first grid row the headers are written into row 1 and k is set to
                        ' 2. This is repeated for each column, and each time it leaves k at 2, so
                        ' the data still starts on row 2.
                        If i = 0 Then
                            k = 1
                            hojaExcel.Cells(k, (j + 1)) = DataGridView2.Columns(j).HeaderText
                            k = 2
                        End If

                        hojaExcel.Cells(k, (j + 1)) = DataGridView2.Rows(i).Cells(j).Value.ToString

                    Next
                    k += 1
                Next

                ' Column D carries three extra label-value pairs that are not in the grid: D1/D2
                ' hold the cash balance label text, D4/D5 the product count and D7/D8 the service
                ' count.
                hojaExcel.Cells(1, 4) = "Efectivo en Caja"
                hojaExcel.Cells(2, 4) = EfectCaja.Text

                hojaExcel.Cells(4, 4) = "Total Productos"
                hojaExcel.Cells(5, 4) = CantCod1
                hojaExcel.Cells(7, 4) = "Total Servicios"
                hojaExcel.Cells(8, 4) = CantCod2


                ' Each label cell is bold with a border and fill, and each value cell below it has
                ' a border. All of them are widened.
                With hojaExcel.Range("D1", "D1")
                    .ColumnWidth = 17
                    .Font.Bold = True
                    .Borders.LineStyle = 1
                    .Interior.ColorIndex = 15
                End With

                With hojaExcel.Range("D2", "D2")
                    .ColumnWidth = 17
                    .Borders.LineStyle = 1
                    .Interior.ColorIndex = 0
                End With

                With hojaExcel.Range("D4", "D4")
                    .ColumnWidth = 17
                    .Font.Bold = True
                    .Borders.LineStyle = 1
                    .Interior.ColorIndex = 15
                End With

                With hojaExcel.Range("D5", "D5")
                    .ColumnWidth = 17
                    .Borders.LineStyle = 1
                    .Interior.ColorIndex = 0
                End With

                With hojaExcel.Range("D7", "D7")
                    .ColumnWidth = 17
                    .Font.Bold = True
                    .Borders.LineStyle = 1
                    .Interior.ColorIndex = 15
                End With

                With hojaExcel.Range("D8", "D8")
                    .ColumnWidth = 17
                    .Borders.LineStyle = 1
                    .Interior.ColorIndex = 0
                End With

                'PARTICULARIDADES DE LA HOJA DE EXCEL

                With hojaExcel.Range("A2", "A" & (DataGridView2.Rows.Count + 1))
                    .ColumnWidth = 17
                    .Font.Bold = True
                    .Borders.LineStyle = 1
                    .Interior.ColorIndex = 15
                End With

                With hojaExcel.Range("B2", "B" & (DataGridView2.Rows.Count + 1))
                    .ColumnWidth = 17
                    .Borders.LineStyle = 1
                    .Interior.ColorIndex = 0
                End With

                With hojaExcel.Range("A1", "B1")
                    .Font.Bold = True
                    .Borders.LineStyle = 1
                    .Interior.ColorIndex = 16
                End With

                ' The format matches the .xlsx extension of the fixed path.
                libroExcel.SaveAs("c:\descargas\CierreCaja.xlsx", Microsoft.Office.Interop.Excel.XlFileFormat.xlOpenXMLWorkbook)

                libroExcel.Close(True)
                appExcel.Quit()

                ' The recipient, mode and licence arguments come from the first Parametros row,
                ' and the subject joins today's date and the Licencia value. The success message
                ' appears only when EnviarCorreo2 returns True.
                If EnviarCorreo2(DS7.Tables("Tabla").Rows(0).Item("mailn").ToString, DS7.Tables("Tabla").Rows(0).Item("mailc").ToString, "Envio Automatico DrateZo", "Cierre Caja del Día " & Date.Now.ToShortDateString & " " & DS7.Tables("Tabla").Rows(0).Item("Licencia").ToString, DS7.Tables("Tabla").Rows(0).Item("EnvioInfo").ToString, "c:\descargas\CierreCaja.xlsx", True, DS7.Tables("Tabla").Rows(0).Item("mailm").ToString) Then
                    MsgBox("Envío de información correcto")
                End If

            Else

                ' Without automatic sending, the user may export the summary. Choosing "No" or
                ' cancelling the file dialog ends the procedure with no file written.
                Resp = MsgBox("Desea exportar información a un archivo de Excel?", vbYesNo, "Cierre de Caja")
                If Resp = 6 Then
                    On Error GoTo ErrorHandler
                    Dim k As Integer = 1

                    ' The dialog offers .xls, and SaveAs below uses the matching older workbook
                    ' format. The sheet has the same layout as the mailed one but without the
                    ' column D figures.
                    Dim D As New SaveFileDialog
                    D.Filter = "Excel (*.xls)|*.xls"
                    If D.ShowDialog = Windows.Forms.DialogResult.OK Then

                        Dim appExcel As Microsoft.Office.Interop.Excel.Application
                        Dim libroExcel As Microsoft.Office.Interop.Excel.Workbook
                        Dim hojaExcel As Microsoft.Office.Interop.Excel.Worksheet

                        'Asignar varible appExcel a un objeto nuevo
                        appExcel = New Microsoft.Office.Interop.Excel.Application
                        'Obtener el libro de Trabajo
                        libroExcel = appExcel.Workbooks.Add
                        'Obtener la primera hoja
                        hojaExcel = libroExcel.Worksheets(1)

                        Dim columns As Integer = DataGridView2.Columns.Count

                        For i = 0 To DataGridView2.Rows.Count - 1
                            For j = 0 To DataGridView2.Columns.Count - 1

                                If i = 0 Then
                                    k = 1
                                    hojaExcel.Cells(k, (j + 1)) = DataGridView2.Columns(j).HeaderText
                                    k = 2
                                End If

                                hojaExcel.Cells(k, (j + 1)) = DataGridView2.Rows(i).Cells(j).Value.ToString

                            Next
                            k += 1
                        Next


                        'PARTICULARIDADES DE LA HOJA DE EXCEL

                        With hojaExcel.Range("A2", "A" & (DataGridView2.Rows.Count + 1))
                            .ColumnWidth = 17
                            .Font.Bold = True
                            .Borders.LineStyle = 1
                            .Interior.ColorIndex = 15
                        End With

                        With hojaExcel.Range("B2", "B" & (DataGridView2.Rows.Count + 1))
                            .ColumnWidth = 17
                            .Borders.LineStyle = 1
                            .Interior.ColorIndex = 0
                        End With

                        With hojaExcel.Range("A1", "B1")
                            .Font.Bold = True
                            .Borders.LineStyle = 1
                            .Interior.ColorIndex = 16
                        End With

                        libroExcel.SaveAs(D.FileName, Microsoft.Office.Interop.Excel.XlFileFormat.xlWorkbookNormal)
                        libroExcel.Close(True)
                        appExcel.Quit()
                        MsgBox("Se exportó correctamente")
                    End If
                End If

            End If

        End If
        ' Keeps the normal path from falling into the error handler.
        Exit Sub
' Reached only through On Error GoTo, from the Excel or mail steps. The close itself has already
' been written by then.
ErrorHandler:
        MsgBox("Se presento un problema al exportar: " & Err.Description, vbCritical, "Error")



    End Sub
    ''' <summary>
    ''' Builds the same day summary as Button3 into DataGridView2 and shows it, without numbering or
    ''' stamping rows and without exporting. It serves as a preview, which Button16 opens.
    ''' </summary>
    Private Sub Info()
        Dim IMPFISC, IMPMANUAL As Double


        Dim IMPCIERRE(2) As Double 'ARRAY EFECT SIN RETIROS - EGRESOS      /1 SIN RETIROS    2 ECRESOS A PROVEEDOS
        Dim IMPCIERRE3(2) As Double 'ARRAY TARJ SIN RETIROS - EGRESOS       /1 Ingreso        2 egreso
        Dim IMPCIERRE4(2) As Double 'MP

        ' Reads every Caja row dated today, open or closed. Like the close, it replaces the
        ' contents of DataGridView1.
        Llenar("Select * from Caja where Fecha = #" & Format(Date.Today, "MM\/dd\/yyyy") & "# order by id")
        DataGridView2.Rows.Clear()
        If DataGridView1.Rows.Count > 0 Then

            For I = 0 To DataGridView1.Rows.Count - 1

                If DataGridView1.Item(5, I).Value.ToString = "Efectivo" Then

                    IMPCIERRE(1) = IMPCIERRE(1) + DataGridView1.Item(6, I).Value.ToString

                    If DataGridView1.Item(4, I).Value.ToString = "Retiro Cierre Caja" Then
                        IMPCIERRE(0) = IMPCIERRE(0) + DataGridView1.Item(7, I).Value.ToString
                    Else
                        IMPCIERRE(2) = IMPCIERRE(2) + DataGridView1.Item(7, I).Value.ToString
                    End If

                End If

                If DataGridView1.Item(5, I).Value.ToString = "Tarjeta" Then
                    IMPCIERRE3(1) = IMPCIERRE3(1) + DataGridView1.Item(6, I).Value.ToString
                    IMPCIERRE3(2) = IMPCIERRE3(2) + DataGridView1.Item(7, I).Value.ToString
                End If


                If DataGridView1.Item(5, I).Value.ToString = "MercadoPago" Then
                    IMPCIERRE4(1) = IMPCIERRE4(1) + DataGridView1.Item(6, I).Value.ToString
                    IMPCIERRE4(2) = IMPCIERRE4(2) + DataGridView1.Item(7, I).Value.ToString
                End If

            Next
        End If

        DataGridView2.Rows.Add()
        DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Ingreso Efectivo"
        DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE(1), 2)

        DataGridView2.Rows.Add()
        DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Egreso Efectivo"
        DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE(2), 2)

        DataGridView2.Rows.Add()
        DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Retiro de Caja"
        DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE(0), 2)

        ' Net cash = income - expenses - withdrawals, computed after the withdrawal line has been
        ' written, as in Button3.
        IMPCIERRE(0) = IMPCIERRE(1) - IMPCIERRE(2) - IMPCIERRE(0)

        DataGridView2.Rows.Add()
        DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Efectivo Total"
        DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE(0))

        DataGridView2.Rows.Add()
        DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Ingreso Tarjeta"
        DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE3(1), 2)

        DataGridView2.Rows.Add()
        DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Egreso Tarjeta"
        DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE3(2), 2)

        IMPCIERRE3(0) = IMPCIERRE3(1) - IMPCIERRE3(2)

        DataGridView2.Rows.Add()
        DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Tarjeta Total"
        DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE3(0))


        DataGridView2.Rows.Add()
        DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Ingreso MercadoPago"
        DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE4(1), 2)

        DataGridView2.Rows.Add()
        DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Egreso MercadoPago"
        DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE4(2), 2)

        IMPCIERRE4(0) = IMPCIERRE4(1) - IMPCIERRE4(2)

        DataGridView2.Rows.Add()
        DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "MercadoPago Total"
        DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPCIERRE4(0), 2)

        Dim IMPTARJ As Double = 0

        ' Credit (info1) and debit (info2) totals by entity, accumulated by the same matching and
        ' first-free-slot rule as in Button3.
        Dim info1(10, 2) As String
        Dim info2(10, 2) As String

        Dim DS8 As New DataSet
        Dim DA8 As New OleDbDataAdapter("Select * from PagoVentas where Fecha = #" & Format(Date.Today, "MM\/dd\/yyyy") & "#", Conn)
        DS8.Tables.Add("Tabla")
        DA8.Fill(DS8.Tables("Tabla"))
        Conn.Close()

        ' The invoice and card lines are added only when PagoVentas has rows dated today.
        If DS8.Tables("Tabla").Rows.Count > 0 Then
            For i = 0 To DS8.Tables("Tabla").Rows().Count() - 1

                If DS8.Tables("Tabla").Rows(i)("TipoFact").ToString = "Fiscal" Then
                    IMPFISC = IMPFISC + CDbl(DS8.Tables("Tabla").Rows(i)("PagoEfectivo").ToString)
                    IMPFISC = IMPFISC + CDbl(DS8.Tables("Tabla").Rows(i)("PagoMercadoPago").ToString)
                    IMPFISC = IMPFISC + CDbl(DS8.Tables("Tabla").Rows(i)("PagoTarjeta").ToString)
                End If


                If DS8.Tables("Tabla").Rows(i)("TipoFact").ToString = "Manual" Then

                    IMPMANUAL = IMPMANUAL + CDbl(DS8.Tables("Tabla").Rows(i)("PagoEfectivo").ToString)
                    IMPMANUAL = IMPMANUAL + CDbl(DS8.Tables("Tabla").Rows(i)("PagoMercadoPago").ToString)
                    IMPMANUAL = IMPMANUAL + CDbl(DS8.Tables("Tabla").Rows(i)("PagoTarjeta").ToString)

                End If


                Dim CADENA As String
                Dim adc As Boolean

                CADENA = DS8.Tables("Tabla").Rows(i)("TipoTarjeta").ToString
                Dim words As String() = CADENA.Split(New Char() {"/"c})

                CADENA = DS8.Tables("Tabla").Rows(i)("EntidadTarjeta").ToString
                Dim words2 As String() = CADENA.Split(New Char() {"/"c})

                ' A single card type takes the whole PagoTarjeta. Several take their amounts from
                ' ComentariosMP by position.
                If words.Length = 1 Then

                    CADENA = DS8.Tables("Tabla").Rows(i)("PagoTarjeta").ToString

                Else

                    CADENA = DS8.Tables("Tabla").Rows(i)("ComentariosMP").ToString
                End If

                Dim words3 As String() = CADENA.Split(New Char() {"/"c})

                For Y = 0 To words.Length - 1

                    If words(Y) = "CREDITO" Then ''***************CREDITO
                        adc = False
                        For j = 0 To 10
                            If info1(j, 1) = words2(Y) Then
                                info1(j, 2) = CDbl(info1(j, 2)) + CDbl(words3(Y))
                                adc = True
                            End If
                        Next
                        If adc = False Then
                            For j = 0 To 10
                                If info1(j, 1) = "" And adc = False Then
                                    info1(j, 1) = words2(Y)
                                    info1(j, 2) = CDbl(words3(Y))
                                    adc = True
                                End If
                            Next
                        End If
                    End If

                    If words(Y) = "DEBITO" Then ''*****DEBITO
                        adc = False
                        For j = 0 To 10
                            If info2(j, 1) = words2(Y) Then
                                info2(j, 2) = CDbl(info2(j, 2)) + CDbl(words3(Y))
                                adc = True
                            End If
                        Next
                        If adc = False Then
                            For j = 0 To 10
                                If info2(j, 1) = "" And adc = False Then
                                    info2(j, 1) = words2(Y)
                                    info2(j, 2) = CDbl(words3(Y))
                                    adc = True
                                End If
                            Next
                        End If
                    End If

                    If words(Y) = "TRANSFERENCIA" Then
                        IMPTARJ = IMPTARJ + words3(Y)
                    End If

                Next

            Next

            DataGridView2.Rows.Add()
            DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Total Factura Fiscal"
            DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPFISC, 2)

            IMPCIERRE4(0) = IMPCIERRE4(1) - IMPCIERRE4(2)

            DataGridView2.Rows.Add()
            DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Total Factura Manual"
            DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPMANUAL, 2)

            DataGridView2.Rows.Add()
            DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Tarj. de Crédito"
            DataGridView2(1, DataGridView2.Rows.Count - 1).Value = "--------------"

            For i = 0 To 10
                If info1(i, 1) <> "" Then
                    DataGridView2.Rows.Add()
                    DataGridView2(0, DataGridView2.Rows.Count - 1).Value = info1(i, 1)
                    DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(info1(i, 2), 2)
                End If
            Next


            DataGridView2.Rows.Add()
            DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Tarj. de Débito"
            DataGridView2(1, DataGridView2.Rows.Count - 1).Value = "--------------"

            For i = 0 To 10
                If info2(i, 1) <> "" Then
                    DataGridView2.Rows.Add()
                    DataGridView2(0, DataGridView2.Rows.Count - 1).Value = info2(i, 1)
                    DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(info2(i, 2), 2)
                End If
            Next

            DataGridView2.Rows.Add()
            DataGridView2(0, DataGridView2.Rows.Count - 1).Value = "Transferencias"
            DataGridView2(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(IMPTARJ, 2)

        End If

        DataGridView2.AutoResizeColumns()
        GroupBox8.Visible = True
        GroupBox8.Location = New Point(0, 3)
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Opens the detail panel for the double-clicked movement. Column 1 of DataGridView1 holds the
    ''' sale number, which is used both to load the sale lines and to read the payment.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

        GroupBox6.Location = New Point(2, 2)
        GroupBox6.Visible = True

        ' The sale number is also copied into IdVenta.Text, where the next and previous buttons
        ' start from.
        LlenarVenta("Select * from ventas where IdVenta like ?", DataGridView1.Item(1, e.RowIndex).Value.ToString)
        IdVenta.Text = DataGridView1.Item(1, e.RowIndex).Value.ToString

        Dim DS2 As New DataSet
        Dim DA2 As New OleDbDataAdapter("Select * from PagoVentas where IdVenta like ?", Conn)
        DA2.SelectCommand.Parameters.AddWithValue("@IdVenta", DataGridView1.Item(1, e.RowIndex).Value.ToString)
        DS2.Tables.Add("Tabla")
        DA2.Fill(DS2.Tables("Tabla"))
        Conn.Close()

        ' A manual movement (IdVenta 0) has no PagoVentas row: its panel opens blank.
        If DS2.Tables("Tabla").Rows.Count > 0 Then
            ' Only the first PagoVentas row for the sale is shown. Amounts get two decimals, while
            ' discount and surcharge totals are shown as stored.
            Fecha.Text = Format(DS2.Tables("Tabla").Rows(0)("Fecha").ToString, "Short Date").ToString
            Hora.Text = DS2.Tables("Tabla").Rows(0)("Hora").ToString
            TotVta.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("TotalVta").ToString, 2)
            Desc.Text = DS2.Tables("Tabla").Rows(0)("TotalDescuento").ToString
            Recarg.Text = DS2.Tables("Tabla").Rows(0)("TotalRecargo").ToString
            ImpDesc.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("ImporteDescuento").ToString, 2)
            ImpRec.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("ImporteRecargo").ToString, 2)
            TotFinal.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("TotalFinal").ToString, 2)
            Efect.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("PagoEfectivo").ToString, 2)
            Tarjeta2.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("PagoTarjeta").ToString, 2)
            MP.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("PagoMercadoPago").ToString, 2)
            TipoTarj.Text = DS2.Tables("Tabla").Rows(0)("TipoTarjeta").ToString
            TipoFact.Text = DS2.Tables("Tabla").Rows(0)("TipoFact").ToString
            NroFact.Text = DS2.Tables("Tabla").Rows(0)("NumeroFact").ToString
            EntidadTarj.Text = DS2.Tables("Tabla").Rows(0)("EntidadTarjeta").ToString
            CuponTarj.Text = DS2.Tables("Tabla").Rows(0)("CuponTarjeta").ToString
            CuotasTarj.Text = DS2.Tables("Tabla").Rows(0)("CuotasTarjeta").ToString
            ComentarioMP.Text = DS2.Tables("Tabla").Rows(0)("ComentariosMP").ToString
        Else
            Fecha.Text = ""
            Hora.Text = ""
            TotVta.Text = ""
            Desc.Text = ""
            Recarg.Text = ""
            ImpDesc.Text = ""
            ImpRec.Text = ""
            TotFinal.Text = ""
            Efect.Text = ""
            Tarjeta2.Text = ""
            MP.Text = ""
            TipoTarj.Text = ""
            TipoFact.Text = ""
            NroFact.Text = ""
            EntidadTarj.Text = ""
            CuponTarj.Text = ""
            CuotasTarj.Text = ""
            ComentarioMP.Text = ""
        End If

    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        GroupBox6.Visible = False
    End Sub

    ''' <summary>
    ''' Steps to the next sale number and shows it only if its Caja row belongs to the open period.
    ''' Otherwise the panel and the sale lines are cleared.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        ' The text is converted to a number for the addition and written back. Example: "41"
        ' becomes 42. The number moves on even when no movement exists for it, so the user can
        ' step across gaps.
        IdVenta.Text = IdVenta.Text + 1

        Dim DS As New DataSet
        ' The movement for that sale number decides whether it may be shown. Only its first row's
        ' Cierre is checked.
        Dim DA As New OleDbDataAdapter("Select * from Caja where IdVenta like ?", Conn)
        DA.SelectCommand.Parameters.AddWithValue("@IdVenta", IdVenta.Text)
        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables("Tabla"))
        Conn.Close()

        If DS.Tables("Tabla").Rows.Count > 0 Then
            ' Sales already taken by a close are not shown while stepping, even though they still
            ' exist.
            If DS.Tables("Tabla").Rows(0)("Cierre").ToString = "NO" Then


                LlenarVenta("Select * from ventas where IdVenta like ?", IdVenta.Text)

                Dim DS2 As New DataSet
                Dim DA2 As New OleDbDataAdapter("Select * from PagoVentas where IdVenta like ?", Conn)
                DA2.SelectCommand.Parameters.AddWithValue("@IdVenta", IdVenta.Text)
                DS2.Tables.Add("Tabla")
                DA2.Fill(DS2.Tables("Tabla"))

                If DS2.Tables("Tabla").Rows.Count > 0 Then

                    Fecha.Text = Format(DS2.Tables("Tabla").Rows(0)("Fecha").ToString, "Short Date").ToString
                    Hora.Text = DS2.Tables("Tabla").Rows(0)("Hora").ToString
                    TotVta.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("TotalVta").ToString, 2)
                    Desc.Text = DS2.Tables("Tabla").Rows(0)("TotalDescuento").ToString
                    Recarg.Text = DS2.Tables("Tabla").Rows(0)("TotalRecargo").ToString
                    ImpDesc.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("ImporteDescuento").ToString, 2)
                    ImpRec.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("ImporteRecargo").ToString, 2)
                    TotFinal.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("TotalFinal").ToString, 2)
                    Efect.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("PagoEfectivo").ToString, 2)
                    Tarjeta2.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("PagoTarjeta").ToString, 2)
                    MP.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("PagoMercadoPago").ToString, 2)
                    TipoTarj.Text = DS2.Tables("Tabla").Rows(0)("TipoTarjeta").ToString
                    TipoFact.Text = DS2.Tables("Tabla").Rows(0)("TipoFact").ToString
                    NroFact.Text = DS2.Tables("Tabla").Rows(0)("NumeroFact").ToString
                    EntidadTarj.Text = DS2.Tables("Tabla").Rows(0)("EntidadTarjeta").ToString
                    CuponTarj.Text = DS2.Tables("Tabla").Rows(0)("CuponTarjeta").ToString
                    CuotasTarj.Text = DS2.Tables("Tabla").Rows(0)("CuotasTarjeta").ToString
                    ComentarioMP.Text = DS2.Tables("Tabla").Rows(0)("ComentariosMP").ToString

                Else

                    Fecha.Text = ""
                    Hora.Text = ""
                    TotVta.Text = ""
                    Desc.Text = ""
                    Recarg.Text = ""
                    ImpDesc.Text = ""
                    ImpRec.Text = ""
                    TotFinal.Text = ""
                    Efect.Text = ""
                    Tarjeta2.Text = ""
                    MP.Text = ""
                    TipoTarj.Text = ""
                    TipoFact.Text = ""
                    NroFact.Text = ""
                    EntidadTarj.Text = ""
                    CuponTarj.Text = ""
                    CuotasTarj.Text = ""
                    ComentarioMP.Text = ""

                End If


            Else

                Fecha.Text = ""
                Hora.Text = ""
                TotVta.Text = ""
                Desc.Text = ""
                Recarg.Text = ""
                ImpDesc.Text = ""
                ImpRec.Text = ""
                TotFinal.Text = ""
                Efect.Text = ""
                Tarjeta2.Text = ""
                MP.Text = ""
                TipoTarj.Text = ""
                TipoFact.Text = ""
                NroFact.Text = ""
                EntidadTarj.Text = ""
                CuponTarj.Text = ""
                CuotasTarj.Text = ""
                ComentarioMP.Text = ""
                ' The sale-lines grid is unbound here, because this branch never calls
                ' LlenarVenta.
                DataGridView3.DataSource = Nothing

            End If
        Else

            Fecha.Text = ""
            Hora.Text = ""
            TotVta.Text = ""
            Desc.Text = ""
            Recarg.Text = ""
            ImpDesc.Text = ""
            ImpRec.Text = ""
            TotFinal.Text = ""
            Efect.Text = ""
            Tarjeta2.Text = ""
            MP.Text = ""
            TipoTarj.Text = ""
            TipoFact.Text = ""
            NroFact.Text = ""
            EntidadTarj.Text = ""
            CuponTarj.Text = ""
            CuotasTarj.Text = ""
            ComentarioMP.Text = ""
            DataGridView3.DataSource = Nothing

        End If


    End Sub

    ''' <summary>
    ''' Steps to the previous sale number, with the same rules as the next button. Stepping down to
    ''' 0 reaches the manual movements, which have no payment row.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click

        ' The text is converted to a number for the subtraction. Example: "42" becomes 41.
        IdVenta.Text = IdVenta.Text - 1

        Dim DS As New DataSet
        Dim DA As New OleDbDataAdapter("Select * from Caja where IdVenta like ?", Conn)
        DA.SelectCommand.Parameters.AddWithValue("@IdVenta", IdVenta.Text)
        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables("Tabla"))
        Conn.Close()

        If DS.Tables("Tabla").Rows.Count > 0 Then
            If DS.Tables("Tabla").Rows(0)("Cierre").ToString = "NO" Then


                LlenarVenta("Select * from ventas where IdVenta like ?", IdVenta.Text)


                Dim DS2 As New DataSet
                Dim DA2 As New OleDbDataAdapter("Select * from PagoVentas where IdVenta like ?", Conn)
                DA2.SelectCommand.Parameters.AddWithValue("@IdVenta", IdVenta.Text)
                DS2.Tables.Add("Tabla")
                DA2.Fill(DS2.Tables("Tabla"))

                If DS2.Tables("Tabla").Rows.Count > 0 Then

                    Fecha.Text = Format(DS2.Tables("Tabla").Rows(0)("Fecha").ToString, "Short Date").ToString
                    Hora.Text = DS2.Tables("Tabla").Rows(0)("Hora").ToString
                    TotVta.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("TotalVta").ToString, 2)
                    Desc.Text = DS2.Tables("Tabla").Rows(0)("TotalDescuento").ToString
                    Recarg.Text = DS2.Tables("Tabla").Rows(0)("TotalRecargo").ToString
                    ImpDesc.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("ImporteDescuento").ToString, 2)
                    ImpRec.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("ImporteRecargo").ToString, 2)
                    TotFinal.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("TotalFinal").ToString, 2)
                    Efect.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("PagoEfectivo").ToString, 2)
                    Tarjeta2.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("PagoTarjeta").ToString, 2)
                    MP.Text = FormatNumber(DS2.Tables("Tabla").Rows(0)("PagoMercadoPago").ToString, 2)
                    TipoTarj.Text = DS2.Tables("Tabla").Rows(0)("TipoTarjeta").ToString
                    TipoFact.Text = DS2.Tables("Tabla").Rows(0)("TipoFact").ToString
                    NroFact.Text = DS2.Tables("Tabla").Rows(0)("NumeroFact").ToString
                    EntidadTarj.Text = DS2.Tables("Tabla").Rows(0)("EntidadTarjeta").ToString
                    CuponTarj.Text = DS2.Tables("Tabla").Rows(0)("CuponTarjeta").ToString
                    CuotasTarj.Text = DS2.Tables("Tabla").Rows(0)("CuotasTarjeta").ToString
                    ComentarioMP.Text = DS2.Tables("Tabla").Rows(0)("ComentariosMP").ToString

                Else

                    Fecha.Text = ""
                    Hora.Text = ""
                    TotVta.Text = ""
                    Desc.Text = ""
                    Recarg.Text = ""
                    ImpDesc.Text = ""
                    ImpRec.Text = ""
                    TotFinal.Text = ""
                    Efect.Text = ""
                    Tarjeta2.Text = ""
                    MP.Text = ""
                    TipoTarj.Text = ""
                    TipoFact.Text = ""
                    NroFact.Text = ""
                    EntidadTarj.Text = ""
                    CuponTarj.Text = ""
                    CuotasTarj.Text = ""
                    ComentarioMP.Text = ""

                End If


            Else

                Fecha.Text = ""
                Hora.Text = ""
                TotVta.Text = ""
                Desc.Text = ""
                Recarg.Text = ""
                ImpDesc.Text = ""
                ImpRec.Text = ""
                TotFinal.Text = ""
                Efect.Text = ""
                Tarjeta2.Text = ""
                MP.Text = ""
                TipoTarj.Text = ""
                TipoFact.Text = ""
                NroFact.Text = ""
                EntidadTarj.Text = ""
                CuponTarj.Text = ""
                CuotasTarj.Text = ""
                ComentarioMP.Text = ""
                DataGridView3.DataSource = Nothing

            End If
        Else

            Fecha.Text = ""
            Hora.Text = ""
            TotVta.Text = ""
            Desc.Text = ""
            Recarg.Text = ""
            ImpDesc.Text = ""
            ImpRec.Text = ""
            TotFinal.Text = ""
            Efect.Text = ""
            Tarjeta2.Text = ""
            MP.Text = ""
            TipoTarj.Text = ""
            TipoFact.Text = ""
            NroFact.Text = ""
            EntidadTarj.Text = ""
            CuponTarj.Text = ""
            CuotasTarj.Text = ""
            ComentarioMP.Text = ""
            DataGridView3.DataSource = Nothing

        End If

    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Me.Close()
    End Sub

    Private Sub DataGridView2_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub

    Private Sub GroupBox8_Enter(sender As Object, e As EventArgs) Handles GroupBox8.Enter

    End Sub

    ''' <summary>
    ''' Shows the day summary without closing the period.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Info()
    End Sub

    ''' <summary>
    ''' Records a cash withdrawal as an open Egreso row.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click

        Dim Resp As String
        Resp = InputBox("Ingrese el importe en efectivo a retirar", "Retiro Caja", "")
        ' Only IsNumeric is checked, so unlike Button11 the amount is not required to be above
        ' zero. A cancelled input box returns empty text, which fails this test.
        If IsNumeric(Resp) Then
            SQL = "Insert into Caja (IdVenta, Fecha, Hora, Descripcion, TipoCaja, Ingreso, Egreso, Cierre, Usuario) "
            ' The fixed description "Retiro Cierre Caja" is what the summary matches to list
            ' withdrawals apart from other cash expenses. TipoCaja is always Efectivo, so the
            ' amount also lowers the cash balance.
            SQL = SQL + "values ('0','" & Date.Now.Date & "','" & TimeString & "','Retiro Cierre Caja','Efectivo','0','" & Strings.Replace(Resp, "'", "''") & "','NO','" & Strings.Replace(MDIParent1.Usuario.Text, "'", "''") & "')"
            Conectarse()
            MsgBox("Se Guardó Correctamente")
            ' Recomputes the labels. Example: a balance of 800 with a withdrawal of 300 shows 500.
            Calcular()
        Else
            MsgBox("El importe debe ser numérico o no estar en blanco", MsgBoxStyle.OkOnly, "Atención")
        End If

    End Sub
End Class
