' Copies fields of the project task with the given ID into columns 1 to 20 of one milestones row.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Imports System.DateTime
Imports VB = Microsoft.VisualBasic

Partial Module Main


    Public Function Set_Custom_Values(iRow As Integer, iID As Long)
        Dim iColumn As Integer
        For iColumn = 1 To 20
            ' A zero in vColumns leaves that column untouched; any other value is passed to
            ' GetField.
            If Not vColumns(iColumn, 1) = 0 Then
                objmilestones.PutCell(iRow, iColumn, objProject.ActiveProject.Tasks.Item(iID).GetField(vColumns(iColumn, 1)))

            End If
        Next iColumn

    End Function



End Module
