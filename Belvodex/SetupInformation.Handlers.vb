' Loads and saves the setup form's settings from three stores: dataset tables filled through OLE
' DB adapters, per-user values read and written with GetSetting and SaveSetting under the
' "BELVODEX" application name, and two message templates kept as text files beside the program.
' Load fills the tables first, then reads the registry values into the controls. Some values are
' saved as soon as they change, and the rest are saved when the form closes. Local domains and
' attachment extensions are added or removed through a small entry dialog and written to the
' database at once. For domains, OnRowUpdated captures the new identity value into idnew while
' da_localdomains is updating.
Imports Microsoft.Win32
Imports System.Text
Imports System.Net
Imports System.IO
Partial Public Class SetupInformation
    Inherits System.Windows.Forms.Form

    Private Sub SetupInformation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The connection string must be set before any Fill runs. Each Fill opens the connection
        ' and closes it again when it finds it closed.
        OleDbConnection1.ConnectionString = getsource()
        da_setup.Fill(Ds_setup1, "SetupInformation")
        da_localdomains.Fill(Ds_setup1, "LocalDomains")
        da_attachments.Fill(Ds_setup1, "Attachments")
        ' Read before the Fill: the bound combo selects the first account while it fills and saves it.
        Dim smtpaccountid As Integer = CInt(GetSetting("BELVODEX", "SetupInformation", "SMTPAccount", 0))
        da_mailservers.Fill(Ds_setup1, "MailServers")

        ' Setting Checked here raises CheckedChanged, so these handlers save the value they just
        ' read back into the registry. Registry key names ignore case, so "Setupinformation" and
        ' "SetupInformation" name the same section.
        CheckBox2.Checked = CBool(GetSetting("BELVODEX", "Setupinformation", "AutoStartBelvodex", CStr(False)))
        CheckBox1.Checked = CBool(GetSetting("BELVODEX", "Setupinformation", "DeliveryReceipt", CStr(False)))
        Dim readstring As String
        Try
            ' Code page 1252 matches the writer in the Closing handler, so characters outside
            ' ASCII survive a save and reload unchanged.
            Dim streamread As New StreamReader(Application.StartupPath & "\validationrequest.txt", Encoding.GetEncoding(1252))
            readstring = streamread.ReadToEnd
            streamread.Close()
        Catch
            MsgBox("Error Unable To Find Validation Request Message.", MsgBoxStyle.Critical, "Notice ...")
        End Try
        Me.txt_validationrequest.Text = readstring

        ' Clearing the variable keeps a failed second read from showing the validation text in the
        ' delivery receipt box.
        readstring = Nothing
        Try
            Dim streamread As New StreamReader(Application.StartupPath & "\deliveryreceipt.txt", Encoding.GetEncoding(1252))
            readstring = streamread.ReadToEnd
            streamread.Close()
        Catch
            MsgBox("Error Unable To Find Delivery Receipt Message.", MsgBoxStyle.Critical, "Notice ...")
        End Try
        Me.txt_deliveryreceipt.Text = readstring
        ' Opens the first pane of the group on a known page. While pane 1 is not active,
        ' inserttoken and mnu_reset act on the delivery receipt box.
        CType(WindowDockingArea3.Pane, Infragistics.Win.UltraWinDock.DockableGroupPane).Panes(0).Activate()

        ' The numeric defaults are turned into strings when they are passed, so a missing value
        ' shows, for example, "110".
        txt_port.Text = GetSetting("BELVODEX", "SetupInformation", "POPServerPort", 110)
        smtpport.Text = GetSetting("BELVODEX", "SetupInformation", "SMTPServerPort", 25)
        txt_mailserverdomain.Text = GetSetting("BELVODEX", "SetupInformation", "MailServerDomain", "yourmailserverdomain.com")
        ' Applies the account read before the mail server fill. This undoes the first-row
        ' selection the bound combo made while it was filled.
        smtpaccount.SelectedValue = smtpaccountid

        chk_minimize.Checked = CBool(GetSetting("BELVODEX", "SetupInformation", "MinimizeOnStartup", CStr(False)))
        chk_popdelete.Checked = CBool(GetSetting("BELVODEX", "SetupInformation", "POPDelete", CStr(False)))
        chk_forceprocessnow.Checked = CBool(GetSetting("BELVODEX", "SetupInformation", "ForceProcessNow", CStr(False)))
        chk_relay.Checked = CBool(GetSetting("BELVODEX", "SetupInformation", "RelaySend", CStr(True)))
        autostartsmtp.Checked = CBool(GetSetting("BELVODEX", "SetupInformation", "AutoStartSMTP", CStr(False)))

        FillPopAddressCombo()
        FillsmtpAddressCombo()
        FillwebAddressCombo()
        ' The Fill*AddressCombo calls leave each box showing "(Any)". The stored address then
        ' replaces it, even when that address is no longer in the list.
        smtpaddress.Text = GetSetting("BELVODEX", "SetupInformation", "SMTPIP", "(Any)")
        popaddress.Text = GetSetting("BELVODEX", "SetupInformation", "POPIP", "(Any)")
        webaddress.Text = GetSetting("BELVODEX", "SetupInformation", "WEBIP", "(Any)")
        chk_autostartweb.Checked = CBool(GetSetting("BELVODEX", "SetupInformation", "AutoStartWeb", CStr(False)))
        txt_webport.Text = GetSetting("BELVODEX", "SetupInformation", "WEBPORT", 8010)
        chk_nolog.Checked = CBool(GetSetting("BELVODEX", "SetupInformation", "NOLOG", CStr(False)))
        chk_smtplog.Checked = CBool(GetSetting("BELVODEX", "SetupInformation", "NOSMTPLOG", CStr(False)))
        ' Value takes a Decimal. A stored number outside the control's Minimum to Maximum range
        ' makes the assignment throw.
        txt_validationque.Value = CDec(GetSetting("BELVODEX", "SetupInformation", "ValidationQueLength", CStr(7)))
        txt_deliveredlist.Value = CDec(GetSetting("BELVODEX", "SetupInformation", "DeliveredQueLength", CStr(100)))
        txt_spamlist.Value = CDec(GetSetting("BELVODEX", "SetupInformation", "SpamQueLength", CStr(100)))
        txt_blacklistclear.Value = CDec(GetSetting("BELVODEX", "SetupInformation", "BlackListDays", CStr(100)))
        logerrors.Checked = CBool(GetSetting("BELVODEX", "SetupInformation", "LogErrors", CStr(False)))
        txt_pingserver.Text = GetSetting("BELVODEX", "SetupInformation", "PingServer")
        chk_connectiontest.Checked = CBool(GetSetting("BELVODEX", "SetupInformation", "ConnectionTest", CStr(False)))
        txt_whitelistkey.Text = GetSetting("BELVODEX", "SetupInformation", "KeyWord")
    End Sub

    ''' <summary>
    ''' Adds one local domain. An empty entry or a cancelled dialog changes nothing.
    ''' </summary>
    Private Sub mnu_domainadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_domainadd.Click
        Dim frm As New quickentry, therow As DataRow
        frm.Text = "New Domain"
        frm.Description.Text = "Domain :"
        If frm.ShowDialog = DialogResult.OK Then
            If frm.entryvalue.Text <> "" Then
                therow = Ds_setup1.LocalDomains.NewRow
                therow.Item("localdomains") = frm.entryvalue.Text
                Ds_setup1.LocalDomains.Rows.Add(therow)
                ' The handler is attached only around this Update, so OnRowUpdated sets idnew for
                ' this insert alone.
                AddHandler da_localdomains.RowUpdated, New System.Data.OleDb.OleDbRowUpdatedEventHandler(AddressOf OnRowUpdated)
                da_localdomains.Update(Ds_setup1.GetChanges(DataRowState.Added), "localdomains")
                RemoveHandler da_localdomains.RowUpdated, New System.Data.OleDb.OleDbRowUpdatedEventHandler(AddressOf OnRowUpdated)
                ' The row added locally gets the database's new key, so a later Rows.Find on the
                ' list's selected value can locate it.
                therow.Item("ID") = idnew

                ' Update works on the copy that GetChanges returns, so the rows here stay Added
                ' until this call. Without it, the next GetChanges would send them again. It also
                ' keeps the ID assignment above from counting as an edit.
                Ds_setup1.LocalDomains.AcceptChanges()
            End If
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        frm.Dispose()
    End Sub

    Private Sub mnu_domaindelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_domaindelete.Click
        If domainlist.SelectedIndex < 0 Then Exit Sub
        If MsgBox("Are you sure you wish to delete this domain ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm ....") = MsgBoxResult.No Then Exit Sub
        ' Find looks the row up by the table's primary key, so the list's selected value must be
        ' that key.
        Dim therow As DataRow = Ds_setup1.LocalDomains.Rows.Find(domainlist.SelectedValue)
        therow.Delete()
        ' Only deleted rows are sent. AcceptChanges then removes the row from the local table for
        ' good.
        da_localdomains.Update(Ds_setup1.GetChanges(DataRowState.Deleted), "localdomains")
        Ds_setup1.LocalDomains.AcceptChanges()
    End Sub

    Private Sub SetupInformation_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Pushes any edit still pending in the bound controls into the current row, so that
        ' HasChanges can see it.
        BindingContext(Ds_setup1, "SetupInformation").EndCurrentEdit()

        If Ds_setup1.HasChanges() Then
            ' Only the modified rows are passed to da_setup. AcceptChanges then clears the change
            ' state of every table in the dataset.
            da_setup.Update(Ds_setup1.GetChanges(DataRowState.Modified))
            Ds_setup1.AcceptChanges()
        End If
        ' These values are saved only here, at close. Port, account and check-box values are saved
        ' earlier by their own handlers.
        SaveSetting("BELVODEX", "SetupInformation", "SMTPIP", smtpaddress.Text)
        SaveSetting("BELVODEX", "SetupInformation", "POPIP", popaddress.Text)
        SaveSetting("BELVODEX", "SetupInformation", "WEBIP", webaddress.Text)
        SaveSetting("BELVODEX", "SetupInformation", "AutoStartWeb", CStr(chk_autostartweb.Checked))
        SaveSetting("BELVODEX", "SetupInformation", "WEBPORT", txt_webport.Text)
        SaveSetting("BELVODEX", "SetupInformation", "NOLOG", CStr(chk_nolog.Checked))
        SaveSetting("BELVODEX", "SetupInformation", "NOSMTPLOG", CStr(chk_smtplog.Checked))
        SaveSetting("BELVODEX", "SetupInformation", "ValidationQueLength", CStr(txt_validationque.Value))
        SaveSetting("BELVODEX", "SetupInformation", "DeliveredQueLength", CStr(txt_deliveredlist.Value))
        SaveSetting("BELVODEX", "SetupInformation", "SpamQueLength", CStr(txt_spamlist.Value))
        SaveSetting("BELVODEX", "SetupInformation", "BlackListDays", CStr(txt_blacklistclear.Value))
        SaveSetting("BELVODEX", "SetupInformation", "MailServerDomain", txt_mailserverdomain.Text)
        SaveSetting("BELVODEX", "SetupInformation", "LogErrors", CStr(logerrors.Checked))
        SaveSetting("BELVODEX", "SetupInformation", "PingServer", txt_pingserver.Text)
        SaveSetting("BELVODEX", "SetupInformation", "ConnectionTest", CStr(chk_connectiontest.Checked))
        SaveSetting("BELVODEX", "SetupInformation", "KeyWord", txt_whitelistkey.Text)
        'Save The validation Request Text And Delivery Receipt

        Dim filewrite As New StreamWriter(Application.StartupPath & "\validationrequest.txt", False, Encoding.GetEncoding(1252))
        ' Passing False to the writer overwrites the file rather than appending to it. The file is
        ' read back with the same code page on the next Load.
        filewrite.Write(txt_validationrequest.Text)
        filewrite.Close()

        filewrite = New StreamWriter(Application.StartupPath & "\deliveryreceipt.txt", False, Encoding.GetEncoding(1252))
        filewrite.Write(txt_deliveryreceipt.Text)
        filewrite.Close()

    End Sub

    ''' <summary>
    ''' Works like the domain add, but without the identity capture, so the new row keeps the key
    ''' the local table gave it.
    ''' </summary>
    Private Sub mnu_attachmentadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_attachmentadd.Click
        Dim frm As New quickentry, therow As DataRow
        frm.Text = "New Attachment"
        frm.Description.Text = "Attachment :"
        If frm.ShowDialog = DialogResult.OK Then
            If frm.entryvalue.Text <> "" Then
                therow = Ds_setup1.Attachments.NewRow
                therow.Item("AttachmentExt") = frm.entryvalue.Text
                Ds_setup1.Attachments.Rows.Add(therow)
                da_attachments.Update(Ds_setup1.GetChanges(DataRowState.Added), "Attachments")
                Ds_setup1.Attachments.AcceptChanges()
            End If
        End If
        frm.Dispose()
    End Sub

    Private Sub mnu_attachmentdelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_attachmentdelete.Click
        If lst_attachments.SelectedIndex < 0 Then Exit Sub
        If MsgBox("Are you sure you wish to delete this attachment ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm ....") = MsgBoxResult.No Then Exit Sub
        Dim therow As DataRow = Ds_setup1.Attachments.Rows.Find(lst_attachments.SelectedValue)
        therow.Delete()

        ' Sends only the deleted rows. AcceptChanges then drops the row locally.
        da_attachments.Update(Ds_setup1.GetChanges(DataRowState.Deleted), "attachments")
        Ds_setup1.Attachments.AcceptChanges()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("www.vendor.example")
    End Sub
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("www.vendor.example/pge_belvodex.htm")
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Saved at once rather than at close, so the setting holds even if the form closes some
        ' other way.
        SaveSetting("BELVODEX", "Setupinformation", "DeliveryReceipt", CStr(CheckBox1.Checked))
    End Sub
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        SaveSetting("BELVODEX", "Setupinformation", "AutoStartBelvodex", CStr(CheckBox2.Checked))
        If CheckBox2.Checked = True Then
            ' Entries under the current user's Run key are started by Windows at logon. The value
            ' name "(BELVODEX)" points at the executable in the startup folder.
            Dim regkey As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\Microsoft\\Windows\\CurrentVersion\\Run", True)
            regkey.SetValue("(BELVODEX)", Application.StartupPath & "\belvodex.exe")
            regkey.Close()
        Else
            ' DeleteValue throws when the value is absent, for example if auto start was never
            ' turned on, and the empty Catch ignores that.
            Try
                Dim regkey As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\Microsoft\\Windows\\CurrentVersion\\Run", True)
                regkey.DeleteValue("(BELVODEX)")
                regkey.Close()
            Catch
            End Try
        End If
    End Sub

    Private Sub mnu_youremail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_youremail.Click
        ' Inserts %youremail% at the caret of the message box shown.
        inserttoken("%youremail%")
    End Sub
    Private Sub mnu_yourname_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_yourname.Click
        ' Each of these menu items inserts its own placeholder token in the same way.
        inserttoken("%yourname%")
    End Sub
    Private Sub mnu_emailsubject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_emailsubject.Click
        inserttoken("%emailsubject%")
    End Sub
    Private Sub mnu_sendersemail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_sendersemail.Click
        inserttoken("%sendersemail%")
    End Sub
    Private Sub mnu_date_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_date.Click
        inserttoken("%date%")
    End Sub
    Private Sub mnu_time_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_time.Click
        inserttoken("%time%")
    End Sub

    ' Mono's SendKeys types only into the active window and reads {%} as the Alt key, so the
    ' token is put at the caret of the message page shown, the page mnu_reset resets.
    Private Sub inserttoken(ByVal token As String)
        Dim box As TextBox = txt_deliveryreceipt
        ' Pane 1 holds the validation request. Any other active pane sends the token to the
        ' delivery receipt box.
        If CType(WindowDockingArea3.Pane, Infragistics.Win.UltraWinDock.DockableGroupPane).Panes(1).IsActive Then box = txt_validationrequest
        ' Setting SelectedText replaces the current selection, or inserts the token at the caret
        ' when nothing is selected.
        box.SelectedText = token
    End Sub

    Private Sub txt_port_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_port.Validated
        ' Validated fires after focus leaves the box and validation passes, so the port is saved
        ' without waiting for the form to close.
        SaveSetting("BELVODEX", "SetupInformation", "POPServerPort", txt_port.Text)
    End Sub

    Private Sub autostartsmtp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles autostartsmtp.CheckedChanged
        SaveSetting("BELVODEX", "SetupInformation", "AutoStartSMTP", CStr(autostartsmtp.Checked))
    End Sub

    Private Sub txt_mailserverdomain_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_mailserverdomain.Validated
        SaveSetting("BELVODEX", "SetupInformation", "MailServerDomain", txt_mailserverdomain.Text)
    End Sub

    Private Sub smtpport_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles smtpport.Validated
        SaveSetting("BELVODEX", "SetupInformation", "SMTPServerPort", smtpport.Text)
    End Sub

    Private Sub chk_popdelete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_popdelete.CheckedChanged
        SaveSetting("BELVODEX", "SetupInformation", "POPDelete", CStr(chk_popdelete.Checked))
    End Sub

    Private Sub chk_minimize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_minimize.CheckedChanged
        SaveSetting("BELVODEX", "SetupInformation", "MinimizeOnStartup", CStr(chk_minimize.Checked))
    End Sub
    Private Sub chk_forceprocessnow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_forceprocessnow.CheckedChanged
        SaveSetting("BELVODEX", "SetupInformation", "ForceProcessNow", CStr(chk_forceprocessnow.Checked))
    End Sub

    Private Sub chk_relay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_relay.CheckedChanged
        SaveSetting("BELVODEX", "SetupInformation", "RelaySend", CStr(chk_relay.Checked))
    End Sub

    Private Sub smtpaccount_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smtpaccount.SelectedIndexChanged
        ' A bound combo can report DBNull while its list fills. Only a real positive account ID is
        ' stored, so a value of 0 or less never overwrites the saved account.
        If Not IsDBNull(smtpaccount.SelectedValue) Then
            If smtpaccount.SelectedValue > 0 Then
                SaveSetting("BELVODEX", "SetupInformation", "SMTPAccount", smtpaccount.SelectedValue)
            End If
        End If
    End Sub
    Private Sub FillPopAddressCombo()
        Dim theaddress As System.Net.IPAddress
        Dim thehost As New System.Net.IPHostEntry
        ' Resolves this machine's own host name. The list offers "(Any)", then the loopback
        ' address, then every address the name resolves to, in that order.
        thehost = System.Net.Dns.Resolve(System.Net.Dns.GetHostName())
        popaddress.Items.Clear()
        popaddress.Items.Add("(Any)")
        popaddress.Items.Add("127.0.0.1")
        Dim loopthrucollection As Long
        ' The Long index is narrowed to Integer for the array index. The loop does not run when
        ' the address list is empty.
        For loopthrucollection = 0 To thehost.AddressList.Length - 1
            theaddress = thehost.AddressList(CInt(loopthrucollection))
            popaddress.Items.Add(theaddress.ToString)
        Next
        ' Item 0 is always "(Any)", since it was added first. Load replaces this with the stored
        ' address afterwards.
        popaddress.Text = popaddress.Items.Item(0).ToString
    End Sub
    Private Sub FillsmtpAddressCombo()
        Dim theaddress As System.Net.IPAddress
        Dim thehost As New System.Net.IPHostEntry
        ' Builds the list the same way as FillPopAddressCombo.
        thehost = System.Net.Dns.Resolve(System.Net.Dns.GetHostName())
        smtpaddress.Items.Clear()
        smtpaddress.Items.Add("(Any)")
        smtpaddress.Items.Add("127.0.0.1")
        Dim loopthrucollection As Long
        For loopthrucollection = 0 To thehost.AddressList.Length - 1
            theaddress = thehost.AddressList(CInt(loopthrucollection))
            smtpaddress.Items.Add(theaddress.ToString)
        Next
        smtpaddress.Text = popaddress.Items.Item(0).ToString
    End Sub
    Private Sub FillwebAddressCombo()
        Dim theaddress As System.Net.IPAddress
        Dim thehost As New System.Net.IPHostEntry
        ' Builds the same list for the web address box.
        thehost = System.Net.Dns.Resolve(System.Net.Dns.GetHostName())
        webaddress.Items.Clear()
        webaddress.Items.Add("(Any)")
        webaddress.Items.Add("127.0.0.1")
        Dim loopthrucollection As Long
        For loopthrucollection = 0 To thehost.AddressList.Length - 1
            theaddress = thehost.AddressList(CInt(loopthrucollection))
            webaddress.Items.Add(theaddress.ToString)
        Next
        webaddress.Text = webaddress.Items.Item(0).ToString
    End Sub


    Private Sub txt_pingserver_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_pingserver.TextChanged
        ' Any edit to the ping server clears the test flag, so a changed host must be tested again
        ' before the option counts as on.
        chk_connectiontest.Checked = False
    End Sub

    Private Sub chk_connectiontest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_connectiontest.Click
        ' Click fires only on a user click, after Checked has already toggled. Setting Checked to
        ' False in code does not raise Click again, so the handler cannot loop.
        If chk_connectiontest.Checked = True Then
            If MsgBox("The Connection To Your Ping Server Is About To Be Tested.  This Could Take Up To A Minute and (BELVODEX) May Become Unresponsive During That Time", MsgBoxStyle.Question + MsgBoxStyle.OKCancel, "Notice ...") = MsgBoxResult.Ok Then
                Try
                    ' Inside the Try, so a name that makes no address is reported like a failed test.
                    Dim theuri As New Uri("http://" & txt_pingserver.Text)
                    Dim wReq As System.Net.WebRequest = System.Net.WebRequest.Create(theuri)
                    ' Waits at most 2000 milliseconds for GetResponse.
                    wReq.Timeout = 2000
                    ' Any successful response passes the test. An error status, a timeout or a
                    ' failed connection throws and falls into the Catch, which clears the flag.
                    Dim pReq As System.Net.WebResponse = wReq.GetResponse()
                    pReq.Close()
                Catch ex As System.Exception
                    MsgBox("Failed To Get A Response From This Server.  Be Sure To Only Enter the valid domain name eg 'www.microsoft.com' in the ping server", MsgBoxStyle.Exclamation, "Notice ...")
                    chk_connectiontest.Checked = False
                End Try
            Else
                ' Cancelling the notice turns the option off again, so it is never left on
                ' untested.
                chk_connectiontest.Checked = False
            End If
        End If
    End Sub

    Private Sub mnu_reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_reset.Click
        ' Restores the default text of whichever message page is shown. The defaults use the same
        ' placeholder tokens the insert menu offers.
        If CType(WindowDockingArea3.Pane, Infragistics.Win.UltraWinDock.DockableGroupPane).Panes(1).IsActive Then
            txt_validationrequest.Text = "Your email to %yourname% (%youremail%) with the subject of '%emailsubject%' is being analysed by (BELVODEX) a new SPAM control system that eliminates spam.  To ensure your email is delivered, please reply to this email and send it.  Do not modify the email at all.  This is a once only check. Future emails from you to %yourname% will be accepted automatically from your email %sendersemail%. " & vbNewLine & vbNewLine & "For more information regarding (BELVODEX) please visit http://www.vendor.example"
        Else
            txt_deliveryreceipt.Text = "Your email to %yourname%  (%youremail%) with the subject of '%emailsubject%' has been analysed by (BELVODEX) a new SPAM control system that eliminates spam.  Your message has been accepted and validated by (BELVODEX) and delivered successfully." & vbNewLine & vbNewLine & "For More Information about (BELVODEX) and how it can prevent SPAM from getting into your INBOX see http://www.vendor.example"
        End If
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles emaildomainextended.Click
        ' Opens the user management form for the selected domain entry. domainaccount must be set
        ' before Show. The form is not modal, so this handler returns at once.
        Dim thefrm As New frm_UserManagement
        If domainlist.SelectedItems.Count > 0 Then
            thefrm.domainaccount = CLng(domainlist.SelectedValue)
            thefrm.Show()
        End If
    End Sub
    Private Sub OnRowUpdated(ByVal sender As Object, ByVal args As System.Data.OleDb.OleDbRowUpdatedEventArgs)
        Dim i As Integer = 0, cmdNewID As OleDb.OleDbCommand
        ' Runs on the connection that the adapter holds open during Update. @@IDENTITY therefore
        ' returns the identity value just generated by that insert.
        cmdNewID = New System.Data.OleDb.OleDbCommand("SELECT @@IDENTITY", OleDbConnection1)
        ' Updates and deletes leave idnew unchanged.
        If args.StatementType = StatementType.Insert Then
            i = CType(cmdNewID.ExecuteScalar, Integer)
            idnew = i
        End If
    End Sub

    ''' <summary>
    ''' Runs as the menu opens. The extended user item is enabled only when the selected entry
    ''' contains "@", so a plain domain name leaves it disabled.
    ''' </summary>
    Private Sub mnu_localdomain_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_localdomain.Popup
        If domainlist.SelectedItems.Count = 0 Then Exit Sub
        Dim therow As DataRow = Ds_setup1.LocalDomains.Rows.Find(domainlist.SelectedValue)
        If InStr(CStr(therow.Item("localdomains")), "@") > 0 Then
            emaildomainextended.Enabled = True
        Else
            emaildomainextended.Enabled = False
        End If
    End Sub
End Class
