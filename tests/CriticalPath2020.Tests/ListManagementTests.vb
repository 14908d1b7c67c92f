Imports System.IO

Public Class ListManagementTests

    <Fact>
    Public Sub ListsMadeInListManagementAreSavedAndOfferedByTheMainWindow()
        Using oHost As New TestHost
            oHost.SetRunProfile()
            oHost.InstallMilestones()
            ' Creates a filter named Events in the schedule so the list form's filter combo has an
            ' entry to choose.
            objProject.FilterEdit("Events", Create:=True, FieldName:="Text1", Test:="does not equal", Value:="")
            Dim frmMain = oHost.ShowMain()
            ' The whole session runs inside the list form's message loop. Each answer must be
            ' queued before the click that raises its dialog, because the host hands out answers
            ' in queue order.
            oHost.OnForm(Of frmListMgmt)(Sub(f)
                f.radbtnUID.PerformClick()
                f.txtUID.Text = "6"
                f.btnAdd.PerformClick()
                f.txtUID.Text = "8"
                f.btnAdd.PerformClick()
                ' Creating a new list while the UID list is unsaved first asks to save it, which
                ' takes the Yes, and then asks for a name, which takes the text.
                oHost.Answers.Enqueue(DialogResult.Yes)
                oHost.Answers.Enqueue("Event filter")
                f.CreateNewListToolStripMenuItem.PerformClick()
                f.radbtnFilter.PerformClick()
                f.cbFilters.SelectedIndex = f.cbFilters.FindStringExact("Events")
                ' This Yes answers the save prompt the form raises as it closes.
                oHost.Answers.Enqueue(DialogResult.Yes)
                f.Close()
            End Sub)

            frmMain.ManageListsToolStripMenuItem.PerformClick()

            Assert.Equal({"You have unsaved changes in your current list. Would you like to save now?",
                          "Please enter the name for the new list:",
                          "Do you want to save your changes before exiting?"}, oHost.Messages)
            ' Each list is one line of name, kind and data joined by "|", with UIDs comma-joined
            ' in the order they were added: adding 6 then 8 gives "6,8".
            Assert.Equal({"DefaultList|UID|6,8", "Event filter|FILTER|Events"}, ListLines(oHost))
            ' "Not Applicable" leads the combo, followed by the saved lists in file order; the
            ' list created last becomes the selection and is stored as LastListSelected.
            Assert.Equal({"Not Applicable", "DefaultList", "Event filter"}, frmMain.cbLists.Items.Cast(Of String)())
            Assert.Equal("Event filter", frmMain.cbLists.Text)
            Assert.Equal("Event filter", GetSetting("CriticalPath2020", "Profiles\Default Profile", "LastListSelected"))
            Assert.False(frmMain.txtMilestoneID.Enabled)
            frmMain.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AddRefusesBadAndDuplicateUIDsAndRemoveTakesThemOut()
        Using oHost As New TestHost
            ' The form is opened without the main window and still loads the default profile's
            ' lists, because the host's constructor set the working profile.
            Dim frm As New frmListMgmt
            frm.Show()
            Application.DoEvents()
            frm.radbtnUID.PerformClick()

            ' "abc" and "99" are both refused as invalid and the second "6" as a duplicate, so
            ' only 6, 8 and 1 remain, in the order added.
            For Each sUID In {"abc", "99", "6", "6", "8", "1"}
                frm.txtUID.Text = sUID
                frm.btnAdd.PerformClick()
            Next
            Assert.Equal({"Please enter a valid UID", "Please enter a valid UID", "This UID is already in the list."}, oHost.Messages)
            Assert.Equal({"6", "8", "1"}, Rows(frm))
            ' The third column holds the task name read from the open schedule for that UID.
            Assert.Equal("Building weathertight", frm.lvUIDDisplay.Items(0).SubItems(2).Text)

            ' Removing the first and third rows leaves only 8, and the save writes that single
            ' UID.
            frm.lvUIDDisplay.Items(0).Selected = True
            frm.lvUIDDisplay.Items(2).Selected = True
            frm.btnRemoveSel.PerformClick()
            frm.SaveToolStripMenuItem.PerformClick()
            Assert.Equal({"8"}, Rows(frm))
            Assert.Equal({"DefaultList|UID|8"}, ListLines(oHost))

            frm.btnRemoveAll.PerformClick()
            Assert.Empty(Rows(frm))
            ' Saving an empty list asks whether to delete it; No leaves the file as it was, even
            ' though the form now shows no rows.
            oHost.Answers.Enqueue(DialogResult.No)
            frm.SaveToolStripMenuItem.PerformClick()
            Assert.Equal("Saving a blank list will delete it. Do you want to delete this list?", oHost.Messages.Last())
            Assert.Equal({"DefaultList|UID|8"}, ListLines(oHost))
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AUidAddedToASavedListIsOfferedForSavingOnClose()
        Using oHost As New TestHost("Checks.txt")
            Directory.CreateDirectory(Path.GetDirectoryName(ListFile(oHost)))
            ' Written before the form opens, so the form loads "Crit" as its current UID list and
            ' the add below appends 2 after 12.
            File.WriteAllText(ListFile(oHost), "Crit|UID|12")
            Dim frm As New frmListMgmt
            frm.Show()
            Application.DoEvents()
            frm.txtUID.Text = "2"
            frm.btnAdd.PerformClick()
            oHost.Answers.Enqueue(DialogResult.Yes)
            frm.Close()
            Assert.Equal({"Do you want to save your changes before exiting?"}, oHost.Messages)
            Assert.Equal({"Crit|UID|12,2"}, ListLines(oHost))
        End Using
    End Sub

    <Fact>
    Public Sub RenameAndDeleteRewriteTheListFile()
        Using oHost As New TestHost
            Directory.CreateDirectory(Path.GetDirectoryName(ListFile(oHost)))
            File.WriteAllText(ListFile(oHost), "First|UID|6" & vbCrLf & "Second|UID|8")
            Dim frm As New frmListMgmt
            frm.Show()
            Application.DoEvents()

            ' The first rename offers the other list's name and is refused as a duplicate; the
            ' second rename succeeds. Both prompts are recorded.
            oHost.Answers.Enqueue("Second")
            frm.RenameToolStripMenuItem.PerformClick()
            oHost.Answers.Enqueue("Renamed")
            frm.RenameToolStripMenuItem.PerformClick()
            ' The renamed list keeps its place in both the combo and the file.
            Assert.Equal({"Renamed", "Second"}, frm.cbLists.Items.Cast(Of String)())
            Assert.Equal({"Renamed|UID|6", "Second|UID|8"}, ListLines(oHost))

            oHost.Answers.Enqueue(DialogResult.Yes)
            ' Deleting the current list switches the form to the remaining list and shows that
            ' list's rows.
            frm.DeleteToolStripMenuItem.PerformClick()
            Assert.Equal({"Second"}, frm.cbLists.Items.Cast(Of String)())
            Assert.Equal({"8"}, Rows(frm))
            Assert.Equal({"Second|UID|8"}, ListLines(oHost))

            Assert.Equal({"Please enter the new name for this list:",
                          "A list with this name already exists in the current profile. Please change that list's name or choose another.",
                          "Please enter the new name for this list:",
                          "Are you sure you want to permanently delete the List [Renamed] associated with Settings Profile [Default Profile] from the Critical Path tool?"}, oHost.Messages)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SwitchingProfileSavesTheListsOfTheProfileLeft()
        Using oHost As New TestHost
            ' A second profile key gives the profile combo the entry "north".
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\OBTEREL\CriticalPath2020\Profiles\north").Close()
            Dim frm As New frmListMgmt
            frm.Show()
            Application.DoEvents()
            frm.radbtnUID.PerformClick()
            frm.txtUID.Text = "6"
            frm.btnAdd.PerformClick()
            oHost.Answers.Enqueue(DialogResult.Yes)
            ' Changing the profile with an unsaved list raises exactly one prompt. Yes writes the
            ' default profile's file before the north profile loads, and north has no lists, so
            ' the view empties.
            frm.cbProfile.SelectedIndex = frm.cbProfile.FindStringExact("north")
            Assert.Equal("You currently have unsaved changes you made to the lists for Settings Profile [Default Profile]. Do you want to save now?", oHost.Messages.Single())
            Assert.Equal({"DefaultList|UID|6"}, ListLines(oHost))
            Assert.Empty(frm.lvUIDDisplay.Items)
            frm.Close()
        End Using
    End Sub

    Private Shared Function ListFile(ByVal oHost As TestHost) As String
        ' One list file is kept per profile, named after the profile, under the host's temporary
        ' folder.
        Return Path.Combine(oHost.Folder, "OBTEREL Tools", "CP Lists", "CP_List_Default Profile.txt")
    End Function

    ''' <summary>The list file's lines, without the blank line a deleted first list leaves.</summary>
    Private Shared Function ListLines(ByVal oHost As TestHost) As String()
        Return File.ReadAllLines(ListFile(oHost)).Where(Function(s) s <> "").ToArray()
    End Function

    Private Shared Function Rows(ByVal frm As frmListMgmt) As String()
        Return frm.lvUIDDisplay.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
    End Function

End Class
