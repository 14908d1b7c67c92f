' Sets up Project's display for a critical path table and later restores it, along with saved task
' constraints and deadlines. setDisplayAndSetControls must run before restoreDisplayAndControls,
' because it captures the view and calculation mode that the restore puts back. It also turns
' alerts off, and the restore turns them back on. Errors in the restore routines go to ShowError
' with the failing line label from Erl.
Imports Microsoft.Office.Interop

Module Main

	''' <summary>
	''' Walks each saved array from index 1, so row 0 is never applied. It skips any row whose task
	''' key in column 0 is not numeric, and sets the constraint type before its date.
	''' </summary>
	Public Sub Restore_Milestones()
        '  Restore the original Deadlines and Constraints.

10:     Dim Index As Integer
20:     On Error GoTo ErrorTrap

30:     If vMilestones IsNot Nothing And IsArray(vMilestones) Then
            '  Restore original Constraints.
40:         StatBar("Restoring Major Events")
50:         For Index = 1 To UBound(vMilestones)
60:             If IsNumeric(vMilestones(Index, 0)) Then
70:                 objProject.ActiveProject.Tasks.Item(vMilestones(Index, 0)).ConstraintType = vMilestones(Index, 1)
80:                 objProject.ActiveProject.Tasks.Item(vMilestones(Index, 0)).ConstraintDate = vMilestones(Index, 2)
90:             End If
100:        Next
110:    End If

        '  Restore original Deadlines.
120:    If vDeadlines IsNot Nothing And IsArray(vDeadlines) Then
130:        StatBar("Restoring Deadlines")
140:        For Index = 1 To UBound(vDeadlines)
150:            If IsNumeric(vDeadlines(Index, 0)) Then
160:                objProject.ActiveProject.Tasks.Item(vDeadlines(Index, 0)).Deadline = vDeadlines(Index, 1)
170:            End If
180:        Next
190:    End If

200: On Error GoTo 0
210:    Exit Sub

' One failing row jumps here and ends the sub, so later milestone and deadline rows are left
' unrestored.
ErrorTrap:
220:    ShowError(Erl(), Err.Number & "-" & Err.Description, "Restore_Milestones", "Module Main", "")
End Sub

''' <summary>
''' Reapplies the saved view and table, sorts by ID ascending, shows all tasks, re-enables alerts
''' and clears the status bar.
''' </summary>
Public Sub restoreDisplayAndControls()

10:     On Error GoTo ErrorTrap

20:     objProject.Calculation = lDefCalculation

30:     objProject.ViewApply(sCurrView)

40:     objProject.TableApply(sTableName)

50:     objProject.Sort("ID", True)

60:     objProject.FilterApply("&All Tasks")

70:     objProject.DisplayAlerts = True

80:     StatBar("")

90: On Error GoTo 0

100: Exit Sub

ErrorTrap:
110:     ShowError(Erl(), Err.Number & "-" & Err.Description, "restoreDisplayAndControls", "Module Main", "")
End Sub

''' <summary>
''' Has no error trap, so a failing table edit propagates to the caller.
''' </summary>
Public Sub setDisplayAndSetControls()

    ' Saved here for restoreDisplayAndControls to reapply.
    sCurrView = objProject.ActiveProject.CurrentView
    lDefCalculation = objProject.Calculation

    ' Creates the table, overwriting any existing one, with ID as its first column. Each later
    ' call appends a column, so columns appear in call order, with Org2 before Org1.
    objProject.TableEdit("Critical_Path_TABLE", True, True, True, , "ID", , "ID", 10, 2, False, True, 255, 1, , 1)
    objProject.TableEdit("Critical_Path_TABLE", True, , , , , sEmptyField, "Empty Field", 10, 2, , True, 255, 1, , 1)
    objProject.TableEdit("Critical_Path_TABLE", True, , , , , "Unique ID", "UID", 10, 2, , True, 255, 1, , 1)
    objProject.TableEdit("Critical_Path_TABLE", True, , , , , "Text30", "Text30", 10, 2, , True, 255, 1, , 1)
    objProject.TableEdit("Critical_Path_TABLE", True, , , , , "% Complete", "% Comp", 10, 2, , True, 255, 1, , 1)
    objProject.TableEdit("Critical_Path_TABLE", True, , , , , "Start", "Start", 10, 2, , True, 255, 1, , 1)
    If sDtlPathCol2Field <> "" Then objProject.TableEdit("Critical_Path_TABLE", True, , , , , sDtlPathCol2Field, "Org2", 10, 2, , True, 255, 1, , 1)
    If sDtlPathCol1Field <> "" Then objProject.TableEdit("Critical_Path_TABLE", True, , , , , sDtlPathCol1Field, "Org1", 10, 2, , True, 255, 1, , 1)
    ' The target field column appears only when no valid user-defined target date was given.
    If Not IsDate(sUserDefinedTargetDate) Then objProject.TableEdit("Critical_Path_TABLE", True, , , , , sTargetField, "Target Date", 10, 2, , True, 255, 1, , 1)

    objProject.TableEdit("Critical_Path_TABLE", True, , , , , "Constraint Type", "Constraint Type", 10, 2, , True, 255, 1, , 1)
    If sDescPrependField <> "" Then objProject.TableEdit("Critical_Path_TABLE", True, , , , , sDescPrependField, "Desc Prepend", 10, 2, , True, 255, 1, , 1)
    If sAppendField <> "" Then objProject.TableEdit("Critical_Path_TABLE", True, , , , , sAppendField, "Append Field", 10, 2, , True, 255, 1, , 1)

    objProject.TableApply("Critical_Path_TABLE")
    ' Alerts stay off until restoreDisplayAndControls runs.
    objProject.DisplayAlerts = False

End Sub

''' <summary>
''' Errors are ignored, so a failed expand is silent.
''' </summary>
Public Sub Do_OutlineShowAllTasks()
10:     On Error Resume Next

20:     objProject.OutlineShowAllTasks()
End Sub

End Module
