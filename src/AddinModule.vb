''' <summary>
''' The add-in's entry, made by the host when it loads the add-in. It hands the host's Project
''' application to the tool, and its Critical Path button opens the tool.
''' </summary>
Public Class AddinModule
    Public Shared CurrentInstance As AddinModule
    Public HostApplication As Microsoft.Office.Interop.MSProject.Application

    Public Sub New(ByVal HostApplication As Microsoft.Office.Interop.MSProject.Application)
        Me.HostApplication = HostApplication
        CurrentInstance = Me
    End Sub

    Public Sub CriticalPathButton_Click()
        Dim oTool As New CriticalPath
        objProject = HostApplication
        oTool.AppInstance = Me
        oTool.Show()
    End Sub
End Class
