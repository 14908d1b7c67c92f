Imports System.Reflection
Imports MSProject = Microsoft.Office.Interop.MSProject
Imports System.Runtime.InteropServices

Partial Module Main

    ' added for floating point

    ''' <summary>
    ''' Writes one chart row per path, up to five, into the CriticalPathDesc template. Path 1 is
    ''' always written, so P1Array must be filled even when iNumPaths is 0. Paths 2 to 5 are written
    ''' only while iNumPaths exceeds the path number minus one. Each row uses the item in the last
    ''' array row (Count - 1) as the problem and row 1 as the immediate cause. So every array needs
    ''' at least two rows. The columns read are 3 for the name, 9 for the needed date and 2 for the
    ''' projected date. Chart column 2 gets the row number, column 1 the float, and column 6 the
    ''' upper-cased description. After saving, the chart is closed and a fresh Milestones object is
    ''' created, so objmilestones is never left closed when this finishes normally.
    ''' </summary>
    Sub CreateMasterDescriptions()

        '==================================================
        ' General variable definitions
        '--------------------------------------------------

10:     Dim sPrevDesc As String
20:     Dim sNextDesc As String
30:     Dim sFieldData As String


        '==================================================
        ' Open Program or Activate Active program
        '--------------------------------------------------

40:     On Error GoTo errHandler
50:     Call StatBar("Creating Master Descriptions")
60:     If objmilestones Is Nothing Then
            ' A chart object that already exists is reused, and the template load below replaces
            ' its contents.
            objmilestones = CreateObject("Milestones")
        End If


        '==================================================
        ' Create Predecessor Schedule Problems
        '--------------------------------------------------

70:     objmilestones.Template(sTemplateLocation & "\CriticalPathDesc.MTP")

80:     With objmilestones

90:         sPrevDesc = "Problem: " & P1Array(Parray1Count - 1, 3) & _
            " needed : " & Format(P1Array(Parray1Count - 1, 9), "M/d/yyyy") & _
            ", Projected : " & Format(P1Array(Parray1Count - 1, 2), "M/d/yyyy")

100:        sNextDesc = ". Immediate cause is " & P1Array(1, 3)

110:        sFieldData = P1Array(1, 0)
120:        .PutCell(1, 2, "1.")
130:        .PutCell(1, 1, sPath1Float)
140:        .PutCell(1, 6, UCase(sPrevDesc) & UCase(sNextDesc))

150:        If iNumPaths > 1 Then

160:            sPrevDesc = "Problem: " & P2Array(Parray2Count - 1, 3) & _
                " needed : " & Format(P2Array(Parray2Count - 1, 9), "M/d/yyyy") & _
                ", Projected : " & Format(P2Array(Parray2Count - 1, 2), "M/d/yyyy")

170:            sNextDesc = ". Immediate cause is " & P2Array(1, 3)

180:            sFieldData = P2Array(1, 0)
190:            .PutCell(2, 2, "2.")
200:            .PutCell(2, 1, sPath2Float)
210:            .PutCell(2, 6, UCase(sPrevDesc) & UCase(sNextDesc))
220:        End If

230:        If iNumPaths > 2 Then

240:            sPrevDesc = "Problem: " & P3Array(Parray3Count - 1, 3) & _
                " needed : " & Format(P3Array(Parray3Count - 1, 9), "M/d/yyyy") & _
                ", Projected : " & Format(P3Array(Parray3Count - 1, 2), "M/d/yyyy")

250:            sNextDesc = ". Immediate cause is " & P3Array(1, 3)

260:            sFieldData = P3Array(1, 0)
270:            .PutCell(3, 2, "3.")
280:            .PutCell(3, 1, sPath3Float)
290:            .PutCell(3, 6, UCase(sPrevDesc) & UCase(sNextDesc))
300:        End If

310:        If iNumPaths > 3 Then

320:            sPrevDesc = "Problem: " & P4Array(Parray4Count - 1, 3) & _
                " needed : " & Format(P4Array(Parray4Count - 1, 9), "M/d/yyyy") & _
                ", Projected : " & Format(P4Array(Parray4Count - 1, 2), "M/d/yyyy")

330:            sNextDesc = ". Immediate cause is " & P4Array(1, 3)

340:            sFieldData = P4Array(1, 0)
350:            .PutCell(4, 2, "4.")
360:            .PutCell(4, 1, sPath4Float)
370:            .PutCell(4, 6, UCase(sPrevDesc) & UCase(sNextDesc))
380:        End If

390:        If iNumPaths > 4 Then

400:            sPrevDesc = "Problem: " & P5Array(Parray5Count - 1, 3) & _
                " needed : " & Format(P5Array(Parray5Count - 1, 9), "M/d/yyyy") & _
                ", Projected : " & Format(P5Array(Parray5Count - 1, 2), "M/d/yyyy")

410:            sNextDesc = ". Immediate cause is " & P5Array(1, 3)

420:            sFieldData = P5Array(1, 0)
430:            .PutCell(5, 2, "5.")
440:            .PutCell(5, 1, sPath5Float)
450:            .PutCell(5, 6, UCase(sPrevDesc) & UCase(sNextDesc))
460:        End If
470:    End With

480:    objmilestones.SetTitle1("TOP " & iNumPaths & " SCHEDULE PROBLEMS FOR " & UCase(sMSID))
490:    objmilestones.SetTitle2(sMSIDName)
500:    objmilestones.Save(sSaveLocation & "\" & ValidateString(UCase(sFNameText)) & " Master Detail" & sMilesVersion)
510:    If bExportToPP Then
            ' The image is written only when bExportToPP is set. It uses the same upper-cased base
            ' name as the chart, with .jpg in place of the chart extension.
            objmilestones.SaveBitmap(sSaveLocation & "\" & ValidateString(UCase(sFNameText)) & " Master Detail.jpg")
        End If
520:    objmilestones.Close()

530:    objmilestones = Nothing
540:    objmilestones = CreateObject("Milestones")
550:    objProject.Sort("Text7")
560:    objProject.SelectBeginning()


570:    On Error GoTo 0
580:    Exit Sub
' Erl gives the last numeric label reached, so the numbered labels above are what locate a
' failure.
errHandler:
590:    Call ShowError(Erl(), Err.Number & "-" & Err.Description, "CreateMasterDescriptions", "Module Main", "")

    End Sub


    ''' <summary>
    ''' sLookIn is a comma-separated list such as "124SS125,130". Entries are checked in order, and
    ''' the first match wins. For each entry the tests run SS, then FF, then SF, then FS. An entry
    ''' equal to sFind counts as finish to start. With sFind "124" and that list, the result is
    ''' "1,1". FF with counts 3 and 2 gives "3,2". When nothing matches, "2,1" is returned and the
    ''' user is told.
    ''' </summary>
    Private Function getRelTypeConn(ByVal iPrevRowSymCnt As Integer, ByVal iCurrRowSymCnt As Integer, ByVal sFind As String, ByVal sLookIn As String) As String

        '**********************************************************************************************************************
        ' Find the string sFind in the larger string sLookIn and return the appropriate connection number
        '----------------------------------------------------------------------------------------------------------------------

10:     Dim sRelTypeArray As Object
20:     Dim iCounter As Integer

40:     On Error GoTo errHandler

50:     sRelTypeArray = Split(sLookIn, ",")

60:     For iCounter = 0 To UBound(sRelTypeArray)

            ' Is it a 'start to start' relationship
            ' This means straight up in the GMS format
70:         If InStr(sRelTypeArray(iCounter), sFind & "SS") = 1 Then  ' e.g 124SS125
80:             getRelTypeConn = "1,1"
90:             Exit For

                ' Is it a 'finish to finish' relationship
                ' This means drawing a slash between the two

            ElseIf InStr(sRelTypeArray(iCounter), sFind & "FF") = 1 Then
110:            getRelTypeConn = iPrevRowSymCnt & "," & iCurrRowSymCnt
120:            Exit For

                ' Start to Finish
                ' This is the straight across that actually ends beside its predecessor.
                ' We represent it with an arrow going across, and another from the end up to the predecessor - to give the idea of starting where the successor ends

            ElseIf InStr(sRelTypeArray(iCounter), sFind & "SF") = 1 Then
140:            getRelTypeConn = "1," & iCurrRowSymCnt
150:            Exit For

                ' Finish to Start
                ' This is the straight across that actually starts below and after its predecessor.
                ' We represent it with an arrow going across from the finish of the predecessor, directly into the successor. If the predecessor starts earlier than the predecessor,
                ' the range check in the GMS runs to the right.

            ElseIf sFind = sRelTypeArray(iCounter) Or InStr(sRelTypeArray(iCounter), sFind & "FS") = 1 Then
170:            getRelTypeConn = iPrevRowSymCnt & ",1"
180:            Exit For
190:        End If

200:    Next

        ' If something has gone wrong and we've not been able to decipher the connection, then take the easy path out
210:    If getRelTypeConn = "" Then
220:        getRelTypeConn = "2,1"
230:        Call ShowMessage("Unable to determine the connection type for " & sFind & ". Please see Common Error #2 in the help documentation for more information.")
240:    End If

250:    On Error GoTo 0
260:    Exit Function
errHandler:
270:    Call ShowError(Erl(), Err.Number & "-" & Err.Description, "getRelTypeConn", "Module Main", "")
    End Function


    ''' <summary>
    ''' Fills vColumns rows 1 to 20, and row 0 is left unused. Column 0 holds the column tag, column
    ''' 1 the Project field id, and column 2 the two heading lines joined by a space.
    ''' </summary>
    Private Function GetTemplateFields() As Object

        '**********************************************************************************************************************
        ' We cant asssume that the user for column layout will be the same ad what then select in Validation2007
        '**********************************************************************************************************************
        ReDim vColumns(20, 2)

        Dim i As Integer

        With objmilestones
            For i = 1 To 20

                ' Pick up the field name and the header used for the column
                vColumns(i, 0) = .GetColumnProperty(i, "ColumnTag")
                ' Both headings empty still gives a single space, not an empty string.
                vColumns(i, 2) = .GetColumnProperty(i, "HeadingLine1") & " " & .GetColumnProperty(i, "HeadingLine2")

                ' Now we need the MS Project rather than the MS Milestones number
                If vColumns(i, 0) <> "" Then
                    vColumns(i, 1) = Get_MSP_FIELDID(vColumns(i, 0))

                    ' Because these are used in hiding columns in MSP we have to know which we should hide if these columns are used
                    ' "Comments"		      = 219
                    ' "Constraint Date" 	= 195
                    ' "Outline Number"	= 188
                    If vColumns(i, 1) = 0 Then
                        ' If it is the Name (task_name) field then we dont have to worry about it - its always visible in MSP
                        If i < 11 Then
                            Dim iHiddenCols As Integer = 10 - i + 1
                        End If
                    End If
                Else
                    ' An untagged column gets id 0, the same value tested above for a tagged one.
                    vColumns(i, 1) = 0
                End If

            Next i
        End With

    End Function

End Module
