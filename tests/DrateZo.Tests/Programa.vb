Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs the program's forms on one UI thread with a message loop, as the program does, and closes
''' the modal message boxes it opens (MsgBox, MessageBox.Show, InputBox), keeping their texts.
''' Each test starts from a fresh database made from src/Datos.sql, in the test's own folder.
''' </summary>
Public NotInheritable Class Programa
    Private Shared ancla As Control
    ''' <summary>Texts of the message boxes closed so far.</summary>
    Public Shared ReadOnly Mensajes As New List(Of String)
    ''' <summary>Answers typed into the next InputBoxes; an empty queue cancels them.</summary>
    Public Shared ReadOnly Respuestas As New Queue(Of String)
    ''' <summary>The button pressed on message boxes that ask (Yes/No).</summary>
    Public Shared Boton As DialogResult = DialogResult.Yes

    ''' <summary>Starts the UI thread on first use (not in a static constructor: the thread itself
    ''' touches this class's fields).</summary>
    Private Shared Sub Arrancar()
        If ancla IsNot Nothing Then Exit Sub
        ' The shop's regional settings, as LoginForm1 sets them: its Async Load loses the change at its
        ' first Await, so the machine's culture is what the program runs in.
        Dim cultura As New Globalization.CultureInfo("es-ES")
        cultura.DateTimeFormat.ShortDatePattern = "dd/MM/yyyy"
        Globalization.CultureInfo.DefaultThreadCurrentCulture = cultura
        Dim listo As New ManualResetEvent(False)
        Dim hilo As New Thread(Sub()
                                   ancla = New Control
                                   Dim asa = ancla.Handle
                                   Dim reloj As New System.Windows.Forms.Timer With {.Interval = 100}
                                   AddHandler reloj.Tick, AddressOf CerrarDialogos
                                   reloj.Start()
                                   listo.Set()
                                   Application.Run()
                               End Sub)
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.IsBackground = True
        hilo.Start()
        listo.WaitOne()
    End Sub

    Public Shared Function Ui(Of T)(f As Func(Of T)) As T
        Arrancar()
        Return CType(ancla.Invoke(f), T)
    End Function

    Public Shared Sub Ui(a As Action)
        Arrancar()
        ancla.Invoke(a)
    End Sub

    ''' <summary>Waits, with the UI thread running, until the condition holds.</summary>
    Public Shared Function Esperar(condicion As Func(Of Boolean), Optional segundos As Integer = 30) As Boolean
        Dim fin = Date.Now.AddSeconds(segundos)
        Do
            If Ui(condicion) Then Return True
            Thread.Sleep(50)
        Loop Until Date.Now > fin
        Return False
    End Function

    Private Shared Sub CerrarDialogos(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            Dim botones = f.Controls.OfType(Of Button).Count()
            If f.GetType().Name = "MessageBoxForm" Then
                SyncLock Mensajes
                    Mensajes.Add(CStr(Campo(f, "msgbox_text")))
                End SyncLock
                f.DialogResult = If(botones = 1, DialogResult.OK, Boton)
                f.Close()
            ElseIf f.GetType() Is GetType(Form) AndAlso f.Controls.OfType(Of TextBox).Any() Then
                ' Mono's InputBox is a plain Form with a TextBox, OK and Cancel.
                If Respuestas.Count > 0 Then
                    f.Controls.OfType(Of TextBox).First().Text = Respuestas.Dequeue()
                    f.DialogResult = DialogResult.OK
                Else
                    f.DialogResult = DialogResult.Cancel
                End If
                f.Close()
            ElseIf f.GetType().Name = "DialogForm" AndAlso TypeOf Campo(f, "owner") Is FileDialog Then
                ' Mono's file dialogs are forms too: the name in Archivo is typed and confirmed.
                Dim d = Campo(f, "owner")
                Dim c = Function(n As String) GetType(FileDialog).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d)
                CType(c("fileNameComboBox"), ComboBox).Text = Archivo
                CType(c(If(Archivo Is Nothing, "cancelButton", "openSaveButton")), Button).PerformClick()
            End If
        Next
    End Sub

    Private Shared Function Campo(o As Object, nombre As String) As Object
        Return o.GetType().GetField(nombre, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o)
    End Function

    ''' <summary>Texts of the boxes closed since the last call.</summary>
    Public Shared Function Vistos() As String
        SyncLock Mensajes
            Dim texto = String.Join(" | ", Mensajes)
            Mensajes.Clear()
            Return texto
        End SyncLock
    End Function

    ''' <summary>A fresh database from the schema that ships with the program, in the current folder
    ''' where the program looks.</summary>
    Public Shared Sub NuevaBase()
        ' Dialogs left open by the last test close innermost first: each one's loop must end before the next.
        Esperar(Function()
                    Dim abiertos = Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                    abiertos.LastOrDefault()?.Close()
                    Return abiertos.Count = 0
                End Function, 10)
        Ui(Sub()
               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                   f.Close()
               Next
               Funcionesbd.Conn.Close()
           End Sub)
        Mono.Data.Sqlite.SqliteConnection.ClearAllPools()
        File.Delete("Datos.accdb")
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=Datos.accdb")
            cn.Open()
            Using c = cn.CreateCommand()
                c.CommandText = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Datos.sql"))
                c.ExecuteNonQuery()
            End Using
        End Using
        Archivo = Nothing
        Vistos()
    End Sub

    ''' <summary>Runs SQL on the test database directly, to set up or check data.</summary>
    Public Shared Function Consulta(sql As String) As DataTable
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=Datos.accdb")
            Dim t As New DataTable
            Using a As New Mono.Data.Sqlite.SqliteDataAdapter(sql, cn)
                a.Fill(t)
            End Using
            Return t
        End Using
    End Function

    Public Shared Function Valor(sql As String) As String
        Dim t = Consulta(sql)
        Return If(t.Rows.Count = 0, Nothing, t.Rows(0)(0).ToString())
    End Function

    ''' <summary>The connection LoginForm1's Load makes (no config.txt: Datos.accdb).</summary>
    Public Shared Function Conexion() As Object
        ' The program's own OleDbConnection (its stand-in), not System.Data's.
        Return Activator.CreateInstance(Funcionesbd.Conn.GetType(), String.Format("Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Jet OLEDB:Database Password=<DB_PASSWORD>", "Datos.accdb"))
    End Function

    ''' <summary>Behind the licence check: opens the main window as LoginForm1 does after a good
    ''' login (Conn as its Load makes it; user, level, licence and Web as OK sets them).</summary>
    Public Shared Function Entrar(Optional usuario As String = "Admin") As MDIParent1
        Dim perfil = Valor("select Perfil from Usuarios where Usuario = '" & usuario & "'")
        Dim parametros = Consulta("select Licencia, Web from Parametros").Rows(0)
        Return Ui(Function()
                      Funcionesbd.Conn = Conexion()
                      Dim principal = Global.DrateZo.My.MyProject.Forms.MDIParent1
                      principal.Show()
                      principal.Usuario.Text = usuario
                      principal.NivelAcceso.Text = perfil
                      principal.Licencia.Text = parametros("Licencia").ToString()
                      principal.Web = parametros("Web").ToString()
                      Return principal
                  End Function)
    End Function

    ''' <summary>Opens a screen from the main window's menu and returns it.</summary>
    Public Shared Function Abrir(Of T As Form)(principal As MDIParent1, item As Func(Of MDIParent1, ToolStripMenuItem)) As T
        Return Ui(Function()
                      item(principal).PerformClick()
                      Return principal.MdiChildren.OfType(Of T).Last()
                  End Function)
    End Function

    ''' <summary>The full path typed into the next Open/Save file dialogs; Nothing cancels them.</summary>
    Public Shared Archivo As String

    ''' <summary>Raises a control's event as the user would (e.g. "KeyPress", "CellClick"), through its On... method.</summary>
    Public Shared Sub Lanzar(c As Control, evento As String, e As EventArgs)
        Ui(Sub() c.GetType().GetMethod("On" & evento, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e}))
    End Sub
End Class
