Imports System.Data.OleDb
Public Class UsuariosADM

    Private Sub UsuariosADM_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LlenarUsuarios()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the Usuarios table, leaving out the row whose Usuario is 'Admin', so
    ''' that account cannot be changed or deleted here. Each row shows the user in column 0 and the
    ''' profile in column 1, with fixed labels in columns 2 and 3 that serve as click targets.
    ''' </summary>
    Private Sub LlenarUsuarios()
        Dim DS As New DataSet
        Dim DA As New OleDbDataAdapter("Select * from Usuarios where Usuario <> 'Admin'", Conn)
        DS.Tables.Add("Tabla")
        DA.Fill(DS.Tables("Tabla"))
        ' Clearing first makes the reload after a delete rebuild the list rather than append
        ' duplicate rows.
        DataGridView3.Rows.Clear()
        For i As Integer = 0 To DS.Tables("Tabla").Rows.Count - 1
            DataGridView3.Rows.Add()
            DataGridView3.Item(0, DataGridView3.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(i).Item("Usuario").ToString
            DataGridView3.Item(1, DataGridView3.Rows.Count - 1).Value = DS.Tables("Tabla").Rows(i).Item("Perfil").ToString
            DataGridView3.Item(2, DataGridView3.Rows.Count - 1).Value = "Cambiar"
            DataGridView3.Item(3, DataGridView3.Rows.Count - 1).Value = "Eliminar"
        Next
        Conn.Close()
    End Sub

    ''' <summary>
    ''' The clicked column picks the action: 3 deletes, 1 changes the profile and 2 changes the
    ''' password. Header clicks (RowIndex -1) are ignored. The user name in column 0 of the clicked
    ''' row is the key in every statement.
    ''' </summary>
    Private Sub DataGridView3_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView3.CellClick
        If e.RowIndex > -1 Then
            Dim det As String
            If e.ColumnIndex = 3 Then
                det = MsgBox("Esta seguro que quiere eliminar el usuario? Esta operación no se puede deshacer", vbYesNoCancel, "Confirmación")
                ' Only Yes proceeds, so No and Cancel leave the user in place.
                If det = vbYes Then
                    SQL = "Delete from Usuarios"
                    SQL += " Where Usuario = ?"
                    ' OLE DB binds ? markers by position, not by name, so parameters must be added
                    ' in marker order. Clearing before and after keeps stale values off the shared
                    ' command.
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@Usuario", DataGridView3.Item(0, e.RowIndex).Value)
                    Conectarse()
                    cmd.Parameters.Clear()
                    MsgBox("Usuario eliminado correctamente", vbInformation, "Eliminado")
                    LlenarUsuarios()
                End If
            ElseIf e.ColumnIndex = 1 Then
                det = InputBox("Ingrese el Nivel de Acceso 1, 2 o 3", "Cambiar Nivel de Acceso")
                ' Only the exact texts "1", "2" or "3" are accepted. A cancelled input box gives
                ' an empty string and goes to the error message.
                If det = "1" Or det = "2" Or det = "3" Then
                    SQL = "UPDATE Usuarios SET "
                    SQL += "Perfil = ?"
                    SQL += " Where Usuario = ?"
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@Perfil", det)
                    cmd.Parameters.AddWithValue("@Usuario", DataGridView3.Item(0, e.RowIndex).Value)
                    Conectarse()
                    cmd.Parameters.Clear()
                    ' Only the edited cell is refreshed instead of reloading the whole grid.
                    DataGridView3.Item(1, e.RowIndex).Value = det
                    MsgBox("Perfil modificado correctamente", vbInformation, "Perfil")
                Else
                    MsgBox("Error en el dato ingresado")
                End If
            ElseIf e.ColumnIndex = 2 Then
                det = InputBox("Ingrese la nueva contraseña", "Cambiar Contraseña")
                ' Empty input, including a cancelled input box, is rejected, so no blank password
                ' is written.
                If det <> "" Then
                    SQL = "UPDATE Usuarios SET "
                    SQL += "Contraseña = ?"
                    SQL += " Where Usuario = ?"
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@Contrasena", det)
                    cmd.Parameters.AddWithValue("@Usuario", DataGridView3.Item(0, e.RowIndex).Value)
                    Conectarse()
                    cmd.Parameters.Clear()
                    MsgBox("La Contraseña se cambio correctamente")
                Else
                    MsgBox("Error, no puede dejar la contraseña en blanco")
                End If
            End If
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Me.Close()
    End Sub
End Class
