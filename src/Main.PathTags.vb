' Records which critical paths each task belongs to by appending tags such as "P1" or "P3" to a
' Project text field named by sEmptyField. ReTagPaths resets that field's formula settings, then
' walks the module-level path arrays P1Array to P5Array in order, using column 6 of each row as a
' task ID and stopping at the first empty row. After paths 2 to 5, if that path has an end
' connection, UpdateSubsequentPathProjectTags carries the same tag into the path it joins. It then
' follows any further connections from that path, using GetArray to turn a path name into its
' array. Because paths are tagged in order, a task on paths 1 and 3 ends up holding "P1,P3".
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports System.Drawing.ColorTranslator
Imports System.Reflection

Partial Module Main

#Region " Path Declarations "

#End Region

    '-----------------------------------------------------------------------
    ' ReTagPaths()
    ' Set the string identifiers with the P1 path tasks so that the critical paths can be compared.
    ' This works off the empty text field in Project. We use this to set the path
    '-----------------------------------------------------------------------
    Private Sub ReTagPaths()

10:     Dim iCount As Integer
20:     Dim sTags As String

30:     On Error GoTo ErrHandler
        '   First clear the formula of the field, as there will be persistent old versions floating around
40:     Call objProject.CustomFieldSetFormula(objProject.FieldNameToFieldConstant(sEmptyField), """""")

        '   Set the columns so that we can use this to mark end of path
50:     Call objProject.CustomFieldProperties(objProject.FieldNameToFieldConstant(sEmptyField), Microsoft.Office.Interop.MSProject.PjCustomFieldAttribute.pjFieldAttributeFormula, Microsoft.Office.Interop.MSProject.PjSummaryCalc.pjCalcFormula, False, False)
60:     Call objProject.CustomFieldProperties(objProject.FieldNameToFieldConstant(sEmptyField), Microsoft.Office.Interop.MSProject.PjCustomFieldAttribute.pjFieldAttributeNone, Microsoft.Office.Interop.MSProject.PjSummaryCalc.pjCalcNone, False, False)

        '   Mark up path1 tasks
70:     For iCount = 1 To UBound(P1Array)
80:         If P1Array(iCount, 6) IsNot Nothing Then
90:             sTags = objProject.ActiveProject.Tasks.Item(CLng(P1Array(iCount, 6))).GetField(objProject.FieldNameToFieldConstant(sEmptyField))
100:            If sTags <> "" Then
110:                objProject.ActiveProject.Tasks.Item(CLng(P1Array(iCount, 6))).SetField(objProject.FieldNameToFieldConstant(sEmptyField), sTags & ",P1")
120:            Else
130:                objProject.ActiveProject.Tasks.Item(CLng(P1Array(iCount, 6))).SetField(objProject.FieldNameToFieldConstant(sEmptyField), objProject.ActiveProject.Tasks.Item(CLng(P1Array(iCount, 6))).GetField(objProject.FieldNameToFieldConstant(sEmptyField)) & "P1")
140:            End If
150:        Else
160:            Exit For
170:        End If
180:    Next iCount

        '   Mark up path2 tasks
190:    For iCount = 1 To UBound(P2Array)
200:        If P2Array(iCount, 6) IsNot Nothing Then
210:            sTags = objProject.ActiveProject.Tasks.Item(CLng(P2Array(iCount, 6))).GetField(objProject.FieldNameToFieldConstant(sEmptyField))
220:            If sTags <> "" Then
230:                objProject.ActiveProject.Tasks.Item(CLng(P2Array(iCount, 6))).SetField(objProject.FieldNameToFieldConstant(sEmptyField), sTags & ",P2")
240:            Else
250:                objProject.ActiveProject.Tasks.Item(CLng(P2Array(iCount, 6))).SetField(objProject.FieldNameToFieldConstant(sEmptyField), objProject.ActiveProject.Tasks.Item(CLng(P2Array(iCount, 6))).GetField(objProject.FieldNameToFieldConstant(sEmptyField)) & "P2")
260:            End If
270:        Else
280:            Exit For
290:        End If
300:    Next iCount
310:    If iP2EndConn > 0 Then Call UpdateSubsequentPathProjectTags(sPath2ConnPath, iP2EndConn, "2") ' need to handle connected paths

        '   Mark up path3 tasks
320:    For iCount = 1 To UBound(P3Array)
330:        If P3Array(iCount, 6) IsNot Nothing Then
340:            sTags = objProject.ActiveProject.Tasks.Item(CLng(P3Array(iCount, 6))).GetField(objProject.FieldNameToFieldConstant(sEmptyField))
350:            If sTags <> "" Then
360:                objProject.ActiveProject.Tasks.Item(CLng(P3Array(iCount, 6))).SetField(objProject.FieldNameToFieldConstant(sEmptyField), sTags & ",P3")
370:            Else
380:                objProject.ActiveProject.Tasks.Item(CLng(P3Array(iCount, 6))).SetField(objProject.FieldNameToFieldConstant(sEmptyField), objProject.ActiveProject.Tasks.Item(CLng(P3Array(iCount, 6))).GetField(objProject.FieldNameToFieldConstant(sEmptyField)) & "P3")
390:            End If
400:        Else
410:            Exit For
420:        End If
430:    Next iCount
440:    If iP3EndConn > 0 Then Call UpdateSubsequentPathProjectTags(sPath3ConnPath, iP3EndConn, "3") ' need to handle connected paths
        '   Mark up path4 tasks
450:    For iCount = 1 To UBound(P4Array)
460:        If P4Array(iCount, 6) IsNot Nothing Then
470:            sTags = objProject.ActiveProject.Tasks.Item(CLng(P4Array(iCount, 6))).GetField(objProject.FieldNameToFieldConstant(sEmptyField))
480:            If sTags <> "" Then
490:                objProject.ActiveProject.Tasks.Item(CLng(P4Array(iCount, 6))).SetField(objProject.FieldNameToFieldConstant(sEmptyField), sTags & ",P4")
500:            Else
510:                objProject.ActiveProject.Tasks.Item(CLng(P4Array(iCount, 6))).SetField(objProject.FieldNameToFieldConstant(sEmptyField), objProject.ActiveProject.Tasks.Item(CLng(P4Array(iCount, 6))).GetField(objProject.FieldNameToFieldConstant(sEmptyField)) & "P4")
520:            End If
530:        Else
540:            Exit For
550:        End If
560:    Next iCount
570:    If iP4EndConn > 0 Then Call UpdateSubsequentPathProjectTags(sPath4ConnPath, iP4EndConn, "4") ' need to handle connected paths

        '   Mark up path5 tasks
580:    For iCount = 1 To UBound(P5Array)
590:        If P5Array(iCount, 6) IsNot Nothing Then
600:            sTags = objProject.ActiveProject.Tasks.Item(CLng(P5Array(iCount, 6))).GetField(objProject.FieldNameToFieldConstant(sEmptyField))
610:            If sTags <> "" Then
620:                objProject.ActiveProject.Tasks.Item(CLng(P5Array(iCount, 6))).SetField(objProject.FieldNameToFieldConstant(sEmptyField), sTags & ",P5")
630:            Else
640:                objProject.ActiveProject.Tasks.Item(CLng(P5Array(iCount, 6))).SetField(objProject.FieldNameToFieldConstant(sEmptyField), objProject.ActiveProject.Tasks.Item(CLng(P5Array(iCount, 6))).GetField(objProject.FieldNameToFieldConstant(sEmptyField)) & "P5")
650:            End If
660:        Else
670:            Exit For
680:        End If
690:    Next iCount
700:    If iP5EndConn > 0 Then Call UpdateSubsequentPathProjectTags(sPath5ConnPath, iP5EndConn, "5") ' need to handle connected paths

710:    On Error GoTo 0
720:    Exit Sub

' Erl() reports the numeric label of the statement that failed, which is why every statement in
' ReTagPaths carries a label; ShowError receives it with the error number and text.
ErrHandler:
730:    Call ShowError(Erl(), Err.Number & "-" & Err.Description, "ReTagPaths", "Module Main", "")

    End Sub

    ''' <summary>
    ''' Appends ",P" plus sTag to every task in sConnectionPath from the task whose ID equals
    ''' iConnectionID to the end of that path, then moves on to whatever path that path connects to.
    ''' The comma is always prepended, because these tasks were normally already tagged by their own
    ''' path. Example: path 2 ends by joining "Path 3" at task 40, so iP2EndConn is 40. Path 3 rows
    ''' from task 40 onward gain ",P2". If iP3EndConn is 55 and sPath3ConnPath is "Path 4", Path 4
    ''' rows from task 55 onward also gain ",P2".
    ''' </summary>
    Public Sub UpdateSubsequentPathProjectTags(sConnectionPath As String, iConnectionID As Integer, sTag As String)
        Dim iRow As Integer
        Dim bConnFound As Boolean ' Added code to make sure each time same connection appears in project it does not do the connection each time.
        ' Untyped so it can hold whichever two-dimensional path array GetArray returns.
        Dim aPath
        '-----------------------------------------------------------------------
        'Function Updating paths
        '-----------------------------------------------------------------------
        Do
            ' Fetched again on every pass because sConnectionPath is changed at the bottom of the
            ' loop to the next connected path.
            aPath = GetArray(sConnectionPath)
            ' Reset for each path so that tagging starts only at that path's own connection task,
            ' not at its first row.
            bConnFound = False
            '   Mark up the tasks from the connection onwards
            For iRow = 1 To UBound(aPath)
                ' An empty ID in column 6 marks the end of the used rows, as in ReTagPaths.
                If aPath(iRow, 6) IsNot Nothing Then
                    ' Once the connection task is reached the flag stays set, so that task and
                    ' every later row are tagged. If the ID never appears, this path is left
                    ' untouched, but the loop still moves on to the next connection.
                    If Not bConnFound And aPath(iRow, 6) = iConnectionID Then bConnFound = True
                    If bConnFound = True Then
                        Call objProject.ActiveProject.Tasks.Item(CLng(aPath(iRow, 6))).SetField(objProject.FieldNameToFieldConstant(sEmptyField), objProject.ActiveProject.Tasks.Item(CLng(aPath(iRow, 6))).GetField(objProject.FieldNameToFieldConstant(sEmptyField)) & ",P" & sTag)
                    End If
                Else : Exit For
                End If
            Next iRow

            '   Follow the path that this one connects to
            Select Case sConnectionPath
                ' Only paths 2, 3 and 4 are followed onward. A connection into "Path 1" or "Path
                ' 5" reaches Case Else and ends the walk after that path is tagged.
                Case "Path 2"
                    ' A value of zero or less means the path has no onward connection, so the walk
                    ' stops.
                    If iP2EndConn > 0 Then
                        ' The tag stays the same, so the original path's tag spreads down the
                        ' whole chain of connected paths.
                        sConnectionPath = sPath2ConnPath
                        iConnectionID = iP2EndConn
                    Else
                        Exit Do
                    End If
                Case "Path 3"
                    If iP3EndConn > 0 Then
                        sConnectionPath = sPath3ConnPath
                        iConnectionID = iP3EndConn
                    Else
                        Exit Do
                    End If
                Case "Path 4"
                    If iP4EndConn > 0 Then
                        sConnectionPath = sPath4ConnPath
                        iConnectionID = iP4EndConn
                    Else
                        Exit Do
                    End If
                ' Any other name, including "Path 5", stops here.
                Case Else
                    Exit Do
            End Select
        Loop

    End Sub

    ''' <summary>
    ''' Maps a path name such as "Path 2" to its module-level array. Only "Path 1" to "Path 4" are
    ''' matched. Any other name leaves the result unassigned, so it returns Nothing.
    ''' </summary>
    Public Function GetArray(sPath) As Object
        ' The comparison is plain string equality, so the name must match exactly, including the
        ' space and capitalisation.
        Select Case sPath
            Case "Path 1"
                GetArray = P1Array
            Case "Path 2"
                GetArray = P2Array
            Case "Path 3"
                GetArray = P3Array
            Case "Path 4"
                GetArray = P4Array
        End Select
    End Function

End Module
