Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Win32
Imports OBTERELActCom64
Imports System.IO
Imports MSProject = Microsoft.Office.Interop.MSProject

''' <summary>
''' This dialog edits the working profile and the module-level settings that chart generation reads.
''' </summary>
Public Class frmSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This is the caption for this form's message and input boxes.
    ''' </summary>
    Private Const sApp As String = "Critical Path Settings"

    Private Sub btnBrowse_TemplateLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse_TemplateLoc.Click
        Dim sPath As String
        Dim fsf As New System.Windows.Forms.FolderBrowserDialog()

        fsf.Description = "Choose the folder that contains the Milestones Professional Template files (.MTP):"

        ' If the current location is blank or missing, browsing starts in Program Files.
        If Len(txtTemplateLoc.Text) > 0 Then
            If Directory.Exists(txtTemplateLoc.Text) Then
                fsf.SelectedPath = txtTemplateLoc.Text
            Else
                fsf.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            End If
        Else
            fsf.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        End If

        If fsf.ShowDialog() = DialogResult.OK Then
            sPath = fsf.SelectedPath
            ' An empty selection leaves the current location unchanged.
            If Len(sPath) = 0 Then Exit Sub
            txtTemplateLoc.Text = sPath
        Else
            Exit Sub
        End If
    End Sub
    Private Sub btnBrowse_SaveLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse_SaveLoc.Click
        Dim sPath As String
        Dim fsf As New System.Windows.Forms.FolderBrowserDialog()

        fsf.Description = "Choose the folder to save your Critical Path charts to."

        ' If the current location is blank or missing, browsing starts in the user's Documents
        ' folder.
        If Len(txtSaveLoc.Text) > 0 Then
            If Directory.Exists(txtSaveLoc.Text) Then
                fsf.SelectedPath = txtSaveLoc.Text
            Else
                fsf.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            End If
        Else
            fsf.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        End If

        If fsf.ShowDialog() = DialogResult.OK Then
            sPath = fsf.SelectedPath
            ' An empty selection leaves the current location unchanged.
            If Len(sPath) = 0 Then Exit Sub
            txtSaveLoc.Text = sPath
        Else
            Exit Sub
        End If
    End Sub
    Private Sub cbContractField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbContractField.SelectedIndexChanged
        ' Only "User Defined Date" uses the date box. Any other choice clears it, so an old date
        ' is not saved with another field.
        If cbContractField.Text = "User Defined Date" Then
            txtContractDate.Visible = True
        Else
            txtContractDate.Visible = False
            txtContractDate.Text = ""
        End If
    End Sub
    Private Sub cbEmptyField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEmptyField.SelectedIndexChanged
        ' Empty text field and major event field must differ. A clash resets this box to no
        ' selection, but only after loading has finished.
        If cbEmptyField.Text = cbMSIDField.Text And Not bFromSettingsLoad Then
            ShowMessage("The empty text field specified within your project file cannot be the same as the field used to identifying the major events")
            cbEmptyField.ResetText()
            cbEmptyField.SelectedIndex = -1
        End If
    End Sub
    Private Sub cbMSIDField_ClickSelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMSIDField.SelectedIndexChanged
        ' This is the mirror of the empty-field check; the box just changed is the one cleared.
        If cbEmptyField.Text = cbMSIDField.Text And Not bFromSettingsLoad Then
            ShowMessage("The text field used to identify the major events cannot be the same as the empty field specified within your project file")
            cbMSIDField.ResetText()
            cbMSIDField.SelectedIndex = -1
        End If
    End Sub
    Private Sub cbProgressType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbProgressType.SelectedIndexChanged
        ' The percent-text option applies to every progress method except Status Date.
        If cbProgressType.Text <> "Status Date" Then
            chkPercCompText.Visible = True
        Else
            chkPercCompText.Visible = False
        End If
    End Sub
    Private Sub cbTargetField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTargetField.SelectedIndexChanged
        ' Same rule as the contract date: the typed date is cleared when another field is chosen.
        If cbTargetField.Text = "User Defined Date" Then
            txtTargetDate.Visible = True
        Else
            txtTargetDate.Visible = False
            txtTargetDate.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' True closes the form after a save that passed all checks; the menu Save passes False and
    ''' keeps it open.
    ''' </summary>
    Private Sub btnSaveSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSettings.Click
        SaveFormSettingsToClass(True)
    End Sub
    ''' <summary>
    ''' LoadRoutine fills the fields before LoadProfiles. The install template folder is used only
    ''' when no location is set and that folder holds CriticalPath.MTP.
    ''' </summary>
    Private Sub frmSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sTempPath As String

        Me.Cursor = Cursors.AppStarting

        LoadRoutine()

        LoadProfiles(Me)

        If Len(txtTemplateLoc.Text) = 0 Then
            sTempPath = GetProgFiles() & "\OBTEREL Tools\Critical Path 2020\Templates"
            If Directory.Exists(sTempPath) Then
                If System.IO.File.Exists(sTempPath & "\CriticalPath.MTP") Then txtTemplateLoc.Text = sTempPath
            End If
        End If

        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Checkbox handlers write straight to the module flags, so the flags change before any save.
    ''' </summary>
    Private Sub chkMD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMD.CheckedChanged
        bExportMasterDesc = chkMD.Checked
    End Sub
    Private Sub chkMEFName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMEFName.CheckedChanged
        bSaveAsME = chkMEFName.Checked
    End Sub
    Private Sub chkAutoVert_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoVert.CheckedChanged
        bAutoVert = chkAutoVert.Checked
    End Sub
    Private Sub chkPD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPD.CheckedChanged
        showTogglePDOpts(chkPD.Checked)
    End Sub
    Private Sub chkPercCompText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPercCompText.CheckedChanged
    End Sub
    Private Sub chkTaskMS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTaskMS.CheckedChanged
        bShowAsMS = chkTaskMS.Checked
    End Sub
    ''' <summary>
    ''' The list file is named after WorkingProfile.ProfileName, not the combo box selection.
    ''' </summary>
    Private Sub DeleteProfList()
        Dim sPathandFile As String

        sPathandFile = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) _
                                 & "\OBTEREL Tools\CP Lists\CP_List_" & ClearInvalChars(WorkingProfile.ProfileName, "^") & ".txt"

        If File.Exists(sPathandFile) Then
            Kill(sPathandFile)
        End If
    End Sub
    ''' <summary>
    ''' bFromSettingsLoad stays True while the boxes are filled, so the empty-field and
    ''' major-event-field check does not fire on the values being restored. cbProfile.Text is set
    ''' with bSettingProfile True, so its change handler does not call LoadRoutine again.
    ''' </summary>
    Private Sub LoadRoutine()
10:
20:     On Error GoTo ErrHandler
30:     bFromSettingsLoad = True
40:     Cursor = Cursors.AppStarting
50:     txtTemplateLoc.Text = sTemplateLocation
60:     txtSaveLoc.Text = sSaveLocation
70:     SuspendLayout()
80:     grpboxAdd.SuspendLayout()
90:     grpboxOpt.SuspendLayout()
100:    grpboxReq.SuspendLayout()
110:    cbEmptyField.BeginUpdate()
120:    cbMSIDField.BeginUpdate()
130:    cbTargetField.BeginUpdate()
140:    cbContractField.BeginUpdate()
150:    cbDescPrependField.BeginUpdate()
160:    cbAppendField.BeginUpdate()
170:    cbProgressType.BeginUpdate()
180:    cbCustCol1Field.BeginUpdate()
190:    cbCustCol2Field.BeginUpdate()
200:    PopulateComboBox(cbEmptyField, sEmptyField, "Text", 30)
210:    PopulateComboBox(cbMSIDField, sMSIDField, "Number", 20)
220:    PopulateComboBox(cbMSIDField, sMSIDField, "Text", 30, "", False)
230:    PopulateComboBox(cbTargetField, sTargetField, "Baseline Finish")
240:    PopulateComboBox(cbTargetField, sTargetField, "Baseline", 10, " Finish", False)
250:    PopulateComboBox(cbTargetField, sTargetField, "Baseline Start", 0, "", False)
260:    PopulateComboBox(cbTargetField, sTargetField, "Baseline", 10, " Start", False)
270:    PopulateComboBox(cbTargetField, sTargetField, "Date", 10, "", False)
280:    PopulateComboBox(cbTargetField, sTargetField, "Deadline", 0, "", False)
290:    PopulateComboBox(cbTargetField, sTargetField, "Finish", 10, "", False)
300:    PopulateComboBox(cbTargetField, sTargetField, "Start", 10, "", False)
310:    PopulateComboBox(cbTargetField, sTargetField, "User Defined Date", 0, "", False)
320:    If IsDate(sUserDefinedTargetDate) Then
330:        txtTargetDate.Visible = True
340:        txtTargetDate.Text = sUserDefinedTargetDate
350:    End If
360:    PopulateComboBox(cbContractField, sContractField, "")
370:    PopulateComboBox(cbContractField, sContractField, "Baseline Finish", 0, "", False)
380:    PopulateComboBox(cbContractField, sContractField, "Baseline", 10, " Finish", False)
390:    PopulateComboBox(cbContractField, sContractField, "Baseline Start", 0, "", False)
400:    PopulateComboBox(cbContractField, sContractField, "Baseline", 10, " Start", False)
410:    PopulateComboBox(cbContractField, sContractField, "Date", 10, "", False)
420:    PopulateComboBox(cbContractField, sContractField, "Deadline", 0, "", False)
430:    PopulateComboBox(cbContractField, sContractField, "Finish", 10, "", False)
440:    PopulateComboBox(cbContractField, sContractField, "Start", 10, "", False)
450:    PopulateComboBox(cbContractField, sContractField, "User Defined Date", 0, "", False)
460:    If IsDate(sUserDefinedContractDate) Then
470:        txtContractDate.Visible = True
480:        txtContractDate.Text = sUserDefinedContractDate
490:    End If
500:    txtContractText.Text = sContractText
510:    PopulateComboBox(cbDescPrependField, sDescPrependField, "")
520:    PopulateComboBox(cbDescPrependField, sDescPrependField, "ID", 0, "", False)
530:    PopulateComboBox(cbDescPrependField, sDescPrependField, "Number", 20, "", False)
540:    PopulateComboBox(cbDescPrependField, sDescPrependField, "Text", 30, "", False)
550:    PopulateComboBox(cbDescPrependField, sDescPrependField, "Unique ID", 0, "", False)
560:    PopulateComboBox(cbAppendField, sAppendField, "")
570:    PopulateComboBox(cbAppendField, sAppendField, "ID", 0, "", False)
580:    PopulateComboBox(cbAppendField, sAppendField, "Number", 20, "", False)
590:    PopulateComboBox(cbAppendField, sAppendField, "Text", 30, "", False)
600:    PopulateComboBox(cbAppendField, sAppendField, "Unique ID", 0, "", False)
610:    PopulateComboBox(cbProgressType, sProgressType, "% Complete")
620:    PopulateComboBox(cbProgressType, sProgressType, "Phy % Complete", 0, "", False)
630:    PopulateComboBox(cbProgressType, sProgressType, "Status Date", 0, "", False)
640:    PopulateComboBox(cbProgressType, sProgressType, "Number", 20, "", False)
650:    PopulateComboBox(cbCustCol1Field, sDtlPathCol1Field, "")
660:    PopulateComboBox(cbCustCol1Field, sDtlPathCol1Field, "Number", 20, "", False)
670:    PopulateComboBox(cbCustCol1Field, sDtlPathCol1Field, "Text", 30, "", False)
680:    PopulateComboBox(cbCustCol2Field, sDtlPathCol2Field, "")
690:    PopulateComboBox(cbCustCol2Field, sDtlPathCol2Field, "Number", 20, "", False)
700:    PopulateComboBox(cbCustCol2Field, sDtlPathCol2Field, "Text", 30, "", False)
710:    txtCustCol1Name.Text = sDtlPathCol1Name
720:    txtCustCol2Name.Text = sDtlPathCol2Name
730:    If sProgressType <> "Status Date" And sProgressType <> "" Then
740:        chkPercCompText.Visible = True
750:        If sShowPercCompText <> "Failure" And sShowPercCompText <> "" Then
760:            chkPercCompText.Checked = sShowPercCompText
770:        Else
780:            chkPercCompText.Checked = False
790:        End If
800:    Else
810:        chkPercCompText.Visible = False
820:    End If
830:    chkMEFName.Checked = bSaveAsME
840:    chkTaskMS.Checked = bShowAsMS
850:    chkMD.Checked = bExportMasterDesc
860:    chkPD.Checked = bExportPaths
870:    showTogglePDOpts(bExportPaths)
880:    chkAutoVert.Checked = bAutoVert
890:    bSettingProfile = True
900:    cbProfile.Text = WorkingProfile.ProfileName
910:    bSettingProfile = False
920:    cbDefaultPaths.Text = WorkingProfile.cbDefaultPaths
930:    If IsNumeric(WorkingProfile.txtLinesPerPage) Then txtLinesPerPage.Text = WorkingProfile.txtLinesPerPage
940:    txtAppendHeader.Text = WorkingProfile.txtAppendHeader
950:    bFromSettingsLoad = False
960:    cbEmptyField.EndUpdate()
970:    cbMSIDField.EndUpdate()
980:    cbTargetField.EndUpdate()
990:    cbContractField.EndUpdate()
1000:   cbDescPrependField.EndUpdate()
1010:   cbAppendField.EndUpdate()
1020:   cbProgressType.EndUpdate()
1030:   cbCustCol1Field.EndUpdate()
1040:   cbCustCol2Field.EndUpdate()
1050:   grpboxAdd.ResumeLayout()
1060:   grpboxOpt.ResumeLayout()
1070:   grpboxReq.ResumeLayout()
1080:   Me.ResumeLayout()
1090:   Me.Cursor = Me.DefaultCursor
1100:   Exit Sub
' bFromSettingsLoad is reset here too, so the duplicate-field check works again after a failed
' load, and the boxes, layout and cursor are put back from 960 on.
ErrHandler:
1110:   ShowError(Erl(), Err.Number & "-" & Err.Description, "Form_Load", "Form frmSettings", "")
1120:   bFromSettingsLoad = False
1130:   Resume 960
    End Sub

    ''' <summary>
    ''' When RepTimes is 0, this adds one item for LeftString. Otherwise it adds LeftString &amp; i
    ''' &amp; RightString for i = 1 to RepTimes, so "Baseline", 10, " Finish" adds "Baseline1
    ''' Finish" through "Baseline10 Finish". ClearBox defaults to True, so the first call for a box
    ''' empties it and later calls pass False to append. The stored value CurrentValue is matched
    ''' against the raw field name, not the GetCustomName display text.
    ''' </summary>
    Sub PopulateComboBox(ByRef cb As System.Windows.Forms.ComboBox, ByVal CurrentValue As Object, _
                         ByVal LeftString As String, Optional ByVal RepTimes As Integer = 0, Optional ByVal RightString As String = "", _
                         Optional ByVal ClearBox As Boolean = True)

        Dim i As Integer

        If ClearBox Then cb.Items.Clear()

        If RepTimes = 0 Then
            cb.Items.Add(GetCustomName(LeftString))
            Select Case LeftString
                Case "Phy % Complete"
                    ' The display name "Phy % Complete" is looked up under the field name
                    ' PhysicalPercentComplete.
                    SetItemData(cb, cb.Items.Count - 1, _
                                objProject.FieldNameToFieldConstant("PhysicalPercentComplete", MSProject.PjFieldType.pjTask))
                ' These entries are not task fields, so their item data is 0 rather than a field
                ' constant.
                Case "Status Date", "User Defined Date", ""
                    SetItemData(cb, cb.Items.Count - 1, 0)
                Case Else
                    ' Field constants come from objProject, so objProject must be set before this
                    ' form loads.
                    SetItemData(cb, cb.Items.Count - 1, _
                                objProject.FieldNameToFieldConstant(LeftString, MSProject.PjFieldType.pjTask))
            End Select
            If (LeftString & RightString) = CurrentValue Then cb.SelectedIndex = cb.Items.Count - 1
        Else
            For i = 1 To RepTimes
                cb.Items.Add(GetCustomName(LeftString & CStr(i) & RightString))
                SetItemData(cb, cb.Items.Count - 1, objProject.FieldNameToFieldConstant(LeftString & CStr(i) & RightString, MSProject.PjFieldType.pjTask))
                If (LeftString & CStr(i) & RightString) = CurrentValue Then cb.SelectedIndex = cb.Items.Count - 1
            Next i
        End If
    End Sub

    ''' <summary>
    ''' This is True when a key for the name already exists under the user's Profiles registry key.
    ''' The key is closed again when it was opened.
    ''' </summary>
    Private Function ProfExists(ByVal sProfileName As String)
        Dim regProf As Microsoft.Win32.RegistryKey

        ProfExists = False

        regProf = Registry.CurrentUser.OpenSubKey("Software\OBTEREL\CriticalPath2020\Profiles\" & sProfileName)

        ProfExists = regProf IsNot Nothing

        If ProfExists Then
            regProf.Close()
        End If

    End Function
    ''' <summary>
    ''' The suggested name is "Profile" plus the list count plus one; with 3 profiles listed it
    ''' offers "Profile4". An empty result, including Cancel, creates nothing. Selecting the new
    ''' item runs cbProfile_SelectedIndexChanged before SaveAs, and LoadRoutine runs again
    ''' afterwards.
    ''' </summary>
    Private Sub CreateNewProfileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateNewProfileToolStripMenuItem.Click
10:     Dim strInput As String
20:     On Error GoTo ErrHandler
30:     strInput = InputBox("Enter desired name for the new profile.", sApp, "Profile" & CStr(cbProfile.Items.Count + 1))
40:     If strInput = "" Then
50:         Exit Sub
60:     ElseIf ProfExists(strInput) Then
70:         MsgBox("Cannot have duplicate profile names", MsgBoxStyle.Information, sApp)
80:         Exit Sub
90:     End If
100:    cbProfile.Items.Add(strInput)
110:    cbProfile.SelectedIndex = cbProfile.Items.Count - 1
120:    WorkingProfile.ProfileName = strInput
130:    sCurrentProfile = strInput
140:    WorkingProfile.SaveAs(sCurrentProfile, True)
150:    LoadRoutine()
160:
170:    Exit Sub
ErrHandler:
180:    ShowError(Erl(), Err.Number & "-" & Err.Description, "btnSaveSettings_Click", "Form frmSettings", "")
    End Sub
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The profile is written under the new name before the old registry profile is deleted, so a
    ''' failure part way through leaves a copy under one name or the other. The default profile
    ''' cannot be renamed.
    ''' </summary>
    Private Sub RenameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem.Click
10:     Dim strInput, sOldName As String
20:     Dim regList As Microsoft.Win32.RegistryKey
30:     regList = Registry.CurrentUser.OpenSubKey("Software\OBTEREL\CriticalPath2020\Profiles", True)
40:     On Error GoTo ErrHandler
50:     If cbProfile.SelectedItem = "Default Profile" Then
60:         MsgBox("Cannot rename the default profile", MsgBoxStyle.Information, sApp)
65:         regList.Close()
70:         Exit Sub
80:     End If
90:     sOldName = cbProfile.SelectedItem
100:    strInput = InputBox("Enter the new name for the selected list.", sApp, cbProfile.SelectedItem)
110:    If strInput = "" Then
115:        regList.Close()
120:        Exit Sub
130:    ElseIf ProfExists(strInput) Then
140:        MsgBox("Cannot have duplicate profile names", MsgBoxStyle.Information, sApp)
145:        regList.Close()
150:        Exit Sub
160:    End If
170:    WorkingProfile.SaveAs(strInput, True)
180:    cbProfile.Items.RemoveAt(cbProfile.SelectedIndex)
190:    cbProfile.Items.Add(strInput)
200:    cbProfile.SelectedIndex = cbProfile.Items.Count - 1
210:    RegistryManip.DeleteRegProfile(sOldName)
220:    regList.Close()
230:    Exit Sub
ErrHandler:
240:    ShowError(Erl(), Err.Number & "-" & Err.Description, "btnSaveSettings_Click", "Form frmSettings", "")
    End Sub
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        SaveFormSettingsToClass(False)
    End Sub
    ''' <summary>
    ''' Every check only sets bFail and shows a message; the values are still copied into
    ''' WorkingProfile and the module fields, and WorkingProfile.Save always runs. A failure only
    ''' skips Main.GetValues and closing the form. Lines per page is stored as "0" when it is blank
    ''' or below 1, so "-3" is saved as "0" and "45" as "45". A field ID is written only when that
    ''' field is chosen; otherwise the earlier ID stays.
    ''' </summary>
    Private Sub SaveFormSettingsToClass(ByVal bCloseForm As Boolean)
10:     Dim bFail As Boolean
20:     bFail = False
30:     On Error GoTo ErrHandler
40:     WorkingProfile.ProfileName = cbProfile.Text
50:     If Directory.Exists(txtTemplateLoc.Text) And File.Exists(txtTemplateLoc.Text & "\CriticalPathDesc.MTP") And File.Exists(txtTemplateLoc.Text & "\CriticalPathItemDesc.MTP") Then
60:         WorkingProfile.txtTemplateLocation = txtTemplateLoc.Text
70:     Else
80:         ShowMessage("The Milestones Professional Template location entered is not valid or does not contain the necessary supporting template files (CriticalPathDesc.MTP and CriticalPathItemDesc.MTP)")
90:         bFail = True
100:    End If
110:    If txtSaveLoc.Text <> "" And Directory.Exists(txtSaveLoc.Text) Then
120:        WorkingProfile.txtSaveLoc = txtSaveLoc.Text
130:    Else
140:        ShowMessage("The save location entered is not valid")
150:        bFail = True
160:    End If
170:    If cbEmptyField.Text = "" Or cbMSIDField.Text = "" Or cbTargetField.Text = "" Or cbProgressType.Text = "" Then
180:        ShowMessage("All settings within the 'Required Settings' area must be populated.")
190:        bFail = True
200:    End If
210:    If cbTargetField.Text = "User Defined Date" And Not IsDate(txtTargetDate.Text) And txtTargetDate.Text <> "" Then
220:        ShowMessage("Please enter a valid date for Target Date or leave empty to be asked during execution")
230:        bFail = True
240:        cbTargetField.Focus()
250:    End If
260:    If cbContractField.Text = "User Defined Date" And Not IsDate(txtContractDate.Text) And txtContractDate.Text <> "" Then
270:        ShowMessage("Please enter a valid date for Contract Date or leave empty to be asked during execution")
280:        bFail = True
290:        txtContractDate.Focus()
300:    End If
310:    If txtLinesPerPage.Text = "" Then
320:        WorkingProfile.txtLinesPerPage = "0"
330:    ElseIf Not IsNumeric(txtLinesPerPage.Text) Then
340:        ShowMessage("Please enter a valid number of lines per Milestones Professional page or leave the optiion blank")
350:        bFail = True
360:        txtLinesPerPage.Focus()
370:    ElseIf CInt(txtLinesPerPage.Text) < 1 Then
380:        WorkingProfile.txtLinesPerPage = "0"
390:    Else
400:        WorkingProfile.txtLinesPerPage = txtLinesPerPage.Text
410:    End If
420:    sContractField = parseFieldName(cbContractField.Text)
430:    WorkingProfile.cbContractField = sContractField
440:    If sContractField <> "" Then
450:        sContractFieldID = CStr(GetItemData(cbContractField, cbContractField.SelectedIndex))
460:        WorkingProfile.cbContractFieldID = GetItemData(cbContractField, cbContractField.SelectedIndex)
470:    End If
480:    sUserDefinedContractDate = txtContractDate.Text
490:    WorkingProfile.txtContractDate = sUserDefinedContractDate
500:    sContractText = txtContractText.Text
510:    WorkingProfile.txtContractText = sContractText
520:    WorkingProfile.cbEmptyField = parseFieldName(cbEmptyField.Text)
530:    WorkingProfile.cbMSIDField = parseFieldName(cbMSIDField.Text)
540:    WorkingProfile.cbTargetField = parseFieldName(cbTargetField.Text)
550:    WorkingProfile.txtTargetDate = txtTargetDate.Text
560:    WorkingProfile.chkMD = bExportMasterDesc
570:    WorkingProfile.chkPD = bExportPaths
580:    WorkingProfile.txtCustCol1Name = txtCustCol1Name.Text
590:    WorkingProfile.cbCustCol1Field = parseFieldName(cbCustCol1Field.Text)
600:    WorkingProfile.txtCustCol2Name = txtCustCol2Name.Text
610:    WorkingProfile.cbCustCol2Field = parseFieldName(cbCustCol2Field.Text)
620:    WorkingProfile.cbDescPrependField = parseFieldName(cbDescPrependField.Text)
630:    WorkingProfile.cbAppendField = parseFieldName(cbAppendField.Text)
640:    WorkingProfile.cbProgressType = parseFieldName(cbProgressType.Text)
650:    WorkingProfile.chkPercCompText = chkPercCompText.Checked
660:    WorkingProfile.cbDefaultPaths = cbDefaultPaths.Text
670:    WorkingProfile.chkTaskMS = bShowAsMS
680:    WorkingProfile.chkMEFName = bSaveAsME
690:    WorkingProfile.txtAppendHeader = txtAppendHeader.Text
700:    WorkingProfile.chkAutoVert = bAutoVert
710:    sTemplateLocation = txtTemplateLoc.Text
720:    sSaveLocation = txtSaveLoc.Text
730:    sEmptyField = parseFieldName(cbEmptyField.Text)
740:    sMSIDField = parseFieldName(cbMSIDField.Text)
750:    sTargetField = parseFieldName(cbTargetField.Text)
760:    sUserDefinedTargetDate = txtTargetDate.Text
770:    sDescPrependField = parseFieldName(cbDescPrependField.Text)
780:    If sDescPrependField <> "" Then
790:        sDescPrependFieldID = CStr(GetItemData(cbDescPrependField, cbDescPrependField.SelectedIndex))
800:        WorkingProfile.cbDescPrependFieldID = GetItemData(cbDescPrependField, cbDescPrependField.SelectedIndex)
810:    End If
820:    sAppendField = parseFieldName(cbAppendField.Text)
830:    If sAppendField <> "" Then
840:        sAppendFieldID = CStr(GetItemData(cbAppendField, cbAppendField.SelectedIndex))
850:        WorkingProfile.cbAppendFieldID = GetItemData(cbAppendField, cbAppendField.SelectedIndex)
860:    End If
870:    sProgressType = parseFieldName(cbProgressType.Text)
880:    sShowPercCompText = chkPercCompText.Checked
890:    sDtlPathCol1Name = txtCustCol1Name.Text
900:    sDtlPathCol1Field = parseFieldName(cbCustCol1Field.Text)
910:    sDtlPathCol2Name = txtCustCol2Name.Text
920:    sDtlPathCol2Field = parseFieldName(cbCustCol2Field.Text)
930:    WorkingProfile.Save()
940:    If bFail = False Then
950:        Main.GetValues()
960:        If bCloseForm Then Me.Close()
970:    End If
980:    On Error GoTo 0
990:    Exit Sub
ErrHandler:
1000:   ShowError(Erl(), Err.Number & "-" & Err.Description, "btnSaveSettings_Click", "Form frmSettings", "")
    End Sub
    ''' <summary>
    ''' This also sets bExportPaths, so toggling chkPD changes the export flag immediately. The
    ''' controls are found by name string; renaming them in the designer makes the lookup return
    ''' Nothing.
    ''' </summary>
    Private Sub showTogglePDOpts(ByVal bShow As Boolean)
        bExportPaths = bShow

        grpboxAdd.Controls("txtCustCol1Name").Enabled = bShow
        grpboxAdd.Controls("txtCustCol2Name").Enabled = bShow
        grpboxAdd.Controls("cbCustCol1Field").Enabled = bShow
        grpboxAdd.Controls("cbCustCol2Field").Enabled = bShow

    End Sub

    ''' <summary>
    ''' Yes saves the current profile before switching. No and Cancel both switch without saving;
    ''' Cancel does not keep the old profile. The save happens before ProfileName changes, so it
    ''' goes to the old profile.
    ''' </summary>
    Private Sub cbProfile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbProfile.SelectedIndexChanged
        If WorkingProfile.HasChanged Then
            If MsgBox("The settings for the current profile have been modified. Would you like to save the changes?", _
                       MsgBoxStyle.YesNoCancel, sApp) = MsgBoxResult.Yes Then
                WorkingProfile.Save()
            End If
        End If
        WorkingProfile.ProfileName = cbProfile.SelectedItem
        sCurrentProfile = WorkingProfile.ProfileName
        Main.GetValues()
        ' LoadRoutine sets cbProfile.Text with bSettingProfile True; skipping the reload then
        ' prevents LoadRoutine from running inside itself.
        If Not bSettingProfile Then LoadRoutine()
    End Sub

    ''' <summary>
    ''' Text that parses as a date is rewritten in the system's short date form when focus leaves.
    ''' Other text is left as typed.
    ''' </summary>
    Private Sub txtContractText_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContractText.LostFocus
        If txtContractText.Text <> "" And IsDate(txtContractText.Text) Then
            txtContractText.Text = Format(CDate(txtContractText.Text), "Short Date")
        End If
    End Sub

    ''' <summary>
    ''' A date is normalised to the system's short date form, the one CDate reads back, on leaving
    ''' the box; text that is not a date is left for the save check to reject.
    ''' </summary>
    Private Sub txtTargetDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTargetDate.LostFocus
        If txtTargetDate.Text <> "" And IsDate(txtTargetDate.Text) Then
            txtTargetDate.Text = Format(CDate(txtTargetDate.Text), "Short Date")
        End If
    End Sub
    ''' <summary>
    ''' Clicking anywhere on the box opens its list.
    ''' </summary>
    Private Sub cbEmptyField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEmptyField.Click
        cbEmptyField.DroppedDown = True
    End Sub
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click

        ' The default profile is recognised by its display text and cannot be deleted.
        If cbProfile.SelectedItem = "Default Profile" Then
            MsgBox("Cannot delete the Default Profile.", MsgBoxStyle.OkOnly, sApp)
            Exit Sub
        End If

        If MsgBox("Are you sure you want to delete profile '" & cbProfile.SelectedItem & "'?", MsgBoxStyle.YesNo, sApp) = MsgBoxResult.Yes Then
            RegistryManip.DeleteRegProfile(CStr(cbProfile.SelectedItem))
            ' This must run before the selection changes. The file name is built from
            ' WorkingProfile.ProfileName, and the selection handler switches that to the newly
            ' selected profile.
            DeleteProfList()
            cbProfile.Items.RemoveAt(cbProfile.SelectedIndex)
            ' If "Default Profile" is not in the list, FindStringExact gives -1 and nothing is
            ' selected.
            cbProfile.SelectedIndex = cbProfile.FindStringExact("Default Profile")
            ' The profile now in use is the one loaded at the next start, not the deleted one.
            WorkingProfile.MakeDefault()
        End If

    End Sub

    Private Sub grpboxReq_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles grpboxReq.Paint
        If bFromSettingsLoad = True Then

        End If
    End Sub
End Class
