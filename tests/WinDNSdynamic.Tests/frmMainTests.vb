' One test for each thing WinDNSdynamic does, through the form as My.Application makes it, with the stand-in
' of stubs/ as the update service
Public Class frmMainTests
    Implements IDisposable

    ''' <summary>
    ''' Port and path must match the prefix DnsDynamicStub listens on, which StartStub passes to it
    ''' as its first argument
    ''' </summary>
    Private Const Prefix As String = "http://127.0.0.1:8246/api/"
    ''' <summary>
    ''' A fresh random folder under the temp path for each test instance holds accounts.txt and the
    ''' records file, and Dispose deletes it with all its contents
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' Each entry is one stub output line (host, account, answer, user agent) added from the output
    ''' reader, so its count shows whether any update request arrived
    ''' </summary>
    Private ReadOnly requests As New List(Of String)
    ''' <summary>
    ''' Stays Nothing in tests that never call StartStub, which is why Dispose checks it before Kill
    ''' </summary>
    Private stub As Process
    Private form As WinDNSdynamic.frmMain

    ' The details saved earlier are those of the stand-in's account
    Public Sub New()
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "accounts.txt"), "me@example.com secret myhost.example.com")
        ' The stub reads the host name from the hostname query value, which this url leaves open
        ' at its end
        WinDNSdynamic.My.Settings("UpdateUrl") = Prefix & "?hostname="
        WinDNSdynamic.My.Settings.Email = "me@example.com"
        WinDNSdynamic.My.Settings.Pass = "secret"
        WinDNSdynamic.My.Settings.Domain = "myhost.example.com"
        ' My.Forms gives the default instance, so the test drives the same form object the
        ' application would show
        form = WinDNSdynamic.My.Forms.frmMain
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Any message box left open by a failed assertion is closed before Stop is clicked
        CloseMessage()
        ' A request in flight is let finish first: under Mono an abort that lands in one is lost
        WaitFor(Function() False, 0.5)
        form.btnStop.PerformClick()
        form.Close()
        If stub IsNot Nothing Then stub.Kill()
        Directory.Delete(folder, True)
    End Sub

    Private Sub StartStub(ByVal records As String)
        ' The exe runs under mono from the test output folder; its arguments are joined with plain
        ' spaces, so none of these paths may contain a space
        Dim info As New ProcessStartInfo("mono", String.Join(" ", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DnsDynamicStub.exe"), Prefix, Path.Combine(folder, "accounts.txt"), Path.Combine(folder, records)))
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        stub = Process.Start(info)
        ' Attached before BeginOutputReadLine so no line is missed; Data is Nothing at end of
        ' stream and is skipped
        AddHandler stub.OutputDataReceived, Sub(sender, e) If e.Data IsNot Nothing Then requests.Add(e.Data)
        stub.BeginOutputReadLine()
    End Sub

    ' Runs the form's messages until the condition holds or the time is up
    Private Shared Function WaitFor(ByVal condition As Func(Of Boolean), ByVal seconds As Double) As Boolean
        Dim ends = DateTime.Now.AddSeconds(seconds)
        ' With a condition that is always False this becomes a pause that keeps pumping the form's
        ' messages, e.g. 0.5 seconds in Dispose
        While Not condition() AndAlso DateTime.Now < ends
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        ' Checked once more, so a condition that turns true right at the deadline still counts
        Return condition()
    End Function

    ' The open message box, Mono's MessageBoxForm, or Nothing
    Private Shared Function MessageBox() As Form
        ' The first open form whose type name matches is taken
        Return Application.OpenForms.Cast(Of Form).ToArray().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
    End Function

    Private Shared Function Message() As String
        Dim box = MessageBox()
        If box Is Nothing Then Return Nothing
        ' The shown text is read by reflection from the box's non-public msgbox_text field
        Return CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
    End Function

    ' Closes the open message box, as its OK button does
    Private Shared Sub CloseMessage()
        Dim box = MessageBox()
        ' Invoke runs Close on the thread that owns the box's handle
        If box IsNot Nothing Then box.Invoke(New MethodInvoker(AddressOf box.Close))
        ' Waits up to 10 seconds so a later Message call cannot find the box just closed
        WaitFor(Function() MessageBox() Is Nothing, 10)
    End Sub

    <Fact>
    Public Sub StartFillsInSavedDetails()
        Assert.Equal("me@example.com", form.txtEmail.Text)
        Assert.Equal("secret", form.txtPass.Text)
        Assert.Equal("myhost.example.com", form.txtDomain.Text)
        Assert.False(form.lblRunning.Visible)
        Assert.Same(form.txtEmail, form.ActiveControl)
    End Sub

    <Fact>
    Public Sub BlankFieldShowsItsErrorAndSendsNothing()
        StartStub("records.txt")
        Dim fields = {form.txtEmail, form.txtPass, form.txtDomain}
        Dim names = {"Email Address", "Password", "Domain"}
        ' Pass 0 blanks the email, 1 the password, 2 the domain; each text is put back so later
        ' passes have only one blank field
        For i = 0 To 2
            Dim text = fields(i).Text
            fields(i).Text = ""
            form.btnStart.PerformClick()
            Assert.True(WaitFor(Function() Message() IsNot Nothing, 10))
            Assert.Equal("Error you must supply your DNSdynamic " & names(i), Message())
            CloseMessage()
            Assert.True(WaitFor(Function() Not form.lblRunning.Visible, 10))
            fields(i).Text = text
        Next
        ' Three quiet seconds with no stub output show none of the blank fields led to a request
        Assert.False(WaitFor(Function() requests.Count > 0, 3))
    End Sub

    <Fact>
    Public Sub StartSavesDetailsAndUpdatesTheHost()
        ' The saved email is blanked first, so after Reload only a save made by the form can bring
        ' it back
        WinDNSdynamic.My.Settings.Email = ""
        WinDNSdynamic.My.Settings.Save()
        StartStub("records.txt")
        form.cbSave.Checked = True
        form.btnStart.PerformClick()
        Assert.True(WaitFor(Function() requests.Count > 0, 10))
        ' Host, account, the answer good with the caller's address, then the user agent in
        ' parentheses
        Assert.Equal("myhost.example.com me@example.com good 127.0.0.1 (WinDNSdynamic v0.1)", requests(0))
        Assert.Equal("myhost.example.com 127.0.0.1", File.ReadAllText(Path.Combine(folder, "records.txt")).Trim())
        Assert.True(form.lblRunning.Visible)
        Assert.False(WaitFor(Function() Message() IsNot Nothing, 1))
        WinDNSdynamic.My.Settings.Reload()
        Assert.Equal("me@example.com", WinDNSdynamic.My.Settings.Email)
    End Sub

    <Fact>
    Public Sub ErrorAnswersShowTheirMessages()
        ' The records folder does not exist, so the stub's write fails and the correct login gets
        ' dnserr, while a wrong password gets badauth and an unlisted host nohost
        StartStub(Path.Combine("missing", "records.txt"))
        For Each answer In {({"wrong", "myhost.example.com", "Error your Email address or Password is invalid"}),
                            ({"secret", "nohost.example.com", "Error the domain you supplied is not registered to your account"}),
                            ({"secret", "myhost.example.com", "An unknown Error has occurred!"})}
            form.txtPass.Text = answer(0)
            form.txtDomain.Text = answer(1)
            form.btnStart.PerformClick()
            Assert.True(WaitFor(Function() Message() IsNot Nothing, 10))
            Assert.Equal(answer(2), Message())
            CloseMessage()
            form.btnStop.PerformClick()
        Next
    End Sub

    <Fact>
    Public Sub UnreachableServiceIsTriedAgain()
        form.btnStart.PerformClick()
        ' Nothing listens on the prefix for these three seconds, so a request arriving later shows
        ' the form tried again
        WaitFor(Function() False, 3)
        StartStub("records.txt")
        Assert.True(WaitFor(Function() requests.Count > 0, 10))
        Assert.Equal("myhost.example.com me@example.com good 127.0.0.1 (WinDNSdynamic v0.1)", requests(0))
    End Sub

    <Fact>
    Public Sub StopHidesTheLabelAndEndsTheUpdates()
        form.btnStart.PerformClick()
        ' A second Start leaves one polling thread, which Stop ends
        form.btnStart.PerformClick()
        WaitFor(Function() False, 1)
        form.btnStop.PerformClick()
        Assert.False(form.lblRunning.Visible)
        StartStub("records.txt")
        ' Five seconds with the stub running and no request show no polling remained after Stop
        Assert.False(WaitFor(Function() requests.Count > 0, 5))
    End Sub

    <Fact>
    Public Sub MinimisingHidesTheWindow()
        form.WindowState = FormWindowState.Minimized
        Assert.True(WaitFor(Function() Not form.Visible, 10))
    End Sub
End Class
