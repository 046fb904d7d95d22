Imports System.IO
Imports Belvodex
Imports Xunit

''' <summary>
''' J5–J9 run from the console's own menus (tray menu: retrieve, process, deliver, start, stop,
''' process now; POP server toggle) against the program's own POP3 server as the mail source and an
''' in-process SMTP sink (and DNS responder) on 127.0.0.1.
''' </summary>
Public Class MailFlowTests

    Private Shared Function Settings(ByVal popport As Integer, ByVal ParamArray more() As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String) From {{"POPIP", "127.0.0.1"}, {"POPServerPort", popport.ToString()}, {"LogErrors", "True"}}
        For i As Integer = 0 To more.Length - 1 Step 2
            d(more(i)) = more(i + 1)
        Next
        Return d
    End Function

    ''' <summary>A fresh mailbox boxes\user\messages of the program's POP server.</summary>
    Friend Shared Function Mailbox(ByVal user As String, ByVal password As String) As String
        Dim box As String = Path.Combine(ConsoleHost.Folder, "boxes", user)
        If Directory.Exists(box) Then Directory.Delete(box, True)
        Directory.CreateDirectory(Path.Combine(box, "messages"))
        File.WriteAllText(Path.Combine(box, "passwd"), crypto.CryptoUtil.Encrypt(password))
        Return Path.Combine(box, "messages")
    End Function

    Friend Shared Sub Mail(ByVal box As String, ByVal from As String, ByVal [to] As String, ByVal subject As String, Optional ByVal body As String = "Hello there.", Optional ByVal attachment As String = Nothing)
        Dim head As String = If(from Is Nothing, "", "From: " & from & vbCrLf) & "To: " & [to] & vbCrLf & "Subject: " & subject & vbCrLf & "MIME-Version: 1.0" & vbCrLf
        Dim text As String
        If attachment Is Nothing Then
            text = head & "Content-Type: text/plain" & vbCrLf & vbCrLf & body & vbCrLf
        Else
            text = head & "Content-Type: multipart/mixed; boundary=""b1""" & vbCrLf & vbCrLf & "--b1" & vbCrLf & "Content-Type: text/plain" & vbCrLf & vbCrLf & body & vbCrLf
            For Each name As String In attachment.Split(","c) ' one part a name, comma separated
                text &= "--b1" & vbCrLf & "Content-Type: application/octet-stream" & vbCrLf & "Content-Disposition: attachment; filename=""" & name & """" & vbCrLf &
                    "Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf & "cGF5bG9hZA==" & vbCrLf
            Next
            text &= "--b1--" & vbCrLf
        End If
        File.WriteAllText(Path.Combine(box, Guid.NewGuid().ToString("N") & ".eml"), text)
    End Sub

    ''' <summary>Adds a MailServers row through the program's adapter, as AccountAdd_Click does, and lists it.</summary>
    Friend Shared Function AddAccount(ByVal main As Main, ByVal user As String, ByVal popport As Integer, ByVal smtpport As Integer, ByVal ParamArray more() As Object) As DataRow
        Dim row As DataRow = main.Ds_Process1.MailServers.NewRow
        For Each c As DataColumn In row.Table.Columns
            If c.DataType Is GetType(Boolean) Then row(c) = False
        Next
        row("Description") = user : row("UserName") = user : row("Password") = crypto.CryptoUtil.Encrypt("secret")
        row("PopMailServer") = "127.0.0.1" : row("PopPortNumber") = popport
        row("SMTPMailServer") = "127.0.0.1" : row("SMTPPortNumber") = smtpport
        row("SMTPDeliveryServer") = "127.0.0.1" : row("SMTPDeliveryPortNumber") = smtpport
        row("FromEmail") = user & "@home.test" : row("FromName") = "Me"
        row("CheckInterval") = 5 : row("LastChecked") = Now
        For Each counter As String In {"EmailsRetrieved", "EmailsSent", "EmailsSpam", "EmailsDeleted", "EmailsKBReceived", "EmailsKBSent"}
            row(counter) = 0
        Next
        row("SMTPRouter") = crypto.CryptoUtil.Encrypt("0")
        For i As Integer = 0 To more.Length - 1 Step 2
            row(CStr(more(i))) = more(i + 1)
        Next
        main.Ds_Process1.MailServers.Rows.Add(row)
        main.da_MailServers.Update(main.Ds_Process1.GetChanges(DataRowState.Added), "MailServers")
        main.Ds_Process1.MailServers.Clear()
        main.da_MailServers.Fill(main.Ds_Process1, "MailServers")
        main.buildserverlist()
        Return main.Ds_Process1.MailServers.Select("UserName = '" & user & "'")(0)
    End Function

    Private Shared Function Store(ByVal main As Main, ByVal sender As String) As DataRow
        Return main.Ds_Process1.EmailStore.Select("EmailEmail = '" & sender & "'")(0)
    End Function

    ' J5: retrieve with "delete on POP": the blacklisted sender is dropped on the server by its
    ' header, the other message is stored as a pending row with its .eml file, counted and deleted.
    <Fact>
    Public Sub J5_RetrieveStoresMailAndDropsBlacklistedSendersOnTheServer()
        Using host As New ConsoleHost(Settings(20501, "POPDelete", "True"))
            Dim box As String = Mailbox("inbox", "secret")
            Mail(box, "Ann <ann@ok.test>", "inbox@home.test", "Hello")
            Mail(box, "Spam <spam@bad.test>", "inbox@home.test", "Buy")
            AddAccount(host.Main, "inbox", 20501, 20599)
            host.Main.addtoblacklist("@bad.test")
            host.Main.MenuItem16.PerformClick()
            host.Main.MenuItem1.PerformClick()

            Assert.Equal(1, host.Main.Ds_Process1.EmailStore.Rows.Count)
            Dim row As DataRow = Store(host.Main, "ann@ok.test")
            Assert.True(row("Pending"))
            Assert.Equal("Hello", row("EmailSubject"))
            Assert.Contains("Subject: Hello", File.ReadAllText(row("EmailName") & ".eml"))
            Dim account As DataRow = host.Main.Ds_Process1.MailServers.Rows(0)
            Assert.Equal(1, CInt(account("EmailsRetrieved")))
            Assert.True(account("EmailsKBReceived") > 0)
            Assert.Equal(1, CInt(host.Main.Ds_Process1.BlackList.Rows(0)("Hits")))
            ConsoleHost.Pump(300)
            Assert.Empty(Directory.GetFiles(box))
            host.Main.MenuItem16.PerformClick()
        End Using
    End Sub

    ' J6: process by relay: white list → deliver queue with a receipt, black-listed sender and
    ' subject and no sender → spam, unknown → validation request and wait, a refused request →
    ' spam and black list; the unknown sender's reply with the stamp releases the original.
    <Fact>
    Public Sub J6_ProcessSortsMailAndAReplyWithTheStampReleasesTheOriginal()
        Using sink As New SmtpSink(20511), host As New ConsoleHost(Settings(20502, "DeliveryReceipt", "True"))
            Dim box As String = Mailbox("inbox", "secret")
            Mail(box, "Ann <ann@ok.test>", "inbox@home.test", "Hello")
            Mail(box, "Spam <spam@bad.test>", "inbox@home.test", "Buy")
            Mail(box, "Eve <eve@other.test>", "inbox@home.test", "Cheap pills")
            Mail(box, "Uma <uma@far.test>", "inbox@home.test", "Question")
            Mail(box, "Rex <refuse@far.test>", "inbox@home.test", "Hi")
            Mail(box, Nothing, "inbox@home.test", "Anonymous")
            AddAccount(host.Main, "inbox", 20502, sink.Port)
            host.Main.addtowhitelist("ann@ok.test")
            host.Main.addtoblacklist("@bad.test")
            host.Main.addtoblacklist("Cheap pills")
            host.Main.MenuItem16.PerformClick()
            host.Main.MenuItem1.PerformClick()
            host.Main.MenuItem4.PerformClick()

            Dim ann As DataRow = Store(host.Main, "ann@ok.test")
            Assert.True(ann("OkToDeliver") AndAlso ann("PriorityDelivery") AndAlso Not ann("Pending"))
            Assert.Single(sink.Find("<ann@ok.test>"))
            For Each spam As DataRow In {Store(host.Main, "spam@bad.test"), Store(host.Main, "eve@other.test"), Store(host.Main, "refuse@far.test"), Store(host.Main, "")}
                Assert.True(spam("DetectedAsSpam") AndAlso spam("OkToDeliver") AndAlso Not spam("Pending"))
            Next
            Assert.Equal(550, CInt(Store(host.Main, "refuse@far.test")("ErrorCode")))
            Assert.True(host.Main.checkblacklist("refuse@far.test"))
            Dim uma As DataRow = Store(host.Main, "uma@far.test")
            Assert.True(uma("Pending") AndAlso uma("WaitingReply"))
            Dim request As String = sink.Find("<uma@far.test>").Single()
            Assert.Contains("(!STAMP:" & uma("EmailStamp") & "|)", request)

            Mail(box, "Uma <uma@far.test>", "inbox@home.test", "RE: RE : Question (!STAMP:" & uma("EmailStamp") & "|)")
            host.Main.MenuItem1.PerformClick()
            host.Main.MenuItem4.PerformClick()
            Assert.Equal(1, host.Main.Ds_Process1.EmailStore.Select("EmailEmail = 'uma@far.test'").Length)
            Assert.True(uma("OkToDeliver") AndAlso uma("PriorityDelivery") AndAlso Not uma("Pending"))
            Assert.True(host.Main.checkwhitelist("uma@far.test"))
            host.Main.MenuItem16.PerformClick()
        End Using
    End Sub

    ' J6 by MX: a domain with an MX record gets the request at its exchange (port 25, closed here:
    ' the request fails and the sender is marked spam); a domain without one falls back to the
    ' account's SMTP server.
    <Fact>
    Public Sub J6_ValidationRequestGoesToTheMailExchangeElseToTheAccountsServer()
        Using sink As New SmtpSink(20512), dns As New MxResponder(New Dictionary(Of String, String) From {{"mx.test", "localhost"}}),
              host As New ConsoleHost(Settings(20503, "RelaySend", "False"))
            Dim box As String = Mailbox("inbox", "secret")
            Mail(box, "<a@mx.test>", "inbox@home.test", "One")
            Mail(box, "<b@nomx.test>", "inbox@home.test", "Two")
            AddAccount(host.Main, "inbox", 20503, sink.Port)
            host.Main.MenuItem16.PerformClick()
            host.Main.MenuItem1.PerformClick()
            host.Main.MenuItem4.PerformClick()
            Assert.True(Store(host.Main, "a@mx.test")("DetectedAsSpam"))
            Assert.True(Store(host.Main, "b@nomx.test")("WaitingReply"))
            Assert.Single(sink.Find("<b@nomx.test>"))
            Assert.Empty(sink.Find("<a@mx.test>"))
            host.Main.MenuItem16.PerformClick()
        End Using
    End Sub

    ' J7: SMTP delivery: a bad attachment type is deleted before delivery; mail for a local domain
    ' address is forwarded with its prefix, copied to the user's mailbox and each of its attachments
    ' saved, listed on the summary page and taken out of the mail;
    ' spam goes to badmail.
    <Fact>
    Public Sub J7_DeliverScansAttachmentsForwardsLocalMailAndMovesSpamToBadmail()
        Using sink As New SmtpSink(20513), host As New ConsoleHost(Settings(20504))
            Dim box As String = Mailbox("inbox", "secret")
            Dim bob As String = Mailbox("bob", "x")
            Dim saved As String = Path.Combine(ConsoleHost.Folder, "saved")
            If Directory.Exists(saved) Then Directory.Delete(saved, True)
            Directory.CreateDirectory(Path.Combine(saved, "ann2@ok.test", "kept.zip")) ' a folder: this one can't be saved
            Mail(box, "Ann <ann@ok.test>", "inbox@home.test", "Tool", attachment:="tool.exe")
            Mail(box, "Ann <ann2@ok.test>", "Bob <bob@local.test>", "Report", attachment:="report.pdf,photo.jpg,kept.zip,sheet.doc")
            Mail(box, "Spam <spam@bad.test>", "inbox@home.test", "Buy")
            Dim account As DataRow = AddAccount(host.Main, "inbox", 20504, sink.Port)
            Dim ds = host.Main.Ds_Process1
            ds.SetupInformation.Rows(0)("ScanAttachments") = True
            ds.SetupInformation.Rows(0)("DeleteBadAttachments") = True
            ds.Attachments.Rows.Add(Nothing, "exe")
            Dim domain As DataRow = ds.LocalDomains.NewRow
            For Each c As DataColumn In ds.LocalDomains.Columns
                If c.DataType Is GetType(Boolean) Then domain(c) = True
            Next
            domain("LocalDomains") = "bob@local.test" : domain("UserName") = "bob" : domain("UserPassword") = crypto.CryptoUtil.Encrypt("x")
            domain("ForwardTo") = "fwd@else.test" : domain("PrefixSubject") = "FW: " : domain("attachmentpath") = saved
            ds.LocalDomains.Rows.Add(domain)
            host.Main.addtowhitelist("@ok.test")
            host.Main.addtoblacklist("@bad.test")
            host.Main.MenuItem16.PerformClick()
            host.Main.MenuItem1.PerformClick()
            host.Main.MenuItem4.PerformClick()
            host.Main.MenuItem5.PerformClick()

            Dim tool As String = sink.Find("Subject: Tool").Single()
            Assert.Contains("<inbox@home.test>", tool)
            Assert.Contains("tool.exe was deleted by (BELVODEX)", tool)
            Assert.DoesNotContain("filename=""tool.exe""", tool)
            Dim forward As String = sink.Find("Subject: FW: Report").Single()
            Assert.Contains("<fwd@else.test>", forward)
            Dim copy As String = File.ReadAllText(Directory.GetFiles(bob).Single())
            Dim summary As String = File.ReadAllText(Path.Combine(ConsoleHost.Folder, "belvodex.htm"))
            For Each attached In {"report.pdf", "photo.jpg", "sheet.doc"}
                Assert.True(File.Exists(Path.Combine(saved, "ann2@ok.test", attached)), attached)
                Assert.Contains("'>" & attached & "</a>", summary)
                Assert.DoesNotContain("filename=""" & attached, copy)
            Next
            Assert.Contains("belvodex.htm", copy)
            Assert.Contains("filename=""kept.zip""", copy)
            Dim spam As DataRow = Store(host.Main, "spam@bad.test")
            Dim name As String = CStr(spam("EmailName"))
            Assert.True(File.Exists(Path.Combine(ConsoleHost.Folder, "badmail", name.Substring(name.LastIndexOf("\") + 1) & ".eml")))
            Assert.False(File.Exists(name & ".eml"))
            Assert.Equal(1, host.Main.SpamList.Rows.Count)
            Assert.Equal(2, host.Main.DeliveredList.Rows.Count)
            Assert.Equal(2, CInt(account("EmailsSent")))
            Assert.Equal(1, CInt(account("EmailsSpam")))
            host.Main.MenuItem16.PerformClick()
        End Using
    End Sub

    ' J8: Process Now works through every account (one delivering by SMTP, one into its POP
    ' mailbox); Start runs an account whose interval has passed on the timer's first tick; Stop
    ' stops the timer.
    <Fact>
    Public Sub J8_ProcessNowAndTheTimerRunEveryAccount()
        Using sink As New SmtpSink(20514), host As New ConsoleHost(Settings(20505))
            Dim one As String = Mailbox("one", "secret")
            Dim two As String = Mailbox("two", "secret")
            Mail(one, "Ann <ann@ok.test>", "one@home.test", "For one")
            Mail(two, "Ann <ann@ok.test>", "two@home.test", "For two")
            AddAccount(host.Main, "one", 20505, sink.Port)
            AddAccount(host.Main, "two", 20505, sink.Port, "DeliverViaPOP", True, "CheckInterval", 0)
            host.Main.addtowhitelist("ann@ok.test")
            host.Main.MenuItem16.PerformClick()
            host.Main.mnu_processnowc.PerformClick()
            Assert.Single(sink.Find("Subject: For one"))
            ConsoleHost.Pump(300)
            Assert.Contains("Subject: For two", File.ReadAllText(Directory.GetFiles(two).Single()))

            Mail(one, "Ann <ann@ok.test>", "one@home.test", "Timed")
            host.Main.Ds_Process1.MailServers.Select("UserName = 'one'")(0)("LastChecked") = Now.AddHours(-1)
            host.Main.MenuItem7.PerformClick()
            ConsoleHost.Pump(2500)
            Assert.Single(sink.Find("Subject: Timed"))
            Assert.True(host.Main.MenuItem8.Enabled)
            host.Main.MenuItem8.PerformClick()
            Assert.False(host.Main.Timer1.Enabled)
            Assert.True(host.Main.UltraToolbarsManager1.Tools("mnu_start").SharedProps.Enabled)
            host.Main.MenuItem16.PerformClick()
        End Using
    End Sub

    ' J9: processing runs checkexpires: waiting mail older than the validation queue length goes
    ' to spam and its sender to the black list; old spam and delivered mail and stale black list
    ' entries are purged with their files.
    <Fact>
    Public Sub J9_ExpiryMovesOldWaitingMailToSpamAndPurgesOldEntries()
        Dim values = Settings(20506, "ValidationQueLength", "7", "SpamQueLength", "5", "DeliveredQueLength", "5", "BlackListDays", "30")
        Using host As New ConsoleHost(values)
            Mailbox("inbox", "secret")
            AddAccount(host.Main, "inbox", 20506, 20599)
            Dim ds = host.Main.Ds_Process1
            Dim badmail As String = Path.Combine(ConsoleHost.Folder, "badmail")
            Directory.CreateDirectory(badmail)
            Dim add = Function(sender As String, waiting As Boolean, spam As Boolean, days As Integer) As DataRow
                          Dim r As DataRow = ds.EmailStore.NewRow
                          r("EmailEmail") = sender : r("EmailFrom") = sender : r("FromAccount") = ds.MailServers.Rows(0)("ID")
                          r("EmailName") = ConsoleHost.Folder & "\mail_" & r("ID")
                          r("Pending") = waiting : r("WaitingReply") = waiting : r("Delivered") = Not waiting
                          r("OkToDeliver") = False : r("DetectedAsSpam") = spam : r("PriorityDelivery") = False
                          r("EmailDateReceived") = Now.AddDays(-days) : r("DeliveredWhen") = Now.AddDays(-days)
                          ds.EmailStore.Rows.Add(r)
                          File.WriteAllText(Path.Combine(If(spam, badmail, ConsoleHost.Folder), "mail_" & r("ID") & ".eml"), "x")
                          Return r
                      End Function
            Dim late = add("late@far.test", True, False, 10)
            Dim recent = add("new@far.test", True, False, 1)
            Dim spamfile As String = Path.Combine(badmail, "mail_" & add("s@x.test", False, True, 6)("ID") & ".eml")
            Dim deliveredfile As String = Path.Combine(ConsoleHost.Folder, "mail_" & add("d@x.test", False, False, 6)("ID") & ".eml")
            Dim delivered = add("d2@x.test", False, False, 1)
            host.Main.da_emailstore.Update(ds.GetChanges(DataRowState.Added), "EmailStore")
            ds.EmailStore.AcceptChanges()
            host.Main.addtoblacklist("stale@x.test")
            host.Main.addtoblacklist("fresh@x.test")
            ds.BlackList.Select("BlackList = 'stale@x.test'")(0)("LastHit") = Now.AddDays(-40)
            host.Main.da_BlackList.Update(ds.GetChanges(DataRowState.Modified), "BlackList")
            ds.BlackList.AcceptChanges()

            host.Main.MenuItem4.PerformClick()

            Assert.True(late("DetectedAsSpam") AndAlso late("OkToDeliver") AndAlso Not late("Pending"))
            Assert.True(recent("WaitingReply"))
            Assert.Null(ds.BlackList.GetChanges()) ' the purge is saved, not left pending
            Dim saved As New ds_Process
            host.Main.da_emailstore.Fill(saved, "EmailStore")
            host.Main.da_BlackList.Fill(saved, "BlackList")
            Assert.Equal({"late@far.test", "new@far.test", "d2@x.test"}, saved.EmailStore.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("EmailEmail"))).ToArray())
            Assert.False(File.Exists(spamfile))
            Assert.False(File.Exists(deliveredfile))
            Assert.Equal({"fresh@x.test", "late@far.test"}, saved.BlackList.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("BlackList"))).OrderBy(Function(s) s).ToArray())
        End Using
    End Sub

End Class
