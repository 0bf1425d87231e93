' Edits the printer settings kept in the Parametros table. On load the form copies the first row
' into its controls. Save builds an UPDATE from them and calls Conectarse, then closes. Two print
' dialogs fill printer names into the text boxes.
Imports System.Data.OleDb

Public Class ImpFiscal
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        SQL = "UPDATE Parametros SET "
        ' Each single quote is doubled so the text stays inside its SQL literal, e.g. a'b is
        ' written as 'a''b'.
        SQL = SQL & "Impresora = '" & Replace(Impresora.Text, "'", "''") & "', "
        SQL = SQL & "IP = '" & Replace(IP.Text, "'", "''") & "', "
        SQL = SQL & "Puerto = '" & Replace(Puerto.Text, "'", "''") & "', "
        SQL = SQL & "Velocidad = '" & Replace(Velocidad.Text, "'", "''") & "', "
        SQL = SQL & "ImpNoFiscal = '" & Replace(Imp.Text, "'", "''") & "', "

        ' The checkbox is stored as the text SI or NO, the same value the load handler compares
        ' against.
        If CheckBox1.Checked = True Then
            SQL = SQL & "Ticket = 'SI'"
        Else
            SQL = SQL & "Ticket = 'NO'"
        End If

        ' The statement is left in the shared SQL variable for Conectarse. With no WHERE clause it
        ' sets these columns on every Parametros row.
        Conectarse()
        Me.Close()

    End Sub

    Private Sub ImpFiscal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim DS As New DataSet
        Dim DA As New OleDb.OleDbDataAdapter("Select * from Parametros", Conn)


        DS.Tables.Add("Tabla")

        DA.Fill(DS.Tables("Tabla"))

        ' Rows(0) assumes Parametros has at least one row; an empty table throws here.
        Impresora.Text = DS.Tables("Tabla").Rows(0).Item("Impresora").ToString
        IP.Text = DS.Tables("Tabla").Rows(0).Item("IP").ToString
        Puerto.Text = DS.Tables("Tabla").Rows(0).Item("Puerto").ToString
        Velocidad.Text = DS.Tables("Tabla").Rows(0).Item("Velocidad").ToString
        Imp.Text = DS.Tables("Tabla").Rows(0).Item("impnofiscal").ToString

        If DS.Tables("Tabla").Rows(0).Item("Ticket").ToString = "SI" Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If


    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Imp.Text = PrintDialog1.PrinterSettings.PrinterName()
        End If

    End Sub

    Private Sub Impresora_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Impresora.SelectedIndexChanged
        ' For the two electronic options the IP, Puerto and Velocidad boxes are relabelled as
        ' printer, point of sale and IVA condition.
        If Impresora.Text = "AFIP ELECTRONICA" Or Impresora.Text = "AFIP ELECTRONICA FACT" Then
            Button2.Visible = True
            Label1.Text = "Impresora"
            Label7.Text = "Punto Vta"
            Label8.Text = "Condición IVA"
        Else
            Button2.Visible = False
            Label1.Text = "IP"
            Label7.Text = "Puerto"
            Label8.Text = "Velocidad"
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' In electronic mode the chosen printer's name goes into the IP box and is saved to
            ' the IP column.
            IP.Text = PrintDialog1.PrinterSettings.PrinterName()
        End If

    End Sub
End Class
