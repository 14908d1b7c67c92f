''' <summary>
''' The host's part, as Microsoft Project and its add-in loader play it: opens a schedule in the
''' Project stand-in, marks Milestones Professional installed (the registry keys its installer
''' makes), creates the add-in's AddinModule and presses its Critical Path button.
''' </summary>
Module Host
    Sub Main(ByVal args() As String)
        Dim oProject As New Microsoft.Office.Interop.MSProject.Application
        oProject.FileOpen(If(args.Length > 0, args(0), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SampleSchedule.txt")))
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Classes\Milestones")
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Classes\.mlj")

        Dim oAddin As New CriticalPath2020.AddinModule(oProject)
        Try
            oAddin.CriticalPathButton_Click()
        Catch ex As Exception
            ' A host reports what its add-in's button raises and carries on.
            Console.WriteLine("The add-in raised: " & ex.Message)
        End Try
    End Sub
End Module
