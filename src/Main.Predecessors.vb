' Walks a task's predecessor links and records, for a chosen path level, the first linked
' predecessor that is in progress and has a blank check field. Find_Pred_IP splits the unique-ID
' list with parse. It then moves the project's active cell onto each predecessor in turn and reads
' every value from that cell's task, so the cell position is shared state between its steps. A
' qualifying task becomes one new row in one of P1Array to P5Array, picked by the level, and that
' array's counter is advanced first. Get_Progress and Get_Description supply the row's progress
' and description columns.
Imports System.Math

Imports OBTEREL_Exceptions.ExceptionLogger

Partial Module Main

    ''' <summary>
    ''' Returns True as soon as one predecessor is recorded, so each call adds at most one row to
    ''' one array. It returns False for an empty list, and when no listed predecessor is found or
    ''' qualifies. It also returns False when sPathLevel is anything but "1" to "5", and then no
    ''' array or counter is touched. The globals sOrg1Value and sOrg2Value are overwritten for every
    ''' qualifying task reached, before the level is checked.
    ''' </summary>
    Public Function Find_Pred_IP(ByVal sUIDPred As String, ByVal sPathLevel As String) As Boolean
        ' Finds tasks that are predecessors to the selected task.  Copies their information to appropriate known array (1-5)
        Dim aPred As Object
        Dim iPred As Integer
        ' Holds whatever Get_Progress returns, which can be a number or field text. It is only
        ' assigned when the progress type is not "Status Date", and it is only read under that
        ' same condition, so it is never read unset.
        Dim sProgVal As Object
        Dim sDescValueAll As String

        ' An empty list is rejected up front, so parse is never called with nothing to split.
        If sUIDPred = "" Then
            Find_Pred_IP = False
            Exit Function
        End If
        ' aPred is read as a two-column table. Column 0 is the predecessor unique ID to search
        ' for, and column 1 supplies the link text kept in column 13 of the row.
        aPred = parse(sUIDPred)
        ' The loop runs from 1 to the global iParseCount, so that count must describe the array
        ' parse just returned. Index 0 is never read as an entry.
        For iPred = 1 To iParseCount
            ' Find moves the active cell onto the matching task, and every ActiveCell.Task read
            ' below depends on that move, so a predecessor it does not find is passed over.
            If Not objProject.Find("Unique ID", "equals", aPred(iPred, 0), True, False) Then Continue For
            ' Row offset 0 keeps the active cell on the found task's row and moves it to the
            ' sEmptyField column. The Text test below therefore reads that field for this task.
            objProject.SelectTaskField(0, sEmptyField)

            ' A predecessor qualifies only when that field is blank and the task has an actual
            ' start but no actual finish. AndAlso skips the date reads when the field has text. A
            ' finished task, or one with no actual start, is passed over, and the loop moves to
            ' the next ID.
            If objProject.ActiveCell.Text = "" AndAlso (IsDate(objProject.ActiveCell.Task.ActualStart) And _
                Not IsDate(objProject.ActiveCell.Task.ActualFinish)) Then
                ' Progress is read here, before the field selections below move the active cell.
                ' Those moves stay on the same row, so the task is unchanged either way.
                If sProgressType <> "Status Date" Then
                    sProgVal = Get_Progress(objProject.ActiveCell.Task)
                End If
                ' Each organisation column falls back to an empty string when no field is
                ' configured. Without this reset, a value left in the global by an earlier task
                ' would carry into this row.
                If sDtlPathCol2Field <> "" Then
                    objProject.SelectTaskField(0, sDtlPathCol2Field)
                    sOrg2Value = objProject.ActiveCell.Text
                Else
                    sOrg2Value = ""
                End If
                ' Column 1's field is read after column 2's. The order does not change the values,
                ' because both selections use row offset 0 and stay on this task.
                If sDtlPathCol1Field <> "" Then
                    objProject.SelectTaskField(0, sDtlPathCol1Field)
                    sOrg1Value = objProject.ActiveCell.Text
                Else
                    sOrg1Value = ""
                End If

                ' The description is taken from the task object rather than the active cell, so it
                ' does not depend on which column is selected.
                sDescValueAll = Get_Description(objProject.ActiveCell.Task)

                If sPathLevel = "1" Then
                    ' The counter is raised before the write. A counter at 0 therefore puts the
                    ' first row at index 1, and the counter always equals the last filled row.
                    Parray1Count = Parray1Count + 1
                    P1Array(Parray1Count, 0) = sOrg2Value
                    ' Start, finish and late finish are stored as text in month/day/year order,
                    ' with no leading zeros on month or day.
                    P1Array(Parray1Count, 1) = Format(objProject.ActiveCell.Task.Start, "M/d/yyyy")
                    P1Array(Parray1Count, 2) = Format(objProject.ActiveCell.Task.Finish, "M/d/yyyy")
                    P1Array(Parray1Count, 3) = sDescValueAll
                    P1Array(Parray1Count, 4) = ""               ' Test and Moment Data
                    ' Both the display ID (column 6) and the unique ID (column 14) are stored.
                    ' Column 5 is not written by this function.
                    P1Array(Parray1Count, 6) = objProject.ActiveCell.Task.ID
                    P1Array(Parray1Count, 7) = sOrg1Value
                    ' The duration is stored as text, formatted by the project in the unit held by
                    ' iDurationUnit.
                    P1Array(Parray1Count, 8) = objProject.DurationFormat(objProject.ActiveCell.Task.Duration, iDurationUnit)
                    P1Array(Parray1Count, 9) = Format(objProject.ActiveCell.Task.LateFinish, "M/d/yyyy")
                    ' Columns 10 and 11 hold this task's own successor and predecessor unique-ID
                    ' lists, as the project reports them.
                    P1Array(Parray1Count, 10) = objProject.ActiveCell.Task.UniqueIDSuccessors
                    P1Array(Parray1Count, 11) = objProject.ActiveCell.Task.UniqueIDPredecessors
                    P1Array(Parray1Count, 12) = sPathLevel
                    ' Only the first two characters of the parsed link entry are kept.
                    P1Array(Parray1Count, 13) = Left(aPred(iPred, 1), 2)    ' Pred Link Type
                    P1Array(Parray1Count, 14) = objProject.ActiveCell.Task.UniqueID
                    If sDescPrependField <> "" Then
                        ' A configured prepend field counts as empty when its value is "0" or
                        ' blank, and both cases store "". And evaluates both GetField calls, but
                        ' only the combined result matters.
                        If objProject.ActiveCell.Task.GetField(CInt(sDescPrependFieldID)) <> "0" And _
                             objProject.ActiveCell.Task.GetField(CInt(sDescPrependFieldID)) <> "" Then
                            P1Array(Parray1Count, 15) = objProject.ActiveCell.Task.GetField(CInt(sDescPrependFieldID))
                        Else
                            P1Array(Parray1Count, 15) = ""          ' Description prepend
                        End If
                    Else
                        P1Array(Parray1Count, 15) = ""          ' Description prepend
                    End If
                    If sAppendField <> "" Then
                        ' The append field follows the same empty rule as the prepend field, with
                        ' the two tests in the other order, which gives the same outcome.
                        If objProject.ActiveCell.Task.GetField(CInt(sAppendFieldID)) <> "" And _
                             objProject.ActiveCell.Task.GetField(CInt(sAppendFieldID)) <> "0" Then
                            P1Array(Parray1Count, 16) = objProject.ActiveCell.Task.GetField(CInt(sAppendFieldID))
                        Else
                            P1Array(Parray1Count, 16) = ""          ' Append field value
                        End If
                    Else
                        P1Array(Parray1Count, 16) = ""          ' Append field value
                    End If
                    ' Column 17 is blanked first, so under "Status Date" it stays an empty string
                    ' and never holds a number.
                    P1Array(Parray1Count, 17) = ""          ' % Complete or null
                    If sProgressType <> "Status Date" Then
                        ' A numeric value from 0 to 100 is kept as is. Anything else becomes 0:
                        ' for example 120, -5 or non-numeric text. AndAlso stops before the
                        ' comparisons when the value is not numeric, so text is never compared
                        ' with a number.
                        If IsNumeric(sProgVal) AndAlso sProgVal >= 0 AndAlso sProgVal <= 100 Then
                            P1Array(Parray1Count, 17) = sProgVal
                        Else
                            P1Array(Parray1Count, 17) = 0
                        End If
                    End If

                    ' Returning here means later IDs in the list are never examined, even if they
                    ' would also qualify.
                    Find_Pred_IP = True                        ' Successful
                    Exit Function
                ElseIf sPathLevel = "2" Then
                    Parray2Count = Parray2Count + 1
                    P2Array(Parray2Count, 0) = sOrg2Value
                    P2Array(Parray2Count, 1) = Format(objProject.ActiveCell.Task.Start, "M/d/yyyy")
                    P2Array(Parray2Count, 2) = Format(objProject.ActiveCell.Task.Finish, "M/d/yyyy")
                    P2Array(Parray2Count, 3) = sDescValueAll
                    P2Array(Parray2Count, 4) = ""               ' Test and Moment Data
                    P2Array(Parray2Count, 6) = objProject.ActiveCell.Task.ID
                    P2Array(Parray2Count, 7) = sOrg1Value
                    P2Array(Parray2Count, 8) = _
                        objProject.DurationFormat(objProject.ActiveCell.Task.Duration, iDurationUnit)
                    P2Array(Parray2Count, 9) = Format(objProject.ActiveCell.Task.LateFinish, "M/d/yyyy")
                    P2Array(Parray2Count, 10) = objProject.ActiveCell.Task.UniqueIDSuccessors
                    P2Array(Parray2Count, 11) = objProject.ActiveCell.Task.UniqueIDPredecessors
                    P2Array(Parray2Count, 12) = sPathLevel
                    P2Array(Parray2Count, 13) = Left(aPred(iPred, 1), 2)    ' Pred Link Type
                    P2Array(Parray2Count, 14) = objProject.ActiveCell.Task.UniqueID
                    If sDescPrependField <> "" Then
                        If objProject.ActiveCell.Task.GetField(CInt(sDescPrependFieldID)) <> "0" And _
                             objProject.ActiveCell.Task.GetField(CInt(sDescPrependFieldID)) <> "" Then
                            P2Array(Parray2Count, 15) = objProject.ActiveCell.Task.GetField(CInt(sDescPrependFieldID))
                        Else
                            P2Array(Parray2Count, 15) = ""          ' Description prepend
                        End If
                    Else
                        P2Array(Parray2Count, 15) = ""          ' Description prepend
                    End If
                    If sAppendField <> "" Then
                        If objProject.ActiveCell.Task.GetField(CInt(sAppendFieldID)) <> "" And _
                             objProject.ActiveCell.Task.GetField(CInt(sAppendFieldID)) <> "0" Then
                            P2Array(Parray2Count, 16) = objProject.ActiveCell.Task.GetField(CInt(sAppendFieldID))
                        Else
                            P2Array(Parray2Count, 16) = ""          ' Append field value
                        End If
                    Else
                        P2Array(Parray2Count, 16) = ""          ' Append field value
                    End If
                    P2Array(Parray2Count, 17) = ""          ' % Complete or null
                    If sProgressType <> "Status Date" Then
                        If IsNumeric(sProgVal) AndAlso sProgVal >= 0 AndAlso sProgVal <= 100 Then
                            P2Array(Parray2Count, 17) = sProgVal
                        Else
                            P2Array(Parray2Count, 17) = 0
                        End If
                    End If

                    Find_Pred_IP = True                        ' Successful
                    Exit Function
                ElseIf sPathLevel = "3" Then
                    Parray3Count = Parray3Count + 1
                    P3Array(Parray3Count, 0) = sOrg2Value
                    P3Array(Parray3Count, 1) = Format(objProject.ActiveCell.Task.Start, "M/d/yyyy")
                    P3Array(Parray3Count, 2) = Format(objProject.ActiveCell.Task.Finish, "M/d/yyyy")
                    P3Array(Parray3Count, 3) = sDescValueAll
                    P3Array(Parray3Count, 4) = ""               ' Test and Moment Data
                    P3Array(Parray3Count, 6) = objProject.ActiveCell.Task.ID
                    P3Array(Parray3Count, 7) = sOrg1Value
                    P3Array(Parray3Count, 8) = _
                        objProject.DurationFormat(objProject.ActiveCell.Task.Duration, iDurationUnit)
                    P3Array(Parray3Count, 9) = Format(objProject.ActiveCell.Task.LateFinish, "M/d/yyyy")
                    P3Array(Parray3Count, 10) = objProject.ActiveCell.Task.UniqueIDSuccessors
                    P3Array(Parray3Count, 11) = objProject.ActiveCell.Task.UniqueIDPredecessors
                    P3Array(Parray3Count, 12) = sPathLevel
                    P3Array(Parray3Count, 13) = Left(aPred(iPred, 1), 2)    ' Pred Link Type
                    P3Array(Parray3Count, 14) = objProject.ActiveCell.Task.UniqueID
                    If sDescPrependField <> "" Then
                        If objProject.ActiveCell.Task.GetField(CInt(sDescPrependFieldID)) <> "0" And _
                             objProject.ActiveCell.Task.GetField(CInt(sDescPrependFieldID)) <> "" Then
                            P3Array(Parray3Count, 15) = objProject.ActiveCell.Task.GetField(CInt(sDescPrependFieldID))
                        Else
                            P3Array(Parray3Count, 15) = ""          ' Description prepend
                        End If
                    Else
                        P3Array(Parray3Count, 15) = ""          ' Description prepend
                    End If
                    If sAppendField <> "" Then
                        If objProject.ActiveCell.Task.GetField(CInt(sAppendFieldID)) <> "" And _
                             objProject.ActiveCell.Task.GetField(CInt(sAppendFieldID)) <> "0" Then
                            P3Array(Parray3Count, 16) = objProject.ActiveCell.Task.GetField(CInt(sAppendFieldID))
                        Else
                            P3Array(Parray3Count, 16) = ""          ' Append field value
                        End If
                    Else
                        P3Array(Parray3Count, 16) = ""          ' Append field value
                    End If
                    P3Array(Parray3Count, 17) = ""          ' % Complete or null
                    If sProgressType <> "Status Date" Then
                        If IsNumeric(sProgVal) AndAlso sProgVal >= 0 AndAlso sProgVal <= 100 Then
                            P3Array(Parray3Count, 17) = sProgVal
                        Else
                            P3Array(Parray3Count, 17) = 0
                        End If
                    End If

                    Find_Pred_IP = True                        ' Successful
                    Exit Function
                ElseIf sPathLevel = "4" Then
                    Parray4Count = Parray4Count + 1
                    P4Array(Parray4Count, 0) = sOrg2Value
                    P4Array(Parray4Count, 1) = Format(objProject.ActiveCell.Task.Start, "M/d/yyyy")
                    P4Array(Parray4Count, 2) = Format(objProject.ActiveCell.Task.Finish, "M/d/yyyy")
                    P4Array(Parray4Count, 3) = sDescValueAll
                    P4Array(Parray4Count, 4) = ""               ' Test and Moment Data
                    P4Array(Parray4Count, 6) = objProject.ActiveCell.Task.ID
                    P4Array(Parray4Count, 7) = sOrg1Value
                    P4Array(Parray4Count, 8) = _
                        objProject.DurationFormat(objProject.ActiveCell.Task.Duration, iDurationUnit)
                    P4Array(Parray4Count, 9) = Format(objProject.ActiveCell.Task.LateFinish, "M/d/yyyy")
                    P4Array(Parray4Count, 10) = objProject.ActiveCell.Task.UniqueIDSuccessors
                    P4Array(Parray4Count, 11) = objProject.ActiveCell.Task.UniqueIDPredecessors
                    P4Array(Parray4Count, 12) = sPathLevel
                    P4Array(Parray4Count, 13) = Left(aPred(iPred, 1), 2)    ' Pred Link Type
                    P4Array(Parray4Count, 14) = objProject.ActiveCell.Task.UniqueID
                    If sDescPrependField <> "" Then
                        If objProject.ActiveCell.Task.GetField(CInt(sDescPrependFieldID)) <> "0" And _
                             objProject.ActiveCell.Task.GetField(CInt(sDescPrependFieldID)) <> "" Then
                            P4Array(Parray4Count, 15) = objProject.ActiveCell.Task.GetField(CInt(sDescPrependFieldID))
                        Else
                            P4Array(Parray4Count, 15) = ""          ' Description prepend
                        End If
                    Else
                        P4Array(Parray4Count, 15) = ""          ' Description prepend
                    End If
                    If sAppendField <> "" Then
                        If objProject.ActiveCell.Task.GetField(CInt(sAppendFieldID)) <> "" And _
                             objProject.ActiveCell.Task.GetField(CInt(sAppendFieldID)) <> "0" Then
                            P4Array(Parray4Count, 16) = objProject.ActiveCell.Task.GetField(CInt(sAppendFieldID))
                        Else
                            P4Array(Parray4Count, 16) = ""          ' Append field value
                        End If
                    Else
                        P4Array(Parray4Count, 16) = ""          ' Append field value
                    End If
                    P4Array(Parray4Count, 17) = ""          ' % Complete or null
                    If sProgressType <> "Status Date" Then
                        If IsNumeric(sProgVal) AndAlso sProgVal >= 0 AndAlso sProgVal <= 100 Then
                            P4Array(Parray4Count, 17) = sProgVal
                        Else
                            P4Array(Parray4Count, 17) = 0
                        End If
                    End If

                    Find_Pred_IP = True                        ' Successful
                    Exit Function
                ElseIf sPathLevel = "5" Then
                    Parray5Count = Parray5Count + 1
                    P5Array(Parray5Count, 0) = sOrg2Value
                    P5Array(Parray5Count, 1) = Format(objProject.ActiveCell.Task.Start, "M/d/yyyy")
                    P5Array(Parray5Count, 2) = Format(objProject.ActiveCell.Task.Finish, "M/d/yyyy")
                    P5Array(Parray5Count, 3) = sDescValueAll
                    P5Array(Parray5Count, 4) = ""               ' Test and Moment Data
                    P5Array(Parray5Count, 6) = objProject.ActiveCell.Task.ID
                    P5Array(Parray5Count, 7) = sOrg1Value
                    P5Array(Parray5Count, 8) = _
                        objProject.DurationFormat(objProject.ActiveCell.Task.Duration, iDurationUnit)
                    P5Array(Parray5Count, 9) = Format(objProject.ActiveCell.Task.LateFinish, "M/d/yyyy")
                    P5Array(Parray5Count, 10) = objProject.ActiveCell.Task.UniqueIDSuccessors
                    P5Array(Parray5Count, 11) = objProject.ActiveCell.Task.UniqueIDPredecessors
                    P5Array(Parray5Count, 12) = sPathLevel
                    P5Array(Parray5Count, 13) = Left(aPred(iPred, 1), 2)    ' Pred Link Type
                    P5Array(Parray5Count, 14) = objProject.ActiveCell.Task.UniqueID
                    If sDescPrependField <> "" Then
                        If objProject.ActiveCell.Task.GetField(CInt(sDescPrependFieldID)) <> "0" And _
                             objProject.ActiveCell.Task.GetField(CInt(sDescPrependFieldID)) <> "" Then
                            P5Array(Parray5Count, 15) = objProject.ActiveCell.Task.GetField(CInt(sDescPrependFieldID))
                        Else
                            P5Array(Parray5Count, 15) = ""          ' Description prepend
                        End If
                    Else
                        P5Array(Parray5Count, 15) = ""          ' Description prepend
                    End If
                    If sAppendField <> "" Then
                        If objProject.ActiveCell.Task.GetField(CInt(sAppendFieldID)) <> "" And _
                             objProject.ActiveCell.Task.GetField(CInt(sAppendFieldID)) <> "0" Then
                            P5Array(Parray5Count, 16) = objProject.ActiveCell.Task.GetField(CInt(sAppendFieldID))
                        Else
                            P5Array(Parray5Count, 16) = ""          ' Append field value
                        End If
                    Else
                        P5Array(Parray5Count, 16) = ""          ' Append field value
                    End If
                    P5Array(Parray5Count, 17) = ""          ' % Complete or null
                    If sProgressType <> "Status Date" Then
                        If IsNumeric(sProgVal) AndAlso sProgVal >= 0 AndAlso sProgVal <= 100 Then
                            P5Array(Parray5Count, 17) = sProgVal
                        Else
                            P5Array(Parray5Count, 17) = 0
                        End If
                    End If

                    Find_Pred_IP = True                        ' Successful
                    Exit Function
                End If
            End If
        Next 'iPred

        ' Reached only when every parsed entry has been tried without a row being recorded.
        Find_Pred_IP = False                        ' Not Successful
    End Function

    ''' <summary>
    ''' The task's progress in the profile's progress type: % Complete, Phy % Complete, or any
    ''' other setting taken as a field name and read through its field constant.
    ''' </summary>
    Public Function Get_Progress(ByVal oTask As Object) As Object
        ' The two named types read task properties directly. The comparisons are exact,
        ' case-sensitive string matches, so any other spelling falls to the field-name branch.
        If sProgressType = "% Complete" Then
            Get_Progress = oTask.PercentComplete
        ElseIf sProgressType = "Phy % Complete" Then
            Get_Progress = oTask.PhysicalPercentComplete
        Else
            ' Any other type is treated as a field name and converted to a field constant before
            ' GetField. Find_Pred_IP never calls this under "Status Date", so that value does not
            ' reach here from it.
            Get_Progress = oTask.GetField(objProject.FieldNameToFieldConstant(sProgressType))
        End If
    End Function

    ''' <summary>
    ''' The task's name as a path row describes it. The match on Text30 ignores case. It tags the
    ''' name with " (B)" when the first string appears anywhere, and with " (A)" for the two exact
    ''' values or the three-letter prefix. Otherwise the name is used unchanged.
    ''' </summary>
    Public Function Get_Description(ByVal oTask As Object) As String
        ' The contains-test runs first. A value that holds that string and also meets an (A) rule
        ' is therefore tagged " (B)", never " (A)".
        If InStr(UCase(oTask.Text30), "BOEING") > 0 Then
            Get_Description = oTask.Name & " (B)"
        ElseIf UCase(oTask.Text30) = "SDACS" Or _
                UCase(oTask.Text30) = "TSRM" Or _
               (UCase(Left(oTask.Text30, 3)) = "ATK") Then
            ' The three (A) tests are joined with Or, so all are evaluated. The prefix test
            ' matches a value of exactly three letters as well as longer values that start with
            ' them.
            Get_Description = oTask.Name & " (A)"
        Else
            ' Tasks that meet no rule keep their bare name, so the description column then matches
            ' the task name exactly.
            Get_Description = oTask.Name
        End If
    End Function

End Module
