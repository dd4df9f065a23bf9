' Stand-in for the DNSdynamic update service, so that WinDNSdynamic can be tried and tested on this machine.
' DnsDynamicStub PREFIX ACCOUNTS RECORDS, e.g. http://127.0.0.1:8245/api/ stubs/accounts.txt records.txt
' ACCOUNTS: a line an account, email, password and its host names. RECORDS: a line a host name and its address.
Module Program

    Sub Main(ByVal args As String())
        Dim listener As New HttpListener
        listener.Prefixes.Add(args(0))
        listener.Start()
        While True
            Dim context = listener.GetContext()
            Dim account As String = Nothing
            Dim answer = Update(context.Request, args(1), args(2), account)
            Console.WriteLine("{0} {1} {2} ({3})", context.Request.QueryString("hostname"), account, answer, context.Request.UserAgent)
            Dim body = Encoding.UTF8.GetBytes(answer & vbLf)
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        End While
    End Sub

    ' Checks the Basic authorization against the accounts and records the host name at the caller's address
    Function Update(ByVal request As HttpListenerRequest, ByVal accounts As String, ByVal records As String, ByRef account As String) As String
        Dim host = request.QueryString("hostname")
        Dim auth = request.Headers("Authorization")
        If auth Is Nothing OrElse Not auth.StartsWith("Basic ") Then Return "badauth"
        Dim login = Encoding.UTF8.GetString(Convert.FromBase64String(auth.Substring(6))).Split(New Char() {":"c}, 2)
        account = login(0)
        For Each line In File.ReadAllLines(accounts)
            Dim fields = line.Split(New Char() {" "c, vbTab}, StringSplitOptions.RemoveEmptyEntries)
            If fields.Length < 2 OrElse fields(0) <> login(0) Then Continue For
            If login.Length < 2 OrElse fields(1) <> login(1) Then Return "badauth"
            If Array.IndexOf(fields, host, 2) < 0 Then Return "nohost"
            Dim address = request.RemoteEndPoint.Address.ToString()
            Try
                Dim kept = If(File.Exists(records), File.ReadAllLines(records), New String() {})
                File.WriteAllLines(records, kept.Where(Function(l) Not l.StartsWith(host & " ")).Concat({host & " " & address}))
            Catch ex As Exception
                Return "dnserr"
            End Try
            Return "good " & address
        Next
        Return "badauth"
    End Function
End Module
