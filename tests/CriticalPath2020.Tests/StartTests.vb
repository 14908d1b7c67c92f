Imports Microsoft.Win32

Public Class StartTests

    ''' <summary>
    ''' The host's button runs CriticalPath.Show, which ends by releasing the Project object as a
    ''' COM object; the Project stand-in is none, so that last step raises, as the host reports.
    ''' </summary>
    Private Shared Sub PressButton(ByVal oAddin As AddinModule)
        Dim ex = Record.Exception(Sub() oAddin.CriticalPathButton_Click())
        Assert.True(ex Is Nothing OrElse TypeOf ex Is ArgumentException, CStr(ex?.ToString))
    End Sub

    <Fact>
    Public Sub ButtonShowsTheSplashMakesTheKeysAndStopsAtTheLicence()
        Using oHost As New TestHost
            Dim sVersion As String = ""
            Dim oSchedule = objProject
            oHost.OnForm(Of frmSplash)(Sub(f) sVersion = f.lblVersion.Text & " " & f.lblCopyright.Text)

            ' No schedule open: the splash says so and closes.
            PressButton(New AddinModule(New Microsoft.Office.Interop.MSProject.Application))
            Assert.Equal({"No Microsoft Project File Loaded. Closing Application"}, oHost.Messages)

            ' A 2016 profile is copied into the 2020 keys made on the first start.
            Registry.CurrentUser.DeleteSubKeyTree("Software\OBTEREL\CriticalPath2020")
            Using oOld = Registry.CurrentUser.CreateSubKey("Software\OBTEREL\CriticalPath\Profiles\Site A")
                oOld.SetValue("optMD", "1")
                oOld.SetValue("cbEmptyField", "Text12")
            End Using
            PressButton(New AddinModule(oSchedule))

            Dim v = GetType(AddinModule).Assembly.GetName().Version
            Assert.Equal("Version " & v.Major & "." & v.Minor & "." & v.Revision & " © " & Now.Year & " OBTEREL - All Rights Reserved.", sVersion)
            Assert.NotNull(Registry.CurrentUser.OpenSubKey("Software\OBTEREL\CriticalPath2020\Profiles\Default Profile"))
            Assert.Equal("True", RegistryManip.GetRegSetting("Profiles\Site A", "optMD"))
            Assert.Equal("Text12", RegistryManip.GetRegSetting("Profiles\Site A", "cbEmptyField"))
            ' The licence stand-in refuses, so the main window never opens.
            Assert.Equal({"frmSplash", "frmSplash"}, oHost.FormsShown)
            Assert.Equal(1, oHost.Messages.Count)
        End Using
    End Sub

End Class
