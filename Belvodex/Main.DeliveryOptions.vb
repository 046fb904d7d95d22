' Applies extended delivery rules to mail held in the process dataset. Each recipient address is
' matched against LocalDomains rows, and a match can forward the message by SMTP or HTTP or copy
' it into a per-user folder under boxes in the startup path. checksmtpdestinations and getfromname
' both run the headers through extractemails and stripemail, then look each address up with an
' escaped LocalDomains Select filter. checksmtpdestinations needs MailMessage to already hold the
' message: it exports it to tempmail2.eml and builds a subject-prefixed copy in tempmail3.eml for
' SmtpClient. The remaining handlers requeue delivered mail, open a stored message, encrypt stored
' passwords into passwd files, and release queued mail from blacklisted senders.
Imports System
Imports System.Text
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Diagnostics
Imports System.Math
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Security.Principal
Imports System.Security.AccessControl
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports Microsoft.Win32.SafeHandles
Imports Microsoft.VisualBasic
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinStatusBar

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region " Process Mail Mods "

    ''' <summary>
    ''' Returns True only when at least one mailbox copy succeeded; forwarding alone never makes the
    ''' result True. server supplies the outgoing settings, and dr is the EmailStore row whose ID,
    ''' emailfrom, emailemail and emailname are read.
    ''' </summary>
    Private Function checksmtpdestinations(ByVal server As DataRow, ByVal dr As DataRow, ByVal toaddress As String, ByVal ccaddress As String, ByVal bccaddress As String) As Boolean
        Dim send_stack As Stack
        send_stack = New Stack
        Dim domainrow As DataRow
        Dim tempitem As String
        Dim counter As Integer
        counter = 0

        ' With no domain rules nothing can match, so the caller gets False without any address
        ' parsing.
        If Ds_Process1.LocalDomains.Rows.Count = 0 Then
            Return False
        End If


        Try
            ' Each header becomes a comma list before splitting; blank pieces from an empty header
            ' or a trailing comma are skipped in the loops below.
            toaddress = extractemails(toaddress)
            ccaddress = extractemails(ccaddress)
            bccaddress = extractemails(bccaddress)

            Dim tempto() As String = Split(toaddress, ",")
            Dim tempcc() As String = Split(ccaddress, ",")
            Dim tempbcc() As String = Split(bccaddress, ",")


            ' To, Cc and Bcc entries share one stack, so they come out last-in first-out, Bcc
            ' first. An address listed twice is handled twice, and each pass forwards or copies
            ' again.
            For Each tempitem In tempto
                If Trim(tempitem).Length > 0 Then
                    send_stack.Push(stripemail(Trim(tempitem)))
                End If
            Next

            For Each tempitem In tempcc
                If Trim(tempitem).Length > 0 Then
                    send_stack.Push(stripemail(Trim(tempitem)))
                End If
            Next

            For Each tempitem In tempbcc
                If Trim(tempitem).Length > 0 Then
                    send_stack.Push(stripemail(Trim(tempitem)))
                End If
            Next


            ' Exported once before the loop, so every matched rule forwards and copies from the
            ' same file.
            MailMessage.ExportFile(Application.StartupPath & "\tempmail2.eml")
            Do While send_stack.Count > 0
                tempitem = send_stack.Pop
                ' Doubling single quotes keeps an apostrophe in an address from ending the filter
                ' literal; a row matches only when its LocalDomains value equals the stripped
                ' address.
                For Each domainrow In Ds_Process1.LocalDomains.Select("LocalDomains = '" & Replace(tempitem, "'", "''") & "'", "", DataViewRowState.CurrentRows)

                    ' Nulls are overwritten with "" in the dataset row itself, so the later <> ""
                    ' tests compare strings rather than DBNull.
                    If IsDBNull(domainrow.Item("username")) Then
                        domainrow.Item("username") = ""
                    End If
                    If IsDBNull(domainrow.Item("userpassword")) Then
                        domainrow.Item("userpassword") = ""
                    End If
                    ' forwardmail True forwards, and copies to the mailbox only when keeplocalcopy
                    ' is also set; otherwise the message goes straight to the mailbox.
                    If domainrow.Item("forwardmail") = True Then
                        If IsDBNull(domainrow.Item("prefixsubject")) Then
                            domainrow.Item("prefixsubject") = ""
                        End If

                        ' The HTTP path sends MailMessage.Text with the prefixed subject rather
                        ' than the exported file, and logs no success or failure here.
                        If server.Item("smtphttpmail") = True And (server.Item("useoutgoingSMTPSettings") = True Or server.Item("DeliverViaPop") = True) Then
                            sendmailviahttp(server.Item("smtpusername"), dr.Item("emailemail"), dr.Item("emailfrom"), domainrow.Item("forwardto"), domainrow.Item("prefixsubject") & MailMessage.Subject, crypto.CryptoUtil.Decrypt(server.Item("smtppassword")), MailMessage.Text)
                        Else

                            ' The client is reused for every matched rule, so Reset clears host,
                            ' port and credentials left by the previous forward.
                            SmtpClient.Reset()
                            SmtpClient.Blocking = True
                            ' Outgoing or POP delivery uses the SMTP server with optional
                            ' authentication; any other case uses the separate delivery server and
                            ' port with no credentials.
                            If (server.Item("UseOutgoingSMTPSettings") = True Or server.Item("DeliverViaPOP") = True) Then
                                SmtpClient.HostName = server.Item("SMTPMailServer")
                                SmtpClient.RemotePort = server.Item("SMTPPortNumber")

                                If server.Item("SMTPAuth") Then
                                    SmtpClient.Extended = True
                                    SmtpClient.UserName = server.Item("SMTPUsername")
                                    SmtpClient.Password = crypto.CryptoUtil.Decrypt(server.Item("SMTPPassword"))
                                End If

                            Else
                                SmtpClient.HostName = server.Item("SMTPDeliveryServer")
                                SmtpClient.RemotePort = server.Item("SMTPDeliveryPortNumber")
                            End If

                            SmtpClient.Connect()
                            ' add forwarded prefix to details
                            Dim pre As String
                            pre = domainrow.Item("PrefixSubject")
                            ' Reads and writes use code page 1252 on both sides, so the rewritten
                            ' copy keeps the single-byte encoding it was read with.
                            Dim sr As System.IO.StreamReader = New System.IO.StreamReader(Application.StartupPath & "\tempmail2.eml", System.Text.Encoding.GetEncoding(1252))
                            Dim filetext As String = sr.ReadToEnd
                            sr.Close()
                            ' InStr is 1-based, so InStr + 8 used as a 0-based index lands one
                            ' character past the colon, normally the space. For example, "Subject:
                            ' Hi" with prefix "FW: " becomes "Subject: FW: Hi". Only the first
                            ' "Subject:" in the file, in any case, gets the prefix; with none the
                            ' message goes unchanged.
                            Dim subjectpos As Integer = InStr(filetext, "Subject:", CompareMethod.Text)
                            If subjectpos > 0 Then filetext = filetext.Insert(subjectpos + 8, pre)
                            ' Overwritten (append False) on each forward and rebuilt from a fresh
                            ' read of tempmail2, so each send carries only the current rule's
                            ' prefix.
                            Dim myWriter As New System.IO.StreamWriter(Application.StartupPath & "\tempmail3.eml", False, System.Text.Encoding.GetEncoding(1252))
                            myWriter.Write(filetext)
                            myWriter.Close()


                            ' A return of 0 counts as success; any other value logs LastError. An
                            ' exception from Connect or SendMessage skips Disconnect and ends the
                            ' whole pass through the outer handler.
                            If SmtpClient.SendMessage(dr.Item("emailfrom"), domainrow.Item("ForwardTo"), Application.StartupPath & "\tempmail3.eml") = 0 Then
                                updatestatus("Email #" & dr.Item("ID") & " was successfully forwarded to " & domainrow.Item("forwardto"))
                            Else
                                updatestatus("Email #" & dr.Item("ID") & " failed to be sent.  SMTP Error " & SmtpClient.LastError)
                            End If
                            SmtpClient.Disconnect()
                        End If

                        ' The mailbox copy needs both username and password non-empty; without
                        ' them the rule only forwards.
                        If domainrow.Item("keeplocalcopy") Then
                            If domainrow.Item("username") <> "" And domainrow.Item("userpassword") <> "" Then
                                'mailbox 
                                Try
                                    updatestatus("Delivering Email #" & dr.Item("ID") & " To " & domainrow.Item("username") & " POP Mailbox")
                                    ' The file name is the last path segment of emailname plus
                                    ' .eml, so "C:\store\abc123" becomes
                                    ' boxes\<username>\messages\abc123.eml. File.Copy does not
                                    ' overwrite, so an existing file or a missing folder throws,
                                    ' is logged, and leaves counter unchanged.
                                    System.IO.File.Copy(Application.StartupPath & "\tempmail2.eml", Application.StartupPath & "\boxes\" & domainrow.Item("username") & "\messages\" & Mid(dr.Item("emailname"), InStrRev(dr.Item("emailname"), "\") + 1) & ".eml")
                                    counter += 1
                                Catch ex As Exception
                                    'can be caused by a file that has been moved/deleted since last check
                                    updatestatus3(ex.Message.ToString, "Forward Mail, Copying File")
                                End Try

                            End If
                        End If
                    Else
                        ' Local-only rule: same credential check and naming as the keep-local-copy
                        ' branch above.
                        If domainrow.Item("username") <> "" And domainrow.Item("userpassword") <> "" Then
                            'mailbox 
                            Try
                                updatestatus("Delivering Email #" & dr.Item("ID") & " To " & domainrow.Item("username") & " POP Mailbox")
                                System.IO.File.Copy(Application.StartupPath & "\tempmail2.eml", Application.StartupPath & "\boxes\" & domainrow.Item("username") & "\messages\" & Mid(dr.Item("emailname"), InStrRev(dr.Item("emailname"), "\") + 1) & ".eml")
                                counter += 1
                            Catch ex As Exception
                                'can be caused by a file that has been moved/deleted since last check
                                updatestatus3(ex.Message.ToString, "Forward Mail, Copying File")
                            End Try

                        End If
                    End If
                Next
            Loop

            ' counter totals successful copies over all addresses and matched rules.
            If counter > 0 Then
                Return True
            Else
                Return False
            End If


        Catch ex As Exception
            ' Copies made before the failure stay in place, but the caller still gets False.
            updatestatus3(ex.Message.ToString, "Extended Delivery Options Failed, Email ID#" & dr.Item("ID"))
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Opens the active delivered row's stored .eml through explorer, quoted so paths with spaces
    ''' survive.
    ''' </summary>
    Private Sub dpreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dpreview.Click
        Dim emailrow As DataRow
        Try
            If DeliveredList.Rows.Count > 0 Then
                ' Text that isn't numeric makes CDbl throw, and the empty handler turns that into
                ' a silent no-op, as with a missing file.
                If CDbl(DeliveredList.ActiveRow.Cells("ID").Text) > 0 Then
                    ' Find searches EmailStore on its primary key using the grid's ID text.
                    emailrow = Ds_Process1.EmailStore.Rows.Find(DeliveredList.ActiveRow.Cells("ID").Text)
                    If System.IO.File.Exists(emailrow("emailname") & ".eml") Then
                        Process.Start("explorer", Chr(34) & emailrow("emailname") & ".eml" & Chr(34))
                    End If
                End If

            End If


        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Returns a two-item stack, address pushed first and name on top, so the caller's first Pop
    ''' gives the name and the second the address. A domain-specific pair is used only when exactly
    ''' one matching rule across To and Cc has both fields set.
    ''' </summary>
    Private Function getfromname(ByVal server As DataRow, ByVal dr As DataRow) As Stack
        Dim stacker As Stack
        Dim stacker2 As Stack
        stacker = New Stack
        stacker2 = New Stack
        Dim domainrow As DataRow

        Dim tempitem As String
        Dim counter As Integer = 0

        ' No domain rules means the server's default sender straight away.
        If Ds_Process1.LocalDomains.Rows.Count = 0 Then
            stacker.Push(server.Item("fromemail"))
            stacker.Push(server.Item("fromname"))
            Return stacker
        End If


        Try
            ' The message is read from disk into MailMessage2 rather than taken from MailMessage;
            ' Bcc is not looked at.
            Me.MailMessage2.ImportFile(dr.Item("emailname") & ".eml")
            Dim toaddress = MailMessage2.To
            Dim ccaddress = MailMessage2.Cc

            toaddress = extractemails(toaddress)
            ccaddress = extractemails(ccaddress)
            Dim tempto() As String = Split(toaddress, ",")
            Dim tempcc() As String = Split(ccaddress, ",")

            For Each tempitem In tempto
                If Trim(tempitem).Length > 0 Then
                    stacker2.Push(stripemail(Trim(tempitem)))
                End If
            Next

            For Each tempitem In tempcc
                If Trim(tempitem).Length > 0 Then
                    stacker2.Push(stripemail(Trim(tempitem)))
                End If
            Next

            Do While stacker2.Count > 0
                tempitem = stacker2.Pop
                For Each domainrow In Ds_Process1.LocalDomains.Select("LocalDomains = '" & Replace(tempitem, "'", "''") & "'", "", DataViewRowState.CurrentRows)
                    ' Nulls become "" in the row so the Length checks below work on strings.
                    If IsDBNull(domainrow.Item("fromname")) Then
                        domainrow.Item("fromname") = ""
                    End If
                    If IsDBNull(domainrow.Item("fromemail")) Then
                        domainrow.Item("fromemail") = ""
                    End If
                    If domainrow.Item("fromname").length > 0 And domainrow.Item("fromemail").length > 0 Then
                        counter += 1
                        stacker.Push(domainrow.Item("fromemail"))
                        stacker.Push(domainrow.Item("fromname"))
                        ' A second match is enough to make the choice ambiguous, so the scan stops
                        ' there. For example, To matching rule A and Cc matching rule B gives
                        ' counter 2 and the server default.
                        If counter = 2 Then Exit Do
                    End If
                Next
            Loop

            ' Zero matches or two both discard whatever was pushed and fall back to the server's
            ' fromemail and fromname.
            If counter <> 1 Then
                stacker.Clear()
                stacker.Push(server.Item("fromemail"))
                stacker.Push(server.Item("fromname"))
            End If

            Return stacker

        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Extended Names Lookup")
            ' Pairs pushed before the failure are cleared so the caller always gets exactly the
            ' default pair.
            stacker.Clear()
            stacker.Push(server.Item("fromemail"))
            stacker.Push(server.Item("fromname"))
            Return stacker
        End Try

    End Function
    ''' <summary>
    ''' Requeues each selected delivered row by setting oktodeliver True and delivered False, then
    ''' saves.
    ''' </summary>
    Private Sub mnu_deliveragain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_deliveragain.Click
        If DeliveredList.Selected.Rows.Count = 0 Then Exit Sub
        Dim emailrow As DataRow
        For Each gridrow As UltraWinGrid.UltraGridRow In DeliveredList.Selected.Rows
            emailrow = Ds_Process1.EmailStore.Rows.Find(gridrow.Cells("ID").Text)
            emailrow.Item("oktodeliver") = True
            emailrow.Item("delivered") = False
        Next
        Try
            ' GetChanges(Modified) covers every table in the dataset, but only EmailStore's
            ' changes are accepted afterwards.
            da_emailstore.Update(Ds_Process1.GetChanges(DataRowState.Modified))
            Ds_Process1.EmailStore.AcceptChanges()
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Deliver Again")
        End Try

    End Sub
    ''' <summary>
    ''' Encrypts MailServers and LocalDomains passwords in place, saves each table, and mirrors the
    ''' encrypted value to boxes\&lt;user&gt;\passwd. Nothing here checks whether a value is already
    ''' encrypted, so every call encrypts the stored values once more.
    ''' </summary>
    Private Sub firsttimeencodepasswords()
        Dim dr As DataRow
        Try
            For Each dr In Ds_Process1.MailServers.Rows
                ' & "" makes a null password the empty string, which Encrypt keeps as it is.
                dr.Item("password") = crypto.CryptoUtil.Encrypt(dr.Item("password") & "")
                dr.Item("smtppassword") = crypto.CryptoUtil.Encrypt(dr.Item("smtppassword") & "")
                ' Only POP-delivery servers get a passwd file, under their UserName folder; write
                ' errors such as a missing folder are ignored.
                If dr.Item("deliverviapop") = True Then

                    Try
                        Dim sw As New System.IO.StreamWriter(Application.StartupPath & "\boxes\" & dr.Item("UserName") & "\passwd", False)
                        sw.Write(dr.Item("password"))
                        sw.Close()
                    Catch
                    End Try
                End If
            Next
        Catch
        End Try
        Try
            ' Saving and accepting MailServers first leaves the later LocalDomains GetChanges
            ' holding only that table's edits, unless this save fails and AcceptChanges is
            ' skipped.
            da_MailServers.Update(Ds_Process1.GetChanges(DataRowState.Modified), "MailServers")
            Ds_Process1.AcceptChanges()
        Catch
        End Try


        For Each dr In Ds_Process1.LocalDomains.Rows
            Try

                ' Because nulls are set to "" first, the Not IsDBNull test below always passes:
                ' every LocalDomains row is encrypted and gets a passwd write attempt, even one
                ' with an empty username.
                If IsDBNull(dr.Item("userpassword")) Then
                    dr.Item("Userpassword") = ""
                End If
                If IsDBNull(dr.Item("username")) Then
                    dr.Item("username") = ""
                End If
                If Not IsDBNull(dr.Item("userpassword")) Then
                    dr.Item("userpassword") = crypto.CryptoUtil.Encrypt(dr.Item("userpassword"))
                    Try
                        Dim sw As New System.IO.StreamWriter(Application.StartupPath & "\boxes\" & dr.Item("Username") & "\passwd", False)
                        sw.Write(dr.Item("userpassword"))
                        sw.Close()
                    Catch
                    End Try
                End If
            Catch
            End Try
        Next

        Try
            ' Failures here are ignored, leaving the encrypted values only in memory.
            da_localdomains.Update(Ds_Process1.GetChanges(DataRowState.Modified), "LocalDomains")
            Ds_Process1.AcceptChanges()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' For a blacklisted address, releases matching queued mail (waiting for a reply and
    ''' undelivered, or pending) by clearing the wait flags and marking it priority, deliverable and
    ''' spam. Nothing is saved here; the changes stay in the dataset.
    ''' </summary>
    Private Sub checkquesdelete(ByVal email As String)
        Dim dr As DataRow
        Try
            ' The first pass matches the sender address exactly.
            For Each dr In Ds_Process1.EmailStore.Select("((WaitingReply = True AND Delivered = False) or Pending = True) AND EmailEmail = '" & Replace(email, "'", "''") & "'")
                If Not dr.RowState = DataRowState.Deleted Then
                    updatestatus("Email Address Has Been Blacklisted " & dr.Item("emailfrom") & ". Removing from Email #" & dr.Item("ID") & " from Validation Queue.")
                    dr.Item("pending") = False
                    dr.Item("waitingreply") = False
                    dr.Item("Prioritydelivery") = True
                    dr.Item("oktodeliver") = True
                    dr.Item("detectedasspam") = True
                End If
            Next

            If email.StartsWith("@") Then
                For Each dr In Ds_Process1.EmailStore.Select("((WaitingReply = True AND Delivered = False) or Pending = True) AND EmailEmail Like '*" & Replace(email, "'", "''") & "'")
                    If Not dr.RowState = DataRowState.Deleted Then
                        updatestatus("Email Address Has Been Blacklisted " & dr.Item("emailfrom") & ". Removing from Email #" & dr.Item("ID") & " from Validation Queue.")
                        dr.Item("pending") = False
                        dr.Item("waitingreply") = False
                        dr.Item("Prioritydelivery") = True
                        dr.Item("oktodeliver") = True
                        dr.Item("detectedasspam") = True
                    End If
                Next

            End If

        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Error Cascading BlackList Delete")
        End Try

    End Sub

    ''' <summary>
    ''' Rows with OkToDeliver True get a maroon-to-red background and yellow text; the other rows
    ''' keep the grid's default appearance.
    ''' </summary>
    Private Sub DeliveredList_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles DeliveredList.InitializeRow
        If e.Row.Cells("OkToDeliver").Value = True Then
            e.Row.Appearance.BackColor = Color.Maroon
            e.Row.Appearance.BackColor2 = Color.Red
            e.Row.Appearance.ForeColor = Color.Yellow
        End If

    End Sub


#End Region

End Class
