Imports System.IO
Imports Microsoft.Win32

Public Class SettingsTests

    <Fact>
    Public Sub SaveRefusesBadFoldersAndStoresAValidForm()
        Using oHost As New TestHost
            oHost.InstallMilestones()
            oHost.SetProfile("cbMSIDField", "Text1")
            Dim frmMain = oHost.ShowMain()
            Dim sEventBox As String = Nothing, bOpenAfterRefusal As Boolean, sStoredAfterRefusal As String = Nothing
            ' Both saves happen while the Settings form is open. That lets the test see that the
            ' refused save leaves the form open and the stored template folder unchanged before
            ' the valid save.
            oHost.OnForm(Of frmSettings)(Sub(f)
                ' Read before any change: the stored Text1 is shown with its "(Event Code)" label.
                sEventBox = f.cbMSIDField.Text
                f.txtTemplateLoc.Text = oHost.Folder
                ' The temporary folder lacks the two MTP templates and the save folder does not
                ' exist. The first save therefore fails on both checks, template first.
                f.txtSaveLoc.Text = Path.Combine(oHost.Folder, "missing")
                f.cbEmptyField.SelectedIndex = f.cbEmptyField.FindStringExact("Text20")
                f.cbTargetField.SelectedIndex = f.cbTargetField.FindStringExact("Baseline Start")
                f.cbProgressType.SelectedIndex = f.cbProgressType.FindStringExact("% Complete")
                f.btnSaveSettings.PerformClick()
                bOpenAfterRefusal = f.Visible
                ' Read straight after the refused save; it must not hold the folder that was just
                ' typed.
                sStoredAfterRefusal = RegistryManip.GetRegSetting("Profiles\Default Profile", "fldTemplateLocation")
                f.txtTemplateLoc.Text = oHost.Templates
                f.txtSaveLoc.Text = oHost.Folder
                f.btnSaveSettings.PerformClick()
            End Sub)

            frmMain.SettingsToolStripMenuItem.PerformClick()

            Assert.Equal("Text1 (Event Code)", sEventBox)
            Assert.Equal({"The Milestones Professional Template location entered is not valid or does not contain the necessary supporting template files (CriticalPathDesc.MTP and CriticalPathItemDesc.MTP)",
                          "The save location entered is not valid"}, oHost.Messages)
            Assert.True(bOpenAfterRefusal)
            Assert.NotEqual(oHost.Folder, sStoredAfterRefusal)
            Assert.Equal(oHost.Templates, RegistryManip.GetRegSetting("Profiles\Default Profile", "fldTemplateLocation"))
            Assert.Equal(oHost.Folder, RegistryManip.GetRegSetting("Profiles\Default Profile", "fldSaveLoc"))
            Assert.Equal("Text1", RegistryManip.GetRegSetting("Profiles\Default Profile", "cbMSIDField"))
            Assert.Equal("Baseline Start", RegistryManip.GetRegSetting("Profiles\Default Profile", "cbTargetField"))
            ' A successful save also reloads the shared values the rest of the add-in reads, and
            ' the main window's template choice survives it.
            Assert.Equal(oHost.Templates, sTemplateLocation)
            Assert.Equal("Text20", sEmptyField)
            Assert.Equal("Baseline Start", sTargetField)
            Assert.Equal("CriticalPath", frmMain.cbTemplate.Text)
            frmMain.Close()
        End Using
    End Sub

    <Fact>
    Public Sub EventAndEmptyFieldsMustDifferAndRequiredSettingsBeFilled()
        Using oHost As New TestHost
            oHost.SetRunProfile()
            oHost.InstallMilestones()
            oHost.ShowMain()
            Dim frm As New frmSettings
            frm.Show()
            Application.DoEvents()

            ' Picking the event field as the empty field is refused with a message and clears the
            ' box. The reverse case below behaves the same way.
            frm.cbEmptyField.SelectedIndex = frm.cbEmptyField.FindStringExact("Text1 (Event Code)")
            Assert.Equal("", frm.cbEmptyField.Text)
            frm.cbEmptyField.SelectedIndex = frm.cbEmptyField.FindStringExact("Text20")
            frm.cbMSIDField.SelectedIndex = frm.cbMSIDField.FindStringExact("Text20")
            Assert.Equal("", frm.cbMSIDField.Text)
            ' The event field is now empty, so Save refuses because a required setting is missing,
            ' and the form stays open.
            frm.btnSaveSettings.PerformClick()

            Assert.True(frm.Visible)
            Assert.Equal({"The empty text field specified within your project file cannot be the same as the field used to identifying the major events",
                          "The text field used to identify the major events cannot be the same as the empty field specified within your project file",
                          "All settings within the 'Required Settings' area must be populated."}, oHost.Messages)
            frm.Close()
            oMainForm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ATargetDateTypedDayFirstIsStoredAsTyped()
        Dim oCulture = Threading.Thread.CurrentThread.CurrentCulture
        ' en-GB makes "25/12/2027" parse day-first. The old culture is put back in Finally so
        ' later tests run under their usual culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            Using oHost As New TestHost
                oHost.SetRunProfile()
                Dim frm As New frmSettings
                frm.Show()
                Application.DoEvents()
                frm.cbTargetField.SelectedIndex = frm.cbTargetField.FindStringExact("User Defined Date")
                frm.txtTargetDate.Text = "25/12/2027"
                ' Calling the protected OnLostFocus raises LostFocus, which runs the date box's
                ' leave handling without moving focus.
                GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.txtTargetDate, {EventArgs.Empty})
                frm.btnSaveSettings.PerformClick()

                Assert.Empty(oHost.Messages)
                ' The stored text is parsed under en-GB and must give 25 December, so it was kept
                ' as typed and not reordered month-first.
                Assert.Equal(#12/25/2027#, CDate(sUserDefinedTargetDate))
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oCulture
        End Try
    End Sub

    <Fact>
    Public Sub ProfilesAreCreatedRenamedAndDeletedFromTheMenu()
        Using oHost As New TestHost
            Dim frm As New frmSettings
            frm.Show()
            Application.DoEvents()

            ' Both are refused for the default profile with a message and no input box.
            frm.RenameToolStripMenuItem.PerformClick()
            frm.DeleteToolStripMenuItem.PerformClick()
            oHost.Answers.Enqueue("site a")
            frm.CreateNewProfileToolStripMenuItem.PerformClick()
            Assert.Equal("site a", frm.cbProfile.Text)
            Assert.Equal({"default profile", "site a"}, ProfileKeys())

            ' A new profile named "Default Profile" is refused as a duplicate. The rename then
            ' turns the current "site a" into "site b", and both its key and the combo follow.
            oHost.Answers.Enqueue("Default Profile")
            frm.CreateNewProfileToolStripMenuItem.PerformClick()
            oHost.Answers.Enqueue("site b")
            frm.RenameToolStripMenuItem.PerformClick()
            Assert.Equal("site b", frm.cbProfile.Text)
            Assert.Equal({"default profile", "site b"}, ProfileKeys())

            oHost.Answers.Enqueue(DialogResult.Yes)
            ' Deleting "site b" makes "Default Profile" the working profile and the stored default
            ' again.
            frm.DeleteToolStripMenuItem.PerformClick()
            Assert.Equal({"Default Profile"}, frm.cbProfile.Items.Cast(Of String)())
            Assert.Equal("Default Profile", WorkingProfile.ProfileName)
            Assert.Equal({"default profile"}, ProfileKeys())
            Assert.Equal("Default Profile", RegistryManip.GetRegSetting("Options", "DefaultProfile"))

            Assert.Equal({"Cannot rename the default profile", "Cannot delete the Default Profile.",
                          "Enter desired name for the new profile.", "Enter desired name for the new profile.", "Cannot have duplicate profile names",
                          "Enter the new name for the selected list.", "Are you sure you want to delete profile 'site b'?"}, oHost.Messages)
            ' Exit closes the form and disposes it.
            frm.ExitToolStripMenuItem.PerformClick()
            Assert.True(frm.IsDisposed)
        End Using
    End Sub

    ''' <summary>The profile keys in the registry, lower-cased as Mono's registry gives them.</summary>
    Private Shared Function ProfileKeys() As String()
        Using oKey = Registry.CurrentUser.OpenSubKey("Software\OBTEREL\CriticalPath2020\Profiles")
            Return oKey.GetSubKeyNames().Select(Function(s) s.ToLower()).OrderBy(Function(s) s).ToArray()
        End Using
    End Function

End Class
