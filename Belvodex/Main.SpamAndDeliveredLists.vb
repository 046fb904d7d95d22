' Sends delivery receipts to whitelisted senders and handles the menu and grid commands for the
' spam and delivered mail lists. A receipt goes out either over SMTP, to the recipient domain's
' mail exchanger or a configured relay server, or through sendmailviahttp, depending on the
' account row's flags. Accepting, clearing or whitelisting mail edits rows in
' Ds_Process1.EmailStore, moves or deletes the matching .eml files, and then saves the deleted or
' modified rows through da_emailstore. AcceptChanges runs only after a save succeeds, so failed
' saves leave the row edits pending. processnow runs retrieve, process and deliver for each mail
' account in turn while Timer1 is paused.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


    ''' <summary>
    ''' Builds the receipt from the stored email row dr and the account row server. Any error is
    ''' logged and ends the attempt without being raised to the caller.
    ''' </summary>
    Private Sub senddeliveryreceipt(ByVal server As DataRow, ByVal dr As DataRow)
        Dim wl As DataRow
        Dim i As Long
        Dim MailExchanger As String
        Dim hostname As String

        Try

            SmtpClient.Reset()
            SmtpClient.RemotePort = 25

            Dim emailsubject As String = dr("EmailSubject")

            ' findinwhitelist returns -1 when the sender is not on the whitelist, and then no
            ' receipt is sent.
            i = findinwhitelist(dr("emailemail"))

            If i = -1 Then
                Exit Sub
            End If

            ' The whitelist row is found by the key in ListBox1's selected value, so this moves
            ' the visible selection and depends on ListBox1 being in the same order that
            ' findinwhitelist uses.
            ListBox1.SelectedIndex = i

            wl = Ds_Process1.WhiteList.Rows.Find(ListBox1.SelectedValue)

            If wl("DeliveryReceipt") Then Exit Sub
            ' check whitelist to see if sender wants a delivery receipt
            If emailsubject.ToUpper.StartsWith("RE") Then Exit Sub

            ' Single quotes are doubled to keep the filter valid; a subject of It's becomes It''s.
            ' A match on more than one stored email with the same sender and subject means a
            ' receipt was already due for that thread, so none is sent again.
            Dim drset() As DataRow = Ds_Process1.EmailStore.Select("[emailemail] = '" & Replace(dr("emailemail") & "", "'", "''") & "' and [emailsubject] = '" & Replace(dr("emailsubject") & "", "'", "''") & "'", "", DataViewRowState.CurrentRows)


            If drset.Length > 1 Then Exit Sub

            ' Check that we havent sent a message already

            Dim emailaddress As String
            Dim fullname As String

            ' getfromname returns a stack: the full name is popped first, then the address.
            With getfromname(server, dr)
                fullname = .Pop
                emailaddress = .Pop
            End With

            MailMessage.Reset()

            MailMessage.From = """" & fullname & """" & " <" & emailaddress & ">"

            MailMessage.To = dr("emailfrom")
            MailMessage.Subject = "RE : " & dr("emailsubject")
            MailMessage.Text = vbCrLf & translatemessage(msg_deliveryreceipt, dr, fullname, emailaddress)

            ' Any earlier temp file is removed before the message is exported to the same path and
            ' then sent from it.
            Try
                If System.IO.File.Exists(Application.StartupPath & "\tempmail.eml") Then
                    Kill(Application.StartupPath() & "\tempmail.eml")
                End If
            Catch ex As Exception
                updatestatus3(ex.Message.ToString, "Send Delivery Receipt - kill temp file")
            End Try

            MailMessage.ExportFile(Application.StartupPath & "\tempmail.eml")

            hostname = MailMessage.To
            hostname = hostname.Remove(0, InStr(hostname, "@"))
            hostname = strip(hostname)

            ' When the account is not marked for HTTP mail, the message goes over SMTP; otherwise
            ' it goes through sendmailviahttp.
            If Not server.Item("smtphttpmail") Then
                ' In relay mode the configured server is used: SMTPMailServer first,
                ' SMTPDeliveryServer when that is null, and the port is chosen the same way.
                If relaysend = True Then
                    If IsDBNull(server.Item("SMTPMailServer")) Then
                        hostname = server.Item("SMTPDeliveryServer")
                    Else
                        hostname = server.Item("SMTPMailServer")
                    End If

                    If IsDBNull(server.Item("SMTPPortNumber")) Then
                        SmtpClient.RemotePort = server.Item("SMTPDeliveryPortNumber")
                    Else
                        SmtpClient.RemotePort = server.Item("SMTPPortNumber")
                    End If
                Else
                    ' A failed MX lookup is swallowed, leaving MailExchanger unassigned; in VB an
                    ' unassigned string compares equal to "", so the code then falls back to the
                    ' configured server and port.
                    Try
                        DNSClient.HostName = hostname
                        MailExchanger = DNSClient.MailExchange
                    Catch ex As Exception
                        Err.Clear()
                    End Try

                    ' On the mail exchanger path the port stays at the 25 set after Reset.
                    If MailExchanger <> "" Then
                        hostname = MailExchanger
                    Else
                        If IsDBNull(server.Item("SMTPMailServer")) Then
                            hostname = server.Item("SMTPDeliveryServer")
                        Else
                            hostname = server.Item("SMTPMailServer")
                        End If

                        If IsDBNull(server.Item("SMTPPortNumber")) Then
                            SmtpClient.RemotePort = server.Item("SMTPDeliveryPortNumber")
                        Else
                            SmtpClient.RemotePort = server.Item("SMTPPortNumber")
                        End If

                    End If
                End If

                ' Credentials are set on each send when SMTPAuth is on; the stored password is
                ' decrypted just before use.
                If server.Item("SMTPAuth") Then
                    ''if a username and password is entered then try to authenticate sending each time...
                    SmtpClient.UserName = server.Item("SMTPUserName")
                    SmtpClient.Password = crypto.CryptoUtil.Decrypt(server.Item("SMTPPassword"))
                    SmtpClient.Extended = True
                End If

                SmtpClient.HostName = hostname

                updatestatus("Connecting SMTP " & hostname & " for email " & dr("ID") & " to " & dr("emailfrom"))
                ' Blocking mode is set before connecting so Connect, SendMessage and Disconnect
                ' complete in order.
                SmtpClient.Blocking = True
                SmtpClient.Connect()
                updatestatus("Sending Email Receipt For " & dr("ID") & " to : " & dr("emailfrom"))

                ' The envelope recipient is emailemail even though the header To is emailfrom;
                ' with no emailemail nothing is sent, and the connection is still closed.
                If IsDBNull(dr("emailemail")) = False Then
                    i = SmtpClient.SendMessage("""" & fullname & """" & " <" & emailaddress & ">", dr("emailemail"), Application.StartupPath & "\tempmail.eml")
                Else
                    i = 1
                    updatestatus("No Reply Email To Send Request Back To " & dr("ID"))
                End If
                SmtpClient.Disconnect()

            Else
                updatestatus("Sending Email Receipt For " & dr("ID") & " to : " & dr("emailfrom"))

                If IsDBNull(dr("emailemail")) = False Then
                    ' The HTTP path reuses the account's user name and decrypted password and the
                    ' subject and text already built on MailMessage.
                    sendmailviahttp(server("smtpusername"), emailaddress, fullname, dr("emailemail"), MailMessage.Subject, crypto.CryptoUtil.Decrypt(server("smtppassword")), MailMessage.Text)
                End If
            End If

        Catch ex As Exception
            ' Resetting the client drops any half-open session, so the next receipt starts clean.
            SmtpClient.Reset()
            updatestatus3(ex.Message.ToString, "Send Delivery Receipt - Main Trap")
        End Try

    End Sub


    ''' <summary>
    ''' Opens the program's help file at its table of contents.
    ''' </summary>
    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Help.ShowHelp(Me, Application.StartupPath & "\belvodex.chm", HelpNavigator.TableOfContents)
    End Sub


    Private Sub clearlog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        clearlogfile("log.txt")
    End Sub

    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        addnewaccount()
    End Sub

    ''' <summary>
    ''' Stops processing before the wizard opens. After the dialog closes, MailServers is refilled
    ''' and the server list is rebuilt so a newly added account shows up.
    ''' </summary>
    Public Sub addnewaccount()
        Dim accw As New frm_AccountWizard
        StopBtn()
        accw.ShowDialog()
        accw.Dispose()

        Ds_Process1.MailServers.Clear()
        da_MailServers.Fill(Ds_Process1, "mailservers")
        buildserverlist()
    End Sub
    Private Sub MenuItem24_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem24.Click
        addnewaccount()
    End Sub


    ''' <summary>
    ''' Reads the Registered flag from the BELVODEX/SetupInformation settings, treating a missing
    ''' value as False, and offers the Register dialog only when it is False.
    ''' </summary>
    Private Sub checkregistration()
        If Not CBool(GetSetting("BELVODEX", "SetupInformation", "Registered", CStr(False))) Then
            If MsgBox("You Have Not Registered (BELVODEX) Yet.  Would You Like To Do So Now ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Register ..") = MsgBoxResult.Yes Then
                Dim regform As New Register
                regform.ShowDialog()
                regform.Dispose()
            End If
        End If
    End Sub

    Private Sub mnu_processnow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        processnow()
    End Sub

    ''' <summary>
    ''' Refuses to run while noprocess is set. Otherwise it runs the three stages for each account
    ''' row in turn.
    ''' </summary>
    Public Sub processnow()
        Dim accountrow As DataRow
        Dim timecheck As Boolean

        If noprocess = True Then
            updatestatus("Can Not Run A Process When (BELVODEX) On Guard Is Active.")
            Exit Sub
        End If

        Try

            ' Timer1 is stopped so a timed run cannot start during this one; timecheck remembers
            ' whether to restart it in both the normal and the error path.
            If Timer1.Enabled = True Then
                Timer1.Stop()
                timecheck = True
            Else
                timecheck = False
            End If

            For Each accountrow In Ds_Process1.MailServers.Rows
                ' The shared account field must be set before the three calls, which act on the
                ' current account; an exception stops the loop for the remaining accounts.
                account = accountrow("ID")
                retrievemail()

                Processmail()

                DeliverMail()
            Next

            If timecheck = True Then
                Timer1.Start()
            End If


        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Process Now")
            If timecheck = True Then Timer1.Start()
        End Try

    End Sub

    ''' <summary>
    ''' Delegates to the same handler as the other Process Now menu item.
    ''' </summary>
    Private Sub mnu_processnowc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_processnowc.Click

        mnu_processnow_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Adds each selected spam sender to the whitelist when absent and removes it from the
    ''' blacklist. After saving, it runs the accept handler on the same selection so those emails
    ''' are also released for delivery.
    ''' </summary>
    Private Sub WhiteListSender_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WhiteListSender.Click
        Dim dr As DataRow
        Dim mylistitem As UltraGridRow

        For Each mylistitem In SpamList.Selected.Rows
            dr = Ds_Process1.EmailStore.Rows.Find(mylistitem.Cells("ID").Text)
            If checkwhitelist(dr("emailemail")) = False Then
                addtowhitelist(dr("emailemail"))
            End If
            removefromblacklist(dr("emailemail"))
        Next

        saveemailstore()
        acceptemail_Click(sender, e)
    End Sub

    ''' <summary>
    ''' For each selected spam row, copies its .eml file from the badmail folder back to the row's
    ''' own path, deletes the badmail copy, flags the row for priority delivery and moves it from
    ''' list S to list D.
    ''' </summary>
    Private Sub acceptemail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles acceptemail.Click
        Dim dr As DataRow
        Dim mylistitem As UltraGridRow
        Dim count As Long

        For Each mylistitem In SpamList.Selected.Rows
            dr = Ds_Process1.EmailStore.Rows.Find(mylistitem.Cells("ID").Text)

            updatestatus(dr("ID") & "Manually Accepted & Verified")

            ' copy the bad mail file to the to be delivered.. 

            count = InStrRev(dr("emailname"), "\")
            name = dr("emailname")
            ' InStrRev gives the 1-based position of the last backslash, so Remove strips the
            ' folder; C:\mail\abc123 gives 8 and leaves abc123.
            name = name.Remove(0, count)

            MailMessage.ImportFile(Application.StartupPath & "\badmail\" & name & ".eml")
            MailMessage.ExportFile(dr("emailname") & ".eml")
            ' delete the bad mail file from the badmail catergory as its not spam..
            Try
                If System.IO.File.Exists(Application.StartupPath & "\badmail\" & name & ".eml") Then
                    Kill(Application.StartupPath & "\badmail\" & name & ".eml")
                End If
            Catch ex As Exception
                updatestatus3(ex.Message.ToString, "AcceptEmail")
            End Try
            dr("pending") = False
            dr("waitingreply") = False
            dr("Prioritydelivery") = True
            dr("oktodeliver") = True
            dr("detectedasspam") = False
            removefromlist(dr, "S")
            addtolist(dr, "D")
        Next

        ' Only modified rows are sent to the database. A failed save exits before AcceptChanges so
        ' nothing is marked as saved.
        Try
            If Not Ds_Process1.GetChanges(DataRowState.Modified) Is Nothing Then
                da_emailstore.Update(Ds_Process1.GetChanges(DataRowState.Modified), "EmailStore")
            End If
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Email Store Update - Accept Email")
            ' The unsaved edits stay pending for the next save.
            Exit Sub
        End Try

        Try
            Ds_Process1.EmailStore.AcceptChanges()
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Email Store - Accept Changes")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every row that is both delivered and detected as spam, limited to the account in
    ''' accfilter when one is set, together with its badmail file.
    ''' </summary>
    Private Sub clearall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clearall.Click
        Dim dr As DataRow
        Dim usercfm As Boolean
        Dim lstr As Integer
        Dim fn As String
        Dim filter As String
        Dim drset() As DataRow

        usercfm = False

        filter = ""
        If accfilter.Length > 0 Then
            filter = " AND FromAccount = " & accfilter
        End If

        If SpamList.Rows.Count = 0 Then Exit Sub

        drset = Ds_Process1.EmailStore.Select("Delivered = True AND DetectedAsSpam = True" & filter, "", DataViewRowState.CurrentRows)

        Dim i As Integer
        For i = 0 To drset.Length - 1
            dr = drset(i)

            ' The confirmation is asked once, on the first matching row, so no prompt appears when
            ' nothing matches.
            If usercfm = False Then
                usercfm = True
                If MsgBox("Are You Sure You Want To Delete All Items ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm ...") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            lstr = InStrRev(dr("emailname"), "\")
            fn = dr("emailname")
            fn = fn.Remove(0, lstr)

            Try
                If System.IO.File.Exists(Application.StartupPath & "\badmail\" & fn & ".eml") Then
                    Kill(Application.StartupPath & "\badmail\" & fn & ".eml")
                End If
            Catch ex As Exception
                updatestatus3(ex.Message.ToString, "Clear All")
            End Try
            dr.Delete()
        Next

        Try
            ' The save and AcceptChanges only run when there are deleted rows; if the save fails,
            ' AcceptChanges is skipped.
            If Not Ds_Process1.GetChanges(DataRowState.Deleted) Is Nothing Then
                da_emailstore.Update(Ds_Process1.GetChanges(DataRowState.Deleted))
                Ds_Process1.EmailStore.AcceptChanges()
            End If
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Spam Clear")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes only the selected spam rows and their badmail files. The early exit guarantees at
    ''' least one deleted row before the save.
    ''' </summary>
    Private Sub Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Clear.Click

        Dim dr As DataRow
        Dim mylistitem As UltraGridRow
        Dim fn As String
        Dim lstr As Integer

        If SpamList.Selected.Rows.Count = 0 Then Exit Sub

        For Each mylistitem In SpamList.Selected.Rows
            dr = Ds_Process1.EmailStore.Rows.Find(mylistitem.Cells("ID").Text)

            lstr = InStrRev(dr("emailname"), "\")
            fn = dr("emailname")
            fn = fn.Remove(0, lstr)

            Try
                If System.IO.File.Exists(Application.StartupPath & "\badmail\" & fn & ".eml") Then
                    Kill(Application.StartupPath & "\badmail\" & fn & ".eml")
                End If
            Catch ex As Exception
                updatestatus3(ex.Message.ToString, "Kill Temp File from Bad Mail")
            End Try
            dr.Delete()
        Next

        Try
            da_emailstore.Update(Ds_Process1.GetChanges(DataRowState.Deleted))
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Clear - Update")
            ' The deletions stay pending for the next save.
            Exit Sub
        End Try

        Try
            Ds_Process1.EmailStore.AcceptChanges()
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Clear - Accept Changes")
        End Try

    End Sub

    ''' <summary>
    ''' Delivered mail lives at the row's emailname plus .eml rather than in badmail, so that is the
    ''' file removed for each selected row.
    ''' </summary>
    Private Sub mnu_dclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_dclear.Click
        Dim dr As DataRow
        Dim mylistitem As UltraGridRow
        ' remove from the deliver list

        If DeliveredList.Selected.Rows.Count = 0 Then
            Exit Sub
        End If

        For Each mylistitem In DeliveredList.Selected.Rows
            dr = Ds_Process1.EmailStore.Rows.Find(mylistitem.Cells("ID").Text)
            Try
                If System.IO.File.Exists(dr("emailname") & ".eml") Then
                    Kill(dr("emailname") & ".eml")
                End If
            Catch ex As Exception
                updatestatus3(ex.Message.ToString, "Delete Mail  - Kill Email No Valid Receivers")
            End Try

            dr.Delete()
        Next

        Try
            ' If the update throws, AcceptChanges is skipped and the deletions stay pending.
            da_emailstore.Update(Ds_Process1.GetChanges(DataRowState.Deleted))
            Ds_Process1.EmailStore.AcceptChanges()
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "D Clear- Update")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes all delivered rows not marked as spam, limited by accfilter when set. When accfilter
    ''' is empty, filter stays unassigned, and VB concatenates that as an empty string.
    ''' </summary>
    Private Sub mnu_dclearall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_dclearall.Click
        Dim dr As DataRow
        Dim usercfm As Boolean
        Dim filter As String

        usercfm = False

        If accfilter.Length > 0 Then
            filter = " AND FromAccount = " & accfilter
        End If

        If DeliveredList.Rows.Count = 0 Then Exit Sub

        Dim ax As Integer
        Dim drset() As DataRow

        drset = Ds_Process1.EmailStore.Select("Delivered = True AND DetectedAsSpam = false" & filter, "", DataViewRowState.CurrentRows)

        For ax = 0 To drset.Length - 1
            dr = drset(ax)
            If usercfm = False Then
                usercfm = True
                If MsgBox("Are You Sure You Want To Delete All Items ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm ...") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' remove from the deliver list
            Try
                If System.IO.File.Exists(dr("emailname") & ".eml") Then
                    Kill(dr("emailname") & ".eml")
                End If
            Catch ex As Exception
                updatestatus3(ex.Message.ToString, "Deliver Mail - Kill Email No Valid Receivers")
            End Try

            dr.Delete()
        Next

        Try
            da_emailstore.Update(Ds_Process1.GetChanges(DataRowState.Deleted))
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "DClear All")
            ' The deletions stay pending for the next save.
            Exit Sub
        End Try

        ' Runs only after a successful update, so the deleted rows are dropped from the table only
        ' once they are saved.
        Ds_Process1.EmailStore.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Calls importlist with list code W.
    ''' </summary>
    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem25.Click
        importlist("W")
    End Sub

    ''' <summary>
    ''' Calls importlist with list code B.
    ''' </summary>
    Private Sub mnu_importblack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_importblack.Click
        importlist("B")
    End Sub

End Class
