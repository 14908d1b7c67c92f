Public Class MainWindowTests

    <Fact>
    Public Sub LoadFillsTheWindowFromTheProfile()
        Using oHost As New TestHost
            oHost.SetRunProfile()
            oHost.InstallMilestones()
            objProject.Find("Unique ID", "equals", "6")
            oHost.ShowMain()
            Assert.Equal("Default Profile", oMainForm.cbProfile.Text)
            Assert.Equal("CriticalPath", oMainForm.cbTemplate.Text)
            Assert.Equal(4, oMainForm.cbTemplate.Items.Count)
            Assert.Equal("2", oMainForm.cbPaths.Text)
            Assert.Equal("Settings Default", oMainForm.cbEventType.Text)
            Assert.Equal("EV-1", oMainForm.txtMilestoneID.Text)
            Assert.Equal(oHost.Folder, sSaveLocation)
            Assert.Empty(oHost.Messages)
            oMainForm.Close()
        End Using
    End Sub

End Class
