''' <summary>
''' Tests the two user screens. UsuarioCont changes the logged-in Admin's own password, and
''' UsuariosADM edits other users through cell clicks in DataGridView3. Column 1 changes the
''' profile, column 2 the password and column 3 deletes the user. Profile and password values come
''' from the answer queue. Each test checks both the messages shown and the Usuarios rows
''' afterwards.
''' </summary>
<Collection("Programa")>
Public Class UsuariosPruebas

    <Fact>
    Sub CambiaLaPropiaContraseña()
        Programa.NuevaBase()
        Dim f = Programa.Abrir(Of UsuarioCont)(Programa.Entrar(), Function(m) m.UsuarioContMenuItem)
        Programa.Ui(Sub()
                        ' The seeded Admin's password is admin, as the later checks show.
                        f.PassActual.Text = "admin"
                        f.NuevaPass1.Text = "nueva"
                        f.NuevaPass2.Text = "nueva"
                        f.OK.PerformClick()
                    End Sub)
        Assert.Contains("La contraseña se actualizó correctamente", Programa.Vistos())
        Assert.Equal("nueva", Programa.Valor("select Contraseña from Usuarios where Usuario = 'Admin'"))
    End Sub

    <Fact>
    Sub RechazaLaContraseñaActualEquivocadaYLasQueNoCoinciden()
        Programa.NuevaBase()
        Dim f = Programa.Abrir(Of UsuarioCont)(Programa.Entrar(), Function(m) m.UsuarioContMenuItem)
        ' Both attempts run in one Ui call, so their messages come back in order. The first fails
        ' on the current password, and the second fails on the mismatch between the two new
        ' entries.
        Programa.Ui(Sub()
                        f.PassActual.Text = "otra"
                        f.NuevaPass1.Text = "nueva"
                        f.NuevaPass2.Text = "nueva"
                        f.OK.PerformClick()
                        f.PassActual.Text = "admin"
                        f.NuevaPass2.Text = "nuevx"
                        f.OK.PerformClick()
                    End Sub)
        Assert.Equal("Error en la contraseña Actual | La nueva contraseña no coinciden entre si", Programa.Vistos())
        ' Neither failed attempt stored anything.
        Assert.Equal("admin", Programa.Valor("select Contraseña from Usuarios where Usuario = 'Admin'"))
    End Sub

    <Fact>
    Sub AdministraNivelContraseñaYBajaDeUsuarios()
        Programa.NuevaBase()
        ' Juan has profile 2 and Ana profile 3, while Admin already exists.
        Programa.Consulta("insert into Usuarios (Usuario, Contraseña, Perfil) values ('Juan','j','2'), ('Ana','a','3')")
        Dim f = Programa.Abrir(Of UsuariosADM)(Programa.Entrar(), Function(m) m.UsuariosADMMenuItem)
        ' The grid lists Juan and Ana only; Admin is not among its rows.
        Assert.Equal("Juan,Ana", Programa.Ui(Function() String.Join(",", f.DataGridView3.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value))))
        ' The answer "1" becomes Juan's new profile when column 1 of row 0 is clicked.
        Programa.Respuestas.Enqueue("1")
        Programa.Lanzar(f.DataGridView3, "CellClick", New DataGridViewCellEventArgs(1, 0))
        Programa.Respuestas.Enqueue("secreta")
        ' The answer "secreta" becomes Juan's new password when column 2 is clicked.
        Programa.Lanzar(f.DataGridView3, "CellClick", New DataGridViewCellEventArgs(2, 0))
        ' Column 3 of row 1 deletes Ana; the confirmation question shows, followed by the success
        ' message.
        Programa.Lanzar(f.DataGridView3, "CellClick", New DataGridViewCellEventArgs(3, 1))
        Assert.Equal("Perfil modificado correctamente | La Contraseña se cambio correctamente | Esta seguro que quiere eliminar el usuario? Esta operación no se puede deshacer | Usuario eliminado correctamente", Programa.Vistos())
        ' Only Juan remains besides Admin, with password secreta and profile 1.
        Assert.Equal("Juan|secreta|1", Programa.Valor("select group_concat(Usuario || '|' || Contraseña || '|' || Perfil) from Usuarios where Usuario <> 'Admin'"))
        ' After the delete the grid drops to one row.
        Assert.Equal(1, Programa.Ui(Function() f.DataGridView3.Rows.Count))
    End Sub

    <Fact>
    Sub RechazaNivelInvalidoYContraseñaEnBlanco()
        Programa.NuevaBase()
        Programa.Consulta("insert into Usuarios (Usuario, Contraseña, Perfil) values ('Juan','j','2')")
        Dim f = Programa.Abrir(Of UsuariosADM)(Programa.Entrar(), Function(m) m.UsuariosADMMenuItem)
        ' 7 is not an accepted profile, so the change is refused.
        Programa.Respuestas.Enqueue("7")
        Programa.Lanzar(f.DataGridView3, "CellClick", New DataGridViewCellEventArgs(1, 0))
        ' No answer is queued, so the password prompt returns blank and is refused.
        Programa.Lanzar(f.DataGridView3, "CellClick", New DataGridViewCellEventArgs(2, 0))
        Assert.Equal("Error en el dato ingresado | Error, no puede dejar la contraseña en blanco", Programa.Vistos())
        ' Both refusals leave Juan exactly as he was inserted.
        Assert.Equal("Juan|j|2", Programa.Valor("select Usuario || '|' || Contraseña || '|' || Perfil from Usuarios where Usuario = 'Juan'"))
    End Sub
End Class
