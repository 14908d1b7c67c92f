Public Class frmSplash

    Public AppInstance
    Dim bSplashLoaded As Boolean
    Dim bShowMain As Boolean

    Private Sub frmSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Get the application name to be latet used
        sAppEXEName = My.Application.Info.AssemblyName.ToLower

        lblVersion.Text = "Version " + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString + "." + My.Application.Info.Version.Build.ToString
        lblCopyright.Text = "© " & Now.Year & " OBTEREL - All Rights Reserved."

        bSplashLoaded = False

    End Sub

    Private Sub SplashTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SplashTimer.Tick
        ' Stopping the timer first keeps the tick from running the checks and Close again.
        SplashTimer.Stop()
        SplashTimer.Enabled = False

        If bSplashLoaded = False Then

            ' With zero projects, bShowMain keeps its default False, so closing opens no main
            ' form.
            If objProject.Projects.Count <> 0 Then

                If checkActivation() Then

                    bShowMain = True
                    Me.Close()
                Else

                    bShowMain = False
                    Me.Close()
                End If
            Else 'No Project is loaded
                ShowMessage("No Microsoft Project File Loaded. Closing Application")
                Me.Close()
            End If

        End If

        bSplashLoaded = True
    End Sub

    Private Sub frmSplash_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' ShowDialog blocks until the main form closes, so this handler returns only after that.
        If bShowMain = True Then
            oMainForm = New frmMain
            oMainForm.ShowDialog()
        End If
    End Sub

End Class
