Public Class SmokeTests
    <Fact>
    Public Sub Smoke()
        Dim f As New Form
        f.Show()
        Assert.True(f.Visible)
        f.Close()
    End Sub
End Class
