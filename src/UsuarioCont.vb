''' <summary>
''' A password-change dialog for the user shown in MDIParent1.Usuario. On OK, it first requires both
''' new-password boxes to match, then reads that user's row from Usuarios and compares the stored
''' Contraseña with the typed current password. Only when both checks pass does it build an UPDATE
''' into SQL and call Conectarse.
''' </summary>
Public Class UsuarioCont

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        If NuevaPass1.Text = NuevaPass2.Text Then
            Dim C As New OleDb.OleDbDataAdapter("Select * from Usuarios where Usuario = ?", Funcionesbd.Conn)
            ' OleDb placeholders are positional, so this one value binds to the single ? above.
            C.SelectCommand.Parameters.AddWithValue("?", MDIParent1.Usuario.Text)
            Dim DS As New DataSet
            DS.Tables.Add("Tabla")
            C.Fill(DS.Tables("Tabla"))
            ' When no row matches the user, the handler ends silently with no message.
            If DS.Tables("Tabla").Rows.Count > 0 Then
                If PassActual.Text = DS.Tables("Tabla").Rows(0).Item("Contraseña").ToString Then
                    SQL = "UPDATE Usuarios SET "
                    ' Doubling quotes keeps a quote in the password from ending the literal: O'k
                    ' becomes 'O''k'.
                    SQL &= "Contraseña = '" & NuevaPass1.Text.Replace("'", "''") & "' "
                    SQL &= "WHERE Usuario ='" & MDIParent1.Usuario.Text.Replace("'", "''") & "'"
                    Conectarse()
                    MsgBox("La contraseña se actualizó correctamente")
                    Me.Close()
                Else
                    MsgBox("Error en la contraseña Actual")
                End If
            End If
        Else
            MsgBox("La nueva contraseña no coinciden entre si", , "Error")
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub UsuarioCont_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NuevaPass1.Text = ""
        NuevaPass2.Text = ""
        PassActual.Text = ""
        PassActual.Select()
    End Sub
End Class
