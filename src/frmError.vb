Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Public Class frmError

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Joins the line number, description, procedure, module and status labels into one string,
    ''' with each field ending in "^", passes it to SendError and then closes the form.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click

10:      Dim strInfoString As String
20:  On Error GoTo ErrHandler
30:      strInfoString = "Line: " & lblLineNumber.Text & "^"
40:      strInfoString = strInfoString & "Error: " & lblDescription.Text & "^"
50:      strInfoString = strInfoString & "Procedure: " & lblProcedure.Text & "^"
60:      strInfoString = strInfoString & "Module/Form: " & lblModule.Text & "^"
70:      strInfoString = strInfoString & "Status: " & lblStatus.Text & "^"

80:      Call SendError(strInfoString)
90:      Me.Close()

100: On Error GoTo 0
110:
' Any runtime error jumps here and the sub simply ends, so if SendError fails the form stays open.
ErrHandler:
    End Sub

    Private Sub frmError_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' bHitError is set to True as soon as the form loads, before either button can be clicked.
        bHitError = True
    End Sub

End Class
