' Finds the tasks that drive a chosen event task in the active Microsoft Project schedule by
' temporarily changing the schedule and reading back the total slack it produces. Gather_Path_Info
' resets the view and blanks the sEmptyField custom field, switches calculation to manual and
' releases milestones. It then moves the event's Finish No Later Than date twenty years before its
' target and adds a zero-duration dummy task years past the project finish. After recalculating, a
' filter keeps unfinished non-summary tasks with total slack of -1000 or less; Set_Paths runs from
' that list and Create_Charts can follow. Every exit passes through NoPaths, which puts back what
' was changed and recalculates.
Imports System.Data.OleDb
Imports MSProject = Microsoft.Office.Interop.MSProject
Imports System.Runtime.InteropServices
Imports System.Reflection

#Region "Imports directives"
Imports System.Drawing.Printing
#End Region

Partial Module Main

    ''' <summary>
    ''' Public module state shared across the program; apart from iDurationUnit and tskNew, none of
    ''' these fields is read or written in Gather_Path_Info.
    ''' </summary>
    Public bAheadOfSchedule As Boolean
    Public sMSIDNotes As String
    Public bFoundMSID As Boolean
    Public iCurrentID As Integer
    Public iCurrentStartDate As Date
    Public iPathTotalCount As Integer 'Count the number of Paths on line 
    Public Parray1Count As Integer
    Public Parray2Count As Integer
    Public Parray3Count As Integer
    Public Parray4Count As Integer
    Public Parray5Count As Integer
    ''' <summary>
    ''' Typed as Object, so each can hold whatever array is assigned to it at run time.
    ''' </summary>
    Public P1Array As Object
    Public P2Array As Object
    Public P3Array As Object
    Public P4Array As Object
    Public P5Array As Object
    Public sPath1Float As String
    Public sPath2Float As String
    Public sPath3Float As String
    Public sPath4Float As String
    Public sPath5Float As String
    Public sPath2ConnLinkType As String
    Public sPath3ConnLinkType As String
    Public sPath4ConnLinkType As String
    Public sPath5ConnLinkType As String
    Public sPrePath2ConnLinkType As String
    Public sPrePath3ConnLinkType As String
    Public sPrePath4ConnLinkType As String
    Public sPrePath5ConnLinkType As String
    Public sPath2Name As String
    Public sPath2ConnPath As String
    Public sPath3Name As String
    Public sPath3ConnPath As String
    Public sPath4Name As String
    Public sPath4ConnPath As String
    Public sPath5Name As String
    Public sPath5ConnPath As String
    Public sPrePath2Name As String
    Public sPrePath2ConnPath As String
    Public sPrePath3Name As String
    Public sPrePath3ConnPath As String
    Public sPrePath4Name As String
    Public sPrePath4ConnPath As String
    Public sPrePath5Name As String
    Public sPrePath5ConnPath As String
    Public iP2BegConn As Integer
    Public iP2EndConn As Integer
    Public iP3BegConn As Integer
    Public iP3EndConn As Integer
    Public iP4BegConn As Integer
    Public iP4EndConn As Integer
    Public iP5BegConn As Integer
    Public iP5EndConn As Integer
    Public iParseCount As Integer
    ''' <summary>
    ''' Refreshed from the project's default duration units at the start of every Gather_Path_Info
    ''' run.
    ''' </summary>
    Public iDurationUnit As Long
    Public sDuration As String
    ''' <summary>
    ''' Holds the dummy task only while Gather_Path_Info runs; NoPaths deletes it and sets this back
    ''' to Nothing, so a later run never sees a stale task.
    ''' </summary>
    Public tskNew As Object
    Const MAXLINESPERPAGE As Integer = 300

    Sub Gather_Path_Info(Optional ByVal bCreateCharts As Boolean = False)

10:     On Error GoTo ehErrorHandler

20:     Dim iConstraintType As Integer
30:     Dim sConstraintDate As String
40:     Dim dDate As Date
50:     Dim bMilestonesReleased As Boolean = False
60:     Dim dDataDate As Date

80:     iDurationUnit = objProject.ActiveProject.DefaultDurationUnits

90:     Call StatBar("Preparing Schedule")
100:    Call objProject.OptionsView(, 1)

110:    Call objProject.FilterApply("&All Tasks")
120:    Call objProject.Sort("ID", True, , , , , False)
130:    Call Do_OutlineShowAllTasks

140:    Call objProject.CustomFieldSetFormula(objProject.FieldNameToFieldConstant(sEmptyField), """""")
150:    Call objProject.CustomFieldProperties(objProject.FieldNameToFieldConstant(sEmptyField), MSProject.PjCustomFieldAttribute.pjFieldAttributeFormula, MSProject.PjSummaryCalc.pjCalcFormula, False, False)
160:    Call objProject.CustomFieldProperties(objProject.FieldNameToFieldConstant(sEmptyField), MSProject.PjCustomFieldAttribute.pjFieldAttributeNone, MSProject.PjSummaryCalc.pjCalcNone, False, False)

        'release milestones if necessary
170:    sMSIDName = evtTask.Name
180:    iConstraintType = evtTask.ConstraintType
190:    sConstraintDate = evtTask.ConstraintDate
200:    If IsDate(sUserDefinedTargetDate) = False Then
210:        If IsDate(evtTask.GetField(objProject.FieldNameToFieldConstant(sTargetField))) = False Then
220:            Call ShowMessage("The value in field [" & sTargetField & "] for Task UID [" & evtTask.UniqueID & "] is not a valid target date. Please check your Target Date Field setting.")
230:            bHitError = True
240:            GoTo NoPaths
            End If
260:        dMSIDTargetDate = CDate(evtTask.GetField(objProject.FieldNameToFieldConstant(sTargetField)))
        Else 'Use User Defined tARGET dATE
280:        dMSIDTargetDate = CDate(sUserDefinedTargetDate)
        End If
300:    Call StatBar("Releasing Major Events")
310:    objProject.Calculation = MSProject.PjCalculation.pjManual
320:    Call Release_Milestone()
        ' A manually scheduled event is reported, but the other milestones are released all the same.
330:    If bFailedToRelease = True Then bMilestonesReleased = True : GoTo NoPaths
360:    bMilestonesReleased = True

        'Time to shrink the gap to the starting point to make the longest path

380:    evtTask.ConstraintType = "Finish No Later Than"

390:    If sContractField <> "" Then
400:        If IsDate(sUserDefinedContractDate) = False Then
410:            If IsDate(evtTask.GetField(sContractFieldID)) = True Then
420:                dMSIDContractDate = evtTask.GetField(sContractFieldID)
                Else
440:                dMSIDContractDate = ""
                End If
            Else
470:            dMSIDContractDate = sUserDefinedContractDate
            End If
        Else
500:        dMSIDContractDate = ""
        End If
520:    dDataDate = CDate(Format(objProject.ActiveProject.ProjectFinish, "M/d/yyyy"))
540:    Dim dMSIDDate As Date = CDate(Format(DateAdd("yyyy", +5, objProject.ActiveProject.ProjectFinish), "M/d/yyyy"))
550:    If dMSIDTargetDate > dMSIDDate Then dMSIDDate = CDate(Format(DateAdd("yyyy", +5, dMSIDTargetDate), "M/d/yyyy"))

        'Create dummy task
560:    tskNew = objProject.ActiveProject.Tasks.Add("Dummy Task For Critical Path Identification")
570:    tskNew.Start = dMSIDDate
580:    tskNew.Duration = "0"

590:    evtTask.ConstraintDate = Format(DateAdd("yyyy", -20, dMSIDTargetDate), "M/d/yyyy")
600:    Call objProject.CalculateAll

        'Set Dummy to start to accomodate end to end linked paths

610:    Call objProject.FilterApply("&All Tasks")
620:    Call objProject.FilterEdit("PathCrit", True, True, True, , , "Summary", , "equals", "no", , False, False)
630:    Call objProject.FilterEdit("PathCrit", True, , , , , "", "Total Slack", "is less than or equal to", "-1000", "And", , False)
640:    Call objProject.FilterEdit("PathCrit", True, , , , , "", "Actual Finish", "equals", "NA", "And", , False)
650:    Call objProject.FilterEdit("PathCrit", True, , , , , "", "Unique ID", "does not equal", tskNew.UniqueID, "And", , False)
660:    Call objProject.FilterApply("PathCrit")

670:    If AreThereRecords() = False Then
680:        Call ShowMessage("No Critical Path Found for [" & sMSID & "]")
690:        GoTo NoPaths
        End If
710:    objProject.SelectSheet()
720:    If objProject.ActiveSelection.Tasks.Count > 1 Then
730:        Call objProject.Sort("Total Slack", , , , , , , False)
            ' Sort on Total Slack is ascending by default, so the first row selected here is the
            ' task with the lowest, most negative, slack before Set_Paths runs.
            Call objProject.SelectBeginning()

740:        Call StatBar("Determining Critical Paths")
750:        Call Set_Paths()

760:        Call objProject.FilterApply("&All Tasks")

770:        evtTask.ConstraintDate = Format(dMSIDTargetDate, "M/d/yyyy")
780:        Call objProject.CalculateAll()

790:        Call objProject.FilterEdit("CriticalPath2", True, True, True, , , sEmptyField, , "does not equal", "", , False, False)
800:        Call objProject.FilterApply("CriticalPath2")
810:        Call objProject.Sort(sEmptyField, , "Finish", , "Start", , , False)
820:        Call StatBar("Gathering Chart Information")
830:        If bCreateCharts = True Then

840:            Call StatBar("Gathering Chart Information")
850:            Call Create_Charts()

            End If
        Else
880:        Call ShowMessage("No Critical Path Found for [" & sMSID & "]")
        End If

' Also reached from the error handler, from an invalid target date, from a failed release and when
' no path is found. The event's constraint type and the milestones are put back only once the
' release ran, as nothing changes them before, and the dummy task is deleted only when one
' exists, so this block is safe to enter at any stage.
NoPaths:
910:    Call StatBar("Restoring Major Events")
920:    If bMilestonesReleased = True Then evtTask.ConstraintType = iConstraintType
930:    If IsDate(sConstraintDate) = True Then
            ' Only a saved value that parses as a date is written back, so an event that had no
            ' constraint date keeps whatever the run left. Formatting as M/d/yyyy drops any time
            ' of day from the original.
            evtTask.ConstraintDate = Format(CDate(sConstraintDate), "M/d/yyyy")
        End If
940:    If bMilestonesReleased = True Then Call Restore_Milestones()
950:    If Not tskNew Is Nothing Then tskNew.Delete()
960:    tskNew = Nothing
970:    Call StatBar("Calculating")
980:    Call objProject.CalculateAll()
' Normal runs and every jump to NoPaths fall through to this exit once restoring is done.
EndProgram:
990:    Exit Sub

' The error is reported with Erl, the VB line label where it happened, before control goes to
' NoPaths so the schedule is still restored. Because the jump uses GoTo rather than Resume, this
' handler is still active, so an error raised during the restore goes to the caller instead of
' coming back here.
ehErrorHandler:
1000:   Call ShowError(Erl(), Err.Number & "-" & Err.Description, "Gather_Path_Info", "Module Main", "")
1010:   GoTo NoPaths
    End Sub

End Module
