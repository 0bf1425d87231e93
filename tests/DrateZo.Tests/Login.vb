Imports System.IO

<Collection("Programa")>
Public Class Login

    ''' <summary>LoginForm1 made and not shown (its Load, which holds the licence check, does not run),
    ''' with Conn set; the user and password typed and OK clicked.</summary>
    Private Shared Function Ingresar(usuario As String, clave As String) As LoginForm1
        Dim login = Programa.Ui(Function()
                                    Funcionesbd.Conn = Programa.Conexion()
                                    Dim f = Global.DrateZo.My.MyProject.Forms.LoginForm1
                                    f.UsernameTextBox.Text = usuario
                                    f.PasswordTextBox.Text = clave
                                    Return f
                                End Function)
        ' A button of a form not shown cannot be clicked (PerformClick): its Click is raised.
        Programa.Lanzar(login.OK, "Click", EventArgs.Empty)
        Return login
    End Function

    <Fact>
    Sub ConLaClaveCorrectaAbreLaVentanaPrincipal()
        Programa.NuevaBase()
        Dim login = Ingresar("Admin", "admin")
        Assert.True(Programa.Esperar(Function() login.IsDisposed, 10))
        Dim principal = Programa.Ui(Function() Global.DrateZo.My.MyProject.Forms.MDIParent1)
        Assert.True(Programa.Ui(Function() principal.Visible))
        Assert.Equal("Admin", Programa.Ui(Function() principal.Usuario.Text))
        Assert.Equal("1", Programa.Ui(Function() principal.NivelAcceso.Text))
    End Sub

    <Fact>
    Sub ConLaClaveEquivocadaLaRechaza()
        Programa.NuevaBase()
        Dim login = Ingresar("Admin", "otra")
        Assert.Contains("Error en la contraseña o usuario", Programa.Vistos())
        Assert.False(Programa.Ui(Function() login.IsDisposed))
    End Sub

    <Fact>
    Sub SinArchivoDeLicenciaNoArranca()
        Programa.NuevaBase()
        Assert.False(File.Exists("C:\gs32.dll"))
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
