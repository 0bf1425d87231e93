' Loads a named .xml file, or one under Templates, from the application's startup folder into the
' given XmlDocument.
Imports System.Xml
Imports System.IO


Public Class XMLLoader
    Public Shared Sub load(ByVal doc As XmlDocument, ByVal file As String)
        doc.Load(Path.GetFullPath(Application.StartupPath & "\" & file & ".xml"))
    End Sub
    Public Shared Sub loadTemplate(ByVal doc As XmlDocument, ByVal file As String)
        load(doc, "Templates\" & file)
    End Sub
End Class
