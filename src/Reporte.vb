Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Gma.QrCodeNet.Encoding
Imports Gma.QrCodeNet.Encoding.Windows.Render
Imports System.Drawing.Imaging

''' <summary>
''' Form that hosts a Crystal Reports viewer; both of its load handlers are empty, so nothing is set
''' up when it opens.
''' </summary>
Public Class Reporte
    Private Sub CrystalReportViewer1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalReportViewer1.Load

    End Sub

    Private Sub Reporte_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
