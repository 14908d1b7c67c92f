Public Class CheckScheduleTests

    ''' <summary>
    ''' Checks.txt, counted by hand from the filters: summaries with logic, Groundworks (task 2,
    ''' a predecessor) but not Fit-out (no links); other calendars, Night welding but not Wiring
    ''' (Standard, the project's) nor the inactive Cancelled night pour; elapsed lags, Pour slab
    ''' (its Successors "5FS+2 edays") and Erect frame (its Predecessors) but not Survey site,
    ''' which is finished; no subprojects; External Task, Vendor delivery; manually scheduled,
    ''' Permit sign-off but not the inactive Cancelled night pour.
    ''' </summary>
    <Fact>
    Public Sub RunCountsEachKnownIssue()
        Using oHost As New TestHost("Checks.txt")
            oHost.InstallMilestones()
            Dim frm = oHost.ShowMain()
            Dim sCounts As String() = Nothing
            oHost.OnForm(Of frmCheckSchedule)(
                Sub(f)
                    f.btnRun.PerformClick()
                    sCounts = {f.lblSummLog.Text, f.lblMultiCal.Text, f.lblElapsedDurs.Text, f.lblSubProj.Text, f.lblExtLink.Text, f.lblManSched.Text}
                    f.Close()
                End Sub)
            frm.CheckScheduleToolStripMenuItem.PerformClick()
            Assert.Equal({"1: Summaries with Predecessors or Successors", "1: Multiple Task Calendars", "2: Elapsed Durations/Leads/Lags",
                          "0: Sub Projects Inserted", "1: External Links", "1: Manually Scheduled Tasks"}, sCounts)
            Assert.Equal({"Check Completed. Please review the results"}, oHost.Messages)
            frm.Close()
        End Using
    End Sub

End Class
