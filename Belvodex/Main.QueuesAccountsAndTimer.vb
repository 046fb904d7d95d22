' Handles the main form's actions on queued messages, sender black and white lists and mail
' accounts, plus the timer loop and status logging. Button handlers change rows of the shared
' Ds_Process1 DataSet, push just the changed rows to the database through the matching adapter,
' and then call AcceptChanges so the same edits are not sent again. Start and StopBtn enable or
' disable Timer1 and set the toolbar and menu items. Each tick retrieves, processes and delivers
' mail for every account whose check interval has passed. Errors go to updatestatus3 with a tag
' naming the step, and status lines go to updatestatus, so both log files fill as the form runs.
Imports System.IO
Imports System.Drawing.Printing
Imports Infragistics
Imports System.Web.HttpUtility
Imports System.Data
Imports System.Data.OleDb
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Text
Imports System.Web.Mail
Imports Microsoft.VisualBasic
Imports crypto
Imports System.Drawing


Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes every selected validation queue entry: logs it, blacklists its sender address,
    ''' removes its saved .eml file and marks the EmailStore row Deleted, then saves once after the
    ''' loop.
    ''' </summary>
    Private Sub Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Delete.Click

        Dim findrow As DataRow
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each row In ValidationQue.Selected.Rows
            Try
                ' Rows.Find looks up the primary key with the grid's ID text; if nothing matches,
                ' findrow is Nothing and the next line throws, so that row is skipped by the outer
                ' Catch and the loop goes on with the rest.
                findrow = Me.Ds_Process1.EmailStore.Rows.Find(row.Cells("ID").Text)

                updatestatus(findrow("ID") & " Deleted")
                removefromlist(findrow, "M")

                ' The blacklist check keeps an address from being added twice when several
                ' selected messages share a sender.
                If checkblacklist(findrow("emailemail")) = False Then
                    addtoblacklist(CType(findrow("emailemail"), String))
                End If
                ' A failure to remove the file is caught here, so the row is still deleted even if
                ' its .eml file is locked.
                Try
                    If File.Exists(findrow("emailname") & ".eml") Then
                        Kill(findrow("emailname") & ".eml")
                    End If
                Catch ex As Exception
                    updatestatus3(ex.Message.ToString, "Delete_Click")
                End Try
                findrow.Delete()
            Catch ex As Exception
                updatestatus3(ex.Message.ToString, "Delete_Click2")
            End Try
        Next

        Try
            ' The two flags are separate bits (Modified 16, Deleted 8), so adding them gives 24,
            ' the same as Or, and GetChanges returns rows in either state.
            If Not Me.Ds_Process1.GetChanges(DataRowState.Modified + DataRowState.Deleted) Is Nothing Then
                Me.da_emailstore.Update(Me.Ds_Process1.GetChanges(DataRowState.Modified + DataRowState.Deleted), "EmailStore")
            End If
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Delete_Click3")
            ' The unsaved changes stay pending for the next save.
            Exit Sub
        End Try
        Try
            ' The adapter updated a copy from GetChanges, so the rows here are still Modified or
            ' Deleted. Without AcceptChanges they would be sent again on the next save.
            Me.Ds_Process1.EmailStore.AcceptChanges()
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Delete_Click5")
        End Try
    End Sub


    ''' <summary>
    ''' Marks the selected messages as manually accepted: they are no longer pending or waiting for
    ''' a reply, and they are flagged for priority delivery. Only Modified rows are saved, since
    ''' nothing is added or deleted here.
    ''' </summary>
    Private Sub SingleAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SingleAccept.Click
        Dim findrow As DataRow
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each row In ValidationQue.Selected.Rows
            Try
                findrow = Me.Ds_Process1.EmailStore.Rows.Find(row.Cells("ID").Text)
                updatestatus(findrow("ID") & " Manually Accepted & Verified")
                findrow("pending") = False
                findrow("waitingreply") = False
                findrow("Prioritydelivery") = True
                findrow("oktodeliver") = True
                removefromlist(findrow, "M")
                addtolist(findrow, "D")
            Catch ex As Exception
                updatestatus3(ex.Message.ToString, "SingleAccept")
            End Try
        Next

        Try
            If Not Me.Ds_Process1.GetChanges(DataRowState.Modified) Is Nothing Then
                Me.da_emailstore.Update(Me.Ds_Process1.GetChanges(DataRowState.Modified), "EmailStore")
            End If
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "SingleAccept1")
            ' The unsaved flags stay pending for the next save.
            Exit Sub
        End Try
        Try
            Me.Ds_Process1.EmailStore.AcceptChanges()
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "SingleAccept3")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected blacklist entry. ListBox2.SelectedValue is used as the primary key for
    ''' Find, so the list's value member must be the table's key column.
    ''' </summary>
    Private Sub blacklistdelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles blacklistdelete.Click
        Try


            ' SelectedIndex is -1 when nothing is selected; leaving here keeps Find from running
            ' on an empty selection.
            If ListBox2.SelectedIndex < 0 Then
                Exit Sub
            End If
            Dim findrow As DataRow
            findrow = Me.Ds_Process1.BlackList.Rows.Find(ListBox2.SelectedValue)
            findrow.Delete()
            Me.da_BlackList.Update(Me.Ds_Process1.GetChanges(DataRowState.Deleted), "BlackList")

            Me.Ds_Process1.BlackList.AcceptChanges()
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "BlackListDelete")
        End Try
    End Sub

    ''' <summary>
    ''' Whitelist counterpart of blacklistdelete_Click, working with ListBox1 and the WhiteList
    ''' table and adapter.
    ''' </summary>
    Private Sub WhiteListDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WhiteListDelete.Click
        Try


            If ListBox1.SelectedIndex < 0 Then
                Exit Sub
            End If
            Dim findrow As DataRow
            findrow = Me.Ds_Process1.WhiteList.Rows.Find(ListBox1.SelectedValue)
            findrow.Delete()
            Me.da_WhiteList.Update(Me.Ds_Process1.GetChanges(DataRowState.Deleted), "whiteList")

            Me.Ds_Process1.WhiteList.AcceptChanges()
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "WhiteListDelete")
        End Try
    End Sub

    ''' <summary>
    ''' Moves an address from the blacklist to the whitelist. It is added to the whitelist first, so
    ''' if that throws, the blacklist row is left in place.
    ''' </summary>
    Private Sub blacklistmovetowhite_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles blacklistmovetowhite.Click
        Try


            If ListBox2.SelectedIndex < 0 Then
                Exit Sub
            End If
            Dim findrow As DataRow
            findrow = Me.Ds_Process1.BlackList.Rows.Find(ListBox2.SelectedValue)
            addtowhitelist(CType(findrow("blacklist"), String))
            findrow.Delete()
            Me.da_BlackList.Update(Me.Ds_Process1.GetChanges(DataRowState.Deleted), "BlackList")

            Me.Ds_Process1.BlackList.AcceptChanges()
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "BlackListMoveToWhite")
        End Try
        saveemailstore()
    End Sub

    ''' <summary>
    ''' Saves pending EmailStore edits, but only while updatenow is True; otherwise the changes stay
    ''' pending in the DataSet.
    ''' </summary>
    Private Sub saveemailstore()
        If updatenow = True Then

            Try
                ' The test looks only at EmailStore changes, but only the Modified rows of the
                ' whole DataSet are passed on, and the "EmailStore" mapping picks out that table.
                If Not Me.Ds_Process1.EmailStore.GetChanges Is Nothing Then
                    Me.da_emailstore.Update(Me.Ds_Process1.GetChanges(DataRowState.Modified), "EmailStore")
                    Me.Ds_Process1.EmailStore.AcceptChanges()
                End If
            Catch ex As Exception
                updatestatus3(ex.Message.ToString, "Save Email Store")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Mirror of blacklistmovetowhite_Click: the whitelist address is put on the blacklist before
    ''' its whitelist row is deleted.
    ''' </summary>
    Private Sub whitelisttransfertoblack_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles whitelisttransfertoblack.Click
        Try


            If ListBox1.SelectedIndex < 0 Then
                Exit Sub
            End If
            Dim findrow As DataRow
            findrow = Me.Ds_Process1.WhiteList.Rows.Find(ListBox1.SelectedValue)
            addtoblacklist(CType(findrow("whitelist"), String))
            findrow.Delete()
            Me.da_WhiteList.Update(Me.Ds_Process1.GetChanges(DataRowState.Deleted), "WhiteList")

            Me.Ds_Process1.WhiteList.AcceptChanges()
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Whitelisttransfertoblack")
        End Try
        saveemailstore()
    End Sub

    Public Function stripemail(ByVal emailname As String) As String
        Dim start As Integer
        Dim ending As Integer
        Dim email As String = ""
        Try

            ending = InStrRev(emailname, "@")
            ' With no "@" there is no address, so an empty string is returned.
            If ending < 1 Then
                Return ""
            End If
            Try
                ' If there is no "<", InStrRev returns 0, start becomes 1 and the whole string is
                ' kept, apart from the characters removed below.
                start = InStrRev(emailname, "<", ending - 1, CompareMethod.Text)
                start = start + 1
                email = Mid(emailname, start)
                ' now strip off ">" 
                email = email.Replace("<", "")
                email = email.Replace(">", "")
                email = email.Replace(" ", "")
                email = email.Replace("'", "")

            Catch
                email = "" ' invalid email address format
            End Try
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "StripEmail")
        End Try
        Return email

    End Function

    ''' <summary>
    ''' Opens the POP server form long enough to start its server, then sets the toolbar image and
    ''' menu check to show whether the server is active. Image index -1 is used when it is not
    ''' active and 0 when it is.
    ''' </summary>
    Private Sub showpop()
        frm_popserver.Show()
        frm_popserver.openserver()
        If frm_popserver.server1.Active = False Then
            Me.UltraToolbarsManager1.Tools("mnu_popserver").SharedProps.AppearancesSmall.Appearance.Image = -1
            MenuItem16.Checked = False
        Else
            Me.UltraToolbarsManager1.Tools("mnu_popserver").SharedProps.AppearancesSmall.Appearance.Image = 0
            MenuItem16.Checked = True
        End If
        frm_popserver.Hide()
    End Sub

    Private Sub showsmtp()
        ' The SMTPAccount setting defaults to 0, and the server starts only when an account id
        ' above 0 has been chosen in setup.
        If CDbl(GetSetting("BELVODEX", "SetupInformation", "SMTPAccount", 0)) > 0 Then
            frm_smtpserver.Show()
            frm_smtpserver.openserver()
            If frm_smtpserver.server1.Active = False Then
                Me.UltraToolbarsManager1.Tools("mnu_smtpserver").SharedProps.AppearancesSmall.Appearance.Image = -1
                mnu_SMTPServer2.Checked = False
            Else
                Me.UltraToolbarsManager1.Tools("mnu_smtpserver").SharedProps.AppearancesSmall.Appearance.Image = 0
                mnu_SMTPServer2.Checked = True
            End If
            frm_smtpserver.Hide()
        Else
            MsgBox("Before Starting An SMTP Server You Must Select What Account To Use In Setup For The Validation Requests.", MsgBoxStyle.Exclamation, "Notice ...")

        End If
    End Sub


    Private Sub showweb()
        frm_webserver.Show()
        frm_webserver.openserver()
        If frm_webserver.server1.Active = False Then
            Me.UltraToolbarsManager1.Tools("mnu_webserver").SharedProps.AppearancesSmall.Appearance.Image = -1
            mnu_webserver2.Checked = False
        Else
            Me.UltraToolbarsManager1.Tools("mnu_webserver").SharedProps.AppearancesSmall.Appearance.Image = 0
            mnu_webserver2.Checked = True
        End If
        frm_webserver.Hide()
    End Sub

    ''' <summary>
    ''' Edits the selected account in a modal dialog. The timer is stopped first, so no tick can run
    ''' while the dialog is open.
    ''' </summary>
    Private Sub AccountEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AccountEdit.Click


        Dim frm_accountmgt As New AccountManagement
        If Me.serverlist.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Me.StopBtn()
        frm_accountmgt.account = Me.serverlist.SelectedItems(0).Text

        frm_accountmgt.ShowDialog()
        ' MailServers is cleared and filled again from the database, so the server list reflects
        ' what the database holds after the dialog closes.
        Me.Ds_Process1.MailServers.Clear()
        Me.da_MailServers.Fill(Me.Ds_Process1, "mailservers")
        Me.buildserverlist()
        ' Polling restarts only if auto-start is enabled and forceprocessnow is not set.
        If CBool(GetSetting("BELVODEX", "Setupinformation", "AutoStartBelvodex", False)) And Not forceprocessnow Then
            Start()
        End If
    End Sub

    ''' <summary>
    ''' Creates an account row filled with default values: POP port 110, SMTP port 25, a 5-minute
    ''' check interval and encrypted placeholder credentials. It saves the row, then opens the edit
    ''' dialog for it.
    ''' </summary>
    Private Sub AccountAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AccountAdd.Click
        Dim newrow As DataRow
        newrow = Me.Ds_Process1.MailServers.NewRow
        newrow("Description") = "New Account"
        newrow("CheckInterval") = 5
        newrow("PopPortNumber") = 110
        newrow("SmtpPortNumber") = 25
        newrow("emailsretrieved") = 0
        newrow("emailssent") = 0
        newrow("emailsspam") = 0
        newrow("SMTPRouter") = CryptoUtil.Encrypt("0")
        newrow("emailsdeleted") = 0
        newrow("accountvalidto") = Now()
        newrow("expires") = False
        newrow("emailskbreceived") = 0
        newrow("emailskbsent") = 0
        newrow("username") = "user"
        newrow("password") = CryptoUtil.Encrypt("password")
        newrow("DeliverViaSMTP") = False
        newrow("DeliverViaPOP") = True
        newrow("lastchecked") = Now()
        newrow("fromemail") = "your email address should go here."
        newrow("fromname") = "your name should go here."
        newrow("popMailServer") = "YourIspPOPServer"
        newrow("SMTPDeliveryPortNumber") = 25
        newrow("SMTPDeliveryServer") = "YourLocalMailServer.com"
        newrow("SMTPMailServer") = "YourIspSMTPServer"
        Me.Ds_Process1.MailServers.Rows.Add(newrow)
        ' The RowUpdated handler is attached only for this Update call. RemoveHandler with a new
        ' delegate still detaches it, because delegates to the same method on the same instance
        ' are equal.
        AddHandler Me.da_MailServers.RowUpdated, New OleDbRowUpdatedEventHandler(AddressOf OnRowUpdated)
        Me.da_MailServers.Update(Me.Ds_Process1.GetChanges(DataRowState.Added), "MailServers")
        RemoveHandler Me.da_MailServers.RowUpdated, New OleDbRowUpdatedEventHandler(AddressOf OnRowUpdated)
        ' The new row's id is set from idnew after the insert, and AcceptChanges keeps that
        ' assignment from being sent as an update.
        newrow("id") = Me.idnew
        Me.Ds_Process1.MailServers.AcceptChanges()
        Me.buildserverlist()

        Dim frm_accountmgt As New AccountManagement
        Me.StopBtn()
        frm_accountmgt.account = newrow("id")
        frm_accountmgt.ShowDialog()

        Me.Ds_Process1.MailServers.Clear()
        Me.da_MailServers.Fill(Me.Ds_Process1, "mailservers")
        Me.buildserverlist()
        If CBool(GetSetting("BELVODEX", "Setupinformation", "AutoStartBelvodex", False)) And Not forceprocessnow Then
            Start()
        End If
    End Sub


    ''' <summary>
    ''' Deletes the selected account after the user confirms. clearemails runs first, then the
    ''' MailServers row is deleted and saved, and AcceptChanges is called on the whole DataSet.
    ''' </summary>
    Private Sub AccountDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AccountDelete.Click
        If Me.serverlist.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        If MsgBox("Are You Sure You Wish To " & _
        "Delete This Account ? WARNING : Deleting an Account Also Deletes All Associated Emails.", vbQuestion + vbYesNo, "Confirm ...") = vbNo Then
            Exit Sub
        End If
        clearemails()
        Dim findrow As DataRow
        findrow = Me.Ds_Process1.MailServers.Rows.Find(Me.serverlist.SelectedItems(0).Text)
        findrow.Delete()
        Me.da_MailServers.Update(Me.Ds_Process1.GetChanges(DataRowState.Deleted))
        Me.Ds_Process1.AcceptChanges()
        Me.buildserverlist()

    End Sub


    Public Sub addtolist(ByVal dr As DataRow, ByVal listtype As String)

    End Sub

    Public Sub removefromlist(ByVal dr As DataRow, ByVal listype As String)

    End Sub


    Public Sub focuslistitem(ByVal dr As DataRow)

    End Sub

    ''' <summary>
    ''' The first tick fires after about one second; Timer1_Tick then sets the interval to 60000 ms
    ''' for every later pass.
    ''' </summary>
    Private Sub Start()

        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        Me.Timer1.Start()
    End Sub

    ''' <summary>
    ''' One polling pass. The timer is stopped for the whole pass, so a slow retrieve, process or
    ''' deliver cycle cannot start a second tick on top of it. The timer is restarted at one minute
    ''' on success and also in the Catch.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim dr As DataRow
        Try


            Me.Timer1.Stop()

            Me.Timer1.Enabled = False
            Me.UltraToolbarsManager1.Tools("mnu_start").SharedProps.Enabled = False
            Me.UltraToolbarsManager1.Tools("mnu_stop").SharedProps.Enabled = True
            Me.UltraToolbarsManager1.Tools("mnu_processnow").SharedProps.Enabled = True
            Me.UltraToolbarsManager1.Tools("mnu_processmail").SharedProps.Enabled = False
            Me.UltraToolbarsManager1.Tools("mnu_delivermail").SharedProps.Enabled = False
            Me.UltraToolbarsManager1.Tools("mnu_retrievemail").SharedProps.Enabled = False
            Me.mnu_processnowc.Enabled = True
            MenuItem1.Enabled = False
            MenuItem4.Enabled = False
            MenuItem5.Enabled = False
            MenuItem7.Enabled = False
            MenuItem8.Enabled = True

            For Each dr In Me.Ds_Process1.MailServers.Rows
                ' Null lastchecked or checkinterval values get defaults (now and 5 minutes), so
                ' the DateDiff comparison below always has values.
                If IsDBNull(dr("lastchecked")) Then
                    dr("lastchecked") = Now()
                End If
                If IsDBNull(dr("checkinterval")) Then
                    dr("checkinterval") = 5
                End If
                ' An interval of 0 or less leaves the account out of timed polling.
                If dr("checkinterval") > 0 Then
                    ' DateDiff counts minute boundaries crossed. With interval 5 and lastchecked
                    ' at 10:00, the account runs at 10:06 (6 > 5) but not at 10:05 (5 is not
                    ' greater).
                    If DateDiff(DateInterval.Minute, dr("lastchecked"), Now()) > dr("checkinterval") Then
                        ' account is shared state read by retrievemail, Processmail and
                        ' DeliverMail, so it must be set before those three calls.
                        Me.account = dr("ID")
                        retrievemail()
                        Processmail()
                        DeliverMail()
                        dr("LastChecked") = Now()
                        updatestatus(dr("description") & " Last Checked " & Now())
                    End If
                    If Not Me.Ds_Process1.GetChanges(DataRowState.Modified) Is Nothing Then
                        Try
                            Me.da_MailServers.Update(Me.Ds_Process1.GetChanges(DataRowState.Modified), "MailServers")
                            Me.Ds_Process1.MailServers.AcceptChanges()
                        Catch ex As Exception
                            updatestatus3(ex.Message.ToString, "Tick - Update Mail Servers")
                        End Try
                    End If
                End If
            Next
            ' While the SMTP server is running, mail for the configured SMTP account is processed
            ' and delivered on every tick, whatever the account intervals are.
            If frm_smtpserver.server1.Active Then
                Me.account = GetSetting("BELVODEX", "SetupInformation", "SMTPAccount", 0)
                Processmail()
                DeliverMail()
            End If
            Me.Timer1.Interval = 60000
            Me.Timer1.Enabled = True
            Me.Timer1.Start()
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Tick")
            Me.Timer1.Interval = 60000
            Me.Timer1.Enabled = True
            Me.Timer1.Start()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure account has a value. It uses the selected server, or else the first one, and
    ''' returns False only when no accounts exist.
    ''' </summary>
    Private Function setaccount() As Boolean
        If account = Nothing Then
            If Me.serverlist.Items.Count = 0 Then
                MsgBox("You Must Add An Account Before Proceeding.", MsgBoxStyle.Exclamation, "Notice ...")
                setaccount = False
                Exit Function
            End If

            If Me.serverlist.SelectedItems.Count > 0 Then
                account = Me.serverlist.SelectedItems(0).Text
            Else
                account = Me.serverlist.Items(0).Text
            End If
            setaccount = True
        Else
            setaccount = True
        End If
    End Function

    ''' <summary>
    ''' Undoes the toolbar and menu state set in Timer1_Tick: Start and the manual retrieve, process
    ''' and deliver commands come back, and Stop is disabled.
    ''' </summary>
    Private Sub StopBtn()
        Me.Timer1.Stop()
        Me.Timer1.Enabled = False
        Me.UltraToolbarsManager1.Tools("mnu_start").SharedProps.Enabled = True
        Me.UltraToolbarsManager1.Tools("mnu_stop").SharedProps.Enabled = False
        Me.UltraToolbarsManager1.Tools("mnu_processmail").SharedProps.Enabled = True
        Me.UltraToolbarsManager1.Tools("mnu_delivermail").SharedProps.Enabled = True
        Me.UltraToolbarsManager1.Tools("mnu_retrievemail").SharedProps.Enabled = True
        Me.UltraToolbarsManager1.Tools("mnu_processnow").SharedProps.Enabled = True
        Me.mnu_processnowc.Enabled = True
        MenuItem1.Enabled = True
        MenuItem4.Enabled = True
        MenuItem5.Enabled = True
        MenuItem7.Enabled = True
        MenuItem8.Enabled = False
    End Sub

#Region "Main Menu Items"

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Show()
        MenuItem18.Enabled = False
    End Sub


    Private Sub mnu_retrievemail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        retrievemail()
    End Sub


    Private Sub mnu_processmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Processmail()
    End Sub


    Private Sub mnu_delivermail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DeliverMail()
    End Sub


    Private Sub mnu_start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Start()
    End Sub

    Private Sub mnu_stop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.StopBtn()
    End Sub


    Private Sub mnu_popserver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        showpop()
    End Sub

#End Region

    ''' <summary>
    ''' Shows a timestamped status line on the status bar when the form is visible and appends it to
    ''' log.txt beside the executable. FileMode.Append creates the file if it does not exist.
    ''' </summary>
    Public Sub updatestatus(ByVal newstatus As String)

        Try
            Dim FS As FileStream
            FS = New FileStream(Application.StartupPath & "\" & "log.txt", FileMode.Append)

            ' The status bar is only updated when the form is visible, so background passes with
            ' the form hidden only write to the log.
            If Me.Visible Then
                Me.statusbar.Panels(0).Text = Now() & " - " & newstatus
                Me.statusbar.Refresh()
            End If

            newstatus = Now() & " - " & newstatus & vbCrLf
            If Not Me.nolog Then
                ' ASCII encoding gives one byte per character, with non-ASCII characters written
                ' as "?", so the byte count equals newstatus.Length.
                FS.Write(System.Text.Encoding.ASCII.GetBytes(newstatus), 0, newstatus.Length)
            End If

            FS.Close()
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Update Status")
        End Try
    End Sub

    ''' <summary>
    ''' Same as updatestatus, but it writes to smtplog.txt and is turned off by nosmtplog rather
    ''' than nolog.
    ''' </summary>
    Public Sub updatestatus2(ByVal newstatus As String)

        Try
            Dim FS As FileStream
            FS = New FileStream(Application.StartupPath & "\" & "smtplog.txt", FileMode.Append)

            If Visible Then
                Me.statusbar.Panels(0).Text = Now() & " - " & newstatus
                Me.statusbar.Refresh()
            End If

            newstatus = Now() & " - " & newstatus & vbCrLf
            If Not Me.nosmtplog Then
                FS.Write(System.Text.Encoding.ASCII.GetBytes(newstatus), 0, newstatus.Length)
            End If

            FS.Close()
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Update Status 2")
        End Try
    End Sub


    ''' <summary>
    ''' Appends an error line to errorlog.txt, but only when logerrors is set. Its empty Catch
    ''' discards its own failures, so logging an error can never raise another one.
    ''' </summary>
    Public Sub updatestatus3(ByVal newstatus As String)
        If logerrors Then

            Try
                Dim fs As FileStream
                fs = New FileStream(Application.StartupPath & "\" & "errorlog.txt", FileMode.Append)
                newstatus = Now() & " - " & newstatus & vbCrLf
                If Not Me.nolog Then
                    fs.Write(System.Text.Encoding.ASCII.GetBytes(newstatus), 0, newstatus.Length)
                End If
                fs.Close()
            Catch
            End Try


        End If

    End Sub

End Class
