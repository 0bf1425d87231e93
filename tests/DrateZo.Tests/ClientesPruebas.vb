''' <summary>Clicks that open a modal dialog: the click is posted, the dialog is returned once shown.</summary>
Module Dialogos
    ''' <summary>
    ''' Modal takes a snapshot of the T forms already open, posts the click, and then polls until a
    ''' new T is visible. The 10 passed to Esperar bounds the wait, and the assertion fails if no
    ''' dialog appears.
    ''' </summary>
    Function Modal(Of T As Form)(boton As Button) As T
        ' Forms of type T that are already open are excluded later, so an earlier dialog of the
        ' same type is not returned.
        Dim antes = Programa.Ui(Function() Application.OpenForms.OfType(Of T).ToList())
        ' Calling PerformClick directly inside Ui would block on ShowDialog until the dialog
        ' closed. BeginInvoke queues the click, so Ui returns and the test can drive the dialog.
        Programa.Ui(Sub() boton.BeginInvoke(New Action(AddressOf boton.PerformClick)))
        Dim f As T = Nothing
        Assert.True(Programa.Esperar(Function()
                                         f = Application.OpenForms.OfType(Of T).Except(antes).FirstOrDefault()
                                         ' The wait requires Visible as well, so the test touches
                                         ' the dialog's controls only after it has actually been
                                         ' shown.
                                         Return f IsNot Nothing AndAlso f.Visible
                                     End Function, 10))
        Return f
    End Function

    ''' <summary>The customer's card, opened from the Clientes list (searched by name) with Ver.</summary>
    Function Ficha(nombre As String) As ClienteVer
        Dim lista = Programa.Abrir(Of Clientes)(Programa.Entrar(), Function(m) m.ClientesMenuItem)
        ' Text typed in TextBox1 filters the grid, as BuscaYEligeUnCliente shows, so Button3 (Ver)
        ' opens the customer that matched.
        Programa.Ui(Sub() lista.TextBox1.Text = nombre)
        Return Modal(Of ClienteVer)(lista.Button3)
    End Function

    ''' <summary>
    ''' Each customer gets document "DNI" plus the code and a birthday on day 5 of month 6. Saldo is
    ''' spliced in without quotes, so the default "NULL" stores SQL NULL and numbers are stored as
    ''' numbers.
    ''' </summary>
    Sub Cliente(cod As String, nombre As String, Optional saldo As String = "NULL", Optional mail As String = "")
        Programa.Consulta("insert into Clientes (CodCliente, DescCliente, Documento, DiaNacimiento, MesNacimiento, Mail, Facturacion, Saldo) " &
                          $"values ('{cod}', '{nombre}', 'DNI{cod}', 5, 6, '{mail}', 'Consumidor Final', {saldo})")
    End Sub
End Module

<Collection("Programa")>
Public Class ClientesPruebas

    <Fact>
    Sub BuscaYEligeUnCliente()
        Programa.NuevaBase()
        Cliente("7", "Ana Perez") : Cliente("8", "Bruno Diaz")
        Dim f = Programa.Abrir(Of Clientes)(Programa.Entrar(), Function(m) m.ClientesMenuItem)
        Programa.Ui(Sub()
                        ' Typing lowercase "bruno" still leaves one row, so the filter ignores
                        ' case.
                        Assert.Equal(2, f.DataGridView1.Rows.Count)
                        f.TextBox1.Text = "bruno"
                        Assert.Equal(1, f.DataGridView1.Rows.Count)
                        ' Button1 picks the selected customer: Funcionesbd.Cli receives its code
                        ' and the list closes.
                        f.Button1.PerformClick()
                    End Sub)
        Assert.Equal("8", Funcionesbd.Cli)
        Assert.True(Programa.Ui(Function() f.IsDisposed))
    End Sub
End Class

<Collection("Programa")>
Public Class ClienteIngPruebas

    Private Function Ingreso() As ClienteIng
        Dim lista = Programa.Abrir(Of Clientes)(Programa.Entrar(), Function(m) m.ClientesMenuItem)
        Return Modal(Of ClienteIng)(lista.Button2)
    End Function

    <Fact>
    Sub IngresaUnClienteConElCodigoPropuesto()
        Programa.NuevaBase()
        Dim f = Ingreso()
        Programa.Ui(Sub()
                        ' On a fresh base the proposed code is 1. After saving, Numeradores holds
                        ' 2 for the next customer.
                        Assert.Equal("1", f.CodCliente.Text)
                        f.Descripcion.Text = "Carla Gomez"
                        f.Documento.Text = "30111222"
                        f.Button7.PerformClick()
                    End Sub)
        Assert.Contains("Se Ingreso Correctamente", Programa.Vistos())
        ' An empty Mail is stored as "-", and Facturacion defaults to Consumidor Final.
        Assert.Equal("Carla Gomez|30111222|-|Consumidor Final", Programa.Valor("select DescCliente||'|'||Documento||'|'||Mail||'|'||Facturacion from Clientes where CodCliente = '1'"))
        Assert.Equal("2", Programa.Valor("select CodCliente from Numeradores"))
        Assert.Equal("1", Funcionesbd.Cli)
        ' Saving a new customer closes the Clientes list as well as the entry form.
        Assert.Empty(Programa.Ui(Function() Application.OpenForms.OfType(Of Clientes).ToList()))
    End Sub

    <Fact>
    Sub SinDescripcionAvisa()
        Programa.NuevaBase()
        Dim f = Ingreso()
        Programa.Ui(Sub() f.Button7.PerformClick())
        Assert.Contains("verifique codigo de cliente y descripcion", Programa.Vistos())
        ' The rejected entry leaves the table empty.
        Assert.Equal("0", Programa.Valor("select count(*) from Clientes"))
    End Sub
End Class

<Collection("Programa")>
Public Class ClienteVerPruebas

    <Fact>
    Sub MuestraActualizaAbreCursosYElimina()
        Programa.NuevaBase()
        Cliente("7", "Ana Perez")
        ' Sale 1 has two lines: 2 units of a stock-controlled product and 1 of an item without
        ' stock control. The grid shows both lines, and the two text boxes show 2 and 1.
        Programa.Consulta("insert into Productos (IdProducto, Descripcion, ControlaStock) values ('P1', 'Crema', 'SI'), ('S1', 'Corte', 'NO');
            insert into Ventas (IdVenta, Fecha, IdProducto, Descripcion, Cantidad, PrecioVta, TipoVenta, Cliente) values
              (1, '2024-05-02', 'P1', 'Crema', 2, 100, 'Contado', '7'), (1, '2024-05-02', 'S1', 'Corte', 1, 50, 'Contado', '7');
            insert into PagoVentas (IdVenta, Fecha, TotalFinal) values (1, '2024-05-02', 250)")
        Dim f = Ficha("Ana")
        Programa.Ui(Sub()
                        Assert.Equal("Ana Perez|DNI7|5|6", String.Join("|", f.Descripcion.Text, f.Documento.Text, f.DiaNac.Text, f.MesNac.Text))
                        Assert.Equal(2, f.DataGridView2.Rows.Count)
                        Assert.Equal("2|1", f.TextBox1.Text & "|" & f.TextBox2.Text)
                        f.Descripcion.Text = "Ana Perez Lopez"
                        f.Telefono.Text = "4444"
                        f.Button7.PerformClick()
                    End Sub)
        Assert.Contains("Se actualizo correctamente", Programa.Vistos())
        ' DiaNacimiento is still 5, so saving keeps fields the test left alone.
        Assert.Equal("Ana Perez Lopez|4444|5", Programa.Valor("select DescCliente||'|'||Telefono||'|'||DiaNacimiento from Clientes"))
        ' Button8 opens the courses dialog for this customer, and it already shows the name saved
        ' just before.
        Dim cursos = Modal(Of ClienteCursos)(f.Button8)
        Programa.Ui(Sub()
                        Assert.Equal("7|Ana Perez Lopez", cursos.CodCliente.Text & "|" & cursos.Descripcion.Text)
                        cursos.btnCerrar.PerformClick()
                    End Sub)
        ' btnCerrar only starts the close, so the test waits for the dialog to hide before using
        ' the card again.
        Assert.True(Programa.Esperar(Function() Not cursos.Visible))
        ' Button1 on the card deletes the customer, and then the card hides.
        Programa.Ui(Sub() f.Button1.PerformClick())
        Assert.Contains("El cliente fue eliminido correctamente", Programa.Vistos())
        Assert.Equal("0", Programa.Valor("select count(*) from Clientes"))
        Assert.True(Programa.Esperar(Function() Not f.Visible))
    End Sub

    <Fact>
    Sub SinDescripcionAvisa()
        Programa.NuevaBase()
        Cliente("7", "Ana Perez")
        Dim f = Ficha("Ana")
        Programa.Ui(Sub()
                        f.Descripcion.Text = ""
                        f.Button7.PerformClick()
                    End Sub)
        Assert.Contains("No puede dejar descripción en blanco", Programa.Vistos())
        ' The blank description is refused and the stored name stays as it was.
        Assert.Equal("Ana Perez", Programa.Valor("select DescCliente from Clientes"))
    End Sub
End Class

<Collection("Programa")>
Public Class ClienteCursosPruebas

    ''' <summary>
    ''' The default "select 1" changes nothing, so tests without seed rows can share this helper.
    ''' </summary>
    Private Function Cursos(Optional datos As String = "select 1") As ClienteCursos
        Programa.NuevaBase()
        Cliente("7", "Ana Perez")
        Programa.Consulta(datos)
        Return Modal(Of ClienteCursos)(Ficha("Ana").Button8)
    End Function

    <Fact>
    Sub AgregaRangoEItemEditaYBorra()
        Dim f = Cursos()
        Programa.Ui(Sub()
                        ' The range from Aug 10 to Oct 10 with day 15 yields three monthly
                        ' installments: Id 1 falls on 2024-08-15, Id 2 on 09-15 and Id 3 on 10-15.
                        ' The item becomes the fourth row.
                        f.FecDesde.Value = #8/10/2024# : f.FecHasta.Value = #10/10/2024# : f.FecDia.Value = #1/15/2024#
                        f.txtCurso.Text = "Yoga" : f.txtImporteCurso.Text = "1500"
                        f.btnAgregarRango.PerformClick()
                        f.cbItem.Text = "Matricula" : f.txtImporteItem.Text = "800" : f.FecVencimiento.Value = #7/1/2024#
                        f.btnAgregarItem.PerformClick()
                        Assert.Equal(4, f.DataGridView1.Rows.Count)
                    End Sub)
        Assert.Equal("Yoga Cuota 1 Mes 8/2024 2024-08-15 1500|Yoga Cuota 3 Mes 10/2024 2024-10-15 1500|Matricula 2024-07-01 800",
                     String.Join("|", Programa.Consulta("select Descripcion||' '||FechaVenc||' '||printf('%g', Total) from ClientesCursos where Id in (1, 3, 4) order by Id").Rows.Cast(Of DataRow).Select(Function(r) r(0))))
        ' Column 0 of row 1 is the second installment, Id 2, and the double click opens the edit
        ' group for it.
        Programa.Lanzar(f.DataGridView1, "CellDoubleClick", New DataGridViewCellEventArgs(0, 1))
        Programa.Ui(Sub()
                        f.editTxtImporte.Text = "2000"
                        f.editTxtBonif.Text = "10"
                    End Sub)
        ' Bonificacion works as a percent: LostFocus recomputes the total as 2000 − 2000 × 10 /
        ' 100 = 1800, which the update then stores.
        Programa.Lanzar(f.editTxtBonif, "LostFocus", EventArgs.Empty)
        Programa.Ui(Sub() f.editBtnActualizar.PerformClick())
        Assert.Contains("Actualizado Correctamente", Programa.Vistos())
        Assert.Equal("2000|10|1800|NO", Programa.Valor("select printf('%g|%g|%g|', Importe, Bonificacion, Total)||Pago from ClientesCursos where Id = 2"))
        ' Row 3 is the Matricula item, Id 4, and deleting it leaves Ids 1 to 3.
        Programa.Lanzar(f.DataGridView1, "CellDoubleClick", New DataGridViewCellEventArgs(0, 3))
        Programa.Ui(Sub() f.editBtnEliminar.PerformClick())
        Assert.Contains("El item fue eliminido correctamente", Programa.Vistos())
        Assert.Equal("1,2,3", Programa.Valor("select group_concat(Id) from ClientesCursos"))
    End Sub

    <Fact>
    Sub UnaCuotaDelDia31VenceElUltimoDiaDeFebreroConImporteConComa()
        Dim f = Cursos()
        Programa.Ui(Sub()
                        ' Day 31 is clamped to the month's last day, so 2024's February gives
                        ' 2024-02-29. "1500,5" is read with a comma as the decimal mark and stored
                        ' as 1500.5.
                        f.FecDesde.Value = #1/10/2024# : f.FecHasta.Value = #2/10/2024# : f.FecDia.Value = #1/31/2024#
                        f.txtCurso.Text = "Yoga" : f.txtImporteCurso.Text = "1500,5"
                        f.btnAgregarRango.PerformClick()
                    End Sub)
        Assert.Equal("2024-01-31 1500.5|2024-02-29 1500.5",
                     String.Join("|", Programa.Consulta("select FechaVenc||' '||printf('%g', Total) from ClientesCursos order by Id").Rows.Cast(Of DataRow).Select(Function(r) r(0))))
    End Sub

    <Fact>
    Sub AvisaItemSinDescripcionYNoEditaLoPagado()
        ' The seeded item is marked paid (Pago SI), which the double click below runs into.
        Dim f = Cursos("insert into ClientesCursos (CodCliente, Descripcion, FechaVenc, Importe, Bonificacion, Total, Pago) values ('7', 'Junio', '2024-06-15', 900, 0, 900, 'SI')")
        Programa.Ui(Sub()
                        f.txtImporteItem.Text = "800"
                        ' An item with an amount but no description is refused, and no row is
                        ' added.
                        f.btnAgregarItem.PerformClick()
                    End Sub)
        Programa.Lanzar(f.DataGridView1, "CellDoubleClick", New DataGridViewCellEventArgs(0, 0))
        Assert.Equal("La descripcion del item no puede estar vacía | Error no se puede editar un item ya pago", Programa.Vistos())
        Assert.Equal("1", Programa.Valor("select count(*) from ClientesCursos"))
        ' Double-clicking the paid row gives an error, and the edit group stays hidden.
        Assert.False(Programa.Ui(Function() f.GroupEditar.Visible))
    End Sub
End Class

<Collection("Programa")>
Public Class ClientesCCPruebas

    Private Function Cuentas() As ClientesCC
        Programa.NuevaBase()
        Cliente("7", "Ana Perez", "1500") : Cliente("8", "Bruno Diaz", "0")
        Programa.Consulta("insert into ClientesCC values ('7', 3, '2024-05-02', 'INGRESO', 1500, 'Admin')")
        Dim f = Programa.Abrir(Of ClientesCC)(Programa.Entrar(), Function(m) m.ClientesCCMenuItem)
        ' Only customer 7 is listed. Customer 8, with saldo 0, does not appear.
        Assert.Equal(1, Programa.Ui(Function() f.DataGridView2.Rows.Count))
        ' Double-clicking row 0 loads that customer's code, saldo and movements.
        Programa.Lanzar(f.DataGridView2, "CellDoubleClick", New DataGridViewCellEventArgs(1, 0))
        Return f
    End Function

    <Fact>
    Sub RegistraUnPago()
        Dim f = Cuentas()
        Assert.Equal("1500|1|7", Programa.Ui(Function() f.TxtSaldo.Text & "|" & f.DataGridView1.Rows.Count & "|" & f.LblCodClie.Text))
        ' The queued text answers the amount prompt. Then 1500 − 400 leaves 1100, an EGRESO row is
        ' written, and a cash entry with Cierre NO is added so the next Cierre Z counts it.
        Programa.Respuestas.Enqueue("400")
        Programa.Ui(Sub() f.Button2.PerformClick())
        Assert.Contains("Se Guardó Correctamente", Programa.Vistos())
        Dim hoy = Date.Today.ToString("yyyy-MM-dd")
        Assert.Equal("1100", Programa.Valor("select printf('%g', Saldo) from Clientes where CodCliente = '7'"))
        Assert.Equal($"{hoy} 400 Admin", Programa.Valor("select Fecha||' '||printf('%g', Importe)||' '||Usuario from ClientesCC where TipoMovimiento = 'EGRESO' and CodCliente = '7'"))
        Assert.Equal($"{hoy} Pago en CC CodCliente: 7 Efectivo 400 0 NO Admin", Programa.Valor("select Fecha||' '||Descripcion||' '||TipoCaja||' '||printf('%g %g ', Ingreso, Egreso)||Cierre||' '||Usuario from Caja"))
        Assert.Equal(2, Programa.Ui(Function() f.DataGridView1.Rows.Count))
    End Sub

    <Fact>
    Sub ImporteNoNumericoAvisa()
        Dim f = Cuentas()
        ' A non-numeric answer gives only the warning, and the saldo stays 1500.
        Programa.Respuestas.Enqueue("cien")
        Programa.Ui(Sub() f.Button2.PerformClick())
        Assert.Equal("Error el importe debe ser numérico mayor que 0", Programa.Vistos())
        Assert.Equal("1500", Programa.Valor("select printf('%g', Saldo) from Clientes where CodCliente = '7'"))
    End Sub
End Class

<Collection("Programa")>
Public Class CorreoPruebas

    Private Function Envio(para As String) As ClienteVer
        Programa.NuevaBase()
        Cliente("7", "Ana Perez", mail:=para)
        ' These are the account fields the SMTP server in EnviaElMailConLaImagen accepts.
        Programa.Consulta("update Parametros set mailn = 'tienda@gmail.com', mailc = 'secreta', mailm = 'Tienda Drate'")
        Dim f = Ficha("Ana")
        Programa.Ui(Sub()
                        ' Button2 on the card opens the mail fields, and Para is filled from the
                        ' customer's Mail.
                        f.Button2.PerformClick()
                        f.Asunto.Text = "Promo de mayo"
                        f.Men.Text = "Hola Ana, te esperamos"
                    End Sub)
        Return f
    End Function

    <Fact>
    Sub EnviaElMailConLaImagen()
        Dim imagen = IO.Path.GetFullPath("logo.png")
        ' A tiny bitmap gives the attachment known bytes to look for in the sent message.
        Using b As New Drawing.Bitmap(4, 4)
            b.Save(imagen, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim carpeta = IO.Path.GetFullPath("correo")
        If IO.Directory.Exists(carpeta) Then IO.Directory.Delete(carpeta, True)
        Dim servidor As New SmtpServer.SmtpStandIn(587, SmtpServer.SmtpStandIn.DefaultPfx(), "tienda@gmail.com", "secreta", carpeta)
        servidor.Start()
        Try
            Dim f = Envio("ana@example.com")
            Programa.Ui(Sub()
                            Assert.Equal("ana@example.com", f.Para.Text)
                            f.CheckBox1.Checked = True
                            f.Ruta.Text = imagen ' what the file dialog (Button5) puts there
                            f.Button6.PerformClick()
                        End Sub)
            Assert.Equal("El mensaje fue enviado correctamente. ", Programa.Vistos())
        Finally
            servidor.Stop()
        End Try
        Dim eml = IO.File.ReadAllText(Assert.Single(servidor.Messages))
        Assert.Contains("Subject: Promo de mayo", eml)
        Assert.Contains("ana@example.com", eml)
        Assert.Contains("<h1>Hola Ana, te esperamos</h1>", eml)
        ' The image goes out as an inline part with Content-ID logo. Header case may vary, so the
        ' match ignores case.
        Assert.Contains("content-ID: <logo>", eml, StringComparison.OrdinalIgnoreCase)
        ' MIME wraps base64 across lines, so line breaks are removed before searching for the
        ' encoded image.
        Assert.Contains(Convert.ToBase64String(IO.File.ReadAllBytes(imagen)), eml.Replace(vbCrLf, ""))
    End Sub

    <Fact>
    Sub DireccionEquivocadaAvisa()
        Dim f = Envio("ana.example.com")
        Dim esperado = ""
        ' The expected text comes from MailAddress's own FormatException, so the check does not
        ' depend on the runtime's wording or language.
        Try
            Dim m As New Net.Mail.MailAddress("ana.example.com")
        Catch ex As FormatException
            esperado = ex.Message
        End Try
        Programa.Ui(Sub() f.Button6.PerformClick())
        Assert.Equal(esperado, Programa.Vistos())
    End Sub
End Class
