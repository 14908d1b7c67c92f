''' <summary>
''' Attaches the shared objProject to a running Microsoft Project instance when it is unset, checks
''' past profiles, shows the splash form modally, then releases and clears objProject.
''' </summary>
Public Class CriticalPath
    Public AppInstance As Object

    Sub New()
    End Sub
    Public Sub Show()
        Dim frmSplash As New frmSplash
        If objProject Is Nothing Then
            objProject = Runtime.InteropServices.Marshal.GetActiveObject("MSProject.Application")
        End If
        RegistryManip.CheckForPastProfs()
        frmSplash.ShowDialog()
        frmSplash.Dispose()
        If objProject IsNot Nothing Then
            Runtime.InteropServices.Marshal.ReleaseComObject(objProject)
            objProject = Nothing
        End If
    End Sub

End Class
