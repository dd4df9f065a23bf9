Imports System.Text
Imports System.Net
Imports System.Threading


Public Class frmMain
   ' Declares that this varible is shared between both threads
    Dim ThreadDNS As Thread

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        ' Abort the thread of an earlier Start, so that only one thread polls and Stop can end it
        If ThreadDNS IsNot Nothing Then ThreadDNS.Abort()

        ' Calls the sub Poll as seperate thread, in the background so that it ends when the form
        ' closes
        ThreadDNS = New Thread(AddressOf Poll)
        ThreadDNS.IsBackground = True
        ThreadDNS.Start()

        ' Show the running label
        lblRunning.Visible = True
    End Sub

    ' This sub is caused when the form loads up
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Hide the running label
        lblRunning.Visible = False

        ' Print out the resaults of what has been stored by the settings
        If My.Settings.Email IsNot Nothing Then
            txtEmail.Text = My.Settings.Email
        End If

        ' Print out the resaults of what has been stored by the settings
        If My.Settings.Pass IsNot Nothing Then
            txtPass.Text = My.Settings.Pass
        End If

        ' Print out the resaults of what has been stored by the settings
        If My.Settings.Domain IsNot Nothing Then
            txtDomain.Text = My.Settings.Domain
        End If

        ' Show the form
        Me.Show()

        ' Set the focus to the email field
        txtEmail.Focus()

    End Sub

    ' This sub is caused when the Stop button is clicked
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        stopRunning()

        ' Abort the thread
        Try
            ' The exception is swallowed, for example when Stop is clicked before Start and
            ' ThreadDNS is still Nothing.
            ThreadDNS.Abort()
        Catch ex As Exception

        End Try

    End Sub

    ' This function runs off the forms
    Private Sub Poll()

        ' If  Email is blank bring up this dialogue
        If txtEmail.Text = "" Then
            ' Abort on the current thread ends Poll here, so the save and the loop below are never
            ' reached when a field is blank.
            MsgBox("Error you must supply your DNSdynamic Email Address")
            stopRunning()
            Thread.CurrentThread.Abort()
        End If

        ' If  Password is blank bring up this dialogue
        If txtPass.Text = "" Then
            MsgBox("Error you must supply your DNSdynamic Password")
            stopRunning()
            Thread.CurrentThread.Abort()
        End If

        ' If  Domain is blank bring up this dialogue
        If txtDomain.Text = "" Then
            MsgBox("Error you must supply your DNSdynamic Domain")
            stopRunning()
            Thread.CurrentThread.Abort()
        End If

        ' If Save is enabled, save the details
        If cbSave.CheckState = CheckState.Checked Then
            ' Details are saved only when the box is checked at Start. Unchecking it later leaves
            ' the stored values in place.
            saveCreds(txtEmail.Text, txtPass.Text, txtDomain.Text)
        End If


        ' Loop forever
        While True
            ' Show the running label
            showRunning()

            ' Update the DNS records
            DNSupdate(txtEmail.Text, txtPass.Text, txtDomain.Text)

            ' Wait for set time
            Thread.Sleep(60000)
        End While
    End Sub

    ' Function to make a text / label on the form visible
    Private Sub showRunning()
        ' Poll runs on the background thread, and a control may only be changed on the thread that
        ' created it, so the call is sent back to the form's thread.
        If Me.lblRunning.InvokeRequired Then
            Me.lblRunning.Invoke(New MethodInvoker(AddressOf showRunning))
        Else
            Me.lblRunning.Visible = True
        End If

    End Sub

    ' Function to make a text / label on the form invisible
    Private Sub stopRunning()
        ' If not on the form's thread
        If Me.lblRunning.InvokeRequired Then
            ' Call the function back on the form's thread
            Me.lblRunning.Invoke(New MethodInvoker(AddressOf stopRunning))
        Else
            ' Set the label to invisible
            Me.lblRunning.Visible = False
        End If

    End Sub

    ' Saving the details to a file
    Private Sub saveCreds(ByVal strEmail As String, ByVal strPass As String, ByVal strDomain As String)
        ' Set and save the settings
        My.Settings.Email = strEmail
        My.Settings.Pass = strPass
        My.Settings.Domain = strDomain
        My.Settings.Save()
    End Sub

    ' This function updates the ip on your domain to the ip which sent the request to http://www.dnsdynamic.org
    Private Sub DNSupdate(ByVal strEmail As String, ByVal strPass As String, ByVal strDomain As String)
        ' Create the url and variables we need
        Dim strURL As String = My.Settings.UpdateUrl & strDomain
        Dim strResult As String = Nothing

        ' Put the users email and password in the format for the header
        Dim authInfo As String = strEmail & ":" & strPass

        ' Base 64 encode it ready for the header
        authInfo = Convert.ToBase64String(Encoding.Default.GetBytes(authInfo))

        ' Each try makes a new client, as a request clears the client's User-Agent header
        Do
            Dim client As New WebClient

            ' Add the basic authentication header with the Base 64 ecnoded email and password
            client.Headers.Set("Authorization", "Basic " + authInfo)

            ' Set the user agent header so that it drops into the admin script
            client.Headers.Add("User-Agent: WinDNSdynamic v0.1")

            ' Try the request, otherwise try again
            Try
                ' Save the resuts in strResult
                strResult = client.DownloadString(strURL)

                ' If the string returned is 'badauth' then the email address or password are wrong
                If strResult = "badauth" & vbLf Then
                    ' The replies are compared with a trailing line feed, so each message shows only
                    ' when the body is exactly that word plus vbLf. Any other reply, including a
                    ' successful update, shows nothing.
                    MsgBox("Error your Email address or Password is invalid")
                End If

                ' If the string returned is 'nohost' the domain is wrong
                If strResult = "nohost" & vbLf Then
                    MsgBox("Error the domain you supplied is not registered to your account")
                End If

                ' If the string returned is 'dnserr' there was an error contacting the dns server
                If strResult = "dnserr" & vbLf Then
                    MsgBox("An unknown Error has occurred!")
                End If

                ' Just in case there is an error try again
            Catch ex As Exception
            End Try

            ' strResult is still Nothing when the request failed. The wait is made outside the Catch,
            ' where an abort from Stop is not held back.
            If strResult Is Nothing Then
                ' A failed request waits two seconds and is sent again, so it keeps retrying until a
                ' request gets a reply or the thread is aborted.
                Thread.Sleep(2000)
            End If
        Loop While strResult Is Nothing

    End Sub

    ' This function stops the form being seen when it is minimised
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The hidden form can only be brought back by double-clicking the tray icon, which stays
        ' visible the whole time.
        If FormWindowState.Minimized = Me.WindowState Then
            Me.Hide()
        End If
    End Sub

    ' This function will let you when you double click on the form in the tray the form can be seen
    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        Me.Show()
        ' Setting Normal raises Resize again, but that only hides a minimised form, so the form
        ' stays shown.
        Me.WindowState = FormWindowState.Normal
    End Sub
End Class
