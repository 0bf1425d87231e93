<Collection("Programa")>
Public Class VentanaPrincipal

    ''' <summary>Each menu item opens its screen as a child of the main window, with its resources.</summary>
    <Fact>
    Sub ElMenuAbreCadaPantalla()
        Programa.NuevaBase()
        Dim principal = Programa.Entrar()
        Dim items = Programa.Ui(Function() principal.MenuStrip.Items.OfType(Of ToolStripMenuItem) _
            .SelectMany(Function(m) m.DropDownItems.OfType(Of ToolStripMenuItem)).ToList())
        For Each item In items
            If item Is principal.ActualizarSistemaMenuItem OrElse item Is principal.CierreZMenuItem Then Continue For ' CierreZ closes itself in its Load
            Dim abiertas = Programa.Ui(Function() principal.MdiChildren.Length)
            Programa.Ui(Sub() item.PerformClick())
            Assert.True(Programa.Ui(Function() principal.MdiChildren.Length) > abiertas, item.Name)
        Next
    End Sub
End Class
