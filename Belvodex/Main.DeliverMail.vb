' Delivers each queued message for the selected mail account, then saves the results back to the
' database. Messages flagged as spam are moved to the badmail folder. The rest first have their
' attachments screened and relocated. Then they are either written to a local POP box or sent over
' one SMTP session that connectdelivery opens for the whole run. The shared MailMessage and
' SmtpClient objects carry state from step to step, so Part, Reset and Connect must be called in
' the order shown. The toolbar handlers in the same class accept or delete validation-queue
' messages, and buildserverlist fills the server list view.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each message's outcome is stored in its EmailStore row, and the account's sent and spam
    ''' counters are kept in its MailServers row. Nothing reaches the database until the single save
    ''' after the loop.
    ''' </summary>
    Private Sub DeliverMail()
        Dim attachment As String
        Dim emailname As DataRow
        Dim emailstatus As String
        Dim errorcondition As Boolean
        Dim currentpart As Integer
        Dim destinationdirectory As String
        Dim errortemprecievers As String
        Dim mailuser As String
        Dim email As DataRow
        Dim actualerror As Boolean
        Dim smtppath As String
        Dim lastpart As Long
        Dim htmlbody As String = ""
        Dim stack As New Stack
        Dim saveattachmentlocation As String
        ' When setaccount returns False the method leaves before the buttons are disabled, so
        ' there is nothing to re-enable.
        If setaccount() = False Then Exit Sub
        Try
            disablebuttons()
            ' The account row is looked up by primary key and is used for credentials, server
            ' settings, counters and the FromAccount filter below.
            email = Ds_Process1.MailServers.Rows.Find(account)
            If registered = False Then
                Try
                    If email.Item("emailsspam") <> crypto.CryptoUtil.Decrypt(email.Item("SMTPRouter")) Then
                        MsgBox("Data Base Corruption / Security Violation Detected.  (BELVODEX) will now close.", MsgBoxStyle.Exclamation, "Notice ...")
                        Application.Exit()
                    End If
                Catch ex As Exception
                    MsgBox("Data Base Corruption / Security Violation Detected.  (BELVODEX) will now close.", MsgBoxStyle.Exclamation, "Notice ...")
                    Application.Exit()
                End Try
            End If
            mailuser = email.Item("username") ' save server username as mailuser
            emailstatus = crypto.CryptoUtil.Decrypt(email.Item("password")) 'save server password as emailstatus
            ' In POP mode no SMTP session is opened, and the matching Disconnect after the loop is
            ' skipped as well.
            If Not email.Item("DeliverViaPOP") Then
                connectdelivery(email)
            End If
            ' Only current rows that are still OkToDeliver and belong to this account are taken,
            ' with no sort order.
            For Each emailname In Ds_Process1.EmailStore.Select("OkToDeliver = True AND FromAccount = " & email.Item("ID"), "", DataViewRowState.CurrentRows)
                errorcondition = False
                ' MailMessage is one shared object, so it is reset before each message imports its
                ' .eml file.
                MailMessage.Reset()
                focuslistitem(emailname)
                If emailname.Item("DetectedAsSpam") = True Then
                    'this is spam - move email to spam que
                    updatestatus("Delivering " & emailname.Item("ID") & " to spam que from " & emailname.Item("emailfrom"))
                    Try
                        If Not IO.Directory.Exists(Application.StartupPath + "\badmail") Then
                            MkDir(Application.StartupPath + "\badmail")
                        End If
                    Catch ex As Exception
                        updatestatus3(ex.Message.ToString(), "Deliver Mail - Make Dir Badmail")
                    End Try
                    MailMessage.ImportFile(emailname.Item("emailname") & ".eml")
                    ' InStrRev is 1-based, so Remove(0, lastpart) drops everything through the
                    ' last backslash. For example, "C:\mail\abc" gives 8 and leaves "abc". A name
                    ' with no backslash gives 0 and is kept whole.
                    lastpart = InStrRev(emailname.Item("emailname"), "\")
                    smtppath = emailname.Item("emailname")
                    smtppath = smtppath.Remove(0, lastpart)
                    MailMessage.ExportFile(Application.StartupPath + "\badmail\" + smtppath + ".eml")
                    Try
                        If IO.File.Exists(emailname.Item("emailname") & ".eml") Then
                            Kill(emailname.Item("emailname") & ".eml")
                        End If
                    Catch ex As Exception
                        updatestatus3(ex.Message.ToString(), "Delivery Mail - Kill Spam")
                    End Try
                    ' A spam message counts as delivered, so it is never selected again, and it
                    ' moves from the D list to the S list.
                    emailname.Item("oktodeliver") = False
                    emailname.Item("delivered") = True
                    emailname.Item("deliveredwhen") = Now
                    emailname.Item("waitingreply") = False
                    emailname.Item("prioritydelivery") = False
                    emailname.Item("pending") = False 'load all false variables
                    removefromlist(emailname, "D")
                    addtolist(emailname, "S")
                    If IsDBNull(email.Item("emailsspam")) Then
                        email.Item("emailsspam") = 0
                    End If
                    email.Item("emailsspam") = email.Item("emailsspam") + 1
                    ' The incremented spam count is re-encrypted into SMTPRouter so the check near
                    ' the top of the method still passes on the next run.
                    email.Item("SMTPRouter") = crypto.CryptoUtil.Encrypt(email.Item("emailsspam"))
                    If registered = False Then
                        registrationnnagcheck()
                    End If
                Else
                    'this is a normal email and not spam
                    MailMessage.ImportFile(emailname.Item("emailname") & ".eml")
                    updatestatus("Delivering " & emailname.Item("ID") & " from " & emailname.Item("emailfrom"))
                    'run check for bad attachments and verify file is okay before delivery
                    If Ds_Process1.SetupInformation.Rows(0).Item("ScanAttachments") = True Then
                        For currentpart = 0 To MailMessage.PartCount - 1
                            MailMessage.Part = currentpart
                            attachment = MailMessage.Attachment
                            If attachment <> "" Then
                                If checkattachments(attachment) = True Then
                                    ' With deletion on, the bad part is removed and replaced by a
                                    ' text part naming it. Otherwise the attachment stays and a
                                    ' warning part is added after it.
                                    If Ds_Process1.SetupInformation.Rows(0).Item("DeleteBadAttachments") = True Then
                                        MailMessage.DeletePart()
                                        MailMessage.CreatePart()
                                        MailMessage.Text = "Attachment with the name of " & attachment & " was deleted by (BELVODEX)."
                                        updatestatus("Bad Attachment Found with the name of " & attachment & " on email " & emailname.Item("ID") & " was deleted before delivery.")
                                    Else
                                        MailMessage.CreatePart()
                                        MailMessage.Text = "Attachment with the name of " & attachment & " was detected as a possible virus or dangerous file by (BELVODEX)."
                                        updatestatus("Bad Attachment Found with the name of " & attachment & " on email " & emailname.Item("ID"))
                                    End If
                                End If
                            End If
                        Next currentpart
                    End If
                    'first remove all visible attachments that wern't detected
                    Try
                        stack.Clear()
                        htmlbody = ""
                        'this is the attachment extraction process - text attachments are ignored due to PowerTCP Bug
                        stack = getattachmentpaths(emailname)
                        If stack IsNot Nothing AndAlso stack.Count > 0 Then
                            For currentpart = 0 To MailMessage.PartCount - 1
                                ' The For upper bound was fixed when the loop started, but
                                ' DeletePart lowers PartCount. Stopping past the new last index
                                ' keeps Part from being set past the end.
                                If currentpart > MailMessage.PartCount - 1 Then Exit For
                                MailMessage.Part = currentpart
                                attachment = ""
                                attachment = attachmentfilename(MailMessage.Attachment)
                                If attachment.Length > 0 AndAlso Not attachment.ToUpper.EndsWith(".TXT") Then
                                    Dim saved As Boolean = False
                                    ' Every save location receives this attachment; the stack
                                    ' stays whole for the attachments after it.
                                    For Each saveattachmentlocation In stack
                                        ' stripemail of the sender address gives the per-sender
                                        ' subfolder, which is created on first use.
                                        saveattachmentlocation = saveattachmentlocation & "\" + stripemail(emailname.Item("emailemail"))
                                        If Not IO.Directory.Exists(saveattachmentlocation) Then
                                            IO.Directory.CreateDirectory(saveattachmentlocation)
                                        End If
                                        Try
                                            updatestatus("Saving Attachment " & saveattachmentlocation & "\" & attachment)
                                            ' Part is set again before each extraction so that
                                            ' every location receives the same part.
                                            MailMessage.Part = currentpart
                                            ' An existing file of the same name is removed first,
                                            ' so the extraction writes a fresh copy.
                                            If IO.File.Exists(saveattachmentlocation & "\" & attachment) Then
                                                Kill(saveattachmentlocation & "\" & attachment)
                                            End If
                                            ' A nonzero result from ExtractFile is raised as an
                                            ' IOException. The Catch logs it and leaves saved
                                            ' unchanged for this location, so the other locations
                                            ' are still tried.
                                            If MailMessage.ExtractFile(saveattachmentlocation & "\" & attachment) <> 0 Then Throw New IO.IOException("Unable to save " & saveattachmentlocation & "\" & attachment)
                                            saved = True
                                            ' Each successful save adds a folder link and a file
                                            ' link to the summary. Two locations holding one
                                            ' attachment therefore add four links.
                                            htmlbody += "<br>Attachment for " & attachment & " Saved In <a href='file://" & saveattachmentlocation & "'>" & saveattachmentlocation & "</a><br>"
                                            htmlbody += "To Open File Click Here <a href='file://" & saveattachmentlocation & "\" & attachment & "'>" & attachment & "</a><br>"
                                        Catch ex As Exception
                                            updatestatus3(ex.Message.ToString, "Deliver Mail - Save Attachment")
                                        End Try
                                    Next
                                    ' The part is removed once a save location holds it; when none
                                    ' does, it stays in the message so it is not lost.
                                    If saved Then
                                        MailMessage.DeletePart()
                                        ' The next part now stands at this index: look at it again.
                                        currentpart -= 1
                                    End If
                                End If
                            Next currentpart
                            ' A summary is built only when at least one attachment was saved
                            ' somewhere. Messages with nothing relocated are sent unchanged.
                            If htmlbody.Length > 0 Then
                                htmlbody = "<!DOCTYPE HTML PUBLIC '-//W3C//DTD HTML 4.01 Transitional//EN'><html><head><title>(BELVODEX) Altered Email Summary</title><meta http-equiv='Content-Type' content='text/html; charset=iso-8859-1'></head><body><table width='760' border='0' cellspacing='0' cellpadding='0'><tr><td bgcolor='#000000'><div align='center'><font color='#FFFFFF' size='4'>(BELVODEX) Email Attachment Summary</font></div></td> </tr><tr><td nowrap>" + htmlbody + "</td></tr><tr><td bgcolor='#990000'><div align='center'><font color='#FFFF00'>The above attachments were removed and relocated as indicated by (BELVODEX).</font></div></td></tr></table></body></html>"
                                ' belvodex.htm is overwritten, not appended, for each message that
                                ' needs a summary.
                                Dim tmp As New IO.StreamWriter(Application.StartupPath & "\belvodex.htm", False)
                                tmp.Write(htmlbody)
                                tmp.Close()
                                ' The summary page goes out with the message as an attachment in
                                ' place of the removed parts.
                                MailMessage.AttachFile(Application.StartupPath & "\belvodex.htm")
                            End If
                        End If
                    Catch ex As Exception
                        updatestatus3(ex.ToString(), "Attachment Extraction")
                    End Try
                    ' Part is reset to 0 before the message is exported, after the part loops
                    ' above have moved it.
                    MailMessage.Part = 0
                    lastpart = InStrRev(emailname.Item("emailname"), "\")
                    smtppath = emailname.Item("emailname")
                    smtppath = smtppath.Remove(0, lastpart)
                    ' In POP mode mailuser still holds the server username from the top of the
                    ' method, because only the SMTP path reassigns it. The message is written into
                    ' that user's box.
                    If email.Item("DeliverViaPOP") Then
                        destinationdirectory = ""
                        ' A False result means the To and Cc addresses still need this mailbox
                        ' copy. A True result means checksmtpdestinations dealt with them, so
                        ' nothing is exported here.
                        If checksmtpdestinations(email, emailname, MailMessage.To, MailMessage.Cc, destinationdirectory) = False Then
                            'oktodeliver all mail routed by SMTP directly - only export what is needed
                            MailMessage.ExportFile(Application.StartupPath + "\boxes\" + mailuser + "\messages\" + smtppath + ".eml")
                        End If
                        ' errorcondition was cleared at the top of the loop, so POP-mode messages
                        ' always reach the delivered branch.
                        GoTo pagecont
                    End If
                    'first delete any old temp file that may be laying around
                    Try
                        If IO.File.Exists(Application.StartupPath + "\tempmail.eml") Then
                            Kill(Application.StartupPath + "\tempmail.eml")
                        End If
                    Catch ex As Exception
                        updatestatus3(ex.Message.ToString(), "Delivery Mail - Kill Tempmail.eml")
                    End Try
                    ' The exported tempmail.eml is the file that SendMessage transmits below.
                    MailMessage.ExportFile(Application.StartupPath + "\tempmail.eml")
                    ' Recipients are built from To plus Cc when Cc is not empty. An XBCC header,
                    ' when present, replaces that list rather than adding to it.
                    errortemprecievers = extractemails(MailMessage.To)
                    If extractemails(MailMessage.Cc) > "" Then
                        errortemprecievers = errortemprecievers + ", " + extractemails(MailMessage.Cc)
                    End If
                    MailMessage.HeaderField = "XBCC"
                    If MailMessage.HeaderValue <> "" Then
                        errortemprecievers = extractemails(MailMessage.HeaderValue)
                    End If
                    ' With no recipients found, the account's own from address is used as the
                    ' recipient.
                    If errortemprecievers.Length = 0 Then
                        errortemprecievers = email.Item("fromemail")
                    End If
                    errortemprecievers = emailsonly(errortemprecievers)
                    'the below thing handles whether we actually have to develvery mail or not
                    If stripemail(MailMessage.From) = "" Then
                        mailuser = email.Item("fromemail")
                    Else
                        mailuser = MailMessage.From
                    End If
                    ' An empty list after emailsonly skips SMTP entirely and goes to the
                    ' no-receivers branch.
                    If errortemprecievers.Length > 0 Then 'deliver via SMTP
                        ' A True result means checksmtpdestinations handled every recipient, and
                        ' the message is marked delivered without an SMTP send.
                        If checksmtpdestinations(email, emailname, errortemprecievers, "", "") = False Then
                            ' A forward to a local domain's ForwardTo (checksmtpdestinations) closes the shared session.
                            If Not SmtpClient.Connected Then connectdelivery(email)
                            ' SendMessage returning 0 is treated as success. Any other value is
                            ' logged with SmtpClient.LastError.
                            If SmtpClient.SendMessage(mailuser, emailsonly(errortemprecievers), Application.StartupPath + "\tempmail.eml") = 0 Then
                                errorcondition = False
                                actualerror = False
                            Else
                                'we have issue with delivery here
                                updatestatus("Error Sending " & emailname.Item("ID") & " to " & emailsonly(errortemprecievers) & " error " & SmtpClient.LastError)
                                errorcondition = True
                                actualerror = True
                            End If
                        Else
                            errorcondition = False
                            actualerror = False
                        End If
                    Else
                        ' No receivers sets errorcondition without actualerror. The row is flagged
                        ' DetectedAsSpam but stays OkToDeliver, so the next run moves it to
                        ' badmail through the spam branch.
                        actualerror = False
                        errorcondition = True
                        updatestatus("No Valid Receivers Found For SMTP Delivery for " & emailname.Item("ID") & " from " & emailname.Item("emailfrom") & " to " & emailname.Item("emailto"))
                    End If
pagecont:
                    ' Success clears every queue flag and adds one to the account's EmailsSent
                    ' count. A DBNull count starts from 0.
                    If errorcondition = False Then
                        emailname.Item("oktodeliver") = False
                        emailname.Item("delivered") = True
                        emailname.Item("deliveredwhen") = Now
                        emailname.Item("waitingreply") = False
                        emailname.Item("prioritydelivery") = False
                        emailname.Item("pending") = False 'load all false variables
                        removefromlist(emailname, "D")
                        addtolist(emailname, "D")
                        If IsDBNull(email.Item("emailssent")) Then
                            email.Item("EmailsSent") = 0
                        End If
                        email.Item("EmailsSent") = email.Item("EmailsSent") + 1
                    Else
                        'we have issue with delivery of SMTP here
                        If actualerror <> True Then
                            emailname.Item("DetectedAsSpam") = True
                            addtolist(emailname, "S")
                        End If
                    End If
                End If
                updatestatus("Delivery of message " & emailname.Item("ID") & " to " & emailname.Item("emailto") & " completed.")
            Next
            ' The session opened by connectdelivery is closed once, after all messages, and only
            ' in SMTP mode.
            If Not email.Item("DeliverViaPOP") Then
                SmtpClient.Disconnect()
            End If
            ' One set of modified rows from the whole dataset feeds both adapters, and each
            ' adapter writes only its named table. A failure writing EmailStore goes to the outer
            ' Catch and skips AcceptChanges.
            If Not Ds_Process1.GetChanges(DataRowState.Modified) Is Nothing Then
                'save any changes that may have taken place
                da_emailstore.Update(Me.Ds_Process1.GetChanges(DataRowState.Modified), "EmailStore")
                ' The MailServers write has its own Try, so a failure there is logged and
                ' AcceptChanges still runs.
                Try
                    da_MailServers.Update(Me.Ds_Process1.GetChanges(DataRowState.Modified), "MailServers")
                Catch ex As Exception
                    updatestatus3(ex.Message.ToString, "Delivery Mail - Update EmailStore")
                End Try
                Ds_Process1.EmailStore.AcceptChanges()
                Ds_Process1.MailServers.AcceptChanges()
            End If
            updatestatus("Deliver Mail Process Completed")
        Catch ex As Exception
            updatestatus3(ex.Message.ToString(), "Deliver Mail - Overall Trap.")
            ' The outer trap disconnects whatever session is open, and the buttons are then
            ' re-enabled on both paths.
            SmtpClient.Disconnect()
        End Try
        enablebuttons()
    End Sub

    ''' <summary>Opens the run's shared SMTP session with the account's delivery server.</summary>
    Private Sub connectdelivery(ByVal email As DataRow)
        'send out all mail via SMTP - reset SMTP server
        SmtpClient.Reset()
        ' The dedicated delivery server and port are used when SMTPDeliveryServer is set.
        ' Otherwise the account's normal SMTP server and port are used.
        If Not IsDBNull(email.Item("SMTPDeliveryServer")) Then
            SmtpClient.HostName = email.Item("SMTPDeliveryServer")
            SmtpClient.RemotePort = email.Item("SMTPDeliveryPortNumber")
        Else
            SmtpClient.HostName = email.Item("SMTPMailServer")
            SmtpClient.RemotePort = email.Item("SMTPPortNumber")
        End If
        ' Blocking mode makes Connect and the later SendMessage calls return only when each
        ' operation has finished, which is why their result codes can be checked straight away.
        SmtpClient.Blocking = True
        SmtpClient.Connect()
    End Sub

    ''' <summary>
    ''' Reduces an attachment name to its bare file name so it can be joined safely to a save
    ''' folder.
    ''' </summary>
    Private Shared Function attachmentfilename(ByVal name As String) As String
        If name Is Nothing Then Return ""
        ' Text after the last backslash, slash or colon is kept and trimmed. "C:\tmp\report.pdf"
        ' becomes "report.pdf", and a name with none of these is kept whole because -1 + 1 is 0.
        Dim filename As String = name.Substring(name.LastIndexOfAny(New Char() {"\"c, "/"c, ":"c}) + 1).Trim()
        ' Names made only of dots, such as "..", and empty names return "", so the caller treats
        ' them as no attachment.
        If filename.Trim("."c).Length = 0 Then Return ""
        Return filename
    End Function

    ''' <summary>
    ''' Rebuilds the server list view with one item per MailServers row. The columns are ID,
    ''' description, SMTP server, POP server and username, and a placeholder is shown for each
    ''' DBNull value.
    ''' </summary>
    Public Sub buildserverlist()
        Dim emailserver As DataRow
        Dim serveritems As ListViewItem

        serverlist.Items.Clear()

        For Each emailserver In Ds_Process1.MailServers.Rows
            serveritems = New ListViewItem
            serveritems.Text = emailserver.Item("ID")
            If IsDBNull(emailserver.Item("description")) Then
                serveritems.SubItems.Add("No Description")
            Else
                serveritems.SubItems.Add(emailserver.Item("description"))
            End If
            If IsDBNull(emailserver.Item("smtpmailserver")) Then
                serveritems.SubItems.Add("No SMTP")
            Else
                serveritems.SubItems.Add(emailserver.Item("smtpmailserver"))
            End If
            If IsDBNull(emailserver.Item("popmailserver")) Then
                serveritems.SubItems.Add("No POP")
            Else
                serveritems.SubItems.Add(emailserver.Item("popmailserver"))
            End If
            If IsDBNull(emailserver.Item("username")) Then
                serveritems.SubItems.Add("N/A")
            Else
                serveritems.SubItems.Add(emailserver.Item("username"))
            End If
            serverlist.Items.Add(serveritems)
        Next
    End Sub

#Region " toolbar commands"

    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        Dim emailname As DataRow
        ' Each selected ValidationQue row is matched to its EmailStore row by the ID cell. A
        ' failure on one row is logged, and the remaining rows are still processed.
        For Each mailheader As Infragistics.Win.UltraWinGrid.UltraGridRow In ValidationQue.Selected.Rows
            Try
                ' Accepted messages are moved from the M list to the D list and flagged for
                ' priority delivery, so the next DeliverMail run picks them up.
                emailname = Ds_Process1.EmailStore.Rows.Find(mailheader.Cells("ID").Text)
                updatestatus("Stamp Existed & Verified")
                emailname.Item("pending") = False
                emailname.Item("waitingreply") = False
                emailname.Item("Prioritydelivery") = True
                emailname.Item("oktodeliver") = True
                removefromlist(emailname, "M")
                addtolist(emailname, "D")
                ' The sender is whitelisted only if not already listed, which avoids duplicate
                ' entries.
                If checkwhitelist(emailname.Item("emailemail")) = False Then
                    addtowhitelist(emailname.Item("emailemail"))
                End If
            Catch ex As Exception
                updatestatus3(ex.Message.ToString(), "Accept_Click")
            End Try
        Next
        ' Only modified rows are written. AcceptChanges then runs in its own Try, so it happens
        ' even when the write above failed.
        Try
            If Not Ds_Process1.GetChanges(DataRowState.Modified) Is Nothing Then
                da_emailstore.Update(Me.Ds_Process1.GetChanges(DataRowState.Modified), "EmailStore")
            End If
        Catch ex As Exception
            updatestatus3(ex.Message.ToString(), "Accept_Click2")
        End Try
        Try
            Ds_Process1.EmailStore.AcceptChanges()
        Catch ex As Exception
            updatestatus3(ex.Message.ToString(), "Accept_Click4")
        End Try
    End Sub

    ''' <summary>
    ''' Removes each selected message's .eml file, list entry and EmailStore row, then writes the
    ''' deletions to the database.
    ''' </summary>
    Private Sub SingleDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SingleDelete.Click
        Dim emailname As DataRow
        For Each mailheader As Infragistics.Win.UltraWinGrid.UltraGridRow In ValidationQue.Selected.Rows
            Try
                emailname = Ds_Process1.EmailStore.Rows.Find(mailheader.Cells("ID").Text)
                updatestatus(emailname.Item("ID") & " Deleted")
                Try
                    ' A file that cannot be deleted is logged, and the row is still removed.
                    If IO.File.Exists(emailname.Item("emailname") & ".eml") Then
                        Kill(emailname.Item("emailname") & ".eml")
                    End If
                Catch ex As Exception
                    updatestatus3(ex.Message.ToString(), "SingleDelete_Click")
                End Try
                removefromlist(emailname, "M")
                ' Delete only marks the row. GetChanges(Deleted) below collects it so the adapter
                ' removes it from the database before AcceptChanges.
                emailname.Delete()
            Catch ex As Exception
                updatestatus3(ex.Message.ToString())
            End Try
        Next
        Try
            If Not Ds_Process1.GetChanges(DataRowState.Deleted) Is Nothing Then
                da_emailstore.Update(Me.Ds_Process1.GetChanges(DataRowState.Deleted), "EmailStore")
            End If
        Catch ex As Exception
            updatestatus3(ex.Message.ToString(), "SingleDelete_Click2")
        End Try
        Try
            Ds_Process1.EmailStore.AcceptChanges()
        Catch ex As Exception
            updatestatus3(ex.Message.ToString())
        End Try
    End Sub

#End Region

End Class
