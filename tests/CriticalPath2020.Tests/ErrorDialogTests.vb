Imports System.IO

Public Class ErrorDialogTests

    <Fact>
    Public Sub SendErrorHandsOnTheReportAndCloses()
        Using oHost As New TestHost
            ' ShowError shows sMSID as the event ID. bHitError is cleared so that the final check
            ' proves ShowError sets it.
            sMSID = "EV-1"
            bHitError = False
            Dim sShown As String() = Nothing
            Dim bClosedBySend As Boolean
            ' The handler runs while ShowError has the dialog open: it reads the labels and
            ' presses Send.
            oHost.OnForm(Of frmError)(
                Sub(f)
                    sShown = {f.lblLineNumber.Text, f.lblDescription.Text, f.lblProcedure.Text, f.lblModule.Text, f.lblStatus.Text, f.lblEventID.Text}
                    Dim bClosing As Boolean
                    ' Records whether Send itself closes the dialog; if it does not, the dialog is
                    ' closed here.
                    AddHandler f.FormClosing, Sub() bClosing = True
                    f.btnSend.PerformClick()
                    bClosedBySend = bClosing
                    If Not bClosing Then f.Close()
                End Sub)
            ShowError("40", "91-Object variable not set", "Create_Charts", "Main", "Creating Chart")
            Assert.Equal({"40", "91-Object variable not set", "Create_Charts", "Main", "Creating Chart", "EV-1"}, sShown)
            ' The report log gets one line of caret-separated, labelled fields, ending in a
            ' newline and without the event ID.
            Assert.Equal("Line: 40^Error: 91-Object variable not set^Procedure: Create_Charts^Module/Form: Main^Status: Creating Chart^" & Environment.NewLine,
                         File.ReadAllText(Path.Combine(oHost.Folder, "OBTEREL Tools", "Error Reports.log")))
            Assert.True(bClosedBySend)
            Assert.True(bHitError)
        End Using
    End Sub

End Class
