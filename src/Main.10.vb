Partial Module Main

    ''' <summary>
    ''' Copies the working profile's settings into the run variables. An optional field that the
    ''' open project does not know becomes "Failure", which btnRun_Click switches off or refuses.
    ''' </summary>
    Public Sub GetValues()
10:     sCurrentProfile = WorkingProfile.ProfileName
20:     sTemplateLocation = WorkingProfile.txtTemplateLocation
30:     sSaveLocation = WorkingProfile.txtSaveLoc
40:     sEmptyField = WorkingProfile.cbEmptyField
50:     sMSIDField = WorkingProfile.cbMSIDField
60:     sTargetField = WorkingProfile.cbTargetField
70:     sUserDefinedTargetDate = WorkingProfile.txtTargetDate
80:     sContractField = KnownField(WorkingProfile.cbContractField)
90:     sContractFieldID = CStr(WorkingProfile.cbContractFieldID)
100:    sUserDefinedContractDate = WorkingProfile.txtContractDate
110:    sContractText = WorkingProfile.txtContractText
120:    sDescPrependField = KnownField(WorkingProfile.cbDescPrependField)
130:    sDescPrependFieldID = CStr(WorkingProfile.cbDescPrependFieldID)
140:    sAppendField = KnownField(WorkingProfile.cbAppendField)
150:    sAppendFieldID = CStr(WorkingProfile.cbAppendFieldID)
160:    sProgressType = WorkingProfile.cbProgressType
170:    If sProgressType <> "Phy % Complete" And sProgressType <> "Status Date" Then sProgressType = KnownField(sProgressType)
180:    sShowPercCompText = CStr(WorkingProfile.chkPercCompText)
190:    sDtlPathCol1Name = WorkingProfile.txtCustCol1Name
200:    sDtlPathCol1Field = WorkingProfile.cbCustCol1Field
210:    sDtlPathCol2Name = WorkingProfile.txtCustCol2Name
220:    sDtlPathCol2Field = WorkingProfile.cbCustCol2Field
230:    bExportMasterDesc = WorkingProfile.chkMD
240:    bExportPaths = WorkingProfile.chkPD
250:    bShowAsMS = WorkingProfile.chkTaskMS
260:    bSaveAsME = WorkingProfile.chkMEFName
270:    bAutoVert = WorkingProfile.chkAutoVert
280:    sUpdatePage = RegistryManip.GetRegSetting("Options", "UpdatePage", "")
    End Sub

    ''' <summary>
    ''' The field name when the open project knows it (or it is empty or "User Defined Date"),
    ''' else "Failure".
    ''' </summary>
    Private Function KnownField(ByVal sField As String) As String
        KnownField = sField
        If sField = "" Or sField = "User Defined Date" Then Exit Function
        On Error GoTo Unknown
        objProject.FieldNameToFieldConstant(sField)
        Exit Function
Unknown:
        KnownField = "Failure"
    End Function

    ''' <summary>
    ''' Charts the paths Gather_Path_Info tagged. The tagged rows, sorted by path, Finish and Start,
    ''' fill P1Array to P5Array; each path is joined where it leaves and meets a lower path, its
    ''' in-progress predecessor is added and the tags are rewritten to match. The master
    ''' descriptions and the path details are written when the profile asks for them, and the
    ''' chart itself last, so it is the one left open.
    ''' </summary>
    Sub Create_Charts()

10:     Dim oTask As Object
20:     Dim iPath, iRow, iRows, iPathsFound, iLinesPerPage As Integer
30:     Dim aPaths() As Object
40:     Dim iPathRows(5), iStartRow(5) As Integer
50:     Dim sFloats(5) As String

60:     On Error GoTo errHandler
70:     Call StatBar("Creating Chart")

        '   Fill the path arrays from the tagged rows
80:     objProject.SelectSheet()
90:     iRows = objProject.ActiveSelection.Tasks.Count
100:    ReDim P1Array(iRows + 1, 17)
110:    ReDim P2Array(iRows + 1, 17)
120:    ReDim P3Array(iRows + 1, 17)
130:    ReDim P4Array(iRows + 1, 17)
140:    ReDim P5Array(iRows + 1, 17)
150:    aPaths = {Nothing, P1Array, P2Array, P3Array, P4Array, P5Array}
160:    For Each oTask In objProject.ActiveSelection.Tasks
170:        iPath = CInt(Right(oTask.GetField(objProject.FieldNameToFieldConstant(sEmptyField)), 1))
180:        iPathRows(iPath) = iPathRows(iPath) + 1
190:        Call Set_Path_Row(aPaths(iPath), iPathRows(iPath), iPath, oTask)
            ' A path's float is its Total Slack, with the sign put back by hand as Set_Paths does.
200:        If iPathRows(iPath) = 1 And oTask.TotalSlack < 0 Then sFloats(iPath) = "-" & objProject.DurationFormat(Math.Abs(oTask.TotalSlack), iDurationUnit)
210:        If iPathRows(iPath) = 1 And oTask.TotalSlack >= 0 Then sFloats(iPath) = objProject.DurationFormat(oTask.TotalSlack, iDurationUnit)
220:    Next
230:    Parray1Count = iPathRows(1) : Parray2Count = iPathRows(2) : Parray3Count = iPathRows(3) : Parray4Count = iPathRows(4) : Parray5Count = iPathRows(5)
240:    sPath1Float = sFloats(1) : sPath2Float = sFloats(2) : sPath3Float = sFloats(3) : sPath4Float = sFloats(4) : sPath5Float = sFloats(5)

        '   Where each path leaves a lower path (its first task's predecessors) and joins one (its
        '   last task's successors)
250:    iP2BegConn = parseForPath(P2Array(1, 11), "2", "Latest")
260:    iP2EndConn = parseForPath(P2Array(Parray2Count, 10), "2", "Earliest")
270:    iP3BegConn = parseForPath(P3Array(1, 11), "3", "Latest")
280:    iP3EndConn = parseForPath(P3Array(Parray3Count, 10), "3", "Earliest")
290:    iP4BegConn = parseForPath(P4Array(1, 11), "4", "Latest")
300:    iP4EndConn = parseForPath(P4Array(Parray4Count, 10), "4", "Earliest")
310:    iP5BegConn = parseForPath(P5Array(1, 11), "5", "Latest")
320:    iP5EndConn = parseForPath(P5Array(Parray5Count, 10), "5", "Earliest")

        '   Each path's in-progress predecessor goes after its rows; Find needs every task shown
330:    objProject.FilterApply("&All Tasks")
340:    Call Find_Pred_IP(P1Array(1, 11), "1")
350:    Call Find_Pred_IP(P2Array(1, 11), "2")
360:    Call Find_Pred_IP(P3Array(1, 11), "3")
370:    Call Find_Pred_IP(P4Array(1, 11), "4")
380:    Call Find_Pred_IP(P5Array(1, 11), "5")
390:    Call ReTagPaths()

400:    Dim iCounts() As Integer = {0, Parray1Count, Parray2Count, Parray3Count, Parray4Count, Parray5Count}
        ' The master descriptions read only the paths that were found.
410:    For iPath = 1 To 5
420:        If iCounts(iPath) > 0 Then iPathsFound = iPath
430:        If iPath > 1 Then iStartRow(iPath) = iStartRow(iPath - 1) + iCounts(iPath - 1)
440:    Next
450:    If iNumPaths > iPathsFound Then iNumPaths = iPathsFound
460:    If bExportMasterDesc Then Call CreateMasterDescriptions()
470:    If objmilestones Is Nothing Then objmilestones = CreateObject("Milestones")

        '   One detail file per path, with the two custom columns
480:    If bExportPaths Then
490:        For iPath = 1 To iNumPaths
500:            Call StatBar("Creating Path " & iPath & " Detail")
510:            objmilestones.Template(sTemplateLocation & "\CriticalPathItemDesc.MTP")
520:            Call GetTemplateFields()
530:            objmilestones.SetColumnProperty(3, "HeadingLine1", sDtlPathCol1Name)
540:            objmilestones.SetColumnProperty(4, "HeadingLine1", sDtlPathCol2Name)
550:            For iRow = 1 To iCounts(iPath)
560:                Call Put_Path_Row(iRow, aPaths(iPath), iRow, sFloats(iPath))
570:                objmilestones.PutCell(iRow, 3, aPaths(iPath)(iRow, 7))
580:                objmilestones.PutCell(iRow, 4, aPaths(iPath)(iRow, 0))
590:            Next
600:            objmilestones.SetTitle1("PATH " & iPath & " TO " & UCase(sMSID))
610:            objmilestones.SetTitle2(sMSIDName)
620:            objmilestones.Save(sSaveLocation & "\" & ValidateString(UCase(sFNameText)) & " Path " & iPath & " Detail" & sMilesVersion)
630:            objmilestones.Close()
640:            objmilestones = CreateObject("Milestones")
650:        Next
660:    End If

        '   The chart: the paths one after another, each row joined to the row before it, the
        '   in-progress predecessor to its path's first row, and each path to the lower paths it
        '   leaves and joins
670:    Call StatBar("Creating Critical Path Chart")
680:    objmilestones.Template(sTemplateLocation & "\" & sCurTemplate & ".MTP")
690:    Call GetTemplateFields()
700:    For iPath = 1 To iNumPaths
710:        For iRow = 1 To iCounts(iPath)
720:            Call Put_Path_Row(iStartRow(iPath) + iRow, aPaths(iPath), iRow, sFloats(iPath))
730:        Next
740:        For iRow = 2 To iPathRows(iPath)
750:            If aPaths(iPath)(iRow, 13) <> "" Then Call Connect_Rows(aPaths(iPath), iRow - 1, iStartRow(iPath) + iRow - 1, aPaths(iPath), iRow, iStartRow(iPath) + iRow)
760:        Next
770:        If iCounts(iPath) > iPathRows(iPath) Then Call Connect_Rows(aPaths(iPath), iCounts(iPath), iStartRow(iPath) + iCounts(iPath), aPaths(iPath), 1, iStartRow(iPath) + 1)
780:    Next
790:    If iNumPaths > 1 Then Call Connect_Path(iP2BegConn, sPrePath2ConnPath, iP2EndConn, sPath2ConnPath, 2, iPathRows, iStartRow)
800:    If iNumPaths > 2 Then Call Connect_Path(iP3BegConn, sPrePath3ConnPath, iP3EndConn, sPath3ConnPath, 3, iPathRows, iStartRow)
810:    If iNumPaths > 3 Then Call Connect_Path(iP4BegConn, sPrePath4ConnPath, iP4EndConn, sPath4ConnPath, 4, iPathRows, iStartRow)
820:    If iNumPaths > 4 Then Call Connect_Path(iP5BegConn, sPrePath5ConnPath, iP5EndConn, sPath5ConnPath, 5, iPathRows, iStartRow)
830:    objmilestones.PutDateLine(dMSIDTargetDate, "Target")
840:    If IsDate(dMSIDContractDate) Then objmilestones.PutDateLine(dMSIDContractDate, sContractText)
850:    objmilestones.SetTitle1("CRITICAL PATHS TO " & UCase(sMSID))
860:    objmilestones.SetTitle2(sMSIDName)
870:    iLinesPerPage = MAXLINESPERPAGE
880:    If IsNumeric(WorkingProfile.txtLinesPerPage) AndAlso CInt(WorkingProfile.txtLinesPerPage) > 0 Then iLinesPerPage = CInt(WorkingProfile.txtLinesPerPage)
890:    objmilestones.SetLinesPerPage(iLinesPerPage)
900:    objmilestones.SetAutoVertical(bAutoVert)
910:    objmilestones.Save(sSaveLocation & "\" & ValidateString(UCase(sFNameText)) & sMilesVersion)
920:    bChartSuccess = True

930:    On Error GoTo 0
940:    Exit Sub
errHandler:
950:    Call ShowError(Erl(), Err.Number & "-" & Err.Description, "Create_Charts", "Module Main", "")
    End Sub

    ''' <summary>
    ''' Writes the task into row iRow of a path array, in the columns Find_Pred_IP writes. Column 13
    ''' holds the link type from the row before, "" when that row is not a predecessor.
    ''' </summary>
    Private Sub Set_Path_Row(ByVal aPath As Object, ByVal iRow As Integer, ByVal iPath As Integer, ByVal oTask As Object)
        Dim aPred As Object
        Dim iPred As Integer

        aPath(iRow, 0) = Field_Text(oTask, sDtlPathCol2Field)
        aPath(iRow, 1) = Format(oTask.Start, "M/d/yyyy")
        aPath(iRow, 2) = Format(oTask.Finish, "M/d/yyyy")
        aPath(iRow, 3) = Get_Description(oTask)
        aPath(iRow, 4) = ""
        aPath(iRow, 6) = oTask.ID
        aPath(iRow, 7) = Field_Text(oTask, sDtlPathCol1Field)
        aPath(iRow, 8) = objProject.DurationFormat(oTask.Duration, iDurationUnit)
        aPath(iRow, 9) = Format(oTask.LateFinish, "M/d/yyyy")
        aPath(iRow, 10) = oTask.UniqueIDSuccessors
        aPath(iRow, 11) = oTask.UniqueIDPredecessors
        aPath(iRow, 12) = CStr(iPath)
        aPath(iRow, 13) = ""
        If iRow > 1 And aPath(iRow, 11) <> "" Then
            aPred = parse(aPath(iRow, 11))
            For iPred = 1 To iParseCount
                If CStr(aPred(iPred, 0)) = CStr(aPath(iRow - 1, 14)) Then aPath(iRow, 13) = Left(aPred(iPred, 1) & "FS", 2)
            Next
        End If
        aPath(iRow, 14) = oTask.UniqueID
        ' A prepend or append value of "0" is left blank, as in Find_Pred_IP.
        aPath(iRow, 15) = Field_Text(oTask, sDescPrependField)
        If aPath(iRow, 15) = "0" Then aPath(iRow, 15) = ""
        aPath(iRow, 16) = Field_Text(oTask, sAppendField)
        If aPath(iRow, 16) = "0" Then aPath(iRow, 16) = ""
        aPath(iRow, 17) = ""
        If sProgressType <> "Status Date" Then
            aPath(iRow, 17) = Get_Progress(oTask)
            If Not (IsNumeric(aPath(iRow, 17)) AndAlso aPath(iRow, 17) >= 0 AndAlso aPath(iRow, 17) <= 100) Then aPath(iRow, 17) = 0
        End If
    End Sub

    Private Function Field_Text(ByVal oTask As Object, ByVal sField As String) As String
        Field_Text = ""
        If sField <> "" Then Field_Text = oTask.GetField(objProject.FieldNameToFieldConstant(sField))
    End Function

    ''' <summary>
    ''' One chart row: the path's float, the row number, the description and the template's own
    ''' columns, with the task's bar, or a milestone for the event when the profile shows it so.
    ''' </summary>
    Private Sub Put_Path_Row(ByVal iChartRow As Integer, ByVal aPath As Object, ByVal iRow As Integer, ByVal sFloat As String)
        Dim sDesc As String = aPath(iRow, 3)

        If aPath(iRow, 15) <> "" Then sDesc = aPath(iRow, 15) & " " & sDesc
        If aPath(iRow, 16) <> "" Then sDesc = sDesc & " " & Trim(WorkingProfile.txtAppendHeader & " " & aPath(iRow, 16))
        If sShowPercCompText = "True" And aPath(iRow, 17) & "" <> "" Then sDesc = sDesc & " (" & aPath(iRow, 17) & "%)"
        objmilestones.PutCell(iChartRow, 1, sFloat)
        objmilestones.PutCell(iChartRow, 2, iChartRow & ".")
        objmilestones.PutCell(iChartRow, 6, sDesc)
        Call Set_Custom_Values(iChartRow, aPath(iRow, 6))
        If Path_Symbols(aPath, iRow) = 1 Then
            objmilestones.PutMilestone(iChartRow, aPath(iRow, 2))
        Else
            objmilestones.PutTask(iChartRow, aPath(iRow, 1), aPath(iRow, 2))
        End If
    End Sub

    Private Function Path_Symbols(ByVal aPath As Object, ByVal iRow As Integer) As Integer
        Path_Symbols = 2
        If bShowAsMS And CStr(aPath(iRow, 14)) = CStr(evtTask.UniqueID) Then Path_Symbols = 1
    End Function

    ''' <summary>
    ''' Draws the connector between two chart rows, the link read from the later row's
    ''' predecessors by getRelTypeConn.
    ''' </summary>
    Private Sub Connect_Rows(ByVal aFrom As Object, ByVal iFrom As Integer, ByVal iFromChartRow As Integer, ByVal aTo As Object, ByVal iTo As Integer, ByVal iToChartRow As Integer)
        Dim sConn() As String = Split(getRelTypeConn(Path_Symbols(aFrom, iFrom), Path_Symbols(aTo, iTo), CStr(aFrom(iFrom, 14)), CStr(aTo(iTo, 11))), ",")
        objmilestones.Connect(iFromChartRow, CInt(sConn(0)), iToChartRow, CInt(sConn(1)))
    End Sub

    ''' <summary>
    ''' Connects path iPath to the lower path's row it leaves (task ID iBegConn) and the one it
    ''' joins (task ID iEndConn), as parseForPath found them.
    ''' </summary>
    Private Sub Connect_Path(ByVal iBegConn As Integer, ByVal sBegPath As String, ByVal iEndConn As Integer, ByVal sEndPath As String, ByVal iPath As Integer, ByVal iPathRows() As Integer, ByVal iStartRow() As Integer)
        Dim aPath As Object = If(iPath = 5, P5Array, GetArray("Path " & iPath))
        Dim iRow As Integer

        If iPathRows(iPath) = 0 Then Exit Sub
        iRow = Path_Row_Of(GetArray(sBegPath), iBegConn)
        If iBegConn > 0 And iRow > 0 Then Call Connect_Rows(GetArray(sBegPath), iRow, iStartRow(CInt(Right(sBegPath, 1))) + iRow, aPath, 1, iStartRow(iPath) + 1)
        iRow = Path_Row_Of(GetArray(sEndPath), iEndConn)
        If iEndConn > 0 And iRow > 0 Then Call Connect_Rows(aPath, iPathRows(iPath), iStartRow(iPath) + iPathRows(iPath), GetArray(sEndPath), iRow, iStartRow(CInt(Right(sEndPath, 1))) + iRow)
    End Sub

    Private Function Path_Row_Of(ByVal aPath As Object, ByVal iID As Integer) As Integer
        Dim iRow As Integer
        If aPath Is Nothing Or iID <= 0 Then Return 0
        For iRow = 1 To UBound(aPath)
            If CStr(aPath(iRow, 6)) = CStr(iID) Then Return iRow
        Next
        Return 0
    End Function

End Module
