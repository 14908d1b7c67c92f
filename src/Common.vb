''' <summary>
''' The run variables shared by the forms and Main, and the small helpers they all call.
''' </summary>
Module Common

    ''' <summary>
    ''' One critical path list of a profile: Type is "UID" or "FILTER", and Value holds the
    ''' comma-joined unique IDs or the filter's name.
    ''' </summary>
    Public Structure ListData
        Public Name As String
        Public Type As String
        Public Value As String
    End Structure

    Public objProject As Microsoft.Office.Interop.MSProject.Application
    Public evtTask As Object
    Public objmilestones As Object
    Public oMainForm As frmMain

    Public sMSID As String
    Public sMSIDName As String
    Public sMSIDField As String
    Public sEmptyField As String
    Public sTargetField As String
    Public sProgressType As String
    Public sContractField As String
    Public sContractFieldID As String
    Public sContractText As String
    Public sDescPrependField As String
    Public sDescPrependFieldID As String
    Public sAppendField As String
    Public sAppendFieldID As String
    Public sMilesVersion As String
    Public sTemplateLocation As String
    Public sSaveLocation As String
    Public sCurTemplate As String
    Public sUserDefinedTargetDate As String
    Public sUserDefinedContractDate As String
    Public sEventIDFieldName As String
    Public sOrg1Value As String
    Public sOrg2Value As String
    Public sOrg1Field As String
    Public sOrg1Name As String
    Public sFNameText As String
    Public sDtlPathCol1Field As String
    Public sDtlPathCol1Name As String
    Public sDtlPathCol2Field As String
    Public sDtlPathCol2Name As String
    Public sShowPercCompText As String
    Public sCurrentProfile As String
    Public sCurrView As String
    Public sTableName As String
    Public sUpdatePage As String
    Public sAppEXEName As String

    Public iNumPaths As Integer
    Public iTotListItems As Integer
    Public iCurrListItem As Integer
    Public icbCurrListIndex As Integer
    Public lDefCalculation As Long

    Public vMilestones As Object
    Public vDeadlines As Object
    Public vColumns As Object

    Public dMSIDTargetDate As Date
    ''' <summary>
    ''' Holds "" when the event has no contract date.
    ''' </summary>
    Public dMSIDContractDate As Object
    Public dEventStart As Date
    Public dEventFinish As Date

    Public bMultiChart As Boolean
    Public bFromSettingsLoad As Boolean
    Public bSettingProfile As Boolean
    Public bSaveAsME As Boolean
    Public bMilesInstalled As Boolean
    Public bHitError As Boolean
    Public bExportPaths As Boolean
    Public bExportMasterDesc As Boolean
    Public bExportToPP As Boolean
    Public bShowAsMS As Boolean
    Public bAutoVert As Boolean
    Public bFailedToRelease As Boolean
    Public bChartSuccess As Boolean
    Public bProductUpdate As Boolean

    Private oWorkingProfile As ProfileData

    ''' <summary>
    ''' The profile in use. It is read from the registry on first use, which comes after
    ''' CheckForPastProfs has made the 2020 keys.
    ''' </summary>
    Public ReadOnly Property WorkingProfile As ProfileData
        Get
            If oWorkingProfile Is Nothing Then oWorkingProfile = New ProfileData
            Return oWorkingProfile
        End Get
    End Property

    ''' <summary>
    ''' A combo-box item that carries a number beside its text, as item data did in VB6.
    ''' </summary>
    Private Class ItemWithData
        Public Text As String
        Public Data As Long
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Sub ShowMessage(ByVal sMessage As String)
        MsgBox(sMessage, MsgBoxStyle.Information, "OBTEREL Critical Path 2020")
    End Sub

    ''' <summary>
    ''' Fills the error dialog and shows it; Send Error there hands the report on.
    ''' </summary>
    Public Sub ShowError(ByVal sLine As String, ByVal sDescription As String, ByVal sProcedure As String, ByVal sModule As String, Optional ByVal sStatus As String = "")
10:     Dim frmErr As New frmError
20:     frmErr.lblLineNumber.Text = sLine
30:     frmErr.lblDescription.Text = sDescription
40:     frmErr.lblProcedure.Text = sProcedure
50:     frmErr.lblModule.Text = sModule
60:     frmErr.lblStatus.Text = sStatus
70:     frmErr.lblEventID.Text = sMSID
80:     frmErr.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shows the status in Project's status bar and the main window's status strip. A list run
    ''' puts the item being charted in front, e.g. "(2 of 3) Releasing Major Events".
    ''' </summary>
    Public Sub StatBar(ByVal sStatus As String)
10:     On Error Resume Next
20:     If sStatus <> "" And iTotListItems > 1 Then sStatus = "(" & iCurrListItem & " of " & iTotListItems & ") " & sStatus
30:     objProject.StatusBar = sStatus
40:     If oMainForm IsNot Nothing Then
50:         oMainForm.tsslStatus.Text = " " & sStatus
60:         oMainForm.StatusStrip.Refresh()
70:     End If
    End Sub

    ''' <summary>
    ''' Opens the dialog centred over the main window and waits for it to close.
    ''' </summary>
    Public Sub ShowAndPositionForm(ByVal frmDialog As Form)
        frmDialog.StartPosition = FormStartPosition.CenterParent
        frmDialog.ShowDialog(oMainForm)
    End Sub

    ''' <summary>
    ''' Fills the form's cbProfile with the profiles in the registry and selects the working one.
    ''' bSettingProfile is held while the box changes, so the forms' change handlers leave it be.
    ''' </summary>
    Public Sub LoadProfiles(ByVal frmTarget As Form)
10:     Dim cbProfile As ComboBox = CType(frmTarget.Controls.Find("cbProfile", True)(0), ComboBox)
20:     Dim regProfiles As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\OBTEREL\CriticalPath2020\Profiles")
30:     bSettingProfile = True
40:     cbProfile.Items.Clear()
50:     For Each sProfile As String In regProfiles.GetSubKeyNames()
            ' The working profile keeps its own spelling (Mono's registry gives key names lower-cased).
60:         cbProfile.Items.Add(If(LCase(sProfile) = LCase(WorkingProfile.ProfileName), WorkingProfile.ProfileName, sProfile))
70:     Next
80:     regProfiles.Close()
90:     cbProfile.SelectedIndex = cbProfile.FindStringExact(WorkingProfile.ProfileName)
100:    bSettingProfile = False
    End Sub

    ''' <summary>
    ''' Replaces each character that a file name or registry key cannot hold.
    ''' </summary>
    Public Function ClearInvalChars(ByVal sText As String, ByVal sReplacement As String) As String
        For Each cInvalid As Char In "\/:*?""<>|"
            sText = Replace(sText, cInvalid, sReplacement)
        Next
        Return sText
    End Function

    ''' <summary>
    ''' The text made safe to use as a file name.
    ''' </summary>
    Public Function ValidateString(ByVal sText As String) As String
        Return ClearInvalChars(sText, "_")
    End Function

    Public Function GetProgFiles() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
    End Function

    Public Sub SetItemData(ByVal cb As ComboBox, ByVal iIndex As Integer, ByVal lData As Long)
        cb.Items(iIndex) = New ItemWithData With {.Text = cb.GetItemText(cb.Items(iIndex)), .Data = lData}
    End Sub

    Public Function GetItemData(ByVal cb As ComboBox, ByVal iIndex As Integer) As Long
        Return CType(cb.Items(iIndex), ItemWithData).Data
    End Function

    ''' <summary>
    ''' A Project field as the boxes show it, with its custom name when it has one:
    ''' "Text5 (Event Code)". Anything that is not a field comes back as it is.
    ''' </summary>
    Public Function GetCustomName(ByVal sField As String) As String
        Dim sCustom As String = ""
        On Error Resume Next
        sCustom = objProject.CustomFieldGetName(objProject.FieldNameToFieldConstant(sField))
        On Error GoTo 0
        If sCustom <> "" Then Return sField & " (" & sCustom & ")"
        Return sField
    End Function

    ''' <summary>
    ''' The field name back from the text GetCustomName made.
    ''' </summary>
    Public Function parseFieldName(ByVal sText As String) As String
        If Right(sText, 1) = ")" And InStr(sText, " (") > 0 Then Return Left(sText, InStr(sText, " (") - 1)
        Return sText
    End Function

    Public Function TaskExists(ByVal sUID As String) As Boolean
        On Error GoTo NotFound
        Return objProject.ActiveProject.Tasks.UniqueID(CLng(sUID)) IsNot Nothing
NotFound:
        Return False
    End Function

    Public Function FilterExists(ByVal sFilterName As String) As Boolean
        For Each oFilter As Object In objProject.ActiveProject.TaskFilters
            If oFilter.Name = sFilterName Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Asks the licence component whether this add-in is activated.
    ''' </summary>
    Public Function checkActivation() As Boolean
        Dim oActivation As New OBTERELActCom64.ActivationCheck
        Return oActivation.IsActivated(sAppEXEName)
    End Function

End Module
