Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Windows.Forms
Imports Belvodex
Imports Xunit

' The program's POP3, SMTP and web servers started from the tray or toolbar, driven over loopback by a
' plain socket client, and its web-mail accounts (J16-J19).
Public Class ServerTests

    Private Const PopPort As Integer = 20791, SmtpPort As Integer = 20792, WebPort As Integer = 20793
    Private Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)

    ''' <summary>A line-based client of one of the servers.</summary>
    Private Class Peer
        Implements IDisposable
        Private ReadOnly client As New TcpClient()
        Private ReadOnly reader As StreamReader
        Public ReadOnly Greeting As String

        Public Sub New(ByVal port As Integer)
            client.Connect("127.0.0.1", port)
            client.ReceiveTimeout = 10000
            reader = New StreamReader(client.GetStream(), Latin1)
            Greeting = reader.ReadLine()
        End Sub

        Public Function Ask(ByVal line As String) As String
            Dim bytes() As Byte = Latin1.GetBytes(line & vbCrLf)
            client.GetStream().Write(bytes, 0, bytes.Length)
            Return reader.ReadLine()
        End Function

        ''' <summary>The lines of a multi-line answer up to its terminating ".".</summary>
        Public Function Lines() As List(Of String)
            Dim result As New List(Of String)
            Dim line As String = reader.ReadLine()
            Do While line IsNot Nothing AndAlso line <> "."
                result.Add(line)
                line = reader.ReadLine()
            Loop
            Return result
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            client.Close()
        End Sub
    End Class

    Private Shared Function HttpGet(ByVal path As String) As String
        Using client As New TcpClient("127.0.0.1", WebPort)
            client.ReceiveTimeout = 10000
            Dim request() As Byte = Latin1.GetBytes("GET " & path & " HTTP/1.0" & vbCrLf & "Host: 127.0.0.1" & vbCrLf & vbCrLf)
            client.GetStream().Write(request, 0, request.Length)
            Return New StreamReader(client.GetStream(), Latin1).ReadToEnd()
        End Using
    End Function

    Private Shared Sub Sql(ByVal host As ConsoleHost, ByVal text As String, ByVal ParamArray values() As Object)
        Dim command As Data.Common.DbCommand = host.Main.OleDbConnection1.CreateCommand()
        command.CommandText = text
        For Each value As Object In values
            Dim parameter As Data.Common.DbParameter = command.CreateParameter()
            parameter.Value = value
            command.Parameters.Add(parameter)
        Next
        If command.Connection.State <> Data.ConnectionState.Open Then command.Connection.Open()
        command.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Account 1 (user ann, password pw) and the local domain example.org, loaded as the console
    ''' loads them after the account wizard and setup.
    ''' </summary>
    Private Shared Sub AddAccount(ByVal host As ConsoleHost, ByVal webmail As Boolean)
        Dim password As String = crypto.CryptoUtil.Encrypt("pw")
        Sql(host, "INSERT INTO MailServers (Description, UserName, [Password], PopMailServer, PopPortNumber, SMTPUserName, SMTPPassword, " &
            "FromEmail, FromName, httpmail, smtphttpmail, CheckInterval) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
            "Home", "ann", password, "webmail.test", 110, "ann", password, "ann@example.org", "Ann", webmail, webmail, 5)
        Sql(host, "INSERT INTO LocalDomains (LocalDomains) VALUES (?)", "example.org")
        host.Main.Ds_Process1.MailServers.Clear()
        host.Main.da_MailServers.Fill(host.Main.Ds_Process1, "mailservers")
        host.Main.Ds_Process1.LocalDomains.Clear()
        host.Main.da_localdomains.Fill(host.Main.Ds_Process1, "LocalDomains")
        host.Main.buildserverlist()
    End Sub

    ''' <summary>The mailbox boxes\ann (password pw) holding the given messages, as the account wizard makes it.</summary>
    Private Shared Function Mailbox(ByVal ParamArray messages() As String) As String
        Dim box As String = Path.Combine(ConsoleHost.Folder, "boxes", "ann")
        If Directory.Exists(box) Then Directory.Delete(box, True)
        Directory.CreateDirectory(Path.Combine(box, "messages"))
        File.WriteAllText(Path.Combine(box, "passwd"), crypto.CryptoUtil.Encrypt("pw"))
        For i As Integer = 0 To messages.Length - 1
            File.WriteAllText(Path.Combine(box, "messages", "m" & i + 1 & ".eml"), messages(i), Latin1)
        Next
        Return Path.Combine(box, "messages")
    End Function

    Private Shared Sub ClickToolbar(ByVal host As ConsoleHost, ByVal caption As String)
        Dim strips As New Stack(Of Control)(New Control() {host.Main})
        Do While strips.Count > 0
            Dim c As Control = strips.Pop()
            If TypeOf c Is ToolStrip Then
                For Each item As ToolStripItem In DirectCast(c, ToolStrip).Items
                    If item.Text = caption Then item.PerformClick() : Return
                Next
            End If
            For Each child As Control In c.Controls
                strips.Push(child)
            Next
        Loop
        Throw New InvalidOperationException("no toolbar item " & caption)
    End Sub

    ' J16: the tray item starts the POP3 server on the port from setup; a client logs in to the
    ' account's mailbox (after a wrong password), reads the dot-stuffed message and deletes it on QUIT;
    ' the item stops it again.
    <Fact>
    Public Sub PopServerFromTheTrayServesTheMailbox()
        Dim message As String = "From: bob@friend.test" & vbCrLf & "Subject: hi" & vbCrLf & vbCrLf & ".dot" & vbCrLf & "end" & vbCrLf
        Dim messages As String = Mailbox(message)
        Using host As New ConsoleHost(New Dictionary(Of String, String) From {{"POPIP", "127.0.0.1"}, {"POPServerPort", CStr(PopPort)}})
            host.Main.MenuItem16.PerformClick()
            Assert.True(host.Main.MenuItem16.Checked)
            Using client As New Peer(PopPort)
                Assert.StartsWith("+OK", client.Greeting)
                Assert.Equal("+OK send password", client.Ask("USER ann"))
                Assert.Equal("-ERR Authorization failed", client.Ask("PASS nope"))
                client.Ask("USER ann")
                Assert.Equal("+OK user ann logged in", client.Ask("PASS pw"))
                Assert.Equal("+OK 1 " & message.Length, client.Ask("STAT"))
                Assert.Equal("+OK " & message.Length & " octets", client.Ask("RETR 1"))
                Assert.Equal(New String() {"From: bob@friend.test", "Subject: hi", "", "..dot", "end"}, client.Lines())
                Assert.Equal("+OK msg deleted", client.Ask("DELE 1"))
                Assert.Equal("+OK Goodbye", client.Ask("QUIT"))
            End Using
            Assert.Empty(Directory.GetFiles(messages))
            host.Main.MenuItem16.PerformClick()
            Assert.False(general.frm_popserver.server1.Active)
            Assert.False(host.Main.MenuItem16.Checked)
        End Using
    End Sub

    ' The POP commands on a deleted message (2) and a missing one (3), before log-in and unknown.
    <Fact>
    Public Sub PopCommandsRefuseDeletedAndMissingMessages()
        Mailbox("Subject: one" & vbCrLf & vbCrLf & "a" & vbCrLf, "Subject: two" & vbCrLf & vbCrLf & "b" & vbCrLf)
        Directory.CreateDirectory(Path.Combine(ConsoleHost.Folder, "boxes", "nopasswd", "messages"))
        Using host As New ConsoleHost(New Dictionary(Of String, String) From {{"POPIP", "127.0.0.1"}, {"POPServerPort", CStr(PopPort)}})
            host.Main.MenuItem16.PerformClick()
            Using client As New Peer(PopPort)
                Assert.Equal("-ERR Illegal Command", client.Ask("STAT"))
                Assert.Equal("-ERR Illegal Command", client.Ask("LIST"))
                client.Ask("USER nopasswd") ' a mailbox without its passwd file takes no password
                Assert.Equal("-ERR Authorization failed", client.Ask("PASS "))
                client.Ask("USER ann")
                client.Ask("PASS pw")
                Assert.Equal("-ERR Illegal Command", client.Ask("NOOP"))
                Assert.Equal("-ERR Illegal Command", client.Ask("RETR"))
                Dim second As String = client.Ask("UIDL 2").Split(" "c)(2)
                Assert.Equal("+OK msg deleted", client.Ask("DELE 2"))
                For Each command As String In New String() {"LIST", "UIDL", "TOP", "RETR", "DELE"}
                    For Each index As String In New String() {"2", "3", "0"}
                        If index = "0" AndAlso (command = "LIST" OrElse command = "UIDL") Then Continue For
                        Assert.Equal(command & " " & index & ": -ERR no such msg", command & " " & index & ": " & client.Ask(command & " " & index & If(command = "TOP", " 1", "")))
                    Next
                Next
                Assert.StartsWith("+OK 1 ", client.Ask("LIST 1"))
                Assert.StartsWith("+OK 1 ", client.Ask("TOP 1 0"))
                Assert.Contains("Subject: ", String.Join("|", client.Lines()))
                client.Ask("UIDL")
                Dim uids As List(Of String) = client.Lines()
                Assert.Equal(1, uids.Count)
                Assert.DoesNotContain(second, uids(0))
                client.Ask("LIST")
                Assert.Equal(1, client.Lines().Count)
            End Using
        End Using
    End Sub

    ' J17: the toolbar starts the SMTP server; mail for the local domain from an unknown sender is
    ' taken (an outside recipient refused), and clearsmtpque stores it, un-stuffed, as a pending row of
    ' the SMTP account.
    <Fact>
    Public Sub SmtpServerFromTheToolbarQueuesLocalMailForTheSmtpAccount()
        Dim settings As New Dictionary(Of String, String) From {{"SMTPIP", "127.0.0.1"}, {"SMTPServerPort", CStr(SmtpPort)}, {"SMTPAccount", "1"}}
        Using host As New ConsoleHost(settings)
            AddAccount(host, False)
            ClickToolbar(host, "SMTP Server")
            Assert.True(host.Main.mnu_SMTPServer2.Checked)
            Using client As New Peer(SmtpPort)
                Assert.StartsWith("220 ", client.Greeting)
                Assert.StartsWith("250 ", client.Ask("HELO client.test"))
                Assert.Equal("250 Sender Not Validated, Validation Will Be Pending.", client.Ask("MAIL FROM:<pal@unknown.test>"))
                Assert.StartsWith("553 ", client.Ask("RCPT TO:<bob@elsewhere.test>"))
                Assert.StartsWith("250 ", client.Ask("RCPT TO:<ann@example.org>"))
                Assert.StartsWith("354 ", client.Ask("DATA"))
                Assert.Equal("250 Ok Message Received.", client.Ask("Subject: by smtp" & vbCrLf & vbCrLf & "..dot" & vbCrLf & "."))
                client.Ask("MAIL FROM:<pal@unknown.test>") ' a second message in the same session
                client.Ask("RCPT TO:<ann@example.org>")
                Assert.StartsWith("354 ", client.Ask("DATA"))
                Assert.Equal("250 Ok Message Received.", client.Ask("Subject: second" & vbCrLf & vbCrLf & "hi" & vbCrLf & "."))
                Assert.StartsWith("221 ", client.Ask("QUIT"))
            End Using
            host.Main.clearsmtpque()
            Dim row As DataRow = host.Main.Ds_Process1.EmailStore.Select("EmailSubject = 'by smtp'").Single()
            Assert.Equal(1, CInt(row("FromAccount")))
            Assert.True(CBool(row("Pending")))
            Assert.Equal("pal@unknown.test", row("EmailEmail"))
            Assert.EndsWith(vbCrLf & ".dot", File.ReadAllText(row("EmailName") & ".eml"))
            Assert.Equal("<ann@example.org>", host.Main.Ds_Process1.EmailStore.Select("EmailSubject = 'second'").Single()("EmailTo"))
            host.Main.mnu_SMTPServer2.PerformClick()
            Assert.False(general.frm_smtpserver.server1.Active)
        End Using
    End Sub

    ' MAIL FROM answers by the white and black lists ("@domain" entries too); RSET and unknown commands.
    <Fact>
    Public Sub SmtpCommandsAnswerByListsResetAndRefuseUnknown()
        Dim settings As New Dictionary(Of String, String) From {{"SMTPIP", "127.0.0.1"}, {"SMTPServerPort", CStr(SmtpPort)}, {"SMTPAccount", "1"}}
        Using host As New ConsoleHost(settings)
            AddAccount(host, False)
            host.Main.addtowhitelist("friend@white.test")
            host.Main.addtoblacklist("@junk.test")
            host.Main.mnu_SMTPServer2.PerformClick()
            Using client As New Peer(SmtpPort)
                client.Ask("HELO client.test")
                Assert.StartsWith("250 Sender Validated", client.Ask("MAIL FROM:<friend@white.test>"))
                Assert.StartsWith("450 Sender Invalid, Account BlackListed", client.Ask("MAIL FROM:<x@junk.test>"))
                Assert.StartsWith("250 Sender Validated", client.Ask("MAIL FROM:<>"))
                Assert.Equal("250 OK Connection Reset", client.Ask("RSET"))
                Assert.Equal("502 -ERR Unknown Command", client.Ask("EHLO client.test"))
                Assert.Equal("502 -ERR Illegal Command", client.Ask("VRFY ann"))
                Assert.StartsWith("221 ", client.Ask("QUIT"))
            End Using
        End Using
    End Sub

    ' J18: the tray starts the web server; reports show their rows, images come from root\images and
    ' any other name gets 404; page names are matched in any case, the root is today's page.
    <Fact>
    Public Sub WebServerFromTheTrayServesReportsAndImages()
        Using host As New ConsoleHost(New Dictionary(Of String, String) From {{"WEBIP", "127.0.0.1"}, {"WEBPORT", CStr(WebPort)}})
            host.Main.addtoblacklist("@junk.test")
            host.Main.mnu_webserver2.PerformClick()
            Assert.True(host.Main.mnu_webserver2.Checked)
            Dim pages As New Dictionary(Of String, String) From {
                {"/", "Emails In Validation Queue"}, {"/TODAY.htm", "<td>Emails Received</td><td>0</td>"},
                {"/listindex.htm", "top10spammers.htm"}, {"/top10blacklistedaddresses.htm", "<td>@junk.test</td><td>0</td>"},
                {"/top10spammers.htm", "Top 10 Spammers"}, {"/top10spamsubjects.htm", "Top 10 Spam Subjects"},
                {"/top10validatedsenders.htm", "Top 10 Validated Senders"}, {"/validationqueue.htm", "<h2>(BELVODEX) Validation Queue"},
                {"/favicon.ico", "HTTP/1.0 404 Not Found"}}
            For Each page In pages
                Dim answer As String = HttpGet(page.Key)
                Assert.True(answer.Contains(page.Value), page.Key & ": " & answer)
            Next
            Using client As New TcpClient("127.0.0.1", WebPort) ' a request without its version
                client.ReceiveTimeout = 10000
                client.GetStream().Write(Latin1.GetBytes("GET /today.htm" & vbCrLf & vbCrLf), 0, 18)
                Assert.Contains("Emails Received", New StreamReader(client.GetStream(), Latin1).ReadToEnd())
            End Using
            Using client As New TcpClient("127.0.0.1", WebPort) ' the client leaves before its blank line
                client.ReceiveTimeout = 10000
                client.GetStream().Write(Latin1.GetBytes("GET /today.htm HTTP/1.0" & vbCrLf), 0, 25)
                client.Client.Shutdown(SocketShutdown.Send)
                Assert.Equal("", New StreamReader(client.GetStream(), Latin1).ReadToEnd())
            End Using
            Dim gif As String = HttpGet("/images/blank.gif")
            Assert.Contains("Content-Type: image/gif", gif)
            Assert.EndsWith(Latin1.GetString(File.ReadAllBytes(Path.Combine(ConsoleHost.Folder, "root", "images", "blank.gif"))), gif)
            host.Main.mnu_webserver2.PerformClick()
            Assert.False(general.frm_webserver.server1.Active)
        End Using
    End Sub

    ' J19: a web-mail account retrieves its inbox through MailClient and sends the validation request
    ' for the unknown sender through it too.
    <Fact>
    Public Sub WebMailAccountRetrievesAndSendsThroughMailClient()
        Dim root As String = Path.Combine(Path.GetTempPath(), "belvodex-webmail-test")
        If Directory.Exists(root) Then Directory.Delete(root, True)
        Directory.CreateDirectory(Path.Combine(root, "ann", "inbox"))
        File.WriteAllText(Path.Combine(root, "ann", "passwd"), "pw")
        File.WriteAllText(Path.Combine(root, "ann", "inbox", "a.eml"), "From: Pal <pal@unknown.test>" & vbCrLf & "To: ann@example.org" & vbCrLf & "Subject: via web" & vbCrLf & vbCrLf & "hi" & vbCrLf)
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings\Zones\3").Close()
        Environment.SetEnvironmentVariable("BELVODEX_WEBMAIL_ROOT", root)
        Try
            Using host As New ConsoleHost()
                AddAccount(host, True)
                Dim earlier As DataRow = host.Main.Ds_Process1.EmailStore.NewRow()
                earlier("EmailEmail") = "old@far.test" : earlier("EmailSubject") = "Old" : earlier("FromAccount") = 1 : earlier("EmailDateReceived") = Now
                earlier("Pending") = False : earlier("WaitingReply") = False : earlier("Delivered") = True : earlier("DetectedAsSpam") = False : earlier("OkToDeliver") = False
                host.Main.Ds_Process1.EmailStore.Rows.Add(earlier)
                host.Main.da_emailstore.Update(host.Main.Ds_Process1, "EmailStore")
                earlier("EmailSubject") = "Old, edited" ' an edit not saved yet
                host.Main.MenuItem1.PerformClick()
                Assert.Equal(DataRowState.Modified, earlier.RowState) ' retrieving saves only its own rows
                host.Main.MenuItem4.PerformClick()
                Dim row As DataRow = host.Main.Ds_Process1.EmailStore.Select("EmailSubject = 'via web'").Single()
                Assert.True(CBool(row("WaitingReply")))
                Assert.Empty(Directory.GetFiles(Path.Combine(root, "ann", "inbox")))
                Dim sent As String = File.ReadAllText(Directory.GetFiles(Path.Combine(root, "ann", "sent")).Single())
                Assert.Contains("To: pal@unknown.test", sent)
                Assert.Contains("(!STAMP:" & row("EmailStamp").ToString(), sent)
            End Using
        Finally
            Environment.SetEnvironmentVariable("BELVODEX_WEBMAIL_ROOT", Nothing)
        End Try
    End Sub

End Class
