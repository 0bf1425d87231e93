''' <summary>
''' Form hosting a report viewer; neither Load handler runs any code.
''' </summary>
Public Class Reporte

    Private Sub CrystalReportViewer1_Load(sender As Object, e As EventArgs) Handles CrystalReportViewer1.Load

    End Sub

    Private Sub Reporte_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
