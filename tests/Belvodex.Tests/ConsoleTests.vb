Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports Belvodex
Imports Xunit

''' <summary>Tray, accounts, setup and the remaining console dialogs (J2–J4, J20–J23) and the rules they rest on.</summary>
Public Class ConsoleTests

    Private Shared Function Setting(ByVal key As String) As String
        Return GetSetting("BELVODEX", "SetupInformation", key, "")
    End Function

    ''' <summary>Clicks a toolbar or toolbar-menu item of the console by its caption, as a user does.</summary>
    Private Shared Sub Tool(ByVal host As ConsoleHost, ByVal caption As String)
        Dim item As ToolStripItem = Items(host.Main).First(Function(i) i.Text = caption)
        item.PerformClick()
    End Sub

    Private Shared Iterator Function Items(ByVal parent As Control) As IEnumerable(Of ToolStripItem)
        For Each c As Control In parent.Controls
            If TypeOf c Is ToolStrip Then
                For Each i As ToolStripItem In CType(c, ToolStrip).Items
                    Yield i
                    If TypeOf i Is ToolStripDropDownItem Then
                        For Each s As ToolStripItem In CType(i, ToolStripDropDownItem).DropDownItems
                            Yield s
                        Next
                    End If
                Next
            End If
            For Each i In Items(c)
                Yield i
            Next
        Next
    End Function

    ''' <summary>Brings the tab pages holding a control to the front (Mono binds a check box only once it is shown).</summary>
    Private Shared Sub ShowPage(ByVal c As Control)
        Do While c IsNot Nothing
            If TypeOf c Is TabPage Then CType(c.Parent, TabControl).SelectedTab = CType(c, TabPage)
            c = c.Parent
        Loop
    End Sub

    ''' <summary>A mouse click on a check box: it toggles and raises Click.</summary>
    Private Shared Sub UserClick(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ' J2: closing the console shows the exit notice and keeps it in the tray; the tray hides and
    ' shows it; Quit hides the tray icon.
    <Fact>
    Public Sub ClosingGoesToTheTrayWithTheExitNoticeAndQuitEnds()
        Dim answer As Func(Of Form, Boolean) =
            Function(f)
                If Not TypeOf f Is ExitNotice Then Return False
                CType(f, ExitNotice).showsteven.Checked = False
                Return ConsoleHost.Click(f, "OK")
            End Function
        Using host As New ConsoleHost(Nothing, answer)
            host.Main.Close()
            Assert.False(host.Main.Visible)
            Assert.Contains(host.Seen, Function(s) s.StartsWith("ExitNotice:"))
            Assert.Equal("False", Setting("ShowExitNotice"))
            host.Main.MenuItem18.PerformClick()
            Assert.True(host.Main.Visible)
            host.Main.MenuItem64.PerformClick()
            Assert.False(host.Main.Visible)
            host.Main.MenuItem18.PerformClick()
            host.Main.Close()
            Assert.Equal(1, host.Seen.Where(Function(s) s.StartsWith("ExitNotice:")).Count())
            host.Main.MenuItem18.PerformClick()
            Tool(host, "Quit")
            Assert.False(host.Main.NotifyIcon1.Visible)
            Assert.False(host.Main.Visible)
        End Using
    End Sub

    ' checkpassword: without a stored password the tray shows the console at once; with one, only
    ' the right entry shows it (a cancelled entry never does).
    <Theory>
    <InlineData("", Nothing, True)>
    <InlineData("pw", "pw", True)>
    <InlineData("pw", "Pw", False)>
    <InlineData("pw", Nothing, False)>
    Public Sub TheTrayShowsTheConsoleOnlyAfterTheStoredPassword(ByVal stored As String, ByVal typed As String, ByVal shown As Boolean)
        Dim atstart As Boolean = True
        Dim answer As Func(Of Form, Boolean) =
            Function(f)
                If Not TypeOf f Is frm_passwordentry Then Return False
                If Not atstart AndAlso typed Is Nothing Then Return False
                CType(f, frm_passwordentry).txt_password.Text = If(atstart, stored, typed)
                Return ConsoleHost.Click(f, "OK")
            End Function
        Dim settings As New Dictionary(Of String, String)
        If stored <> "" Then settings("Password") = general.enc(stored)
        Using host As New ConsoleHost(settings, answer)
            atstart = False
            host.Main.MenuItem64.PerformClick()
            host.Main.MenuItem18.PerformClick()
            Assert.Equal(shown, host.Main.Visible)
            Assert.Equal(If(stored = "", 0, 2), host.Seen.Where(Function(s) s.StartsWith("frm_passwordentry:")).Count())
        End Using
    End Sub

    ' J21: at start a wrong console password ends the program: no console, no exit notice and no
    ' registration dialog follow the password entry.
    <Fact>
    Public Sub AWrongPasswordAtStartEndsTheProgram()
        Dim answer As Func(Of Form, Boolean) =
            Function(f)
                If Not TypeOf f Is frm_passwordentry Then Return False
                CType(f, frm_passwordentry).txt_password.Text = "Pw"
                Return ConsoleHost.Click(f, "OK")
            End Function
        Using host As New ConsoleHost(New Dictionary(Of String, String) From {{"Password", general.enc("pw")}}, answer)
            Assert.False(host.Main.Visible)
            Assert.Equal("frm_passwordentry", host.Seen.Single().Split(":"c)(0))
        End Using
    End Sub

    Private Shared Function Wizard(ByVal f As Form, ByVal description As String, ByVal user As String) As Boolean
        Dim w = CType(f, frm_AccountWizard)
        w.txt_description.Text = description : w.txt_fromname.Text = "Ann" : w.txt_fromemail.Text = "ann@example.org"
        w.btn_next.PerformClick()
        w.txt_popserver.Text = "127.0.0.1" : w.txt_username.Text = user : w.txt_password.Text = "pw"
        w.btn_next.PerformClick()
        w.txt_smtpserver.Text = "127.0.0.1"
        ConsoleHost.Later(w, AddressOf w.btn_next.PerformClick)
        Return True
    End Function

    ' J3: an account added from the accounts menu (then edited in its dialog), one from the
    ' toolbar's wizard; edit; delete removes the account and its mail.
    <Fact>
    Public Sub AccountsAreAddedEditedAndDeletedWithTheirMail()
        Dim description As String = "Work"
        Dim answer As Func(Of Form, Boolean) =
            Function(f)
                If TypeOf f Is frm_AccountWizard Then Return Wizard(f, "Home", "ann")
                If f.Text = "Confirm ..." Then Return ConsoleHost.Click(f, "Yes")
                Dim account = TryCast(f, AccountManagement)
                If account Is Nothing Then Return False
                account.txt_description.Text = description : account.txt_username.Text = "bob" : account.txt_password.Text = "bobpw"
                Return ConsoleHost.Click(f, "OK")
            End Function
        Using host As New ConsoleHost(Nothing, answer)
            host.Main.AccountAdd.PerformClick()
            Tool(host, "Add Account ...")
            Dim list = host.Main.serverlist
            Assert.Equal({"Work", "Home"}, list.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToArray())
            Dim passwd As String = Path.Combine(ConsoleHost.Folder, "boxes", "bob", "passwd")
            Assert.Equal("bobpw", crypto.CryptoUtil.Decrypt(File.ReadAllText(passwd)))

            description = "Office"
            list.Items(0).Selected = True
            host.Main.AccountEdit.PerformClick()
            Assert.Equal("Office", list.Items(0).SubItems(1).Text)

            Dim mail As String = Path.Combine(ConsoleHost.Folder, "j3mail")
            File.WriteAllText(mail & ".eml", "Subject: x")
            Dim ds = host.Main.Ds_Process1
            For Each account In {0, 1} ' a stored mail of each account
                Dim row = ds.EmailStore.NewRow()
                row("ID") = 301 + account : row("FromAccount") = CInt(list.Items(account).Text) : row("EmailName") = mail : row("DetectedAsSpam") = False
                ds.EmailStore.Rows.Add(row)
            Next
            host.Main.da_emailstore.Update(ds, "EmailStore") : ds.EmailStore.AcceptChanges()
            list.Items(0).Selected = True
            host.Main.AccountDelete.PerformClick()
            Assert.Equal({"Home"}, list.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToArray())
            Assert.False(File.Exists(mail & ".eml"))
            Assert.Equal(1, ds.MailServers.Rows.Count)
            Dim stored As New ds_Process
            host.Main.da_emailstore.Fill(stored, "EmailStore")
            For Each table As DataTable In {ds.EmailStore, stored.EmailStore} ' the other account's mail stays
                Assert.Equal({302}, table.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ID"))).ToArray())
            Next
        End Using
    End Sub

    ' J4: the accounts menu filters the three queues by the selected account and clears the filter.
    <Fact>
    Public Sub TheQueuesAreFilteredByTheSelectedAccount()
        Using host As New ConsoleHost()
            host.Main.AccountAdd.PerformClick()
            host.Main.AccountAdd.PerformClick()
            Dim store = host.Main.Ds_Process1.EmailStore
            For i As Integer = 1 To 3
                Dim row = store.NewRow()
                row("ID") = 400 + i : row("FromAccount") = If(i = 1, 1, 2) : row("Pending") = True
                row("WaitingReply") = False : row("Delivered") = False : row("DetectedAsSpam") = False
                store.Rows.Add(row)
            Next
            Assert.Equal(3, host.Main.ValidationQue.Rows.Count)
            host.Main.serverlist.Items(0).Selected = True
            host.Main.mnu_FilterViews.PerformClick()
            Assert.Equal(1, host.Main.ValidationQue.Rows.Count)
            Assert.Equal("401", host.Main.ValidationQue.Rows(0).Cells("ID").Text)
            Assert.True(host.Main.ValidationQue.DisplayLayout.Bands(0).HeaderVisible)
            host.Main.mnu_FilterViews.PerformClick()
            Assert.Equal(3, host.Main.ValidationQue.Rows.Count)
            Assert.False(host.Main.SpamList.DisplayLayout.Bands(0).HeaderVisible)
        End Using
    End Sub

    ''' <summary>A loopback web server that answers one request with 200 and keeps the request line.</summary>
    Private Shared Function PingServer(ByVal listener As TcpListener) As Threading.Tasks.Task(Of String)
        Return Threading.Tasks.Task.Run(
            Function()
                Using client = listener.AcceptTcpClient(), stream = client.GetStream()
                    Dim reader As New StreamReader(stream)
                    Dim line As String = reader.ReadLine()
                    Do While reader.ReadLine() <> ""
                    Loop
                    Dim reply = Text.Encoding.ASCII.GetBytes("HTTP/1.0 200 OK" & vbCrLf & "Content-Length: 0" & vbCrLf & vbCrLf)
                    stream.Write(reply, 0, reply.Length)
                    Return line
                End Using
            End Function)
    End Function

    ' J20: every setting of the Setup dialog, local domains with their user management, attachment
    ' types, templates with an insert token and reset, and the connection test, read back after a
    ' restart.
    <Fact>
    Public Sub SetupSavesEverySettingAndReadsItBackAfterARestart()
        Dim entries As New Queue(Of String)({"bob@local.test", "old.test", "", "exe", "scr", ""}) ' an empty entry adds nothing
        Dim script As Action(Of SetupInformation) = Nothing
        Dim answer As Func(Of Form, Boolean) =
            Function(f)
                If TypeOf f Is SetupInformation Then
                    ConsoleHost.Later(f, Sub() script(CType(f, SetupInformation)))
                    Return True
                End If
                If TypeOf f Is quickentry Then
                    CType(f, quickentry).entryvalue.Text = entries.Dequeue()
                    Return ConsoleHost.Click(f, "OK")
                End If
                If f.Text = "Confirm ...." Then Return ConsoleHost.Click(f, "Yes")
                If f.Text = "Notice ..." Then Return ConsoleHost.Click(f, "OK")
                Return False
            End Function
        Dim listener As New TcpListener(IPAddress.Loopback, 20850)
        listener.Start()
        Dim request = PingServer(listener)
        Dim saved As New Dictionary(Of String, String)
        Try
            Using host As New ConsoleHost(Nothing, answer)
                host.Main.AccountAdd.PerformClick()
                host.Main.AccountAdd.PerformClick()
                script = Sub(s)
                             s.chk_minimize.Checked = True : s.chk_popdelete.Checked = True : s.chk_forceprocessnow.Checked = True
                             s.chk_relay.Checked = False : s.CheckBox1.Checked = True : s.logerrors.Checked = True
                             s.chk_nolog.Checked = True : s.chk_smtplog.Checked = True
                             s.txt_port.Text = "20810" : s.smtpport.Text = "20825" : s.txt_mailserverdomain.Text = "local.test"
                             s.smtpaccount.SelectedIndex = 1
                             s.webaddress.Text = "127.0.0.1" : s.txt_webport.Text = "20880"
                             s.txt_validationque.Value = 9 : s.txt_deliveredlist.Value = 50 : s.txt_spamlist.Value = 60 : s.txt_blacklistclear.Value = 30
                             s.txt_whitelistkey.Text = "letmein"
                             s.ValidateChildren()
                             s.txt_pingserver.Text = "127.0.0.1:20850"
                             UserClick(s.chk_connectiontest)
                             s.mnu_domainadd.PerformClick() : s.mnu_domainadd.PerformClick() : s.mnu_domainadd.PerformClick()
                             s.domainlist.SelectedIndex = 1 : s.mnu_domaindelete.PerformClick()
                             s.domainlist.SelectedIndex = 0 : s.emaildomainextended.PerformClick()
                             Dim user = Application.OpenForms.OfType(Of frm_UserManagement).Single()
                             user.txt_username.Text = "bob" : user.txt_userpassword.Text = "bobpw"
                             user.chk_forwardmail.Checked = True : user.txt_forwardto.Text = "carol@example.org"
                             user.Button1.PerformClick()
                             ShowPage(s.scanattachments) : s.scanattachments.Checked = True
                             s.mnu_attachmentadd.PerformClick() : s.mnu_attachmentadd.PerformClick() : s.mnu_attachmentadd.PerformClick()
                             s.lst_attachments.SelectedIndex = 1 : s.mnu_attachmentdelete.PerformClick()
                             Dim pages = CType(s.WindowDockingArea3.Pane, Infragistics.Win.UltraWinDock.DockableGroupPane).Panes
                             pages(1).Activate()
                             s.txt_validationrequest.Text = "Hi " : s.txt_validationrequest.SelectionStart = 3
                             s.mnu_yourname.PerformClick()
                             pages(0).Activate() : s.txt_deliveryreceipt.Text = "" : s.mnu_reset.PerformClick()
                             s.Close()
                         End Sub
                Tool(host, "Setup ...")
                Assert.StartsWith("GET / HTTP/1.1", request.Result)
                Assert.Equal(1, host.Main.Ds_Process1.LocalDomains.Rows.Count)
                Assert.True(CBool(host.Main.Ds_Process1.SetupInformation.Rows(0)("ScanAttachments")))
                Dim passwd As String = Path.Combine(ConsoleHost.Folder, "boxes", "bob", "passwd")
                Assert.Equal("bobpw", crypto.CryptoUtil.Decrypt(File.ReadAllText(passwd)))
                Dim all As String(,) = GetAllSettings("BELVODEX", "SetupInformation")
                For i As Integer = 0 To all.GetUpperBound(0)
                    saved(all(i, 0)) = all(i, 1)
                Next
            End Using
        Finally
            listener.Stop()
        End Try
        Assert.Equal("2", saved("SMTPAccount"))
        Assert.Equal("Hi %yourname%", File.ReadAllText(Path.Combine(ConsoleHost.Folder, "validationrequest.txt")))
        Assert.Contains("'%emailsubject%' has been analysed", File.ReadAllText(Path.Combine(ConsoleHost.Folder, "deliveryreceipt.txt")))

        Dim back As SetupInformation = Nothing
        script = Sub(s)
                     back = s
                     ShowPage(s.scanattachments)
                     s.Close()
                 End Sub
        Using host As New ConsoleHost(saved, answer, freshdatabase:=False)
            Tool(host, "Setup ...")
            Assert.True(back.chk_minimize.Checked And back.chk_popdelete.Checked And back.chk_forceprocessnow.Checked And back.CheckBox1.Checked)
            Assert.True(back.logerrors.Checked And back.chk_nolog.Checked And back.chk_smtplog.Checked And back.chk_connectiontest.Checked)
            Assert.False(back.chk_relay.Checked)
            Assert.Equal({"20810", "20825", "local.test", "127.0.0.1", "20880", "letmein", "127.0.0.1:20850"},
                         {back.txt_port.Text, back.smtpport.Text, back.txt_mailserverdomain.Text, back.webaddress.Text, back.txt_webport.Text, back.txt_whitelistkey.Text, back.txt_pingserver.Text})
            Assert.Equal(2, CInt(back.smtpaccount.SelectedValue))
            Assert.Equal({9D, 50D, 60D, 30D}, {back.txt_validationque.Value, back.txt_deliveredlist.Value, back.txt_spamlist.Value, back.txt_blacklistclear.Value})
            Assert.Equal({"bob@local.test"}, back.Ds_setup1.LocalDomains.Select().Select(Function(r) CStr(r("LocalDomains"))).ToArray())
            Assert.Equal({"exe"}, back.Ds_setup1.Attachments.Select().Select(Function(r) CStr(r("AttachmentExt"))).ToArray())
            Assert.True(back.scanattachments.Checked)
            Assert.Equal("Hi %yourname%", back.txt_validationrequest.Text)
            Assert.Equal("carol@example.org", CStr(host.Main.Ds_Process1.LocalDomains.Rows(0)("ForwardTo")))
        End Using
    End Sub

    ' J20: a ping server that does not answer, or a name that makes no address, unticks the
    ' connection test.
    <Fact>
    Public Sub TheConnectionTestFailsWithoutAnAnsweringServer()
        Dim checkedafter As Boolean = True, badchecked As Boolean = True
        Dim answer As Func(Of Form, Boolean) =
            Function(f)
                If TypeOf f Is SetupInformation Then
                    Dim s = CType(f, SetupInformation)
                    ConsoleHost.Later(f, Sub()
                                             Try
                                                 s.txt_pingserver.Text = "127.0.0.1:20851"
                                                 UserClick(s.chk_connectiontest)
                                                 checkedafter = s.chk_connectiontest.Checked
                                                 s.txt_pingserver.Text = "bad host"
                                                 UserClick(s.chk_connectiontest)
                                                 badchecked = s.chk_connectiontest.Checked
                                             Finally
                                                 s.Close()
                                             End Try
                                         End Sub)
                    Return True
                End If
                If f.Text = "Notice ..." AndAlso ConsoleHost.Click(f, "OK") Then Return True
                Return False
            End Function
        Using host As New ConsoleHost(Nothing, answer)
            Tool(host, "Setup ...")
            Assert.False(checkedafter)
            Assert.False(badchecked)
            Assert.Equal("False", Setting("ConnectionTest"))
        End Using
    End Sub

    ' J21: the console password is set and cleared; a registration code is refused (the check
    ' stays in force) and the copy stays unregistered.
    <Fact>
    Public Sub TheConsolePasswordIsSetAndClearedAndARegistrationCodeIsRefused()
        Dim newpassword As String = "s3cret"
        Dim answer As Func(Of Form, Boolean) =
            Function(f)
                If TypeOf f Is frm_adminpasswordsetup Then
                    Dim p = CType(f, frm_adminpasswordsetup)
                    p.txt_newpassword.Text = newpassword : p.txt_confirmpassword.Text = newpassword
                    Return ConsoleHost.Click(f, "OK")
                End If
                If TypeOf f Is Register Then
                    CType(f, Register).txt_registrationcode.Text = "ABCD-1234-EFGH"
                    Return ConsoleHost.Click(f, "OK")
                End If
                Return False
            End Function
        Using host As New ConsoleHost(Nothing, answer)
            Tool(host, "Console Password ...")
            Assert.Equal(general.enc("s3cret"), Setting("Password"))
            newpassword = ""
            Tool(host, "Console Password ...")
            Assert.Equal("", Setting("Password"))

            Dim seen As Integer = host.Seen.Count
            Tool(host, "Register ...")
            Assert.Equal({"Register:Register (BELVODEX)", "MessageBoxForm:Notice ..."}, host.Seen.Skip(seen))
            Assert.False(general.registered)
            Assert.Equal("N/A", Setting("RegistrationCode"))
            Assert.True(host.Main.UltraToolbarsManager1.Tools("mnu_register").SharedProps.Enabled)
        End Using
    End Sub

    ''' <summary>Puts the Windows host stand-ins (explorer, notepad.exe) on PATH, as the start script does.</summary>
    Private Shared Sub HostCommands()
        Dim hostbin As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "host"))
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(hostbin) Then Environment.SetEnvironmentVariable("PATH", hostbin & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    ' J22: each log is shown through notepad when present (a notice when missing) and cleared
    ' one by one or all at once.
    <Fact>
    Public Sub TheLogsAreShownAndCleared()
        HostCommands()
        Dim logs() As String = {"log.txt", "smtplog.txt", "errorlog.txt"}
        Using host As New ConsoleHost()
            For Each name As String In logs
                File.WriteAllText(Path.Combine(ConsoleHost.Folder, name), "entry" & vbCrLf)
            Next
            Dim seen As Integer = host.Seen.Count
            Tool(host, "View Log") : Tool(host, "View SMTP Log") : Tool(host, "View Error Log")
            Assert.Equal(seen, host.Seen.Count)
            Tool(host, "Clear SMTP Log")
            Assert.False(File.Exists(Path.Combine(ConsoleHost.Folder, "smtplog.txt")))
            Tool(host, "View SMTP Log")
            Assert.Equal({"MessageBoxForm:Notice ..."}, host.Seen.Skip(seen))
            Tool(host, "Clear Error Log")
            Assert.True(File.Exists(Path.Combine(ConsoleHost.Folder, "log.txt")))
            Tool(host, "Clear All Logs")
            Assert.False(logs.Any(Function(n) File.Exists(Path.Combine(ConsoleHost.Folder, n))))
        End Using
    End Sub

    ' J23: about, help, forum, updates and the configuration summary open from the menus.
    <Fact>
    Public Sub AboutHelpForumUpdatesAndTheSummaryOpen()
        HostCommands()
        Using host As New ConsoleHost()
            host.Main.AccountAdd.PerformClick()
            Tool(host, "About ...")
            host.Main.MenuItem66.PerformClick()
            Tool(host, "Configuration Summary")
            Tool(host, "Help Contents")
            Tool(host, "Forum")
            Tool(host, "Check For Updates")
            Dim open = Application.OpenForms.Cast(Of Form).ToList()
            Assert.Equal(2, open.OfType(Of frm_About).Count())
            Dim summary = open.OfType(Of frm_ConfigurationSummary).Single()
            Assert.Contains("New Account", summary.txt_summary.Text)
            For Each f As Form In open.Where(Function(x) TypeOf x Is frm_About OrElse TypeOf x Is frm_ConfigurationSummary)
                f.Close()
            Next
        End Using
    End Sub

    ' setaccount (the POP server's log-in) selects the account by its user name.
    <Theory>
    <InlineData("ann", True)>
    <InlineData("ANN", True)>
    <InlineData("nobody", False)>
    <InlineData("o'hara", False)>
    Public Sub SetAccountFindsTheAccountByUserName(ByVal username As String, ByVal found As Boolean)
        Using host As New ConsoleHost(Nothing, Function(f) If(TypeOf f Is frm_AccountWizard, Wizard(f, "Home", "ann"), False))
            host.Main.AccountAdd.PerformClick()
            Tool(host, "Add Account ...")
            host.Main.account = 0
            Assert.Equal(found, host.Main.setaccount(username))
            Assert.Equal(If(found, 2, 0), host.Main.account)
        End Using
    End Sub

    ' checkdatabaseversion: a version 8 database with a plain account password is taken to 12; the
    ' password is then stored encrypted in the row and in the mailbox, as Connection reads it.
    <Fact>
    Public Sub AnOlderDatabaseIsUpgradedAndItsPasswordsEncrypted()
        Using host As New ConsoleHost()
            host.Main.AccountAdd.PerformClick()
            host.Main.sqlexecute("UPDATE MailServers SET UserName = 'old', [Password] = 'plain', SMTPPassword = 'smtp', EmailsSpam = 4")
            host.Main.sqlexecute("ALTER TABLE MailServers DROP COLUMN SMTPRouter")
            host.Main.sqlexecute("ALTER TABLE LocalDomains DROP COLUMN attachmentpath")
            host.Main.sqlexecute("ALTER TABLE LocalDomains DROP COLUMN saveattachment")
            host.Main.sqlexecute("UPDATE SetupInformation SET Version = 8")
        End Using
        Directory.CreateDirectory(Path.Combine(ConsoleHost.Folder, "boxes", "old"))
        Using host As New ConsoleHost(freshdatabase:=False)
            Dim account = host.Main.Ds_Process1.MailServers.Rows(0)
            Assert.Equal(12, CInt(host.Main.Ds_Process1.SetupInformation.Rows(0)("Version")))
            Assert.True(host.Main.newversion9 And host.Main.encodepasswords)
            Assert.Equal("plain", crypto.CryptoUtil.Decrypt(CStr(account("Password"))))
            Assert.Equal("smtp", crypto.CryptoUtil.Decrypt(CStr(account("SMTPPassword"))))
            Assert.Equal("4", crypto.CryptoUtil.Decrypt(CStr(account("SMTPRouter"))))
            Assert.Equal("plain", crypto.CryptoUtil.Decrypt(FileUtil.GetFileText(Path.Combine(ConsoleHost.Folder, "boxes", "old", "passwd"))))
            Assert.True(host.Main.Ds_Process1.LocalDomains.Columns.Contains("attachmentpath"))
        End Using
    End Sub

End Class
