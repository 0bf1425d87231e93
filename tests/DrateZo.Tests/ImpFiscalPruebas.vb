''' <summary>
''' Checks the fiscal printer settings screen: picking "AFIP ELECTRONICA" relabels its fields, and
''' saving writes the five texts and the checkbox into Parametros, then closes the form.
''' </summary>
<Collection("Programa")>
Public Class ImpFiscalPruebas

    <Fact>
    Sub GuardaLaImpresoraYElModoFiscal()
        Programa.NuevaBase()
        Dim f = Programa.Abrir(Of ImpFiscal)(Programa.Entrar(), Function(m) m.ImpFiscalMenuItem)
        Programa.Ui(Sub() f.Impresora.Text = "AFIP ELECTRONICA")
        Assert.Equal("Impresora Punto Vta Condición IVA", Programa.Ui(Function() f.Label1.Text & " " & f.Label7.Text & " " & f.Label8.Text))
        Programa.Ui(Sub()
                        f.IP.Text = "Termica"
                        f.Puerto.Text = "0003"
                        f.Velocidad.Text = "Monotributo"
                        f.Imp.Text = "Laser"
                        f.CheckBox1.Checked = True
                        f.Button7.PerformClick()
                    End Sub)
        ' CheckBox1 is stored as "SI" in the Ticket column, and Imp goes to ImpNoFiscal.
        Assert.Equal("AFIP ELECTRONICA|Termica|0003|Monotributo|Laser|SI", Programa.Valor("select Impresora || '|' || IP || '|' || Puerto || '|' || Velocidad || '|' || ImpNoFiscal || '|' || Ticket from Parametros"))
        Assert.True(Programa.Ui(Function() f.IsDisposed))
    End Sub
End Class
