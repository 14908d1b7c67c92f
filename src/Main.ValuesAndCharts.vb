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
    ''' Charts the paths Gather_Path_Info tagged. Each path's array opens with the in-progress
    ''' predecessor of its first task, the immediate cause, when Find_Pred_IP finds one, and goes on
    ''' with the tagged rows, sorted by Finish and Start. The paths are joined where they leave and
    ''' meet a lower path and the tags rewritten to match. The master descriptions and the path
    ''' details are written when the profile asks for them, and the chart itself last, so it is the
    ''' one left open.
    ''' </summary>
    Sub Create_Charts()

10:     Dim oTask As Object
20:     Dim iPath, iRow, iRows, iPathsFound, iLinesPerPage As Integer
30:     Dim aPaths() As Object
40:     Dim iStartRow(5) As Integer
50:     Dim sFloats(5) As String
60:     Dim oPathTasks() As List(Of Object) = {Nothing, New List(Of Object), New List(Of Object), New List(Of Object), New List(Of Object), New List(Of Object)}

70:     On Error GoTo errHandler
80:     Call StatBar("Creating Chart")
90:     objProject.SelectSheet()
100:    iRows = objProject.ActiveSelection.Tasks.Count
110:    For Each oTask In objProject.ActiveSelection.Tasks
120:        oPathTasks(CInt(Right(oTask.GetField(objProject.FieldNameToFieldConstant(sEmptyField)), 1))).Add(oTask)
130:    Next
140:    ReDim P1Array(iRows + 1, 17)
150:    ReDim P2Array(iRows + 1, 17)
160:    ReDim P3Array(iRows + 1, 17)
170:    ReDim P4Array(iRows + 1, 17)
180:    ReDim P5Array(iRows + 1, 17)
190:    aPaths = {Nothing, P1Array, P2Array, P3Array, P4Array, P5Array}
200:    Parray1Count = 0 : Parray2Count = 0 : Parray3Count = 0 : Parray4Count = 0 : Parray5Count = 0

        '   Find needs every task shown
210:    objProject.FilterApply("&All Tasks")
220:    For iPath = 1 To 5
230:        If oPathTasks(iPath).Count > 0 Then Call Find_Pred_IP(oPathTasks(iPath)(0).UniqueIDPredecessors, CStr(iPath))
240:    Next
        ' 1 where the path opens with an in-progress predecessor, else 0
250:    Dim iIPRows() As Integer = {0, Parray1Count, Parray2Count, Parray3Count, Parray4Count, Parray5Count}
260:    Dim iCounts() As Integer = CType(iIPRows.Clone(), Integer())
270:    For iPath = 1 To 5
280:        For Each oTask In oPathTasks(iPath)
290:            iCounts(iPath) = iCounts(iPath) + 1
300:            Call Set_Path_Row(aPaths(iPath), iCounts(iPath), iPath, oTask)
310:        Next
            ' A path's float is its Total Slack, with the sign put back by hand as Set_Paths does.
320:        If oPathTasks(iPath).Count > 0 AndAlso oPathTasks(iPath)(0).TotalSlack < 0 Then sFloats(iPath) = "-" & objProject.DurationFormat(Math.Abs(oPathTasks(iPath)(0).TotalSlack), iDurationUnit)
330:        If oPathTasks(iPath).Count > 0 AndAlso oPathTasks(iPath)(0).TotalSlack >= 0 Then sFloats(iPath) = objProject.DurationFormat(oPathTasks(iPath)(0).TotalSlack, iDurationUnit)
340:    Next
350:    Parray1Count = iCounts(1) : Parray2Count = iCounts(2) : Parray3Count = iCounts(3) : Parray4Count = iCounts(4) : Parray5Count = iCounts(5)
360:    sPath1Float = sFloats(1) : sPath2Float = sFloats(2) : sPath3Float = sFloats(3) : sPath4Float = sFloats(4) : sPath5Float = sFloats(5)

        '   Where each path leaves a lower path (its first task's predecessors) and joins one (its
        '   last task's successors)
370:    iP2BegConn = parseForPath(P2Array(iIPRows(2) + 1, 11), "2", "Latest")
380:    iP2EndConn = parseForPath(P2Array(Parray2Count, 10), "2", "Earliest")
390:    iP3BegConn = parseForPath(P3Array(iIPRows(3) + 1, 11), "3", "Latest")
400:    iP3EndConn = parseForPath(P3Array(Parray3Count, 10), "3", "Earliest")
410:    iP4BegConn = parseForPath(P4Array(iIPRows(4) + 1, 11), "4", "Latest")
420:    iP4EndConn = parseForPath(P4Array(Parray4Count, 10), "4", "Earliest")
430:    iP5BegConn = parseForPath(P5Array(iIPRows(5) + 1, 11), "5", "Latest")
440:    iP5EndConn = parseForPath(P5Array(Parray5Count, 10), "5", "Earliest")
450:    Call ReTagPaths()

        ' The master descriptions read only the paths that were found.
460:    For iPath = 1 To 5
470:        If iCounts(iPath) > 0 Then iPathsFound = iPath
480:        If iPath > 1 Then iStartRow(iPath) = iStartRow(iPath - 1) + iCounts(iPath - 1)
490:    Next
500:    If iNumPaths > iPathsFound Then iNumPaths = iPathsFound
510:    If bExportMasterDesc Then Call CreateMasterDescriptions()
520:    If objmilestones Is Nothing Then objmilestones = CreateObject("Milestones")

        '   One detail file per path, with the two custom columns
530:    If bExportPaths Then
540:        For iPath = 1 To iNumPaths
550:            Call StatBar("Creating Path " & iPath & " Detail")
560:            objmilestones.Template(sTemplateLocation & "\CriticalPathItemDesc.MTP")
570:            Call GetTemplateFields()
580:            objmilestones.SetColumnProperty(3, "HeadingLine1", sDtlPathCol1Name)
590:            objmilestones.SetColumnProperty(4, "HeadingLine1", sDtlPathCol2Name)
600:            For iRow = 1 To iCounts(iPath)
610:                Call Put_Path_Row(iRow, aPaths(iPath), iRow, sFloats(iPath))
620:                objmilestones.PutCell(iRow, 3, aPaths(iPath)(iRow, 7))
630:                objmilestones.PutCell(iRow, 4, aPaths(iPath)(iRow, 0))
640:            Next
650:            objmilestones.SetTitle1("PATH " & iPath & " TO " & UCase(sMSID))
660:            objmilestones.SetTitle2(sMSIDName)
670:            objmilestones.Save(sSaveLocation & "\" & ValidateString(UCase(sFNameText)) & " Path " & iPath & " Detail" & sMilesVersion)
680:            objmilestones.Close()
690:            objmilestones = CreateObject("Milestones")
700:        Next
710:    End If

        '   The chart: the paths one after another, each row joined to the row before it and each
        '   path to the lower paths it leaves and joins
720:    Call StatBar("Creating Critical Path Chart")
730:    objmilestones.Template(sTemplateLocation & "\" & sCurTemplate & ".MTP")
740:    Call GetTemplateFields()
750:    For iPath = 1 To iNumPaths
760:        For iRow = 1 To iCounts(iPath)
770:            Call Put_Path_Row(iStartRow(iPath) + iRow, aPaths(iPath), iRow, sFloats(iPath))
780:        Next
790:        For iRow = 2 To iCounts(iPath)
800:            If aPaths(iPath)(iRow, 13) <> "" Then Call Connect_Rows(aPaths(iPath), iRow - 1, iStartRow(iPath) + iRow - 1, aPaths(iPath), iRow, iStartRow(iPath) + iRow)
810:        Next
820:    Next
830:    If iNumPaths > 1 Then Call Connect_Path(iP2BegConn, sPrePath2ConnPath, iP2EndConn, sPath2ConnPath, 2, iIPRows(2) + 1, iCounts(2), iStartRow)
840:    If iNumPaths > 2 Then Call Connect_Path(iP3BegConn, sPrePath3ConnPath, iP3EndConn, sPath3ConnPath, 3, iIPRows(3) + 1, iCounts(3), iStartRow)
850:    If iNumPaths > 3 Then Call Connect_Path(iP4BegConn, sPrePath4ConnPath, iP4EndConn, sPath4ConnPath, 4, iIPRows(4) + 1, iCounts(4), iStartRow)
860:    If iNumPaths > 4 Then Call Connect_Path(iP5BegConn, sPrePath5ConnPath, iP5EndConn, sPath5ConnPath, 5, iIPRows(5) + 1, iCounts(5), iStartRow)
880:    objmilestones.PutDateLine(dMSIDTargetDate, "Target")
890:    If IsDate(dMSIDContractDate) Then objmilestones.PutDateLine(dMSIDContractDate, sContractText)
900:    objmilestones.SetTitle1("CRITICAL PATHS TO " & UCase(sMSID))
910:    objmilestones.SetTitle2(sMSIDName)
920:    iLinesPerPage = MAXLINESPERPAGE
930:    If IsNumeric(WorkingProfile.txtLinesPerPage) AndAlso CInt(WorkingProfile.txtLinesPerPage) > 0 Then iLinesPerPage = CInt(WorkingProfile.txtLinesPerPage)
940:    objmilestones.SetLinesPerPage(iLinesPerPage)
950:    objmilestones.SetAutoVertical(bAutoVert)
960:    objmilestones.Save(sSaveLocation & "\" & ValidateString(UCase(sFNameText)) & sMilesVersion)
970:    bChartSuccess = True

980:    On Error GoTo 0
990:    Exit Sub
errHandler:
1000:   Call ShowError(Erl(), Err.Number & "-" & Err.Description, "Create_Charts", "Module Main", "")
    End Sub

    ''' <summary>
    ''' Writes the task into row iRow of a path array, in the columns Find_Pred_IP writes, with the
    ''' dates kept as dates for CreateMasterDescriptions to format. Column 13 holds the link type
    ''' from the row before, "" when that row is not a predecessor.
    ''' </summary>
    Private Sub Set_Path_Row(ByVal aPath As Object, ByVal iRow As Integer, ByVal iPath As Integer, ByVal oTask As Object)
        Dim aPred As Object
        Dim iPred As Integer

        aPath(iRow, 0) = Field_Text(oTask, sDtlPathCol2Field)
        aPath(iRow, 1) = CDate(oTask.Start).Date
        aPath(iRow, 2) = CDate(oTask.Finish).Date
        aPath(iRow, 3) = Get_Description(oTask)
        aPath(iRow, 4) = ""
        aPath(iRow, 6) = oTask.ID
        aPath(iRow, 7) = Field_Text(oTask, sDtlPathCol1Field)
        aPath(iRow, 8) = objProject.DurationFormat(oTask.Duration, iDurationUnit)
        aPath(iRow, 9) = CDate(oTask.LateFinish).Date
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
    ''' Connects path iPath, its tasks in rows iFirst to iLast, to the lower path's row it leaves
    ''' (task ID iBegConn) and the one it joins (task ID iEndConn), as parseForPath found them.
    ''' </summary>
    Private Sub Connect_Path(ByVal iBegConn As Integer, ByVal sBegPath As String, ByVal iEndConn As Integer, ByVal sEndPath As String, ByVal iPath As Integer, ByVal iFirst As Integer, ByVal iLast As Integer, ByVal iStartRow() As Integer)
        Dim aPath As Object = If(iPath = 5, P5Array, GetArray("Path " & iPath))
        Dim iRow As Integer

        iRow = Path_Row_Of(GetArray(sBegPath), iBegConn)
        If iRow > 0 Then Call Connect_Rows(GetArray(sBegPath), iRow, iStartRow(CInt(Right(sBegPath, 1))) + iRow, aPath, iFirst, iStartRow(iPath) + iFirst)
        iRow = Path_Row_Of(GetArray(sEndPath), iEndConn)
        If iRow > 0 Then Call Connect_Rows(aPath, iLast, iStartRow(iPath) + iLast, GetArray(sEndPath), iRow, iStartRow(CInt(Right(sEndPath, 1))) + iRow)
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
