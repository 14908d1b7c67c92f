''' <summary>
''' Fills in the about box's version and contact labels when it loads; each link label carries one
''' link covering its whole text, and its click handler launches that link's stored data.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Shows only Major.Minor.Build; the revision part of the version is left out.
        lblVersion.Text = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build

        lnklblEmail.Text = "support@obterel.example"
        lnklblWeb.Text = "www.obterel.example"

        ' A start of 0 and the text's full length make the whole label clickable.
        lnklblEmail.Links.Add(0, Len(lnklblEmail.Text), "mailto:support@obterel.example")
        lnklblWeb.Links.Add(0, Len(lnklblWeb.Text), "www.obterel.example")

    End Sub

    Private Sub lnklblEmail_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnklblEmail.LinkClicked
        ' Whatever string was stored as the link's data is passed to Process.Start.
        System.Diagnostics.Process.Start(e.Link.LinkData.ToString())
    End Sub

    Private Sub lnklblWeb_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnklblWeb.LinkClicked
        System.Diagnostics.Process.Start(e.Link.LinkData.ToString())
    End Sub
End Class
