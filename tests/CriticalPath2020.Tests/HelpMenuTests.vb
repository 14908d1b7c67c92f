Imports System.IO

Public Class HelpMenuTests

    <Fact>
    Public Sub AboutShowsTheVersionAndLinksAndDocumentationSaysWhereItIsExpected()
        ' The host's timer catches each form as it opens. The About handler registered below runs
        ' inside that form's own message loop, so the About click returns only after the handler
        ' has read the labels and closed the box.
        Using oHost As New TestHost
            oHost.InstallMilestones()
            Dim oAddin As New AddinModule(objProject)
            Dim frm = oHost.ShowMain()
            Dim sVersion As String = Nothing
            Dim sLinks As String() = Nothing
            oHost.OnForm(Of frmAbout)(
                Sub(f)
                    sVersion = f.lblVersion.Text
                    ' Each link label is read twice, once for its caption and once for the
                    ' LinkData of its first link, so both what is shown and where it leads are
                    ' checked.
                    sLinks = {f.lnklblEmail.Text, CStr(f.lnklblEmail.Links(0).LinkData), f.lnklblWeb.Text, CStr(f.lnklblWeb.Links(0).LinkData)}
                    f.Close()
                End Sub)
            frm.AboutToolStripMenuItem.PerformClick()
            Dim v = GetType(frmAbout).Assembly.GetName().Version
            Assert.Equal(v.Major & "." & v.Minor & "." & v.Revision, sVersion)
            Assert.Equal({"support@obterel.example", "mailto:support@obterel.example", "www.obterel.example", "www.obterel.example"}, sLinks)

            ' No help PDF sits beside the add-in assembly, so this click only reports the path it
            ' expected, and that is the one message recorded.
            frm.DocumentationToolStripMenuItem.PerformClick()
            Assert.Equal({"Could not find the offline help documentation installed on your computer. The tool expects the file to be installed here:" & vbCrLf & vbCrLf &
                          Path.Combine(Path.GetDirectoryName(GetType(AddinModule).Assembly.Location), "Critical Path 2020 Help Documentation.pdf")}, oHost.Messages)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DownloadUpdateIsOfferedOnlyWhenAnUpdatePageIsKnown()
        Using oHost As New TestHost
            oHost.InstallMilestones()
            Dim frm = oHost.ShowMain()
            Assert.False(frm.DownloadUpdateToolStripMenuItem.Enabled)
            frm.Close()

            ' The option is stored before the window is reopened, which shows the item's state is
            ' decided when the main window loads.
            RegistryManip.SaveRegSetting("Options", "UpdatePage", "critical-path-2020")
            frm = oHost.ShowMain()
            Assert.True(frm.DownloadUpdateToolStripMenuItem.Enabled)
            ' The queued No answers the download prompt, so the click stops after asking.
            oHost.Answers.Enqueue(DialogResult.No)
            frm.DownloadUpdateToolStripMenuItem.PerformClick()
            Assert.Equal({"An update for your product is available for download." & vbCrLf & vbCrLf & "Would you like to visit the download website now?"}, oHost.Messages)
            frm.Close()
        End Using
    End Sub

End Class
