' Turns comma-separated predecessor strings into rows of leading-digit ID and trailing text, and
' prepares and checks the Microsoft Project view used when releasing constraints. Both parsers
' read the string one character at a time into a two-column array whose rows start at 1.
' parseForPath then looks each ID up in column 14 of the shared path arrays P1Array to P4Array. It
' writes the matched path name and two-letter link type into module-level variables chosen by tier
' and direction, while parse returns the array and records its row count in iParseCount.
' Release_Milestone filters the project and calls AreThereRecords, which moves the selection to
' the first cell, before SelectSheet selects the filtered rows it saves and clears; its closing
' message appears when a selected task already has an actual finish date or a blank major-event
' field.
Partial Module Main



    ''' <summary>
    ''' Returns the cell text through the ByRef sPathNum, and the selection is left on the
    ''' sEmptyField column of the current task row.
    ''' </summary>
    Public Sub set_Path_Text(ByRef sPathNum As String)

        objProject.SelectTaskField(0, sEmptyField)
        ' The selection must move before this line, because ActiveCell.Text reads whichever cell
        ' is currently selected.
        sPathNum = objProject.ActiveCell.Text

    End Sub

    ''' <summary>
    ''' Returns the column-6 value of a path-array row whose column 14 equals a predecessor's
    ''' leading digits, or 0 when the string is empty or nothing matches. sTier decides how many
    ''' path arrays are searched and which connection variables receive the result. With sDirection
    ''' "Earliest" the first match wins; with any other value scanning continues and the last match
    ''' wins.
    ''' </summary>
    Public Function parseForPath(ByVal sParsedPred As String, ByVal sTier As String, ByVal sDirection As String) As Integer
        Dim iLen As Integer 'length of string to be parsed
        Dim sPrevChar As String 'character being read during the loop
        Dim sDigit As String 'holder
        Dim sText As String 'holder
        Dim iPointer As Integer 'loop pointer, that is used as well as where we are
        'going to store the parsed values.
        Dim i As Integer 'simple looping variable.
        Dim vPredTemp As Object(,) 'array to hold all the predecessors stored in the text box in the detailed form.
        Dim sPath As String
        Dim sLinkType As String
        Dim iID As Integer

        ' Split counts the items, so n items give rows 0 to n, and row 0 is never written because
        ' iPointer starts at 1. For example, "12FS,7SS" splits into 2 items, UBound is 1, so the
        ' array has rows 0 to 2, with column 0 for ID digits and column 1 for text.
        ReDim vPredTemp(UBound(Split(sParsedPred, ",")) + 1, 1)
        iPointer = 1
        sText = vbNullString
        sDigit = vbNullString
        iLen = Len(sParsedPred)
        ' An empty string returns 0 and leaves every connection variable as it was.
        If iLen = 0 Then
            Exit Function
        Else
            i = 1
            Dim bTextFlag As Boolean
            bTextFlag = False
            For i = 1 To iLen
                sPrevChar = Mid$(sParsedPred, i, 1)
                ' Each comma closes one item, which is stored in row iPointer before the buffers
                ' reset. A trailing comma still advances iPointer and leaves an empty last row,
                ' which the lookup loop below also scans.
                If sPrevChar = "," Then
                    'This block will capture everything before the comma.
                    If Len(sDigit) > 0 Then
                        vPredTemp(iPointer, 0) = sDigit
                    End If
                    If Len(sText) > 0 Then
                        vPredTemp(iPointer, 1) = sText
                    End If
                    iPointer = iPointer + 1
                    bTextFlag = False
                    sDigit = vbNullString
                    sText = vbNullString
                Else
                    ' Digits go to sDigit only until the first non-digit character; after that
                    ' bTextFlag sends every character, digits included, to sText. For example,
                    ' "12FS+2d" gives sDigit "12" and sText "FS+2d".
                    If bTextFlag = False Then
                        If IsNumeric(sPrevChar) Then
                            sDigit = sDigit & sPrevChar
                        Else
                            bTextFlag = True
                            sText = sText & sPrevChar
                        End If
                    Else
                        sText = sText & sPrevChar
                    End If
                End If


            Next i
            ' The last item has no closing comma, so it is stored here after the loop ends.
            If Len(sDigit) > 0 Then
                vPredTemp(iPointer, 0) = sDigit
            End If
            If Len(sText) > 0 Then
                vPredTemp(iPointer, 1) = sText
            End If


            Dim x As Integer
            ' Predecessors are tried in the order they appear in the string. For each one, path 1
            ' is always searched and path N only when the tier is above N, so tier 3 searches
            ' paths 1 and 2 and tier 5 searches paths 1 to 4. sTier must convert with CInt.
            For x = 1 To iPointer

                For i = 1 To Parray1Count
                    If CStr(P1Array(i, 14)) = CStr(vPredTemp(x, 0)) Then
                        sPath = "Path 1"
                        iID = P1Array(i, 6)
                        ' Only the first two characters of the text are kept as the link type, for
                        ' example "FS" from "FS+2d".
                        sLinkType = Left(vPredTemp(x, 1), 2)
                        ' Under "Earliest" the first matching row ends the whole search; otherwise
                        ' later matches overwrite sPath, iID and sLinkType.
                        If sDirection = "Earliest" Then
                            GoTo exit_it
                        End If
                    End If
                Next

                If CInt(sTier) > 2 Then
                    For i = 1 To Parray2Count
                        If CStr(P2Array(i, 14)) = CStr(vPredTemp(x, 0)) Then
                            sPath = "Path 2"
                            iID = P2Array(i, 6)
                            sLinkType = Left(vPredTemp(x, 1), 2)
                            If sDirection = "Earliest" Then
                                GoTo exit_it
                            End If
                        End If
                    Next
                End If
                If CInt(sTier) > 3 Then
                    For i = 1 To Parray3Count
                        If CStr(P3Array(i, 14)) = CStr(vPredTemp(x, 0)) Then
                            sPath = "Path 3"
                            iID = P3Array(i, 6)
                            sLinkType = Left(vPredTemp(x, 1), 2)
                            If sDirection = "Earliest" Then
                                GoTo exit_it
                            End If
                        End If
                    Next
                End If
                If CInt(sTier) > 4 Then
                    For i = 1 To Parray4Count
                        If CStr(P4Array(i, 14)) = CStr(vPredTemp(x, 0)) Then
                            sPath = "Path 4"
                            iID = P4Array(i, 6)
                            sLinkType = Left(vPredTemp(x, 1), 2)
                            If sDirection = "Earliest" Then
                                GoTo exit_it
                            End If
                        End If
                    Next
                End If

            Next
            ' When no searched array matches, the function returns 0 without touching the stored
            ' connection variables.
            If sPath = "" Then
                Exit Function
            End If
exit_it:
            ' Under "Earliest", -1 is returned when the last character of the matched path name
            ' equals sTier; otherwise iID keeps the matched column-6 value.
            If sDirection = "Earliest" And Right(sPath, 1) = sTier Then
                iID = -1
            Else
                ' sTier values 2 to 5 choose which pair of variables is written: the PathNConn
                ' pair for "Earliest" and the PrePathNConn pair for any other direction. Other
                ' tiers write nothing, but the found ID is still returned. For example, tier "3"
                ' with "Earliest" and a first match in P1Array sets sPath3ConnPath to "Path 1" and
                ' sPath3ConnLinkType to "FS".
                Select Case sTier
                    Case 2
                        If sDirection = "Earliest" Then
                            sPath2ConnPath = sPath
                            sPath2ConnLinkType = sLinkType
                        Else
                            sPrePath2ConnPath = sPath
                            sPrePath2ConnLinkType = sLinkType
                        End If
                    Case 3
                        If sDirection = "Earliest" Then
                            sPath3ConnPath = sPath
                            sPath3ConnLinkType = sLinkType
                        Else
                            sPrePath3ConnPath = sPath
                            sPrePath3ConnLinkType = sLinkType
                        End If
                    Case 4
                        If sDirection = "Earliest" Then
                            sPath4ConnPath = sPath
                            sPath4ConnLinkType = sLinkType
                        Else
                            sPrePath4ConnPath = sPath
                            sPrePath4ConnLinkType = sLinkType
                        End If
                    Case 5
                        If sDirection = "Earliest" Then
                            sPath5ConnPath = sPath
                            sPath5ConnLinkType = sLinkType
                        Else
                            sPrePath5ConnPath = sPath
                            sPrePath5ConnLinkType = sLinkType
                        End If
                End Select
            End If

        End If

        parseForPath = iID


    End Function


    ''' <summary>
    ''' Returns the parsed two-column array, with rows from 1, column 0 holding the leading digits
    ''' and column 1 the remaining text, and sets iParseCount to the last row used. An empty string
    ''' returns Nothing and leaves iParseCount unchanged.
    ''' </summary>
    Public Function parse(ByVal sParsedPred As String) As Object
        Dim iLen As Integer 'length of string to be parsed
        Dim sPrevChar As String 'character being read during the loop
        Dim sDigit As String 'holder
        Dim sText As String 'holder
        Dim iPointer As Integer 'loop pointer, that is used as well as where we are
        'going to store the parsed values.
        Dim i As Integer 'simple looping variable.
        Dim vPredTemp As Object(,) 'array to hold all the predecessors stored in the text box in the detailed form.
        ReDim vPredTemp(UBound(Split(sParsedPred, ",")) + 1, 1)
        iPointer = 1
        sText = vbNullString
        sDigit = vbNullString
        iLen = Len(sParsedPred)
        If iLen = 0 Then
            Exit Function
        Else
            i = 1
            Dim bTextFlag As Boolean
            bTextFlag = False
            For i = 1 To iLen
                sPrevChar = Mid$(sParsedPred, i, 1)
                If sPrevChar = "," Then
                    'This block will capture everything before the comma.
                    If Len(sDigit) > 0 Then
                        vPredTemp(iPointer, 0) = sDigit
                    End If
                    If Len(sText) > 0 Then
                        vPredTemp(iPointer, 1) = sText
                    End If
                    ' At most 1500 items are kept. The comma after the 1500th item jumps straight
                    ' to exit_it, so that item is stored, the rest of the string is ignored, and
                    ' iParseCount becomes 1500 even though the array may have more rows.
                    If iPointer = 1500 Then
                        GoTo exit_it
                    Else
                        iPointer = iPointer + 1
                        bTextFlag = False
                        sDigit = vbNullString
                        sText = vbNullString
                    End If

                Else
                    If bTextFlag = False Then
                        If IsNumeric(sPrevChar) Then
                            sDigit = sDigit & sPrevChar
                        Else
                            bTextFlag = True
                            sText = sText & sPrevChar
                        End If
                    Else
                        sText = sText & sPrevChar
                    End If
                End If


            Next i
            If Len(sDigit) > 0 Then
                vPredTemp(iPointer, 0) = sDigit
            End If
            If Len(sText) > 0 Then
                vPredTemp(iPointer, 1) = sText
            End If
exit_it:
            parse = vPredTemp
            ' iParseCount includes an empty row left by a trailing comma; for example, "12FS,"
            ' gives 2, with row 2 blank.
            iParseCount = iPointer
        End If

    End Function
    ''' <summary>
    ''' Saves each unfinished major-event task's ID, constraint type and constraint date in
    ''' vMilestones, then sets the task to As Soon As Possible. It does the same for deadlines into
    ''' vDeadlines, setting each to NA. Rows start at 1. A number field counts as a major event when
    ''' it is nonzero, and any other field when it is above blank. When nothing matches, the array
    ''' is set to vbNull (the constant 1), not Nothing. A manually scheduled task sets
    ''' bFailedToRelease for this run, but processing carries on.
    ''' </summary>
    Public Sub Release_Milestone()
10:     Dim iCtr As Integer
30:     Dim blnFlagErr As Boolean
40:     Dim frmTemp As frmMain
50:     Dim objTask As Object
60:
70:     On Error GoTo PROC_ERR

80:     blnFlagErr = False
85:     bFailedToRelease = False
        'Go through the selected tasks, and if the IDF is not NA,
        'save the takss that are milestones.
90:     objProject.Sort("Unique ID", , , , , , False)
100:    Do_OutlineShowAllTasks()
110:    objProject.ViewApply("Gantt Chart")
120:    objProject.TableApply("Critical_Path_TABLE")
130:    objProject.FilterApply("ALL TASKS")
140:    If InStr(sMSIDField, "Number") <> 0 Then
150:        objProject.FilterEdit(Name:="CriticalPath", TaskFilter:=True, _
                 Create:=True, OverwriteExisting:=True, _
                FieldName:=sMSIDField, test:="does not equal", Value:="0", _
                ShowInMenu:=False, ShowSummaryTasks:=False)
160:        objProject.FilterEdit(Name:="CriticalPath", TaskFilter:=True, _
                 FieldName:="", NewFieldName:="Actual Finish", test:="equals", Value:="NA", _
                 Operation:="And", ShowSummaryTasks:=False)
170:    Else
180:        objProject.FilterEdit(Name:="CriticalPath", TaskFilter:=True, _
                 Create:=True, OverwriteExisting:=True, _
                 FieldName:=sMSIDField, test:="is greater than", Value:="                  ", _
                 ShowInMenu:=False, ShowSummaryTasks:=False)
190:        objProject.FilterEdit(Name:="CriticalPath", TaskFilter:=True, _
                 FieldName:="", NewFieldName:="Actual Finish", test:="equals", Value:="NA", _
                 Operation:="And", ShowSummaryTasks:=False)
200:    End If
210:    objProject.FilterApply(Name:="CriticalPath")
220:    If AreThereRecords() Then
230:        objProject.SelectSheet()
240:        ReDim vMilestones(objProject.ActiveSelection.Tasks.Count, 2)
250:        For Each objTask In objProject.ActiveSelection.Tasks
260:            If objTask.Manual Then
270:                ShowMessage("Cannot remove constraints/deadlines on major event tasks that are manually scheduled. Please see Common Error #5 for more information on this error. Process will now end.")
280:                bFailedToRelease = True
290:            End If
300:        Next

310:        iCtr = 1
320:        For Each objTask In objProject.ActiveSelection.Tasks
330:            If IsDate(objTask.ActualFinish) Or Trim(objTask.GetField(objProject.FieldNameToFieldConstant(sMSIDField))) = "" Then blnFlagErr = True
340:            vMilestones(iCtr, 0) = objTask.ID
350:            vMilestones(iCtr, 1) = objTask.ConstraintType
360:            vMilestones(iCtr, 2) = objTask.ConstraintDate
370:            objTask.ConstraintType = "As Soon As Possible"
380:            iCtr = iCtr + 1
390:        Next
400:    Else
410:        frmTemp = Form.ActiveForm
420:        If Not frmTemp Is Nothing AndAlso frmTemp.cbEventType.Text = "Settings Default" Then ShowMessage("There are no Major Events identified in the " & sMSIDField & " field")
430:        vMilestones = vbNull
440:    End If

450:    StatBar("Releasing Deadlines")
460:    objProject.FilterEdit(Name:="CriticalPath", TaskFilter:=True, _
            Create:=True, OverwriteExisting:=True, _
         FieldName:="Deadline", test:="does not equal", Value:="NA", _
         ShowInMenu:=False, ShowSummaryTasks:=False)
470:    objProject.FilterEdit(Name:="CriticalPath", TaskFilter:=True, _
            FieldName:="", NewFieldName:="Actual Finish", test:="equals", Value:="NA", _
            Operation:="And", ShowSummaryTasks:=False)
480:    objProject.FilterApply(Name:="CriticalPath")
490:    If AreThereRecords() Then
500:        objProject.SelectSheet()
510:        ReDim vDeadlines(objProject.ActiveSelection.Tasks.Count, 1)
520:        iCtr = 1
530:        For Each objTask In objProject.ActiveSelection.Tasks
540:            vDeadlines(iCtr, 0) = objTask.ID
550:            vDeadlines(iCtr, 1) = objTask.Deadline
560:            objTask.Deadline = "NA"
570:            iCtr = iCtr + 1
580:        Next
590:    Else
600:        vDeadlines = vbNull
610:    End If
620:    If blnFlagErr Then ShowMessage("The CriticalPath filter is not being accepted by MS Project. Please ensure your Gantt view is not corrupted and will accept filters.")

630:    On Error GoTo 0
640:    Exit Sub
' Any runtime error lands here and is reported with Erl, the numeric label of the failing
' statement. Tasks already set to As Soon As Possible or given NA deadlines stay changed, and
' vMilestones or vDeadlines may be only partly filled.
PROC_ERR:
650:    ShowError(Erl, Err.Number & "-" & Err.Description, "Release_Milestone", "Module Main", "")


    End Sub

    ''' <summary>
    ''' Returns True whenever reading the selection's task count succeeds, because a count is always
    ''' numeric; any error from moving to the first cell or reading the count gives False. The
    ''' selection is left on the first cell, so callers must select the sheet again before walking
    ''' the tasks.
    ''' </summary>
    Public Function AreThereRecords() As Boolean
        ' Check if there were TASKS found in the previous method
        ' Default if no tasks
10:     On Error GoTo PROC_ERR
20:     objProject.SelectBeginning()
30:     If IsNumeric(objProject.ActiveSelection.Tasks.Count) Then
40:         AreThereRecords = True
50:     Else
60:         AreThereRecords = False
70:     End If

80:     On Error GoTo 0
90:     Exit Function

' Errors are swallowed here and only turn into False, unlike the handler in Release_Milestone,
' which reports them.
PROC_ERR:
100:    AreThereRecords = False
    End Function
End Module
