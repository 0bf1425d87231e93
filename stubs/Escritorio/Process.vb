' Stands in for the desktop's file association (Windows' shell open), which Mono 6.8 cannot reach:
' its Process.Start of a document throws even with a handler installed. A class Process in the
' program's root namespace, found before the imported System.Diagnostics, with the members the
' code calls: a document is handed to the desktop's opener, xdg-open (Debian's xdg-utils), started
' directly; a ProcessStartInfo goes to System.Diagnostics.Process unchanged.
Friend NotInheritable Class Process

    ' The code builds its paths with backslashes (MONO_IOMAP maps them inside Mono); the opener
    ' gets the path as the file system spells it.
    Public Shared Function Start(fileName As String) As System.Diagnostics.Process
        Dim psi As New ProcessStartInfo("xdg-open") With {.UseShellExecute = False}
        psi.Arguments = """" & fileName.Replace("\"c, IO.Path.DirectorySeparatorChar) & """"
        Return System.Diagnostics.Process.Start(psi)
    End Function

    Public Shared Function Start(startInfo As ProcessStartInfo) As System.Diagnostics.Process
        Return System.Diagnostics.Process.Start(startInfo)
    End Function
End Class
