''' <summary>Clicks that open a modal dialog: the click is posted, the dialog is returned once shown.</summary>
Module Dialogos
    Function Modal(Of T As Form)(boton As Button) As T
        Programa.Ui(Sub() boton.BeginInvoke(New Action(AddressOf boton.PerformClick)))
        Dim f As T = Nothing
        Assert.True(Programa.Esperar(Function()
                                         f = Application.OpenForms.OfType(Of T).FirstOrDefault()
                                         Return f IsNot Nothing AndAlso f.Visible
                                     End Function, 10))
        Return f
    End Function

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
                        Assert.Equal(2, f.DataGridView1.Rows.Count)
                        f.TextBox1.Text = "bruno"
                        Assert.Equal(1, f.DataGridView1.Rows.Count)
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
                        Assert.Equal("1", f.CodCliente.Text)
                        f.Descripcion.Text = "Carla Gomez"
                        f.Documento.Text = "30111222"
                        f.Button7.PerformClick()
                    End Sub)
        Assert.Contains("Se Ingreso Correctamente", Programa.Vistos())
        Assert.Equal("Carla Gomez|30111222|-|Consumidor Final", Programa.Valor("select DescCliente||'|'||Documento||'|'||Mail||'|'||Facturacion from Clientes where CodCliente = '1'"))
        Assert.Equal("2", Programa.Valor("select CodCliente from Numeradores"))
        Assert.Equal("1", Funcionesbd.Cli)
        Assert.Empty(Programa.Ui(Function() Application.OpenForms.OfType(Of Clientes).ToList()))
    End Sub

    <Fact>
    Sub SinDescripcionAvisa()
        Programa.NuevaBase()
        Dim f = Ingreso()
        Programa.Ui(Sub() f.Button7.PerformClick())
        Assert.Contains("verifique codigo de cliente y descripcion", Programa.Vistos())
        Assert.Equal("0", Programa.Valor("select count(*) from Clientes"))
    End Sub
End Class
