Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Excel = Microsoft.Office.Interop.Excel
''' <summary>
''' Caja keeps the till table and the screen in step. Load and Activated refill the grid of open
''' movements and recompute the totals. The buttons add movements or withdrawals, and the close
''' numbers and seals the open rows. The panels for manual entry, sale details and the daily
''' breakdown start hidden; each is moved over the main view and shown when needed.
''' </summary>
Public Class Caja

    ''' <summary>
    ''' IMP is written only by Calcular. Index 0 holds the running cash balance, and indexes 1 to 3
    ''' hold the income of open rows for Efectivo, Tarjeta and MercadoPago. The close stores indexes
    ''' 1 to 3 from here, so Calcular must run just before it reads them.
    ''' </summary>
    Dim IMP(3) As Double

    ''' <summary>
    ''' Open rows are those whose Cierre column still holds the text NO; closed rows carry their
    ''' close number there instead. Columns are sized after binding so they fit the loaded data, and
    ''' then the totals boxes are refreshed.
    ''' </summary>
    Private Sub Caja_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Llenar("Select * from Caja where Cierre like 'NO'")
        DataGridView1.AutoResizeColumns()
        Calcular()
        DataGridView1.Select()
    End Sub

    ''' <summary>
    ''' This runs each time the form regains focus, so movements saved from other screens appear and
    ''' the totals stay current. It also puts back the open-rows view after Info or the close has
    ''' filled the main grid with all of today's rows.
    ''' </summary>
    Private Sub Caja_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Llenar("Select * from Caja where Cierre like 'NO'")
        DataGridView1.AutoResizeColumns()
        Calcular()
        DataGridView1.Select()
    End Sub


    ''' <summary>
    ''' Shared loader for the main grid. Each call builds a new DataSet with one table named Tabla,
    ''' fills it from the query and binds it, so the previous view is fully replaced. The query text
    ''' runs as given, so callers must quote and escape any values they place in it.
    ''' </summary>
    Public Sub Llenar(ByVal SQLString As String)
        Dim ds As New DataSet
        Dim da As New OleDbDataAdapter(SQLString, Funcionesbd.Conn)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))
        ' The shared connection is closed after every fill, so later adapters and Conectarse calls
        ' start from a closed connection.
        Funcionesbd.Conn.Close()
        DataGridView1.DataSource = ds.Tables("Tabla")
    End Sub

    ''' <summary>
    ''' Same pattern as Llenar, but it binds to the items grid of the sale panel and sizes that
    ''' grid's columns right after binding.
    ''' </summary>
    Public Sub Llenar2(ByVal SQLString As String)
        Dim ds As New DataSet
        Dim da As New OleDbDataAdapter(SQLString, Funcionesbd.Conn)
        ds.Tables.Add("Tabla")
        da.Fill(ds.Tables("Tabla"))
        Funcionesbd.Conn.Close()
        DataGridView3.DataSource = ds.Tables("Tabla")
        DataGridView3.AutoResizeColumns()
    End Sub

    ''' <summary>
    ''' Two separate totals come from two queries. The cash balance reads every Efectivo row in the
    ''' table, closed or not, so earlier days and withdrawals carry over. The per-type income reads
    ''' only open rows and adds Ingreso alone. For example, open rows cash in 1000, cash out 200 and
    ''' card in 500, plus an older closed cash in 300, give a balance of 1100, cash income of 1000
    ''' and card income of 500.
    ''' </summary>
    Sub Calcular()
        Dim Total As Double

        Dim DS As New DataSet
        Dim DA As New OleDbDataAdapter("Select ingreso,egreso from caja where TipoCaja = 'Efectivo'", Funcionesbd.Conn)

        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables("Tabla"))
        Funcionesbd.Conn.Close()

        Total = 0

        For i As Integer = 0 To DS.Tables("Tabla").Rows.Count - 1
            ' Each amount is read as text and converted to Double by implicit conversion under the
            ' current regional settings. A DBNull amount becomes an empty string, which cannot be
            ' converted and raises an error.
            Total = Total + DS.Tables("Tabla").Rows(i)("Ingreso").ToString
            Total = Total - DS.Tables("Tabla").Rows(i)("Egreso").ToString
        Next


        ' Index 0 is not used here. Slots 1 to 3 follow the TipoCaja values Efectivo, Tarjeta and
        ' MercadoPago, in the same order as IMP and the combo box items. Rows with any other
        ' TipoCaja text are left out of all three.
        Dim SumaImporte(3) As Double
        Dim DS1 As New DataSet
        Dim DA1 As New OleDbDataAdapter("Select ingreso,egreso,TipoCaja from caja where Cierre = 'NO'", Funcionesbd.Conn)

        DS1.Tables.Add("Tabla")
        DA1.Fill(DS1.Tables("Tabla"))
        Funcionesbd.Conn.Close()

        For i As Integer = 0 To DS1.Tables("Tabla").Rows.Count - 1
            If DS1.Tables("Tabla").Rows(i)("TipoCaja").ToString = "Efectivo" Then
                SumaImporte(1) = SumaImporte(1) + DS1.Tables("Tabla").Rows(i)("Ingreso").ToString
            ElseIf DS1.Tables("Tabla").Rows(i)("TipoCaja").ToString = "Tarjeta" Then
                SumaImporte(2) = SumaImporte(2) + DS1.Tables("Tabla").Rows(i)("Ingreso").ToString
            ElseIf DS1.Tables("Tabla").Rows(i)("TipoCaja").ToString = "MercadoPago" Then
                SumaImporte(3) = SumaImporte(3) + DS1.Tables("Tabla").Rows(i)("Ingreso").ToString
            End If
        Next

        ' Only the balance asks for two decimals explicitly. The three income boxes use
        ' FormatNumber's default digit count from the regional settings.
        EfectCaja.Text = "$ " & FormatNumber(Total, 2)
        Efectivo.Text = "$ " & FormatNumber(SumaImporte(1))
        Tarjeta.Text = "$ " & FormatNumber(SumaImporte(2))
        MercadoPago.Text = "$ " & FormatNumber(SumaImporte(3))

        ' Keeping the results in IMP lets the close store them without running the queries again.
        IMP(0) = Total
        IMP(1) = SumaImporte(1)
        IMP(2) = SumaImporte(2)
        IMP(3) = SumaImporte(3)

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Close()
    End Sub

    ''' <summary>
    ''' This and the filter buttons below only change what the main grid shows. The totals boxes
    ''' keep the values from the last Calcular.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Llenar("Select * from Caja where Cierre like 'NO'")
        DataGridView1.AutoResizeColumns()
    End Sub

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

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' Shows open rows of every till type that have any outflow, withdrawals included.
        Llenar("Select * from Caja where Cierre like 'NO' and egreso > 0")
        DataGridView1.AutoResizeColumns()
    End Sub

    ''' <summary>
    ''' One hidden panel serves both directions. The INGRESO or EGRESO text set here is what
    ''' Button11 later reads to choose the amount column, so the label text and that check must stay
    ''' the same. The type defaults to Efectivo on every opening.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        GroupBox5.Location = New Point(12, 93)
        GroupBox5.Visible = True

        LblTipo.Text = "INGRESO"

        TipoCaja.Text = "Efectivo"

        TxtDescrip.Select()
        ' Clearing TxtImporte fires TextChanged with empty text, which the numeric check lets
        ' through without a message.
        TxtDescrip.Text = ""
        TxtImporte.Text = ""
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        GroupBox5.Visible = False
    End Sub

    ''' <summary>
    ''' Same panel as Button1. The EGRESO label makes Button11 store the amount in the Egreso
    ''' column.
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
    ''' Non-numeric text is rejected while it is typed. Resetting the box to empty re-enters this
    ''' handler, but empty text passes the check, so it does not loop.
    ''' </summary>
    Private Sub TxtImporte_TextChanged(sender As Object, e As EventArgs) Handles TxtImporte.TextChanged
        If Not IsNumeric(TxtImporte.Text) And TxtImporte.Text <> "" Then
            MsgBox("Error solo acepta valores numéricos")
            TxtImporte.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Saves a manual movement from the panel. The first check stops the save when the main
    ''' window's user label still reads ToolStripStatusLabel2. A row is written only when there is a
    ''' description and the amount is above 0.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click

        If MDIParent1.Usuario.Text = "ToolStripStatusLabel2" Then
            MsgBox("Error se cerró la pantalla principal debe reiniciar el sistema")
        Else
            If TxtDescrip.Text <> "" And IsNumeric(TxtImporte.Text) AndAlso CDbl(TxtImporte.Text) > 0 Then

                ' The label picks the amount column. INGRESO puts the amount in Ingreso with
                ' Egreso 0; otherwise Egreso gets the amount and Ingreso 0. IdVenta is 0 because
                ' the row belongs to no sale. Cierre NO keeps it among the open rows until the
                ' next close.
                If LblTipo.Text = "INGRESO" Then
                    SQL = "Insert into Caja (IdVenta, Fecha, Hora, Descripcion, TipoCaja, Ingreso, Egreso, Cierre, Usuario) "
                    ' Single quotes are doubled so a description with an apostrophe stays inside
                    ' its SQL literal. The date and TimeString are turned into text using the
                    ' current regional format.
                    SQL = SQL + "values ('0'," & "'" & Date.Now.Date & "'," & "'" & TimeString & "'," & "'" & TxtDescrip.Text.Replace("'", "''") & "'," & "'" & TipoCaja.Text.Replace("'", "''") & "'," & "'" & TxtImporte.Text.Replace("'", "''") & "'," & "'0'," & "'NO'," & "'" & MDIParent1.Usuario.Text.Replace("'", "''") & "')"
                Else
                    ' Same column list as the income insert, with the amount moved to the Egreso
                    ' position.
                    SQL = "Insert into Caja (IdVenta, Fecha, Hora, Descripcion, TipoCaja, Ingreso, Egreso, Cierre, Usuario) "
                    SQL = SQL + "values ('0'," & "'" & Date.Now.Date & "'," & "'" & TimeString & "'," & "'" & TxtDescrip.Text.Replace("'", "''") & "'," & "'" & TipoCaja.Text.Replace("'", "''") & "'," & "'0'," & "'" & TxtImporte.Text.Replace("'", "''") & "'," & "'NO'," & "'" & MDIParent1.Usuario.Text.Replace("'", "''") & "')"
                End If
                ' The statement is fully built in the shared SQL variable before Conectarse is
                ' called. Calcular then moves the new amount into the totals boxes.
                Conectarse()
                MsgBox("Se Guardó Correctamente")
                Calcular()

                GroupBox5.Visible = False
            Else
                MsgBox("No puede dejar campos en blanco o el importe debe ser mayor a 0", , "Atención")
            End If
        End If

    End Sub

    ''' <summary>
    ''' The close runs in this order: confirm, check for open rows, take the next number from
    ''' Numeradores, recompute totals, stamp the open rows, record a CierreCaja summary, and then
    ''' build the day breakdown and either email it or offer an Excel export.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        If MDIParent1.Usuario.Text = "ToolStripStatusLabel2" Then
            MsgBox("Error se cerró la pantalla principal debe reiniciar el sistema")
        Else
            ' Respuesta is a String, so it holds the reply's numeric value as text. Comparing it
            ' with vbYes converts it back to a number.
            Dim Respuesta As String = MsgBox("Esta seguro que desea realizar el cierre de caja?", MsgBoxStyle.YesNo, "Cierre de Caja")

            Dim DS4 As New DataSet
            Dim DA4 As New OleDbDataAdapter("Select * from caja where Cierre = 'NO'", Funcionesbd.Conn)

            DS4.Tables.Add("Tabla")
            DA4.Fill(DS4.Tables("Tabla"))
            Funcionesbd.Conn.Close()

            ' With no open rows the reply is forced to 7, the value of vbNo. Nothing is numbered
            ' or written, even if the user answered yes to the question already shown.
            If DS4.Tables("tabla").Rows.Count < 1 Then
                Respuesta = 7
            End If

            If Respuesta = vbYes Then


                Dim ds2 As New DataSet
                Dim da2 As New OleDbDataAdapter("Select cierrecaja from Numeradores", Funcionesbd.Conn)
                ds2.Tables.Add("Tabla")
                da2.Fill(ds2.Tables("Tabla"))
                Funcionesbd.Conn.Close()
                Dim CM As Long
                ' Rows(0) needs Numeradores to have at least one row. Val turns an empty or
                ' non-numeric counter into 0, so the first close gets number 1. A stored counter
                ' of 41 gives close 42.
                CM = Val(ds2.Tables("Tabla").Rows(0)("cierrecaja").ToString) + 1
                '****************************/ACTAULIZA EL NUMERADORES\******************************************
                SQL = "UPDATE Numeradores SET "
                ' The new counter is saved before any row is stamped, so the next close starts
                ' from this number.
                SQL = SQL & "CierreCaja = " & CM
                Conectarse()

                ' Calcular must run before the update below. Once the open rows are stamped with
                ' CM, no row has Cierre NO any more, and IMP(1) to IMP(3) would come out as zero.
                Calcular()

                SQL = "UPDATE Caja SET "
                ' Every open row gets the close number as text in Cierre. That drops it from all
                ' the NO filters on this screen and ties it to the CierreCaja row inserted next.
                SQL = SQL & "Cierre = " & "'" & CM & "' "
                SQL = SQL & "WHERE Cierre = 'NO'"
                Conectarse()

                SQL = "Insert into CierreCaja (Cierre, Fecha, Hora, Efectivo, Tarjeta, MercadoPago, Usuario) "
                ' The summary keeps only the income sums for cash, card and MercadoPago from IMP.
                ' Outflows and the running cash balance are not stored in it.
                SQL = SQL + "values (" & "'" & CM & "','" & Date.Now.Date & "'," & "'" & TimeString & "'," & "'" & IMP(1) & "','" & IMP(2) & "','" & IMP(3) & "','" & MDIParent1.Usuario.Text.Replace("'", "''") & "')"
                Conectarse()

                MsgBox("Se realizó el cierre de caja")


                Dim DTotal(2) As Double
                Dim DTotal1(2) As Double
                Dim DTotal2(2) As Double

                ' From here the close builds the same breakdown that Info builds. The main grid is
                ' reloaded with all of today's rows, including those closed a moment ago, and the
                ' sums read their cells by position.
                Llenar("Select * from Caja where Fecha = #" & Format(Date.Today, "MM\/dd\/yyyy") & "# order by id")
                DataGridView2.Rows.Clear()
                If DataGridView1.Rows.Count > 0 Then
                    For i As Integer = 0 To DataGridView1.Rows.Count - 1
                        If DataGridView1.Item(5, i).Value.ToString = "Efectivo" Then
                            DTotal1(1) = DTotal1(1) + DataGridView1.Item(6, i).Value.ToString
                            If DataGridView1.Item(4, i).Value.ToString = "Retiro Cierre Caja" Then
                                DTotal1(0) = DTotal1(0) + DataGridView1.Item(7, i).Value.ToString
                            Else
                                DTotal1(2) = DTotal1(2) + DataGridView1.Item(7, i).Value.ToString
                            End If
                        End If
                        If DataGridView1.Item(5, i).Value.ToString = "Tarjeta" Then
                            DTotal2(1) = DTotal2(1) + DataGridView1.Item(6, i).Value.ToString
                            DTotal2(2) = DTotal2(2) + DataGridView1.Item(7, i).Value.ToString
                        End If
                        If DataGridView1.Item(5, i).Value.ToString = "MercadoPago" Then
                            DTotal(1) = DTotal(1) + DataGridView1.Item(6, i).Value.ToString
                            DTotal(2) = DTotal(2) + DataGridView1.Item(7, i).Value.ToString
                        End If
                    Next
                End If

                DataGridView2.Rows.Add()
                DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Ingreso Efectivo"
                DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal1(1), 2)

                DataGridView2.Rows.Add()
                DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Egreso Efectivo"
                DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal1(2), 2)

                DataGridView2.Rows.Add()
                DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Retiro de Caja"
                DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal1(0), 2)

                ' DTotal1(0) first holds the withdrawals and is then overwritten with net cash, so
                ' the withdrawal row must be added to the grid before this line.
                DTotal1(0) = DTotal1(1) - DTotal1(2) - DTotal1(0)

                DataGridView2.Rows.Add()
                DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Efectivo Total"
                DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal1(0))

                DataGridView2.Rows.Add()
                DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Ingreso Tarjeta"
                DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal2(1), 2)

                DataGridView2.Rows.Add()
                DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Egreso Tarjeta"
                DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal2(2), 2)

                DTotal2(0) = DTotal2(1) - DTotal2(2)

                DataGridView2.Rows.Add()
                DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Tarjeta Total"
                DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal2(0))

                DataGridView2.Rows.Add()
                DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Ingreso MercadoPago"
                DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal(1), 2)

                DataGridView2.Rows.Add()
                DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Egreso MercadoPago"
                DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal(2), 2)

                DTotal(0) = DTotal(1) - DTotal(2)

                DataGridView2.Rows.Add()
                DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "MercadoPago Total"
                DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal(0), 2)

                Dim PagoFactT As Double = 0
                Dim PagoFactM As Double = 0
                Dim PagoFactTarjeta((10), 2) As String
                Dim PagoFactTarjeta1((10), 2) As String
                Dim PagoFactTransf As Double = 0

                Dim DS5 As New DataSet
                ' Today's PagoVentas rows feed the invoice totals and the per-entity card sums, in
                ' the same way as in Info.
                Dim DA5 As New OleDbDataAdapter("Select * from PagoVentas where Fecha = #" & Format(Date.Today, "MM\/dd\/yyyy") & "#", Funcionesbd.Conn)

                DS5.Tables.Add("Tabla")
                DA5.Fill(DS5.Tables("Tabla"))
                Funcionesbd.Conn.Close()

                If DS5.Tables("Tabla").Rows.Count > 0 Then
                    For i As Integer = 0 To DS5.Tables("Tabla").Rows.Count - 1
                        If DS5.Tables("Tabla").Rows(i)("TipoFact").ToString = "Fiscal" Then
                            PagoFactT = PagoFactT + DS5.Tables("Tabla").Rows(i)("PagoEfectivo").ToString
                            PagoFactT = PagoFactT + DS5.Tables("Tabla").Rows(i)("PagoMercadoPago").ToString
                            PagoFactT = PagoFactT + DS5.Tables("Tabla").Rows(i)("PagoTarjeta").ToString
                        End If
                        If DS5.Tables("Tabla").Rows(i)("TipoFact").ToString = "Manual" Then
                            PagoFactM = PagoFactM + DS5.Tables("Tabla").Rows(i)("PagoEfectivo").ToString
                            PagoFactM = PagoFactM + DS5.Tables("Tabla").Rows(i)("PagoMercadoPago").ToString
                            PagoFactM = PagoFactM + DS5.Tables("Tabla").Rows(i)("PagoTarjeta").ToString
                        End If

                        ' Multi-card payments keep the types, entities and amounts as
                        ' slash-separated lists that line up by position; Info shows a worked
                        ' example.
                        Dim NombreT As String = DS5.Tables("Tabla").Rows(i)("TipoTarjeta").ToString
                        Dim TT() As String = NombreT.Split("/")
                        NombreT = DS5.Tables("Tabla").Rows(i)("EntidadTarjeta").ToString
                        Dim ET() As String = NombreT.Split("/")

                        If TT.Length = 1 Then
                            NombreT = DS5.Tables("Tabla").Rows(i)("PagoTarjeta").ToString
                        Else
                            NombreT = DS5.Tables("Tabla").Rows(i)("ComentariosMP").ToString
                        End If

                        Dim TT1() As String = NombreT.Split("/")

                        For j As Integer = 0 To TT.Length - 1
                            If TT(j) = "CREDITO" Then

                                Dim FND As Boolean = False

                                For k As Integer = 0 To 10
                                    If PagoFactTarjeta((k), 1) = ET(j) Then
                                        PagoFactTarjeta((k), 2) = CDbl(PagoFactTarjeta((k), 2)) + TT1(j)
                                        FND = True
                                    End If
                                Next

                                If FND = False Then
                                    For k As Integer = 0 To 10
                                        If PagoFactTarjeta((k), 1) = "" And FND = False Then
                                            PagoFactTarjeta((k), 1) = ET(j)
                                            PagoFactTarjeta((k), 2) = CDbl(TT1(j))
                                            FND = True
                                        End If
                                    Next
                                End If
                            End If
                            If TT(j) = "DEBITO" Then
                                Dim FND As Boolean = False
                                For k As Integer = 0 To 10
                                    If PagoFactTarjeta1((k), 1) = ET(j) Then
                                        PagoFactTarjeta1((k), 2) = CDbl(PagoFactTarjeta1((k), 2)) + TT1(j)
                                        FND = True
                                    End If
                                Next

                                If FND = False Then
                                    For k As Integer = 0 To 10
                                        If PagoFactTarjeta1((k), 1) = "" And FND = False Then
                                            PagoFactTarjeta1((k), 1) = ET(j)
                                            PagoFactTarjeta1((k), 2) = CDbl(TT1(j))
                                            FND = True
                                        End If
                                    Next
                                End If
                            End If
                            If TT(j) = "TRANSFERENCIA" Then
                                PagoFactTransf = PagoFactTransf + TT1(j)
                            End If
                        Next
                    Next

                    ' The invoice and card rows appear only when PagoVentas has rows for today.
                    ' Without them the breakdown ends at the MercadoPago total.
                    DataGridView2.Rows.Add()
                    DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Total Factura Fiscal"
                    DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(PagoFactT, 2)

                    DTotal(0) = DTotal(1) - DTotal(2)

                    DataGridView2.Rows.Add()
                    DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Total Factura Manual"
                    DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(PagoFactM, 2)

                    DataGridView2.Rows.Add()
                    DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Tarj. de Crédito"
                    DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = "--------------"

                    For i As Integer = 0 To 10
                        If PagoFactTarjeta((i), 1) <> "" Then
                            DataGridView2.Rows.Add()
                            DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = PagoFactTarjeta((i), 1)
                            DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(PagoFactTarjeta((i), 2), 2)
                        End If
                    Next

                    DataGridView2.Rows.Add()
                    DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Tarj. de Débito"
                    DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = "--------------"

                    For i As Integer = 0 To 10
                        If PagoFactTarjeta1((i), 1) <> "" Then
                            DataGridView2.Rows.Add()
                            DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = PagoFactTarjeta1((i), 1)
                            DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(PagoFactTarjeta1((i), 2), 2)
                        End If
                    Next

                    DataGridView2.Rows.Add()
                    DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Transferencias"
                    DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(PagoFactTransf, 2)


                End If

                DataGridView2.AutoResizeColumns()

                ' The breakdown panel is shown at the top left, over the main view, before the
                ' email or export runs.
                GroupBox8.Visible = True
                GroupBox8.Location = New Point(0, 3)

                Dim DS6 As New DataSet
                ' Rows(0) of Parametros must exist. Any EnvioInfo value other than NO selects
                ' automatic sending, and that value is also passed to EnviarCorreo2.
                Dim DA6 As New OleDbDataAdapter("Select * from Parametros", Funcionesbd.Conn)
                DS6.Tables.Add("Tabla")
                DA6.Fill(DS6.Tables("Tabla"))

                If DS6.Tables("Tabla").Rows(0)("EnvioInfo").ToString <> "NO" Then

                    ' The fixed output file is deleted first, so SaveAs writes a new file at the
                    ' same path instead of meeting an existing one.
                    If File.Exists("c:\descargas\CierreCaja.xlsx") Then
                        My.Computer.FileSystem.DeleteFile("c:\descargas\CierreCaja.xlsx")
                    End If

                    Dim TProductos As Integer
                    Dim TServicios As Integer

                    Dim DS7 As New DataSet
                    ' Counts the units sold today. Lines whose ControlaStock is SI count as
                    ' products and all others as services. Val turns a blank or non-numeric
                    ' quantity into 0.
                    Dim DA7 As New OleDbDataAdapter("Select Cantidad, ControlaStock from cventas where ventas.fecha = #" & Format(Date.Today, "MM\/dd\/yyyy") & "#", Funcionesbd.Conn)
                    DS7.Tables.Add("Tabla")
                    DA7.Fill(DS7.Tables("Tabla"))

                    For i As Integer = 0 To DS7.Tables("Tabla").Rows.Count - 1
                        If DS7.Tables("Tabla").Rows(i)("ControlaStock").ToString = "SI" Then
                            TProductos = TProductos + Val(DS7.Tables("Tabla").Rows(i)("Cantidad").ToString)
                        Else
                            TServicios = TServicios + Val(DS7.Tables("Tabla").Rows(i)("Cantidad").ToString)
                        End If
                    Next

                    ' From here to the end of the procedure, a failing statement jumps to the
                    ' handler at the end, which reports it instead of the success message. This
                    ' covers the Excel calls and the file; a failed email shows its own error.
                    On Error GoTo ErrorHandler
                    Dim FILA As Integer
                    FILA = 1
                    Dim appExcel As New Excel.Application
                    Dim libro As Excel.Workbook
                    Dim hoja As Excel.Worksheet
                    Dim Numero As Integer

                    Dim COLUMNA As Integer
                    libro = appExcel.Workbooks.Add
                    hoja = libro.Worksheets(1)
                    Dim NumColumnas As Integer = DataGridView2.Columns.Count

                    ' Row 1 receives the grid headers, written while the first grid row is
                    ' processed. Grid row i then goes to sheet row i + 2, so 14 grid rows fill
                    ' sheet rows 2 to 15. This matches the A2 to A(count + 1) ranges styled below.
                    For Numero = 0 To DataGridView2.Rows.Count - 1
                        For COLUMNA = 0 To DataGridView2.Columns.Count - 1
                            If Numero = 0 Then
                                FILA = 1
                                hoja.Cells(FILA, COLUMNA + 1) = DataGridView2.Columns(COLUMNA).HeaderText
                                FILA = 2
                            End If
                            ' ToString is called on every cell, so every breakdown row must have
                            ' both cells set. Each row added above gets a label and a value.
                            hoja.Cells(FILA, COLUMNA + 1) = DataGridView2.Rows(Numero).Cells(COLUMNA).Value.ToString
                        Next
                        FILA = FILA + 1
                    Next

                    ' Column D holds a separate box: the cash balance text as shown on screen,
                    ' then the product and service unit counts. Labels sit in rows 1, 4 and 7,
                    ' with their values in the row below each.
                    hoja.Cells(1, 4) = "Efectivo en Caja"
                    hoja.Cells(2, 4) = EfectCaja.Text
                    hoja.Cells(4, 4) = "Total Productos"
                    hoja.Cells(5, 4) = TProductos
                    hoja.Cells(7, 4) = "Total Servicios"
                    hoja.Cells(8, 4) = TServicios

                    ' Column D labels get the same bold, bordered, shaded style as the column A
                    ' labels. The values below them get borders only.
                    With hoja.Range("D1", "D1")
                        .ColumnWidth = 17
                        .Font.Bold = True
                        .Borders.LineStyle = 1
                        .Interior.ColorIndex = 15
                    End With

                    With hoja.Range("D2", "D2")
                        .ColumnWidth = 17

                        .Borders.LineStyle = 1
                        .Interior.ColorIndex = 0
                    End With

                    With hoja.Range("D4", "D4")
                        .ColumnWidth = 17
                        .Font.Bold = True
                        .Borders.LineStyle = 1
                        .Interior.ColorIndex = 15
                    End With

                    With hoja.Range("D5", "D5")
                        .ColumnWidth = 17
                        .Borders.LineStyle = 1
                        .Interior.ColorIndex = 0
                    End With

                    With hoja.Range("D7", "D7")
                        .ColumnWidth = 17
                        .Font.Bold = True
                        .Borders.LineStyle = 1
                        .Interior.ColorIndex = 15
                    End With

                    With hoja.Range("D8", "D8")
                        .ColumnWidth = 17
                        .Borders.LineStyle = 1
                        .Interior.ColorIndex = 0
                    End With


                    ' The label column is styled from row 2 through the last data row, and the
                    ' header row A1 to B1 is styled separately below.
                    With hoja.Range("A2", "A" & CStr(DataGridView2.Rows.Count + 1))
                        .ColumnWidth = 17
                        .Font.Bold = True
                        .Borders.LineStyle = 1
                        .Interior.ColorIndex = 15
                    End With

                    With hoja.Range("B2", "B" & CStr(DataGridView2.Rows.Count + 1))
                        .ColumnWidth = 17
                        .Borders.LineStyle = 1
                        .Interior.ColorIndex = 0
                    End With

                    With hoja.Range("A1", "B1")
                        .Font.Bold = True
                        .Borders.LineStyle = 1
                        .Interior.ColorIndex = 16
                    End With

                    ' The workbook is closed and Excel is quit after saving, so the Excel instance
                    ' started here does not stay open.
                    libro.SaveAs("c:\descargas\CierreCaja.xlsx", Excel.XlFileFormat.xlOpenXMLWorkbook)
                    libro.Close(True)
                    appExcel.Quit()

                    ' The arguments come from Parametros: the addresses from mailn, mailc and
                    ' mailm, the EnvioInfo value, and Licencia, which is appended to a subject
                    ' carrying today's short date. The saved file path is passed as well.
                    If Correo.EnviarCorreo2(DS6.Tables("Tabla").Rows(0)("mailn").ToString, DS6.Tables("Tabla").Rows(0)("mailc").ToString, "Envio Automatico DrateZo", "Cierre Caja del Día " & Date.Now.ToShortDateString & " " & DS6.Tables("Tabla").Rows(0)("Licencia").ToString, DS6.Tables("Tabla").Rows(0)("EnvioInfo").ToString, "c:\descargas\CierreCaja.xlsx", True, DS6.Tables("Tabla").Rows(0)("mailm").ToString) Then
                        MsgBox("Envío de información correcto")
                    End If
                Else
                    ' Without automatic sending, the export is optional and goes to a path the
                    ' user picks. This sheet has only the breakdown columns, without the column D
                    ' box.
                    Respuesta = MsgBox("Desea exportar información a un archivo de Excel?", MsgBoxStyle.YesNo, "Cierre de Caja")
                    If Respuesta = vbYes Then

                        ' Errors in the export go to the same handler, so a failed save does not
                        ' reach the success message.
                        On Error GoTo ErrorHandler
                        Dim FILA As Integer = 1
                        Dim SaveFileDialog1 As New SaveFileDialog() With {.Filter = "Excel (*.xls)|*.xls"}
                        ' Cancelling the file dialog skips the export without any message.
                        If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                            Dim appExcel As New Excel.Application
                            Dim libro As Excel.Workbook
                            Dim hoja As Excel.Worksheet

                            Dim Numero As Integer
                            Dim COLUMNA As Integer

                            libro = appExcel.Workbooks.Add
                            hoja = libro.Worksheets(1)
                            Dim NumColumnas As Integer = DataGridView2.Columns.Count

                            For Numero = 0 To DataGridView2.Rows.Count - 1
                                For COLUMNA = 0 To DataGridView2.Columns.Count - 1
                                    If Numero = 0 Then
                                        FILA = 1
                                        hoja.Cells(FILA, COLUMNA + 1) = DataGridView2.Columns(COLUMNA).HeaderText
                                        FILA = 2
                                    End If
                                    hoja.Cells(FILA, COLUMNA + 1) = DataGridView2.Rows(Numero).Cells(COLUMNA).Value.ToString
                                Next
                                FILA = FILA + 1
                            Next

                            With hoja.Range("A2", "A" & CStr(DataGridView2.Rows.Count + 1))
                                .ColumnWidth = 17
                                .Font.Bold = True
                                .Borders.LineStyle = 1
                                .Interior.ColorIndex = 15
                            End With

                            With hoja.Range("B2", "B" & CStr(DataGridView2.Rows.Count + 1))
                                .ColumnWidth = 17
                                .Borders.LineStyle = 1
                                .Interior.ColorIndex = 0
                            End With

                            With hoja.Range("A1", "B1")
                                .Font.Bold = True
                                .Borders.LineStyle = 1
                                .Interior.ColorIndex = 16
                            End With

                            libro.SaveAs(SaveFileDialog1.FileName, Excel.XlFileFormat.xlWorkbookNormal)
                            libro.Close(True)
                            appExcel.Quit()
                            MsgBox("Se exportó correctamente")
                        End If
                    End If
                End If

            End If
        End If
        Exit Sub
ErrorHandler:
        MsgBox("Se presento un problema al exportar: " & Err.Description, vbCritical, "Error")
    End Sub

    ''' <summary>
    ''' Builds the day breakdown from two sources. Today's Caja rows, read through the main grid,
    ''' give cash, card and MercadoPago income and outflow. Today's PagoVentas rows give the invoice
    ''' totals and the per-entity card amounts. DTotal, DTotal1 and DTotal2 hold MercadoPago, cash
    ''' and card figures: index 1 is income, 2 is outflow and 0 is the computed net.
    ''' </summary>
    Private Sub Info()

        Dim DTotal(2) As Double
        Dim DTotal1(2) As Double
        Dim DTotal2(2) As Double

        ' Format with escaped slashes always gives month/day/year with literal slashes inside the
        ' hash marks, the order Access SQL date literals use whatever the regional date settings.
        ' Because this loads through Llenar, the main grid is left showing all of today's rows,
        ' closed ones included.
        Llenar("Select * from Caja where Fecha = #" & Format(Date.Today, "MM\/dd\/yyyy") & "# order by id")

        DataGridView2.Rows.Clear()

        ' The cell indexes depend on the Caja column order: 4 is the description, 5 the till type,
        ' 6 income and 7 outflow. If the table's columns were reordered, the totals would change
        ' without any error.
        If DataGridView1.Rows.Count > 0 Then
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                ' Cash outflows are split by description. Rows whose description is exactly Retiro
                ' Cierre Caja, the text Button17 writes, count as withdrawals in DTotal1(0). Every
                ' other cash outflow counts in DTotal1(2).
                If DataGridView1.Item(5, i).Value.ToString = "Efectivo" Then
                    DTotal1(1) = DTotal1(1) + DataGridView1.Item(6, i).Value.ToString
                    If DataGridView1.Item(4, i).Value.ToString = "Retiro Cierre Caja" Then
                        DTotal1(0) = DTotal1(0) + DataGridView1.Item(7, i).Value.ToString
                    Else
                        DTotal1(2) = DTotal1(2) + DataGridView1.Item(7, i).Value.ToString
                    End If
                End If
                If DataGridView1.Item(5, i).Value.ToString = "Tarjeta" Then
                    DTotal2(1) = DTotal2(1) + DataGridView1.Item(6, i).Value.ToString
                    DTotal2(2) = DTotal2(2) + DataGridView1.Item(7, i).Value.ToString
                End If
                If DataGridView1.Item(5, i).Value.ToString = "MercadoPago" Then
                    DTotal(1) = DTotal(1) + DataGridView1.Item(6, i).Value.ToString
                    DTotal(2) = DTotal(2) + DataGridView1.Item(7, i).Value.ToString
                End If
            Next
        End If

        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Ingreso Efectivo"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal1(1), 2)

        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Egreso Efectivo"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal1(2), 2)

        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Retiro de Caja"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal1(0), 2)

        ' Net cash is income minus ordinary outflows minus withdrawals. For example, 5000 in, 800
        ' out and 1500 withdrawn give 2700. The withdrawal sum was already shown above, so its
        ' slot can be reused.
        DTotal1(0) = DTotal1(1) - DTotal1(2) - DTotal1(0)

        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Efectivo Total"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal1(0))

        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Ingreso Tarjeta"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal2(1), 2)

        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Egreso Tarjeta"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal2(2), 2)

        ' Net card is card income minus card outflow. FormatNumber uses the default digit count
        ' here, while the rows around it use two decimals.
        DTotal2(0) = DTotal2(1) - DTotal2(2)

        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Tarjeta Total"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal2(0))

        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Ingreso MercadoPago"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal(1), 2)

        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Egreso MercadoPago"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal(2), 2)

        ' Net MercadoPago is computed the same way as net card.
        DTotal(0) = DTotal(1) - DTotal(2)

        DataGridView2.Rows.Add()
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "MercadoPago Total"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(DTotal(0), 2)

        ' PagoFactTarjeta holds credit and PagoFactTarjeta1 holds debit, each as an 11-row table:
        ' column 1 is the entity name, column 2 the running amount kept as text, and column 0 is
        ' not used. Each kind can hold up to 11 different entities; a twelfth finds no empty slot
        ' and is not added.
        Dim PagoFactT As Double = 0
        Dim PagoFactM As Double = 0
        Dim PagoFactTarjeta((10), 2) As String
        Dim PagoFactTarjeta1((10), 2) As String
        Dim PagoFactTransf As Double = 0

        Dim DS5 As New DataSet
        Dim DA5 As New OleDbDataAdapter("Select * from PagoVentas where Fecha = #" & Format(Date.Today, "MM\/dd\/yyyy") & "#", Funcionesbd.Conn)

        DS5.Tables.Add("Tabla")
        DA5.Fill(DS5.Tables("Tabla"))
        Funcionesbd.Conn.Close()

        If DS5.Tables("Tabla").Rows.Count > 0 Then
            For i As Integer = 0 To DS5.Tables("Tabla").Rows.Count - 1
                ' Each invoice total adds the cash, MercadoPago and card payments of a sale, split
                ' by TipoFact Fiscal or Manual. Sales with any other TipoFact count in neither
                ' total.
                If DS5.Tables("Tabla").Rows(i)("TipoFact").ToString = "Fiscal" Then
                    PagoFactT = PagoFactT + DS5.Tables("Tabla").Rows(i)("PagoEfectivo").ToString
                    PagoFactT = PagoFactT + DS5.Tables("Tabla").Rows(i)("PagoMercadoPago").ToString
                    PagoFactT = PagoFactT + DS5.Tables("Tabla").Rows(i)("PagoTarjeta").ToString
                End If
                If DS5.Tables("Tabla").Rows(i)("TipoFact").ToString = "Manual" Then
                    PagoFactM = PagoFactM + DS5.Tables("Tabla").Rows(i)("PagoEfectivo").ToString
                    PagoFactM = PagoFactM + DS5.Tables("Tabla").Rows(i)("PagoMercadoPago").ToString
                    PagoFactM = PagoFactM + DS5.Tables("Tabla").Rows(i)("PagoTarjeta").ToString
                End If

                ' Types, entities and amounts line up by position in their slash lists. With one
                ' type, the amount comes from PagoTarjeta; with several, the amounts come from the
                ' ComentariosMP list. Types CREDITO/DEBITO, entities A/B and ComentariosMP 300/200
                ' add 300 to credit for A and 200 to debit for B. A single CREDITO with entity A
                ' and PagoTarjeta 450 adds 450 to credit for A.
                Dim NombreT As String = DS5.Tables("Tabla").Rows(i)("TipoTarjeta").ToString
                Dim TT() As String = NombreT.Split("/")
                NombreT = DS5.Tables("Tabla").Rows(i)("EntidadTarjeta").ToString
                Dim ET() As String = NombreT.Split("/")

                ' A sale with no card has an empty TipoTarjeta. Splitting it gives one empty
                ' element, which matches none of the three types, so nothing is added.
                If TT.Length = 1 Then
                    NombreT = DS5.Tables("Tabla").Rows(i)("PagoTarjeta").ToString
                Else
                    NombreT = DS5.Tables("Tabla").Rows(i)("ComentariosMP").ToString
                End If

                Dim TT1() As String = NombreT.Split("/")

                For j As Integer = 0 To TT.Length - 1
                    If TT(j) = "CREDITO" Then

                        Dim FND As Boolean = False

                        ' First the whole table is searched for a slot already holding this
                        ' entity, and the amount is added there. Unset slots are Nothing, which
                        ' the VB string comparison treats as equal to an empty string.
                        For k As Integer = 0 To 10
                            If PagoFactTarjeta((k), 1) = ET(j) Then
                                PagoFactTarjeta((k), 2) = CDbl(PagoFactTarjeta((k), 2)) + TT1(j)
                                FND = True
                            End If
                        Next

                        ' Only when no slot matched is the entity placed in the first empty slot.
                        ' The FND check stops it from filling more than one slot.
                        If FND = False Then
                            For k As Integer = 0 To 10
                                If PagoFactTarjeta((k), 1) = "" And FND = False Then
                                    PagoFactTarjeta((k), 1) = ET(j)
                                    PagoFactTarjeta((k), 2) = CDbl(TT1(j))
                                    FND = True
                                End If
                            Next
                        End If
                    End If
                    If TT(j) = "DEBITO" Then
                        Dim FND As Boolean = False
                        For k As Integer = 0 To 10
                            If PagoFactTarjeta1((k), 1) = ET(j) Then
                                PagoFactTarjeta1((k), 2) = CDbl(PagoFactTarjeta1((k), 2)) + TT1(j)
                                FND = True
                            End If
                        Next

                        If FND = False Then
                            For k As Integer = 0 To 10
                                If PagoFactTarjeta1((k), 1) = "" And FND = False Then
                                    PagoFactTarjeta1((k), 1) = ET(j)
                                    PagoFactTarjeta1((k), 2) = CDbl(TT1(j))
                                    FND = True
                                End If
                            Next
                        End If
                    End If
                    ' Transfers go into one total without any entity breakdown.
                    If TT(j) = "TRANSFERENCIA" Then
                        PagoFactTransf = PagoFactTransf + TT1(j)
                    End If
                Next
            Next

            ' These rows are added only when PagoVentas has rows for today.
            DataGridView2.Rows.Add()
            DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Total Factura Fiscal"
            DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(PagoFactT, 2)

            DTotal(0) = DTotal(1) - DTotal(2)

            DataGridView2.Rows.Add()
            DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Total Factura Manual"
            DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(PagoFactM, 2)

            DataGridView2.Rows.Add()
            DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Tarj. de Crédito"
            DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = "--------------"

            For i As Integer = 0 To 10
                If PagoFactTarjeta((i), 1) <> "" Then
                    DataGridView2.Rows.Add()
                    DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = PagoFactTarjeta((i), 1)
                    DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(PagoFactTarjeta((i), 2), 2)
                End If
            Next

            DataGridView2.Rows.Add()
            DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Tarj. de Débito"
            DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = "--------------"

            For i As Integer = 0 To 10
                If PagoFactTarjeta1((i), 1) <> "" Then
                    DataGridView2.Rows.Add()
                    DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = PagoFactTarjeta1((i), 1)
                    DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(PagoFactTarjeta1((i), 2), 2)
                End If
            Next

            DataGridView2.Rows.Add()
            DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "Transferencias"
            DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = FormatNumber(PagoFactTransf, 2)

        End If

        DataGridView2.AutoResizeColumns()

        GroupBox8.Visible = True
        ' The breakdown panel is moved to the top left, over the main view. Button15 in that panel
        ' closes the whole form.
        GroupBox8.Location = New Point(0, 3)

    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Opens the sale panel for the clicked row, using the IdVenta in cell 1. Double-clicking a
    ''' header gives RowIndex -1 and is ignored. Manual movements carry IdVenta 0 and have no
    ''' PagoVentas row: their panel opens blank, as the next and previous buttons leave it.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        GroupBox6.Location = New Point(2, 2)
        GroupBox6.Visible = True
        ' The item lines for the sale fill the panel's grid. Quotes in the id are doubled, as in
        ' the inserts.
        Llenar2("Select * from ventas where IdVenta like '" & DataGridView1.Item(1, e.RowIndex).Value.ToString.Replace("'", "''") & "'")

        ' The hidden IdVenta label stores the current id, which the next and previous buttons step
        ' from.
        IdVenta.Text = DataGridView1.Item(1, e.RowIndex).Value.ToString

        Dim DS As New DataSet
        Dim DA As New OleDbDataAdapter("Select * from PagoVentas where IdVenta like '" & DataGridView1.Item(1, e.RowIndex).Value.ToString.Replace("'", "''") & "'", Funcionesbd.Conn)

        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables("Tabla"))
        Funcionesbd.Conn.Close()

        If DS.Tables("Tabla").Rows.Count > 0 Then
            Fecha.Text = (Format(DS.Tables("Tabla").Rows(0)("Fecha").ToString, "Short Date").ToString)
            Hora.Text = DS.Tables("Tabla").Rows(0)("Hora").ToString
            TotVta.Text = FormatNumber(DS.Tables("Tabla").Rows(0)("TotalVta").ToString, 2)
            ' Discount and surcharge are shown as stored, while the money fields around them are
            ' formatted to two decimals.
            Desc.Text = DS.Tables("Tabla").Rows(0)("TotalDescuento").ToString
            Recarg.Text = DS.Tables("Tabla").Rows(0)("TotalRecargo").ToString
            ImpDesc.Text = FormatNumber(DS.Tables("Tabla").Rows(0)("ImporteDescuento").ToString, 2)
            ImpRec.Text = FormatNumber(DS.Tables("Tabla").Rows(0)("ImporteRecargo").ToString, 2)
            TotFinal.Text = FormatNumber(DS.Tables("Tabla").Rows(0)("TotalFinal").ToString, 2)
            Efect.Text = FormatNumber(DS.Tables("Tabla").Rows(0)("PagoEfectivo").ToString, 2)
            Tarjeta2.Text = FormatNumber(DS.Tables("Tabla").Rows(0)("PagoTarjeta").ToString, 2)
            MP.Text = FormatNumber(DS.Tables("Tabla").Rows(0)("PagoMercadoPago").ToString, 2)
            TipoTarj.Text = DS.Tables("Tabla").Rows(0)("TipoTarjeta").ToString
            TipoFact.Text = DS.Tables("Tabla").Rows(0)("TipoFact").ToString
            NroFact.Text = DS.Tables("Tabla").Rows(0)("NumeroFact").ToString
            EntidadTarj.Text = DS.Tables("Tabla").Rows(0)("EntidadTarjeta").ToString
            CuponTarj.Text = DS.Tables("Tabla").Rows(0)("CuponTarjeta").ToString
            CuotasTarj.Text = DS.Tables("Tabla").Rows(0)("CuotasTarjeta").ToString
            ComentarioMP.Text = DS.Tables("Tabla").Rows(0)("ComentariosMP").ToString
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
    ''' Moves to the next sale id. The label text plus 1 is added as numbers, so 57 becomes 58. The
    ''' sale is shown only if the first Caja row with that IdVenta is still open; otherwise every
    ''' field is cleared and the items grid is emptied.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click

        IdVenta.Text = IdVenta.Text + 1

        Dim DS As New DataSet
        Dim DA As New OleDbDataAdapter("Select * from Caja where IdVenta like '" & IdVenta.Text & "'", Funcionesbd.Conn)

        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables("Tabla"))
        Funcionesbd.Conn.Close()

        If DS.Tables("Tabla").Rows.Count > 0 Then
            ' Only the first matching Caja row's Cierre is checked, so the sale is shown only
            ' while that row is still open.
            If DS.Tables("Tabla").Rows(0)("Cierre").ToString = "NO" Then
                Llenar2("Select * from ventas where IdVenta like '" & IdVenta.Text & "'")

                Dim DS5 As New DataSet
                Dim DA5 As New OleDbDataAdapter("Select * from PagoVentas where IdVenta like '" & IdVenta.Text & "'", Funcionesbd.Conn)

                DS5.Tables.Add("Tabla")
                DA5.Fill(DS5.Tables("Tabla"))

                ' When item lines exist but no payment row does, the payment fields are cleared
                ' but the item lines stay on screen.
                If DS5.Tables("Tabla").Rows.Count > 0 Then
                    Fecha.Text = (Format(DS5.Tables("Tabla").Rows(0)("Fecha").ToString, "Short Date").ToString)
                    Hora.Text = DS5.Tables("Tabla").Rows(0)("Hora").ToString
                    TotVta.Text = FormatNumber(DS5.Tables("Tabla").Rows(0)("TotalVta").ToString, 2)
                    Desc.Text = DS5.Tables("Tabla").Rows(0)("TotalDescuento").ToString
                    Recarg.Text = DS5.Tables("Tabla").Rows(0)("TotalRecargo").ToString
                    ImpDesc.Text = FormatNumber(DS5.Tables("Tabla").Rows(0)("ImporteDescuento").ToString, 2)
                    ImpRec.Text = FormatNumber(DS5.Tables("Tabla").Rows(0)("ImporteRecargo").ToString, 2)
                    TotFinal.Text = FormatNumber(DS5.Tables("Tabla").Rows(0)("TotalFinal").ToString, 2)
                    Efect.Text = FormatNumber(DS5.Tables("Tabla").Rows(0)("PagoEfectivo").ToString, 2)
                    Tarjeta2.Text = FormatNumber(DS5.Tables("Tabla").Rows(0)("PagoTarjeta").ToString, 2)
                    MP.Text = FormatNumber(DS5.Tables("Tabla").Rows(0)("PagoMercadoPago").ToString, 2)
                    TipoTarj.Text = DS5.Tables("Tabla").Rows(0)("TipoTarjeta").ToString
                    TipoFact.Text = DS5.Tables("Tabla").Rows(0)("TipoFact").ToString
                    NroFact.Text = DS5.Tables("Tabla").Rows(0)("NumeroFact").ToString
                    EntidadTarj.Text = DS5.Tables("Tabla").Rows(0)("EntidadTarjeta").ToString
                    CuponTarj.Text = DS5.Tables("Tabla").Rows(0)("CuponTarjeta").ToString
                    CuotasTarj.Text = DS5.Tables("Tabla").Rows(0)("CuotasTarjeta").ToString
                    ComentarioMP.Text = DS5.Tables("Tabla").Rows(0)("ComentariosMP").ToString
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

    ''' <summary>
    ''' Moves to the previous sale id by numeric subtraction, following the same rule as Button13:
    ''' it shows only open rows and clears the fields otherwise. Going past the lowest id finds no
    ''' Caja row and clears everything.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click

        IdVenta.Text = IdVenta.Text - 1

        Dim DS As New DataSet
        Dim DA As New OleDbDataAdapter("Select * from Caja where IdVenta like '" & IdVenta.Text & "'", Funcionesbd.Conn)

        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables("Tabla"))
        Funcionesbd.Conn.Close()

        If DS.Tables("Tabla").Rows.Count > 0 Then

            If DS.Tables("Tabla").Rows(0)("Cierre").ToString = "NO" Then

                Llenar2("Select * from ventas where IdVenta like '" & IdVenta.Text & "'")

                Dim DS5 As New DataSet
                Dim DA5 As New OleDbDataAdapter("Select * from PagoVentas where IdVenta like '" & IdVenta.Text & "'", Funcionesbd.Conn)

                DS5.Tables.Add("Tabla")
                DA5.Fill(DS5.Tables("Tabla"))

                If DS5.Tables("Tabla").Rows.Count > 0 Then
                    Fecha.Text = (Format(DS5.Tables("Tabla").Rows(0)("Fecha").ToString, "Short Date").ToString)
                    Hora.Text = DS5.Tables("Tabla").Rows(0)("Hora").ToString
                    TotVta.Text = FormatNumber(DS5.Tables("Tabla").Rows(0)("TotalVta").ToString, 2)
                    Desc.Text = DS5.Tables("Tabla").Rows(0)("TotalDescuento").ToString
                    Recarg.Text = DS5.Tables("Tabla").Rows(0)("TotalRecargo").ToString
                    ImpDesc.Text = FormatNumber(DS5.Tables("Tabla").Rows(0)("ImporteDescuento").ToString, 2)
                    ImpRec.Text = FormatNumber(DS5.Tables("Tabla").Rows(0)("ImporteRecargo").ToString, 2)
                    TotFinal.Text = FormatNumber(DS5.Tables("Tabla").Rows(0)("TotalFinal").ToString, 2)
                    Efect.Text = FormatNumber(DS5.Tables("Tabla").Rows(0)("PagoEfectivo").ToString, 2)
                    Tarjeta2.Text = FormatNumber(DS5.Tables("Tabla").Rows(0)("PagoTarjeta").ToString, 2)
                    MP.Text = FormatNumber(DS5.Tables("Tabla").Rows(0)("PagoMercadoPago").ToString, 2)
                    TipoTarj.Text = DS5.Tables("Tabla").Rows(0)("TipoTarjeta").ToString
                    TipoFact.Text = DS5.Tables("Tabla").Rows(0)("TipoFact").ToString
                    NroFact.Text = DS5.Tables("Tabla").Rows(0)("NumeroFact").ToString
                    EntidadTarj.Text = DS5.Tables("Tabla").Rows(0)("EntidadTarjeta").ToString
                    CuponTarj.Text = DS5.Tables("Tabla").Rows(0)("CuponTarjeta").ToString
                    CuotasTarj.Text = DS5.Tables("Tabla").Rows(0)("CuotasTarjeta").ToString
                    ComentarioMP.Text = DS5.Tables("Tabla").Rows(0)("ComentariosMP").ToString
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

    ''' <summary>
    ''' Closes the whole form, not only the breakdown panel.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Close()
    End Sub

    Private Sub DataGridView2_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub

    Private Sub GroupBox8_Enter(sender As Object, e As EventArgs) Handles GroupBox8.Enter

    End Sub

    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Info()
    End Sub

    ''' <summary>
    ''' Records a cash withdrawal as an outflow with the fixed description Retiro Cierre Caja. Info
    ''' and the close rely on that exact text to list it as a withdrawal and keep it apart from
    ''' ordinary outflows.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        Dim RetCaja As String = InputBox("Ingrese el importe en efectivo a retirar", "Retiro Caja")
        ' Cancel on the InputBox returns empty text, which IsNumeric rejects, so nothing is saved.
        If IsNumeric(RetCaja) Then
            SQL = "Insert into Caja (IdVenta, Fecha, Hora, Descripcion, TipoCaja, Ingreso, Egreso, Cierre, Usuario) "
            SQL = SQL + "values ('0'," & "'" & Date.Now.Date & "'," & "'" & TimeString & "'," & "'Retiro Cierre Caja','Efectivo'," & "'0','" & RetCaja.Replace("'", "''") & "'," & "'NO'," & "'" & MDIParent1.Usuario.Text.Replace("'", "''") & "')"

            Conectarse()
            MsgBox("Se Guardó Correctamente")
            ' Calcular lowers the cash balance by the withdrawn amount. The income boxes stay the
            ' same because they add only Ingreso.
            Calcular()
        Else
            MsgBox("El importe debe ser numérico o no estar en blanco", , "Atención")
        End If
    End Sub
End Class
