Imports System.IO

<Collection("Programa")>
Public Class Login

    <Fact>
    Sub ConLaClaveCorrectaAbreLaVentanaPrincipal()
        Programa.NuevaBase()
        Dim principal = Programa.Entrar()
        Assert.True(Programa.Ui(Function() principal.Visible))
        Assert.Equal("Admin", Programa.Ui(Function() principal.Usuario.Text))
        Assert.Equal("1", Programa.Ui(Function() principal.NivelAcceso.Text))
        Assert.Equal(Programa.Valor("select Licencia from Parametros"), Programa.Ui(Function() principal.Licencia.Text))
        Assert.Equal("NO", principal.Web)
    End Sub

    <Fact>
    Sub ConLaClaveEquivocadaLaRechaza()
        Programa.NuevaBase()
        Programa.Entrar("Admin", "otra")
        Assert.Contains("Error en la contraseña o usuario", Programa.Vistos())
        Assert.False(Programa.Ui(Function() Global.DrateZo.My.MyProject.Forms.LoginForm1.IsDisposed))
    End Sub

    <Fact>
    Sub SinArchivoDeLicenciaNoArranca()
        Programa.NuevaBase(conLicencia:=False)
        Dim login = Programa.Ui(Function()
                                    Dim f = Global.DrateZo.My.MyProject.Forms.LoginForm1
                                    f.Show()
                                    Return f
                                End Function)
        Assert.True(Programa.Esperar(Function() login.IsDisposed, 30))
        ' Load goes on to the API check after closing, which warns that it could not reach it.
        Programa.Esperar(Function() Programa.Mensajes.Count >= 2, 30)
        Assert.Contains("Error de licencia consulte al administrador", Programa.Vistos())
    End Sub
End Class
