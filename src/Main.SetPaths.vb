' Tags the non-summary task rows of the active Project sheet with path labels P1 to P5, written
' into the field named by Common.sEmptyField, and groups consecutive rows by their formatted total
' slack text. It walks the sheet by moving the active cell row by row, not by iterating task
' objects, so every branch must leave the cursor on the next row to read. Each change of slack
' text after the first group starts a new path, and the walk stops when the path number passes
' Common.iNumPaths or reaches 6. When one path's row count reaches 1500, a "CriticalPaths" filter
' is rebuilt to exclude the slack groups seen so far, and the walk restarts from the top. It reads
' objProject, evtTask, tskNew and iDurationUnit, and updates iPathTotalCount and sMSIDNotes.
Imports System.IO
Imports AddinExpress
Imports AddinExpress.MSO
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject

Imports OBTERELActCom64

Partial Module Main
    ''' <summary>
    ''' Grouping depends on row order in the current view: rows stay on one path only while each
    ''' row's slack text equals the previous tagged row's.
    ''' </summary>
    Public Sub Set_Paths()
'This determines the longest and second longest paths and therefore defines the critical paths, summary tasks are dropped as they are aggregates of other tasks
170:
        ' The numeric labels exist for Erl(), which reports the last label passed when any error
        ' jumps to ErrHandler.
        On Error GoTo ErrHandler
180:
        ' Reset on every call, so the count reflects only this walk.
        iPathTotalCount = 1
190:
        ' sPriorSlack holds the slack text of the current group, and the first row whose text
        ' differs from this start value opens a group. iPath is the current path number.
        Dim iPath As Integer, sPriorSlack As String = "-32768"
200:
        iPath = 1
210:
        ' bFoundNext starts True so the first slack group keeps iPath = 1. It is cleared after the
        ' first tagged row, so each later change of slack moves on to the next path.
        Dim sGetSlack As String, sEventSlack As String, x As Integer, bFoundNext As Boolean = True
220:
        ' These keep each excluded slack text, because every filter rebuild recreates the filter
        ' and must restate all earlier exclusions.
        Dim sFirstLongestFinish As String, sSecondLongestFinish As String, sThirdLongestFinish As String
230:
        ' iPathRows counts rows toward the 1500 limit. iLoop counts filter rebuilds. bFirstRow
        ' limits the evtTask check to one row.
        Dim iPathRows As Integer, iLoop As Integer, sFourthLongestFinish As String, bFirstRow As Boolean = True
240:
        iPathRows = 0
250:
        iLoop = 1
260:
        objProject.SelectSheet()
270:
        ' The upper bound is read once, so the iteration count stays fixed even after the filter
        ' is reapplied. x is never used to address a row.
        For x = 1 To objProject.ActiveSelection.Tasks.Count
280:
            ' Summary rows skip all handling and reach MoveDown untagged, but still use up an
            ' iteration.
            If (objProject.ActiveCell.Task.Summary = False) Then
290:
                If (bFirstRow) Then
300:
                    bFirstRow = False
310:
                    ' This check runs only for the first non-summary row. If that row is evtTask
                    ' and its slack text differs from the next row's, its field is cleared and its
                    ' name kept. It is then skipped untagged through MoveDown.
                    If evtTask.UniqueID = objProject.ActiveCell.Task.UniqueID Then
320:
                        ' Negative slack is formatted from its absolute value with a leading
                        ' minus. For example, -480 becomes "-" followed by the DurationFormat text
                        ' for 480 in iDurationUnit.
                        If (objProject.ActiveCell.Task.TotalSlack < 0) Then
330:
                            sEventSlack = "-" & objProject.DurationFormat(Math.Abs(objProject.ActiveCell.Task.TotalSlack), iDurationUnit)
340:
                        Else
350:
                            sEventSlack = objProject.DurationFormat(objProject.ActiveCell.Task.TotalSlack, iDurationUnit)
360:
                        End If
370:
                        ' This peeks at the row below. Both branches then step back with
                        ' SelectRow(-1), so the cursor returns to evtTask's row.
                        objProject.SelectRow(1)
380:
                        If (objProject.ActiveCell.Task.TotalSlack < 0) Then
390:
                            sGetSlack = "-" & objProject.DurationFormat(Math.Abs(objProject.ActiveCell.Task.TotalSlack), iDurationUnit)
400:
                        Else
410:
                            sGetSlack = objProject.DurationFormat(objProject.ActiveCell.Task.TotalSlack, iDurationUnit)
420:
                        End If
430:
                        ' With equal slack text, evtTask falls through and is tagged like any
                        ' other row.
                        If (sEventSlack = sGetSlack) Then
440:
                            objProject.SelectRow(-1)
450:
                        Else
460:
                            ' The cursor is still on the row below evtTask at this point, so the
                            ' field clear and the name saved into sMSIDNotes apply to that row.
                            objProject.SetTaskField(Common.sEmptyField, "")
470:
                            sMSIDNotes = objProject.ActiveCell.Task.Name
480:
                            objProject.SelectRow(-1)
490:
                            GoTo MoveDown
500:
                        End If
510:
                    End If
520:
                End If
530:
                ' Comparison is by text, so slacks that format to the same text in iDurationUnit
                ' share a path.
                If (objProject.ActiveCell.Task.TotalSlack < 0) Then
540:
                    sGetSlack = "-" & objProject.DurationFormat(Math.Abs(objProject.ActiveCell.Task.TotalSlack), iDurationUnit)
550:
                Else
560:
                    sGetSlack = objProject.DurationFormat(objProject.ActiveCell.Task.TotalSlack, iDurationUnit)
570:
                End If
580:
                If (sPriorSlack <> sGetSlack) Then
590:
                    ' Only the first tagged row sees bFoundNext True. Example: rows with slack
                    ' text A, A, B get P1, P1, P2. The first group's iPathRows starts at 2, and
                    ' each later group's starts at 1.
                    If (Not bFoundNext) Then
                        iPath = iPath + 1
600:
                        iPathRows = 0
610:
                    Else
620:
                        iPathRows = 1
630:
                    End If
640:
                    ' Both limits are checked before tagging, so the first row of an excess group
                    ' stays untagged. With iNumPaths 3, the walk ends at the first row of a fourth
                    ' slack group.
                    If (iPath = 6) Then
                        Exit For
                    End If
650:
                    If (Common.iNumPaths < iPath) Then
                        Exit For
                    End If
660:
                    sPriorSlack = sGetSlack
670:
                    ' iPath is 1 to 5 here, so exactly one of these five labels is written.
                    If (iPath = 1) Then
                        objProject.SetTaskField(Common.sEmptyField, "P1")
                    End If
680:
                    If (iPath = 2) Then
                        objProject.SetTaskField(Common.sEmptyField, "P2")
                    End If
690:
                    If (iPath = 3) Then
                        objProject.SetTaskField(Common.sEmptyField, "P3")
                    End If
700:
                    If (iPath = 4) Then
                        objProject.SetTaskField(Common.sEmptyField, "P4")
                    End If
710:
                    If (iPath = 5) Then
                        objProject.SetTaskField(Common.sEmptyField, "P5")
                    End If
720:
                    Common.StatBar("Determining Critical Path " & iPath)
730:
                    iPathTotalCount = iPathTotalCount + 1
740:
                    iPathRows = iPathRows + 1
750:
                Else
760:
                    ' A row with the same slack text keeps the current path's label.
                    If (iPath = 1) Then
                        objProject.SetTaskField(Common.sEmptyField, "P1")
                    End If
770:
                    If (iPath = 2) Then
                        objProject.SetTaskField(Common.sEmptyField, "P2")
                    End If
780:
                    If (iPath = 3) Then
                        objProject.SetTaskField(Common.sEmptyField, "P3")
                    End If
790:
                    If (iPath = 4) Then
                        objProject.SetTaskField(Common.sEmptyField, "P4")
                    End If
800:
                    If (iPath = 5) Then
                        objProject.SetTaskField(Common.sEmptyField, "P5")
                    End If
810:
                    ' iPathTotalCount starts at 1, so it ends at the tagged row count plus one.
                    Common.StatBar("Determining Critical Path " & iPath)
820:
                    iPathTotalCount = iPathTotalCount + 1
830:
                    iPathRows = iPathRows + 1
840:
                End If
850:
                ' When iPathRows reaches 1500, the CriticalPaths filter is rebuilt with one more
                ' excluded slack value. The filter is then applied and the cursor goes back to the
                ' top. The fifth time ends the walk.
                If (iPathRows = 1500) Then
860:
                    ' Each rebuild also keeps only tasks that are non-summary, have slack at or
                    ' below -1000, have Actual Finish NA, and have a Unique ID other than
                    ' tskNew's.
                    If (iLoop = 1) Then
870:
                        sFirstLongestFinish = sPriorSlack
880:
                        ' Create plus OverwriteExisting replaces any existing CriticalPaths
                        ' filter. Each later call with an empty FieldName appends an "And"
                        ' criterion.
                        objProject.FilterEdit("CriticalPaths", True, True, True, , , "Total Slack", , "is greater than", sFirstLongestFinish, , False, False)
890:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Summary", "equals", "no", "And", , False)
900:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Total Slack", "is less than or equal to", "-1000", "And", , False)
910:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Actual Finish", "equals", "NA", "And", , False)
920:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Unique ID", "does not equal", tskNew.UniqueID, "And", , False)
930:
                        objProject.FilterApply("CriticalPaths")
940:
                    ElseIf (iLoop = 2) Then
950:
                        sSecondLongestFinish = sPriorSlack
960:
                        ' Later rounds keep the "is greater than" test on the first stored slack
                        ' and add one "does not equal" test for each later stored slack.
                        objProject.FilterEdit("CriticalPaths", True, True, True, , , "Total Slack", , "is greater than", sFirstLongestFinish, , False, False)
970:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Total Slack", "does not equal", sSecondLongestFinish, "And", , False)
980:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Summary", "equals", "no", "And", , False)
990:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Total Slack", "is less than or equal to", "-1000", "And", , False)
1000:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Actual Finish", "equals", "NA", "And", , False)
1010:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Unique ID", "does not equal", tskNew.UniqueID, "And", , False)
1020:
                        objProject.FilterApply("CriticalPaths")
1030:
                    ElseIf (iLoop = 3) Then
1040:
                        sThirdLongestFinish = sPriorSlack
1050:
                        objProject.FilterEdit("CriticalPaths", True, True, True, , , "Total Slack", , "is greater than", sFirstLongestFinish, , False, False)
1060:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Total Slack", "does not equal", sSecondLongestFinish, "And", , False)
1070:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Total Slack", "does not equal", sThirdLongestFinish, "And", , False)
1080:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Summary", "equals", "no", "And", , False)
1090:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Total Slack", "is less than or equal to", "-1000", "And", , False)
1100:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Actual Finish", "equals", "NA", "And", , False)
1110:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Unique ID", "does not equal", tskNew.UniqueID, "And", , False)
1120:
                        objProject.FilterApply("CriticalPaths")
1130:
                    ElseIf (iLoop = 4) Then
1140:
                        sFourthLongestFinish = sPriorSlack
1150:
                        objProject.FilterEdit("CriticalPaths", True, True, True, , , "Total Slack", , "is greater than", sFirstLongestFinish, , False, False)
1160:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Total Slack", "does not equal", sSecondLongestFinish, "And", , False)
1170:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Total Slack", "does not equal", sThirdLongestFinish, "And", , False)
1180:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Total Slack", "does not equal", sFourthLongestFinish, "And", , False)
1190:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Summary", "equals", "no", "And", , False)
1200:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Total Slack", "is less than or equal to", "-1000", "And", , False)
1210:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Actual Finish", "equals", "NA", "And", , False)
1220:
                        objProject.FilterEdit("CriticalPaths", True, , , , , "", "Unique ID", "does not equal", tskNew.UniqueID, "And", , False)
1230:
                        objProject.FilterApply("CriticalPaths")
1240:
                    ElseIf (iLoop = 5) Then
1250:
                        ' The fifth arrival ends the walk without a rebuild, so at most four slack
                        ' values are ever excluded.
                        Exit For
1260:
                    End If
1270:
                    ' Instead of moving down, the cursor jumps to the top of the newly filtered
                    ' list. iPathRows stays at 1500 until the next change of slack resets it.
                    objProject.SelectBeginning()
1280:
                    iLoop = iLoop + 1
1290:
                Else
1300:
                    ' This is the normal step to the next row. The 1500 branch replaces it with
                    ' the jump to the top.
                    objProject.SelectRow(1)
1310:
                End If
1320:
                ' From here on, every change of slack text increments iPath.
                bFoundNext = False
1330:
                ' This skips MoveDown because the row handling above has already moved the cursor.
                ' Summary rows fall through to MoveDown and advance untagged.
                GoTo NextRow
            End If
MoveDown:
1340:
            ' Reached by summary rows and by the skipped evtTask row, which both advance one row
            ' here.
            objProject.SelectRow(1)
1350:
NextRow:
1360:
        Next x
1370:
        On Error GoTo 0
1380:
        Exit Sub
ErrHandler:
1390:
        ' The error is reported with the last label reached, and the sub ends. Rows tagged before
        ' the error keep their labels.
        ShowError(Erl(), Err.Number & "-" & Err.Description, "Set_Paths", "Module Main", "")
    End Sub
End Module
