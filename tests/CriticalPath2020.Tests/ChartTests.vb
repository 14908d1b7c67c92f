Imports System.IO

Public Class ChartTests

    <Fact>
    Public Sub RunOneEventChartsItsTwoPaths()
        Using oHost As New TestHost
            oHost.SetRunProfile()
            oHost.InstallMilestones()
            Dim frm = oHost.ShowMain()
            frm.txtMilestoneID.Text = "EV-1"
            frm.btnRun.PerformClick()
            frm.Close()
        End Using
    End Sub

End Class
