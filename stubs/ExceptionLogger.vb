' Stand-in for the error-report component (OBTEREL_Exceptions) that frmError calls with
' SendError, written from the add-in's calls only (not a copy of the real product). Instead of
' sending the report it appends it, exactly as given, as one line to
' %LOCALAPPDATA%\OBTEREL Tools\Error Reports.log, creating the folder when needed.
Imports System.IO

Namespace OBTEREL_Exceptions

    Public Class ExceptionLogger
        Public Shared Sub SendError(ByVal strInfoString As String)
            Dim folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "OBTEREL Tools")
            Directory.CreateDirectory(folder)
            File.AppendAllText(Path.Combine(folder, "Error Reports.log"), strInfoString & Environment.NewLine)
        End Sub
    End Class

End Namespace
