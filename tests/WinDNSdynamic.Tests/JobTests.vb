Imports Xunit

Public Class JobTests

    ' Job 1: the form as My.Application makes it comes up with the saved details
    <Fact>
    Public Sub StartShowsSavedDetails()
        WinDNSdynamic.My.Settings.Email = "me@example.com"
        WinDNSdynamic.My.Settings.Pass = "secret"
        WinDNSdynamic.My.Settings.Domain = "myhost.example.com"
        Dim form = WinDNSdynamic.My.Forms.frmMain
        Try
            form.Show()
            Assert.Equal("me@example.com", form.txtEmail.Text)
            Assert.Equal("secret", form.txtPass.Text)
            Assert.Equal("myhost.example.com", form.txtDomain.Text)
            Assert.False(form.lblRunning.Visible)
            Assert.Same(form.txtEmail, form.ActiveControl)
        Finally
            form.Close()
        End Try
    End Sub
End Class
