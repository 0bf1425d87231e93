' Stand-in for SAP Crystal Reports (CrystalDecisions.*), a report renderer that cannot be had here.
' Only the members CrystalReport1/2.Designer.vb, Reporte and InfVenta call. A report keeps the data
' source and the parameter values it is given; the viewer shows them as they are: the rows in a
' grid and the parameters in a list beside it. The .rpt layouts are not in the files, so nothing
' is laid out: ResourceName and the sections stay unused.

Namespace Global.CrystalDecisions.Shared
    Public Interface IParameterField
        ReadOnly Property Name As String
        Property CurrentValue As Object
    End Interface

    Public Class ExportOptions
    End Class

    Public Class RequestContext
    End Class
End Namespace

Namespace Global.CrystalDecisions.CrystalReports.Engine
    Public Class Section
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections As New List(Of Section)
    End Class

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New List(Of Global.CrystalDecisions.Shared.IParameterField)
    End Class

    Friend Class ParameterField
        Implements Global.CrystalDecisions.Shared.IParameterField
        Public ReadOnly Property Name As String Implements Global.CrystalDecisions.Shared.IParameterField.Name
        Public Property CurrentValue As Object Implements Global.CrystalDecisions.Shared.IParameterField.CurrentValue
        Sub New(nombre As String)
            Name = nombre
        End Sub
    End Class

    Public Class ReportDocument
        Inherits System.ComponentModel.Component
        Public ReadOnly Property ReportDefinition As New ReportDefinition
        Public ReadOnly Property DataDefinition As New DataDefinition
        ''' <summary>The rows the report shows.</summary>
        Public Property DataSource As DataTable

        Public Sub SetDataSource(tabla As DataTable)
            DataSource = tabla
        End Sub

        ''' <summary>Sets the named parameter, adding it on first use.</summary>
        Public Sub SetParameterValue(nombre As String, valor As Object)
            Dim campo = DataDefinition.ParameterFields.FirstOrDefault(Function(p) String.Equals(p.Name, nombre, StringComparison.OrdinalIgnoreCase))
            If campo Is Nothing Then
                campo = New ParameterField(nombre)
                DataDefinition.ParameterFields.Add(campo)
            End If
            campo.CurrentValue = valor
        End Sub
    End Class

    Public Class ReportClass
        Inherits ReportDocument
        Public Overridable Property ResourceName As String
        Public Overridable Property NewGenerator As Boolean
        Public Overridable Property FullResourceName As String
    End Class
End Namespace

Namespace Global.CrystalDecisions.ReportSource
    Public Interface ICachedReport
        Property IsCacheable As Boolean
        Property ShareDBLogonInfo As Boolean
        Property CacheTimeOut As TimeSpan
        Function CreateReport() As Global.CrystalDecisions.CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(request As Global.CrystalDecisions.Shared.RequestContext) As String
    End Interface

    Public NotInheritable Class CachedReportConstants
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromHours(6)
    End Class
End Namespace

Namespace Global.CrystalDecisions.Windows.Forms
    ''' <summary>Shows a report's rows in a grid and its parameters ("name: value") beside them.</summary>
    Public Class CrystalReportViewer
        Inherits UserControl
        Public Property ActiveViewIndex As Integer
        Friend ReadOnly Filas As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
        Friend ReadOnly Parametros As New ListBox With {.Dock = DockStyle.Right, .Width = 200}
        Private fuente As Object

        Sub New()
            Controls.Add(Filas)
            Controls.Add(Parametros)
        End Sub

        Public Property ReportSource As Object
            Get
                Return fuente
            End Get
            Set(value As Object)
                fuente = value
                Dim informe = TryCast(value, Global.CrystalDecisions.CrystalReports.Engine.ReportDocument)
                Filas.DataSource = informe?.DataSource
                Parametros.Items.Clear()
                If informe Is Nothing Then Exit Property
                For Each p In informe.DataDefinition.ParameterFields
                    Parametros.Items.Add(p.Name & ": " & Convert.ToString(p.CurrentValue))
                Next
            End Set
        End Property
    End Class
End Namespace
