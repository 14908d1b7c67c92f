''' <summary>
''' Checks that the main window, opened through the host after the profile and registry have been
''' set up, fills its controls from the working profile and the open schedule. Its Load reports each
''' condition that blocks a run, in a fixed order, and leaves Run disabled. It also checks that the
''' same check is made again when Run is pressed.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub LoadFillsTheWindowFromTheProfile()
        Using oHost As New TestHost
            oHost.SetRunProfile()
            oHost.InstallMilestones()
            ' Selects the task with Unique ID 6 in the schedule before the window loads.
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

    <Fact>
    Public Sub LoadSaysWhatStopsARun()
        Using oHost As New TestHost
            oHost.SetRunProfile()
            objProject.ViewApply("Resource Sheet")
            Dim frm = oHost.ShowMain()
            ' Both problems are reported during Load, the view check first, and Run stays
            ' disabled.
            Assert.Equal({"A Task based view must be applied/selected in order for this tool to run",
                          "Milestones Professional was not detected. Milestones Professional must be installed to create charts."}, oHost.Messages)
            Assert.False(frm.btnRun.Enabled)
            frm.Close()

            ' A Milestones without a chart file type is too old.
            Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Classes\Milestones").Close()
            objProject.ViewApply("Gantt Chart")
            frm = oHost.ShowMain()
            Assert.Equal("Milestones Professional vesrion 2008 or later is required.", oHost.Messages.Last())
            ' Pressing Run repeats the version check and reports it again.
            frm.btnRun.PerformClick()
            Assert.Equal("Milestones Professional version 2008 or later is required.", oHost.Messages.Last())
            frm.Close()
        End Using
    End Sub

End Class
