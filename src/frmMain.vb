' Builds critical-path charts from the open Microsoft Project schedule, for one typed task or for
' each task in a saved per-profile list. LoadRoutine reads the profile settings and checks that
' Project is in a usable state and that the charting application is registered. It then fills the
' template combo from the template folder and the list combo from the profile's list file. The Run
' handler validates settings and user dates and turns the chosen list into task identifiers. For
' each identifier it finds and checks the task in Project, then calls Gather_Path_Info, changing
' display settings once before the first usable item and restoring them once afterwards. Shared
' variables such as objProject, WorkingProfile and the s-prefixed settings carry state between
' this form and the rest of the add-in.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports Microsoft.Office.Interop.MSProject
Imports Microsoft.Win32

Public Class frmMain

    Public AppInstance As Object

    ''' <summary>
    ''' Set by LoadRoutine and cleared by the next Activated event; no other code in this form reads
    ''' it.
    ''' </summary>
    Dim bFromMainLoad As Boolean
    Private Const USERGUIDEFILENAME As String = "Critical Path 2020 Help Documentation.pdf"
    ''' <summary>
    ''' Populate_cbLists replaces [PROFILE] with the profile name (invalid characters cleared), so
    ''' each profile reads its own list file.
    ''' </summary>
    Private Const LIST_FILE As String = "CP_List_[PROFILE].txt" 'Location of critical path lists for each profile
    ''' <summary>
    ''' Filled by Populate_cbLists in file order, so entry c appears as combo item c + 1 because
    ''' item 0 is always "Not Applicable"; btnRun_Click looks entries up by name, not by index.
    ''' </summary>
    Dim ldLists() As Common.ListData
    ''' <summary>
    ''' Form heights used by ShowHideUserDates: TWO when both user-date rows show, ONE when exactly
    ''' one shows, MIN when none show.
    ''' </summary>
    Private Const FORMHEIGHT_UD_ONE As Integer = 358
    Private Const FORMHEIGHT_UD_TWO As Integer = 396
    Private Const FORMHEIGHT_MIN As Integer = 330
    ''' <summary>
    ''' Two fixed row slots 32 pixels apart (y 228 and 260); whichever user date is shown alone
    ''' always takes the top slot.
    ''' </summary>
    Private Const UD_TOP_LABEL_X As Integer = 12
    Private Const UD_TOP_LABEL_Y As Integer = 228
    Private Const UD_TOP_TXTBX_X As Integer = 136
    Private Const UD_TOP_TXTBX_Y As Integer = 228
    Private Const UD_BOT_LABEL_X As Integer = 12
    Private Const UD_BOT_LABEL_Y As Integer = 260
    Private Const UD_BOT_TXTBX_X As Integer = 136
    Private Const UD_BOT_TXTBX_Y As Integer = 260
    ''' <summary>
    ''' The Run button keeps x = 123 and moves down about 31 pixels per visible date row: y 227, 258
    ''' or 289 for zero, one or two rows.
    ''' </summary>
    Private Const RUNLOC_ALL_X As Integer = 123
    Private Const RUNLOC_MIN_Y As Integer = 227
    Private Const RUNLOC_UD_ONE_Y As Integer = 258
    Private Const RUNLOC_UD_TWO_Y As Integer = 289

    'mnu/btn Events =======================================================

    'Menu Event -- Check Schedule ------------------------------------------------------------------------------

    Private Sub CheckScheduleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CheckScheduleToolStripMenuItem.Click

        Dim myForm As New frmCheckSchedule
        Common.ShowAndPositionForm(myForm)

    End Sub

    'Menu Event -- Documentation ------------------------------------------------------------------------------

    Private Sub DocumentationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DocumentationToolStripMenuItem.Click

        ' The help file is looked up in the folder holding the add-in assembly, so it must be
        ' installed beside the add-in.
        Dim strFilePath As String = IO.Path.Combine(IO.Path.GetDirectoryName(AddinModule.CurrentInstance.GetType.Assembly.Location), USERGUIDEFILENAME)

        ' Process.Start on a file path opens the PDF with whatever program is associated with that
        ' file type.
        If IO.File.Exists(strFilePath) Then Process.Start(strFilePath) Else Common.ShowMessage("Could not find the offline help documentation installed on your computer. The tool expects the file to be installed here:" & vbCrLf & vbCrLf & strFilePath)

    End Sub

    'Menu Event -- Download Update ------------------------------------------------------------------------------

    Private Sub DownloadUpdateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DownloadUpdateToolStripMenuItem.Click

        ' The update flag is raised only while the prompt is on screen and is cleared whatever the
        ' answer.
        Common.bProductUpdate = True

        ' The page name comes from sUpdatePage; LoadRoutine enables this menu item only when that
        ' value is non-empty.
        Dim strPath As String = "https://www.chart-tools.example/" & Common.sUpdatePage
        If MsgBox("An update for your product is available for download." & vbCrLf & vbCrLf & "Would you like to visit the download website now?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "OBTEREL Critical Path 2020") = MsgBoxResult.Yes Then Process.Start(strPath)
        Common.bProductUpdate = False

    End Sub

    'Menu Event -- Exit ------------------------------------------------------------------------------

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click

        Me.Close()

    End Sub

    'Menu Event -- Export to PowerPoint ------------------------------------------------------------------------------

    Private Sub ExportToPowerPointToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportToPowerPointToolStripMenuItem.Click

        Dim myForm As New frmExport
        Common.ShowAndPositionForm(myForm)

    End Sub

    'Menu Event -- List Management ------------------------------------------------------------------------------

    Private Sub ManageListsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManageListsToolStripMenuItem.Click

        Dim myForm As New frmListMgmt
        Common.ShowAndPositionForm(myForm)
        ' Reloads ldLists and the list combo once ShowAndPositionForm returns, so the combo
        ' reflects the list file as it now stands.
        Populate_cbLists()

    End Sub

    'Menu Event -- Settings ------------------------------------------------------------------------------

    Private Sub SettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SettingsToolStripMenuItem.Click

        Dim myForm As New frmSettings
        Common.ShowAndPositionForm(myForm)
        ' Rebuilds the template choices from sTemplateLocation once ShowAndPositionForm returns.
        Populate_Template_Options()

    End Sub

    'Menu Event -- About ------------------------------------------------------------------------------

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click

        Dim myForm As New frmAbout
        Common.ShowAndPositionForm(myForm)

    End Sub

    'Button Event -- Run ------------------------------------------------------------------------------

    Private Sub btnRun_Click(sender As Object, e As EventArgs) Handles btnRun.Click

        ' Any unexpected error jumps to Err_HndlR, which reports it, restores the display and
        ' resumes at skipsub for the common cleanup.
        On Error GoTo Err_HndlR

        Dim sTempTask() As String
        Dim a As Integer
        Dim task As Object
        Dim sDesiredIDFieldValue As String
        Dim iTestID As Long
        Dim iTempID As Integer
        Dim sCheckMessage As String
        Dim bNewEval As Boolean
        Dim bDisplaySet As Boolean

        ' The button stays disabled for the whole run; every exit path re-enables it, either
        ' directly before Exit Sub or through skipsub.
        btnRun.Enabled = False
        ' Attaches to the running Project instance; if none is running, GetActiveObject raises an
        ' error that goes to Err_HndlR.
        If objProject Is Nothing Then objProject = System.Runtime.InteropServices.Marshal.GetActiveObject("MSProject.Application")

        ' save these options to the current profile in use
        WorkingProfile.cbTemplate = cbTemplate.Text
        ' The combo choices are copied into the working profile before any check runs, so they are
        ' kept even when the run is rejected.
        WorkingProfile.cbEventType = cbEventType.Text
        WorkingProfile.cbLists = cbLists.Text

        'check if MILES PRO is installed
        If Not bMilesInstalled Then
            ' "TOO OLD" is set by isMilesProInstalled when the application's class key exists but
            ' none of the listed subkey names does.
            If sMilesVersion = "TOO OLD" Then
                ShowMessage("Milestones Professional version 2008 or later is required.")
            Else
                ShowMessage("Milestones Professional was not detected. Milestones must be installed to create charts.")
            End If
            btnRun.Enabled = True
            Exit Sub
        End If


        'clear the current value arrays
        sOrg1Value = ""
        sOrg1Field = ""
        sOrg2Value = ""
        sOrg1Name = ""
        ' bChartSuccess is cleared here so that only charts produced in this run decide the
        ' closing action after the loop.
        bChartSuccess = False

        ' sCurTemplate is used both by SaveReportOptions and by the template file check just
        ' below.
        sCurTemplate = cbTemplate.Text
        'save the report options
        WorkingProfile.SaveReportOptions()

        'are settings valid?
        If Not (IO.Directory.Exists(sTemplateLocation) And IO.File.Exists(sTemplateLocation & "\CriticalPathDesc.MTP")) Then
            ShowMessage("Settings Invalid. The Milestones Professional Template location entered is not valid or does not contain the necessary template files required")
            StatBar("")
            btnRun.Enabled = True
            Exit Sub
        ElseIf Not IO.File.Exists(sTemplateLocation & "\" & sCurTemplate & ".MTP") Then
            ShowMessage("The Milestones Professional Template selected is not available")
            StatBar("")
            btnRun.Enabled = True
            Exit Sub
        End If

        'save location
        If Not IO.Directory.Exists(sSaveLocation) Then
            ShowMessage("Settings Invalid. The save location entered is not valid")
            StatBar("")
            btnRun.Enabled = True
            Exit Sub
        End If

        'check user dates valid
        If txtUDTargetDate.Visible = True Then
            If IsDate(txtUDTargetDate.Text) = False Then
                ShowMessage("Settings Invalid. The target date entered is not valid")
                StatBar("")
                btnRun.Enabled = True
                Exit Sub
            Else
                ' The date is rewritten in the locale's short date format in both the text box and
                ' the shared variable, so later code always sees one normalized form.
                txtUDTargetDate.Text = Format(CDate(txtUDTargetDate.Text), "Short Date")
                sUserDefinedTargetDate = txtUDTargetDate.Text
            End If
        End If

        If txtUDContractDate.Visible = True Then
            If IsDate(txtUDContractDate.Text) = False Then
                ShowMessage("Settings Invalid. The contract date entered is not valid")
                StatBar("")
                btnRun.Enabled = True
                Exit Sub
            Else
                txtUDContractDate.Text = Format(CDate(txtUDContractDate.Text), "Short Date")
                sUserDefinedContractDate = txtUDContractDate.Text
            End If
        End If

        'Start processing -----------------------------------------------------------------------------

        If sProgressType = "" Or sProgressType = "Failure" Or sEmptyField = "" Or sMSIDField = "" Or sTargetField = "" _
            Or (sTargetField = "User Defined Date" And Not IsDate(sUserDefinedTargetDate) And sUserDefinedTargetDate <> "") Then
            ShowMessage("Settings Invalid. Please check field settings")
            StatBar("")
            btnRun.Enabled = True
            Exit Sub
        End If


        ' Optional fields marked "Failure" are blanked in both the profile and the run variable,
        ' so the run continues without them instead of stopping.
        If sDescPrependField = "Failure" Then 'the prepend field exists but is a text or numeric field
            WorkingProfile.cbDescPrependField = "" 'write in the profile and eval variable that no prepend field is used
            sDescPrependField = ""
        End If

        If sContractField = "Failure" Then 'if the contract field does not contain dates,
            ' write this in the eval variable & the Settings to No Contract Field
            WorkingProfile.cbContractField = ""
            sContractField = ""
        End If

        ' Unlike the field settings, the percent-complete option falls back to off: the profile
        ' checkbox is cleared and the run value becomes "0".
        If sShowPercCompText = "Failure" Or sShowPercCompText = "" Then
            WorkingProfile.chkPercCompText = False
            sShowPercCompText = "0"
        End If

        If sAppendField = "Failure" Then
            WorkingProfile.cbAppendField = ""
            sAppendField = ""
        End If



        ' A run needs either a typed event value or a selected list; "Not Applicable" counts as no
        ' list.
        If txtMilestoneID.Text = "" And (cbLists.Text = "Not Applicable" Or cbLists.Text = "") Then
            ShowMessage("Please enter a value")
            StatBar("")
            btnRun.Enabled = True
            Exit Sub
        End If

        If cbPaths.Text = "" Then
            ShowMessage("Please select the number of paths")
            StatBar("")
            btnRun.Enabled = True
            Exit Sub
        End If

        ' A failure to show the status bar is ignored so that it cannot abort the run.
        On Error Resume Next
        objProject.DisplayStatusBar = True
        On Error GoTo Err_HndlR
        StatBar("Validating entry....Standby")

        ' Screen updating is turned back on in skipsub; alerts are turned back on after the loop,
        ' on a failed single item, or through restoreDisplayAndControls.
        objProject.DisplayAlerts = False
        objProject.ScreenUpdating = False

        ' All Tasks filter, ID sort and a fully expanded outline put every task in view for the
        ' Find calls and sheet selections that follow.
        objProject.FilterApply("&All Tasks")
        objProject.Sort("ID")
        Call Do_OutlineShowAllTasks()

        sTableName = objProject.ActiveProject.CurrentTable
        ' Remembers the chosen list under the profile's registry key; Populate_cbLists reads it
        ' back to reselect the same list next time.
        SaveSetting("CriticalPath2020", "Profiles\" & ClearInvalChars(WorkingProfile.ProfileName, "^"), "LastListSelected", cbLists.Text)


        If cbLists.Text <> "" And cbLists.Text <> "Not Applicable" Then
            ' List mode is assumed; it drops back to single-chart mode only when a filter list
            ' yields exactly one task.
            bMultiChart = True
            For i = LBound(ldLists) To UBound(ldLists)
                If ldLists(i).Name = cbLists.Text Then
                    If ldLists(i).Type = "FILTER" Then
                        'Exists?
                        If FilterExists(ldLists(i).Value) Then
                            objProject.FilterApply(ldLists(i).Value)

                            'Check for task records and exit if none exist meeting filter
                            If Not AreThereRecords() Then
                                ShowMessage("No tasks found with the criteria from filter '" & ldLists(i).Value & "' applied. Please check the filter or create a new one in List Management.")
                                GoTo skipsub
                            End If

                            'Get collection of tasks
                            objProject.SelectSheet()
                            ' With one task, the run behaves like a single typed entry, which
                            ' affects the ID field choice and whether the chart is kept open at
                            ' the end.
                            If objProject.ActiveSelection.Tasks.Count = 1 Then bMultiChart = False

                            a = 0

                            ' The array is sized to the selection count, so a runs from 0 to Count
                            ' - 1 in the loop below.
                            ReDim sTempTask(objProject.ActiveSelection.Tasks.Count - 1)

                            For Each task In objProject.ActiveSelection.Tasks
                                sTempTask(a) = task.UniqueID
                                a = a + 1
                            Next task

                            ' The full, ID-sorted view is restored at once so that the later Find
                            ' calls search every task, not only the filtered ones.
                            objProject.FilterApply("&All Tasks")
                            objProject.Sort("ID")
                            Do_OutlineShowAllTasks()
                        Else
                            ShowMessage("Your current list seems to be based on a Project filter that no longer exists. The tool cannot process this list; Please contact OBTEREL for further assistance.")
                            GoTo skipsub
                        End If
                    ElseIf ldLists(i).Type = "UID" Then
                        If Len(ldLists(i).Value) > 0 Then
                            ' A UID list stores comma-separated Unique IDs; "12,45,7" becomes the
                            ' three items "12", "45" and "7", and iTotListItems becomes 3.
                            sTempTask = Split(ldLists(i).Value, ",")
                        Else
                            ShowMessage("No task UIDs found in the UID listing for list '" & ldLists(i).Name & "'. Please check the list in List Management.")
                            GoTo skipsub
                        End If
                    Else
                        ShowMessage("The tool encountered an unexpected error while processing the selected list. Please contact OBTEREL for further assistance.")
                        GoTo skipsub
                    End If
                    ' Only the first list whose name matches the combo text is used.
                    Exit For
                End If
            Next
        Else
            ' Single-entry mode: the typed value becomes the one and only item.
            ReDim sTempTask(0)
            sTempTask(0) = txtMilestoneID.Text
            bMultiChart = False
        End If

        bHitError = False
        ' The counters are 1-based: for three items, p runs 0 to 2 while iCurrListItem runs 1 to
        ' 3.
        iTotListItems = UBound(sTempTask) + 1
        For p = LBound(sTempTask) To UBound(sTempTask)
            iCurrListItem = p + 1
            ' Each item starts from the same all-tasks, ID-sorted, expanded view, whatever the
            ' previous item left behind.
            objProject.FilterApply("&All Tasks")
            objProject.Sort("ID")
            Do_OutlineShowAllTasks()
            sMSID = sTempTask(p)

            ' List items are always Unique IDs, so list mode searches that field; otherwise "ID"
            ' and "Unique ID" are used as chosen, and any other choice, such as "Settings
            ' Default", searches the configured sMSIDField.
            If bMultiChart = True Or cbEventType.Enabled = False Then
                sEventIDFieldName = "Unique ID"
            Else
                Select Case cbEventType.Text
                    Case "ID"
                        sEventIDFieldName = "ID"
                    Case "Unique ID"
                        sEventIDFieldName = "Unique ID"
                    Case Else
                        sEventIDFieldName = sMSIDField
                End Select
            End If

            'check to see if summary tasks are hidden - if so, display them and set a flag
            bNewEval = False
            objProject.SelectSheet()
            iTestID = objProject.ActiveSelection.Tasks.Count
            objProject.SummaryTasksShow(True)
            objProject.SelectSheet()
            If objProject.ActiveSelection.Tasks.Count <> iTestID Then bNewEval = True

            If sEventIDFieldName = "ID" Then
                If IsNumeric(sMSID) = False Then
                    ShowMessage("Please enter a valid ID")
                    GoTo skipsub
                End If

                ' Find moves the active cell to a matching task; the value read back is compared
                ' with sMSID further down, which catches a Find that left the cell on some other
                ' task.
                objProject.Find("ID", "equals", sMSID)
                sDesiredIDFieldValue = CStr(objProject.ActiveCell.Task.ID)
            ElseIf sEventIDFieldName = "Unique ID" Then
                ' A non-numeric Unique ID ends the run when there is one entry, but in list mode
                ' only that item is skipped.
                If IsNumeric(sMSID) = False And bMultiChart = False Then
                    ShowMessage("[" & sMSID & "] is invalid. Please enter a valid Unique ID")
                    GoTo skipsub
                ElseIf IsNumeric(sMSID) = False And bMultiChart = True Then
                    GoTo TrySkipping
                End If

                objProject.Find("Unique ID", "equals", sMSID)
                sDesiredIDFieldValue = CStr(objProject.ActiveCell.Task.UniqueID)
            Else
                If InStr(sMSIDField, "Number") > 0 And Not IsNumeric(sMSID) Then
                    ShowMessage("Please enter a valid Event Number")
                    GoTo skipsub
                End If

                objProject.Find(sMSIDField, "equals", sMSID)
                sDesiredIDFieldValue = objProject.ActiveCell.Task.GetField(objProject.FieldNameToFieldConstant(sMSIDField))

                ' The same Find is run a second time; if it lands on a task with a different ID,
                ' the code treats the value as held by more than one task and stops.
                iTempID = objProject.ActiveCell.Task.ID 'make sure the Event ID is unique!
                objProject.Find(sMSIDField, "equals", sMSID)
                If objProject.ActiveCell.Task.ID <> iTempID Then
                    ShowMessage("Please enter a unique Event")
                    GoTo skipsub
                End If
            End If
            'activecell = MSID so we should be good to go for the MSIDfieldname

            ' this section checks to see if MSID to be charted is valid (exists, has a finish date, task has preds)
            sCheckMessage = ""
            ' A task is rejected when it has an actual finish date, has no predecessors or is a
            ' summary; otherwise the case-insensitive value comparison confirms Find reached the
            ' requested task.
            If IsDate(objProject.ActiveCell.Task.ActualFinish) Or objProject.ActiveCell.Task.PredecessorTasks.Count < 1 Or objProject.ActiveCell.Task.Summary Then
                sCheckMessage = "The entered Event ID [" & sMSID & "] is completed, a summary task, or has no predecessors."
            ElseIf UCase(sDesiredIDFieldValue) <> UCase(sMSID) Then
                sCheckMessage = "The entered Event ID does not exist in the " & sEventIDFieldName & " field."
            Else
                evtTask = objProject.ActiveCell.Task
            End If

            If bNewEval = True Then objProject.SummaryTasksShow(False)

            If sCheckMessage <> "" Then
                ShowMessage(sCheckMessage)
                ' With a single item the run ends and the entry box is cleared; in a list, only
                ' the failing item is skipped and the loop goes on.
                If p = LBound(sTempTask) And p = UBound(sTempTask) Then
                    objProject.SelectBeginning()
                    objProject.DisplayAlerts = True
                    txtMilestoneID.Text = ""
                    StatBar("")
                    GoTo skipsub
                Else
                    GoTo TrySkipping
                End If
            End If


            'SaveAsME mod and event start and finish written on doc
            If bSaveAsME = True Then
                If sEventIDFieldName = "Unique ID" Then
                    sFNameText = objProject.ActiveProject.Tasks.UniqueID(sMSID).GetField(objProject.FieldNameToFieldConstant(sMSIDField))
                ElseIf sEventIDFieldName = "ID" Then
                    sFNameText = objProject.ActiveProject.Tasks.Item(sMSID).GetField(objProject.FieldNameToFieldConstant(sMSIDField))
                Else
                    sFNameText = sMSID
                End If
                If sFNameText = "" Then sFNameText = sMSID
            Else
                sFNameText = sMSID
            End If

            ' Event dates always use the M/d/yyyy pattern, unlike the user dates above, which
            ' follow the locale's short date.
            dEventStart = VB.Format(evtTask.start, "M/d/yyyy")
            dEventFinish = VB.Format(evtTask.Finish, "M/d/yyyy")

            iNumPaths = CInt(cbPaths.Text)

            ' Display settings are changed once, before the first item that passes its checks. They
            ' are restored once, after the loop if they were set up, or on any early exit.
            If Not bDisplaySet Then setDisplayAndSetControls() : bDisplaySet = True
            ' Gather_Path_Info does the path work for the current evtTask and sets bHitError when
            ' it fails.
            Gather_Path_Info(True)


            ' A failure restores the display, closes any open chart object and ends the whole run,
            ' including the remaining list items.
            If bHitError Then
                restoreDisplayAndControls()
                If Not objmilestones Is Nothing Then
                    objmilestones.Close()
                End If
                objmilestones = Nothing
                GoTo skipsub
            End If
            objProject.SelectBeginning()

            ' In list mode each chart object is closed after its item, so the next item starts
            ' fresh; in single mode it stays open for the activation after the loop.
            If bMultiChart Then
                If Not objmilestones Is Nothing Then
                    objmilestones.Close()
                End If
                objmilestones = Nothing
            End If
' Items that fail their checks jump here and go straight to the next identifier.
TrySkipping:
        Next p

        ' When every list item was passed over, the display was never set up, so only the alerts
        ' turned off above are turned back on.
        If bDisplaySet Then restoreDisplayAndControls() Else objProject.DisplayAlerts = True

        ' A single chart is brought forward and kept open; a list run only reports where the
        ' charts were saved.
        If bChartSuccess Then
            If bMultiChart = False Then
                objmilestones.Activate()
                objmilestones.KeepScheduleOpen()
            Else
                ShowMessage("Process complete! Please check your save location to see the charts produced.")
            End If
        End If

        objmilestones = Nothing
' Cleanup runs under Resume Next so that no step can raise again; DoEvents first handles pending
' messages, which may dispose the form, hence the IsDisposed checks.
skipsub:
        On Error Resume Next
        System.Windows.Forms.Application.DoEvents()
        If Not btnRun.IsDisposed Then btnRun.Enabled = True
        objProject.ScreenUpdating = True
        objProject.SelectBeginning()
        StatBar("")
        On Error GoTo 0
        Exit Sub
Err_HndlR:
        ShowError(Erl, Err.Number & "-" & Err.Description, "btnRun_Click", "Form frmMain")
        If Not btnRun.IsDisposed Then btnRun.Enabled = True
        ' The display is restored before resuming, so an error inside the loop does not leave
        ' Project with updating or alerts turned off.
        restoreDisplayAndControls()
        Resume skipsub
    End Sub

    'cbLists Event -- SelectedIndexChanged ------------------------------------------------------------------------------

    Private Sub cbLists_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbLists.SelectedIndexChanged

        ' A selected list supplies its own Unique IDs, so the manual event entry and its field
        ' choice are disabled.
        If cbLists.Text <> "" And cbLists.Text <> "Not Applicable" Then
            txtMilestoneID.Enabled = False
            cbEventType.Enabled = False
        Else
            cbEventType.Enabled = True
            txtMilestoneID.Enabled = True
        End If

        ' Track the current index for this profile
        icbCurrListIndex = cbLists.SelectedIndex

    End Sub

    'cbProfiles Event -- SelectedIndexChanged ------------------------------------------------------------------------------

    Private Sub cbProfile_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbProfile.SelectedIndexChanged

        ' Changes made while bSettingProfile is set are ignored, and choosing the profile that is
        ' already loaded does nothing.
        If bSettingProfile Then Exit Sub

        sCurrentProfile = cbProfile.Text

        If WorkingProfile.ProfileName = sCurrentProfile Then Exit Sub

        ' The working profile is renamed before LoadRoutine so that GetValues and the list file
        ' path use the new profile.
        WorkingProfile.ProfileName = sCurrentProfile
        LoadRoutine()

    End Sub

    'Form Events ==============================================================================

    'Form Event -- Activate ------------------------------------------------------------------------------

    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        On Error GoTo Err_HndlR


        If bFromMainLoad = True Then
            bFromMainLoad = False
        End If

        ' Activated fires every time the form regains focus, so profiles, lists and the date rows
        ' are rebuilt each time, picking up changes made in the child forms.
        LoadProfiles(Me)
        Call Populate_cbLists()
        Call ShowHideUserDates()

        On Error GoTo 0
        Exit Sub
Err_HndlR:
        ShowError(Erl, Err.Number & "-" & Err.Description, "Form_Activate", "frmMain")
    End Sub

    'Form Event -- Load ------------------------------------------------------------------------------

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadRoutine()
    End Sub

    'Procedures --------------------------------------------------------------------------------------

    Private Sub LoadRoutine()

        Dim sOutput As String
        Dim screen As PjViewScreen

        bFromMainLoad = True
        ' The active pane's view is read here and checked further down, so only task-based views
        ' let the tool run.
        sCurrView = objProject.ActiveProject.CurrentView
        Dim impliedView As Microsoft.Office.Interop.MSProject.View = objProject.ActiveWindow.ActivePane.View

        ' ShowHideUserDates reads sContractField, sTargetField and the profile's target date, so
        ' it runs after GetValues has loaded them.
        Call GetValues()
        Call ShowHideUserDates()


        ' Errors while applying the saved combo choices are ignored.
        On Error Resume Next
        cbEventType.Text = WorkingProfile.cbEventType
        cbPaths.Text = WorkingProfile.cbDefaultPaths
        On Error GoTo Err_HndlR


        ' Make sure that form controls work in the current environment
        If btnRun.Enabled Then
            ' Only checked while the button is enabled; edit mode or an empty schedule disables
            ' the run.
            If InEditMode() Then
                ShowMessage("This tool cannot be utilized while Microsoft project is in edit mode")
                btnRun.Enabled = False
            ElseIf objProject.ActiveProject.Tasks.Count < 1 Then
                ShowMessage("This tool cannot be utilized without a valid schedule loaded.")
                btnRun.Enabled = False
            End If
        End If

        screen = impliedView.Screen

        ' Only Gantt, task sheet and task usage screens are accepted; any other screen disables
        ' the run.
        If Not (screen = PjViewScreen.pjGantt Or screen = PjViewScreen.pjTaskSheet Or screen = PjViewScreen.pjTaskUsage) Then
            ShowMessage("A Task based view must be applied/selected in order for this tool to run")
            btnRun.Enabled = False
        End If

        If btnRun.Enabled = True Then
            If objProject.ActiveProject.Tasks.Count > 0 Then
                On Error Resume Next
                ' Prefills the entry box from the selected task: "Settings Default" reads
                ' sMSIDField, any other choice uses the combo text as the field name; with no
                ' selected task the box keeps its text.
                If cbEventType.Text = "Settings Default" Then
                    If sMSIDField <> "" And objProject.ActiveCell.Task Is Nothing = False Then
                        txtMilestoneID.Text = objProject.ActiveCell.Task.GetField(objProject.FieldNameToFieldConstant(sMSIDField, PjFieldType.pjTask))
                    End If
                Else
                    If objProject.ActiveCell.Task Is Nothing = False Then
                        txtMilestoneID.Text = objProject.ActiveCell.Task.GetField(objProject.FieldNameToFieldConstant(cbEventType.Text, PjFieldType.pjTask))
                    End If
                End If
                On Error GoTo Err_HndlR
            Else
                txtMilestoneID.Text = ""
            End If
        End If

        ' check if milestones is installed and if not warn
        bMilesInstalled = isMilesProInstalled() ' milestones is installed and has to be ver 2008 or later

        If Not bMilesInstalled Then

            ' "NA" means the class key was not found; any other value here means a listed subkey
            ' was found without the class key, so the result is reported as undetermined.
            If sMilesVersion = "NA" Then
                sOutput = "Milestones Professional was not detected. Milestones Professional must be installed to create charts."
            ElseIf sMilesVersion = "TOO OLD" Then
                sOutput = "Milestones Professional vesrion 2008 or later is required."
            Else
                sOutput = "Error in determining if Milestones Profesional is installed."
            End If

            Call ShowMessage(sOutput)
        Else
            bMilesInstalled = True
        End If


        Populate_Template_Options()
        Populate_cbLists()

        ' Restore availability for software updates
        If sUpdatePage <> "" Then
            DownloadUpdateToolStripMenuItem.Enabled = True
        Else
            DownloadUpdateToolStripMenuItem.Enabled = False
        End If

        ' Same enabling rule as cbLists_SelectedIndexChanged, applied after Populate_cbLists may
        ' have reselected a list.
        If cbLists.Text <> "" And cbLists.Text <> "Not Applicable" Then

            txtMilestoneID.Enabled = False
            cbEventType.Enabled = False
        Else
            cbEventType.Enabled = True
            txtMilestoneID.Enabled = True
        End If

        ' Track the current index for this profile
        icbCurrListIndex = cbLists.SelectedIndex

        On Error GoTo 0
        Exit Sub
Err_HndlR:
        ShowError(Erl, Err.Number & "-" & Err.Description, "Form_Load", "Form frmMain")
    End Sub

    ''' <summary>
    ''' Scans the subkey names under HKLM\Software\Classes: a "milestones" key (any case) is
    ''' required for True, and sMilesVersion keeps the last listed name found in enumeration order.
    ''' With the key but no listed name, the result is False with "TOO OLD"; with no key at all, it
    ''' is False with "NA" or with the listed name found.
    ''' </summary>
    Private Function isMilesProInstalled() As Boolean
        Dim strSubKey As String
        Dim regKey As RegistryKey

        'Open 'HKEY_LOCAL_MACHINE\Software\Classes without write access
        regKey = Registry.LocalMachine.OpenSubKey("Software\Classes")
        isMilesProInstalled = False
        sMilesVersion = "NA"

        For Each strSubKey In regKey.GetSubKeyNames()
            If strSubKey.ToLower = "milestones" Then isMilesProInstalled = True
            Select Case strSubKey.ToLower
                Case ".mlj"
                    sMilesVersion = strSubKey.ToLower
                Case ".mlh"
                    sMilesVersion = strSubKey.ToLower
                Case ".mlg"
                    sMilesVersion = strSubKey.ToLower
                Case ".mlf"
                    sMilesVersion = strSubKey.ToLower
                Case ".mle"
                    sMilesVersion = strSubKey.ToLower
                Case ".mld"
                    sMilesVersion = strSubKey.ToLower
                Case ".mlb"
                    sMilesVersion = strSubKey.ToLower
            End Select
        Next
        regKey.Close()
        ' Presence of the key alone is not enough: without any listed name the result is
        ' downgraded to False.
        If isMilesProInstalled = True And sMilesVersion = "NA" Then isMilesProInstalled = False : sMilesVersion = "TOO OLD"

    End Function


    ' Create the object array to store critical path lists
    Public Sub Populate_cbLists(Optional bOnlyPopArray As Boolean = False)

        On Error GoTo Err_HndlR

        Dim sContents As String
        Dim sTemp() As String
        Dim i As Integer

        ' load the lists, if it exists
        Dim CritPathList_FILE As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\OBTEREL Tools\CP Lists\" & Replace(LIST_FILE, "[PROFILE]", Common.ClearInvalChars(WorkingProfile.ProfileName, "^"))
        Dim iCurrListSelected As Integer = 0

        ' When the file is missing, the combo and ldLists keep their current contents.
        If System.IO.File.Exists(CritPathList_FILE) Then

            ' Read from the text file 
            With My.Computer.FileSystem.OpenTextFileReader(CritPathList_FILE)

                sContents = .ReadToEnd
                .Close()

            End With

            ' break the sfile into arrays and populate the rest of the array data
            sTemp = Split(sContents, vbCrLf)

            ' Reset the list choices
            cbLists.Items.Clear() : cbLists.Items.Add("Not Applicable")

            Dim c As Integer = 0
            For i = LBound(sTemp) To UBound(sTemp)

                If InStr(sTemp(i), "|") > 0 Then
                    ReDim Preserve ldLists(c)

                    ldLists(c).Name = Split(sTemp(i), "|")(0)
                    ldLists(c).Type = Split(sTemp(i), "|")(1)
                    ldLists(c).Value = Split(sTemp(i), "|")(2)

                    cbLists.Items.Add(ldLists(c).Name)

                    ' Reselects the list saved by btnRun_Click; the combo index is c + 1 because
                    ' of the leading "Not Applicable"; with duplicate names the last match wins,
                    ' and with no match the index stays 0.
                    If ldLists(c).Name = GetSetting("CriticalPath2020", "Profiles\" & ClearInvalChars(WorkingProfile.ProfileName, "^"), "LastListSelected", "Not Applicable") Then iCurrListSelected = c + 1
                    c = c + 1
                End If
            Next

            cbLists.SelectedIndex = iCurrListSelected

        End If

        ' With no list selected, the manual entry controls are always re-enabled.
        If cbLists.Text = "Not Applicable" Or cbLists.Text = "" Then
            txtMilestoneID.Enabled = True
            cbEventType.Enabled = True
        End If

        On Error GoTo 0
        Exit Sub
Err_HndlR:
        Call ShowError(Erl, Err.Number & "-" & Err.Description, "Populate_cbLists", "Form frmMain")
    End Sub

    ''' <summary>
    ''' Lists every file in the template folder, offering each .MTP file by its name without the
    ''' extension. The profile's saved template is chosen if its file still exists; with no saved
    ''' template, "CriticalPath" is chosen when CRITICALPATH.MTP exists; otherwise the placeholder
    ''' entry stays selected.
    ''' </summary>
    Public Sub Populate_Template_Options()

        On Error GoTo Err_HndlR

        Dim sTempName As String
        Dim re As Boolean
        Dim sTempValue As String

        ' Gather accepted values for the template based on files in the folder
        If IO.Directory.Exists(sTemplateLocation & "\") Then

            sTempName = Dir(sTemplateLocation & "\", vbNormal)
            re = False 'no re file exists
            cbTemplate.Items.Clear() : cbTemplate.Items.Add("Select the Chart Template")

            Do While sTempName <> ""

                If UCase(sTempName) = "CRITICALPATH.MTP" Then re = True
                If UCase(Strings.Right(sTempName, 4)) = ".MTP" Then
                    cbTemplate.Items.Add(Replace(Strings.Left(sTempName, Len(sTempName) - 4), sTemplateLocation, ""))
                End If

                sTempName = Dir()
            Loop


            cbTemplate.Text = "Select the Chart Template" 'initialize to no selection
            sTempValue = WorkingProfile.cbTemplate

            ' A saved template whose file is gone gives the placeholder, even when
            ' CriticalPath.MTP exists.
            If sTempValue <> "" Then
                If System.IO.File.Exists(sTemplateLocation & "\" & sTempValue & ".mtp") Then
                    cbTemplate.Text = sTempValue
                Else
                    cbTemplate.Text = "Select the Chart Template"
                End If
            Else
                If re = True Then
                    cbTemplate.Text = "CriticalPath"
                Else
                    cbTemplate.Text = "Select the Chart Template"
                End If

            End If

        End If

        On Error GoTo 0
        Exit Sub
Err_HndlR:
        Call ShowError(Erl, Err.Number & "-" & Err.Description, "Populate_Template_Options", "Form frmMain")
    End Sub

    ''' <summary>
    ''' A target row is shown when the target field is "User Defined Date" and the profile's target
    ''' date is not a date; a contract row is shown under the same rule using dMSIDContractDate. The
    ''' height and the Run button position follow the number of rows.
    ''' </summary>
    Private Sub ShowHideUserDates()
        Me.SuspendLayout()
        ' Layout is suspended and DPI scaling set before the fixed pixel positions below are
        ' applied.
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi

        Dim showUDContractDate As Boolean = sContractField = "User Defined Date" And Not IsDate(dMSIDContractDate)
        Dim showUDTargetDate As Boolean = sTargetField = "User Defined Date" And Not IsDate(WorkingProfile.txtTargetDate)

        If showUDTargetDate And showUDContractDate Then 'both contract and target date issues are present 

            Me.Height = FORMHEIGHT_UD_TWO
            txtUDTargetDate.Location = New System.Drawing.Point(UD_TOP_TXTBX_X, UD_TOP_TXTBX_Y)
            lblUDTargetDate.Location = New System.Drawing.Point(UD_TOP_LABEL_X, UD_TOP_LABEL_Y)
            txtUDContractDate.Location = New System.Drawing.Point(UD_BOT_TXTBX_X, UD_BOT_TXTBX_Y)
            lblUDContractDate.Location = New System.Drawing.Point(UD_BOT_LABEL_X, UD_BOT_LABEL_Y)
            btnRun.Location = New System.Drawing.Point(RUNLOC_ALL_X, RUNLOC_UD_TWO_Y)

        ElseIf showUDTargetDate Then 'only the target date is not found

            Me.Height = FORMHEIGHT_UD_ONE
            txtUDTargetDate.Location = New System.Drawing.Point(UD_TOP_TXTBX_X, UD_TOP_TXTBX_Y)
            lblUDTargetDate.Location = New System.Drawing.Point(UD_TOP_LABEL_X, UD_TOP_LABEL_Y)
            txtUDContractDate.Location = New System.Drawing.Point(UD_BOT_TXTBX_X, UD_BOT_TXTBX_Y)
            lblUDContractDate.Location = New System.Drawing.Point(UD_BOT_LABEL_X, UD_BOT_LABEL_Y)
            btnRun.Location = New System.Drawing.Point(RUNLOC_ALL_X, RUNLOC_UD_ONE_Y)

        ElseIf showUDContractDate Then 'only the contract date is not found

            Me.Height = FORMHEIGHT_UD_ONE
            txtUDContractDate.Location = New System.Drawing.Point(UD_TOP_TXTBX_X, UD_TOP_TXTBX_Y)
            lblUDContractDate.Location = New System.Drawing.Point(UD_TOP_LABEL_X, UD_TOP_LABEL_Y)
            txtUDTargetDate.Location = New System.Drawing.Point(UD_BOT_TXTBX_X, UD_BOT_TXTBX_Y)
            lblUDTargetDate.Location = New System.Drawing.Point(UD_BOT_LABEL_X, UD_BOT_LABEL_Y)
            btnRun.Location = New System.Drawing.Point(RUNLOC_ALL_X, RUNLOC_UD_ONE_Y)

        Else 'no user defined dates are found

            Me.Height = FORMHEIGHT_MIN
            btnRun.Location = New System.Drawing.Point(RUNLOC_ALL_X, RUNLOC_MIN_Y)

        End If

        ' btnRun_Click checks only the visible date boxes, so this visibility also decides which
        ' dates are validated.
        txtUDTargetDate.Visible = showUDTargetDate
        lblUDTargetDate.Visible = showUDTargetDate

        txtUDContractDate.Visible = showUDContractDate
        lblUDContractDate.Visible = showUDContractDate

        Me.ResumeLayout()
    End Sub

    Function InEditMode() As Boolean

        'If a variable was not initialized it cannot select row 0 with 
        '  objProject.SelectRow 0), but the attempt will cause an error
        '  Therefore, if an error occurs on SelectRow, this strongly suggests
        '  that MS Project is in edit mode.

        On Error GoTo eh

        ' Any error from SelectRow counts as edit mode, whatever its cause.
        objProject.SelectRow(0)
        InEditMode = False

        On Error GoTo 0
        Exit Function
eh:
        InEditMode = True
    End Function

    'Customized Control Rendering --------------------------------------------

    'Draws comboboxes borders 
    Private Sub cbProfile_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles cbProfile.Paint
        ' Draws a solid black border around the clip rectangle on every paint of the profile
        ' combo.
        ControlPaint.DrawBorder(e.Graphics, e.ClipRectangle, System.Drawing.Color.Black, ButtonBorderStyle.Solid)
    End Sub

End Class
