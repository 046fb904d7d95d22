Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO
Imports System.Diagnostics
Imports System

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Private Sub Processmail()
        If Not setaccount() Then
            Return ' leave sub
        End If

        Dim emailrow, updaterow, row, deleterows(), rows() As DataRow
        Dim keyval As Long
        Dim MailExchange As String
        Dim result As DataRow
        Dim mxrecord As String

        'Clear SMTP Queue
        Try
            clearsmtpque()
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Clearing SMTP Queue")  '128
        End Try

        disablebuttons() ' prevents user from pressing any of the buttons on the main form

        updatenow = False
        'Check settings for this mail account - delivery receipt
        Try
            deliveryreceipt = GetSetting("BELVODEX", "Setupinformation", "DeliveryReceipt", False)
            'Get the details of this account

            result = Ds_Process1.MailServers.Rows.Find(account)

            'Get all emails that are marked as pending but not waiting reply and only get a subset
            'based on the account number being processed.
            rows = Ds_Process1.EmailStore.Select("Pending = True AND WaitingReply = False AND FromAccount=" & result("ID"), "", DataViewRowState.Unchanged)
            For Each emailrow In rows
                Try
                    If emailrow.RowState <> DataRowState.Deleted Then
                        'Verify email meets conditions to be processed
                        If emailrow("Pending") = True And emailrow("WaitingReply") = False Then
                            updatestatus("Checking " & emailrow("emailfrom") & " " & emailrow("emailsubject")) '130
                            Select Case checkstamp(emailrow("emailname")) ' verify if this is a reply regarding an earlier send
                                Case 1
                                    '1 = Stamp existed and verified.
                                    Try
                                        removefromlist(emailrow, "M") 'remove from list so all attributes can be assigned an emailid.
                                        updatestatus("Stamp Existed & Verified - Deleting Reply from " & emailrow("emailfrom"))
                                        Try
                                            If File.Exists(emailrow("emailname") & ".eml") Then Kill(emailrow("emailname") & ".eml")
                                        Catch ex As Exception
                                            updatestatus3(ex.Message.ToString, "Process Mail") '145
                                        End Try
                                        emailrow.Delete()
                                        updaterow = Ds_Process1.EmailStore.Rows.Find(emailid)
                                        If Not updaterow("delivered") Then
                                            'put email in priority que to be delivered.
                                            updaterow("pending") = False
                                            updaterow("waitingreply") = False
                                            updaterow("Prioritydelivery") = True ' move to delivery que even if user has paused delivery
                                            updaterow("oktodeliver") = True
                                            updatestatus("Delivering Email " & updaterow("ID") & " from " & updaterow("emailfrom") & " about " & updaterow("emailsubject"))
                                            If deliveryreceipt = True Then
                                                senddeliveryreceipt(result, updaterow)
                                            End If
                                        End If
                                        'determine if from address has been validated
                                        If checkwhitelist(updaterow("emailemail"), True) = False Then
                                            addtowhitelist(updaterow("emailemail"))
                                        End If
                                        'Delete affected send reply
                                        removefromlist(updaterow, "M")
                                    Catch ex As Exception
                                        updatestatus3(ex.Message.ToString, "Process Mail Case 1") '196
                                    End Try
                                Case 2 'Stamp existed and received from different email address
                                    '2 = Stamp existed and received from different email address
                                    Try
                                        removefromlist(emailrow, "M") 'remove from list so all attributes can be assigned an emailid.
                                        updatestatus("Stamp Existed & Different Sender - Deleting Reply from " & emailrow("emailfrom"))
                                        Try
                                            If File.Exists(emailrow("emailname") & ".eml") Then Kill(emailrow("emailname") & ".eml")
                                        Catch ex As Exception
                                            updatestatus3(ex.Message.ToString, "Process Mail - Case 2") '145
                                        End Try
                                        'Delete affected reply
                                        emailrow.Delete()
                                        'Modify original
                                        updaterow = Ds_Process1.EmailStore.Rows.Find(emailid)
                                        'Determine if email is new or modified
                                        If Not updaterow("delivered") Then
                                            updaterow("pending") = False
                                            updaterow("waitingreply") = False
                                            updaterow("Prioritydelivery") = False
                                            updaterow("oktodeliver") = True
                                            updaterow("detectedasspam") = True
                                            removefromlist(updaterow, "M")
                                        End If
                                        If checkblacklist(updaterow("emailemail")) = False Then
                                            addtoblacklist(updaterow("emailemail"))
                                        End If
                                    Catch ex As Exception
                                        updatestatus3(ex.Message.ToString, "Process Mail - Case 2") '206
                                    End Try
                                    'Case 3 - This case number is deprecated for some logic and check stamp options are now in 
                                    ' case 3, case 4 and case 5.
                                Case 4
                                    'used only when a stamp matches a sent email but no original email can be found.
                                    Try
                                        If checkstamp2(emailrow("emailname")) = 2 Then
                                            updatestatus("Stamp Existed but Different ID and No Original Email Found.  Incoming (BELVODEX) User Request " & emailrow("emailfrom"))
                                            emailrow("oktodeliver") = True
                                            emailrow("pending") = False
                                            emailrow("prioritydelivery") = True
                                            removefromlist(emailrow, "M")
                                        Else
                                            removefromlist(emailrow, "M") 'remove from list so all attributes can be assigned an emailid.
                                            updatestatus("Stamp Existed but no original email found - Deleting Reply from " & emailrow("emailfrom"))
                                            Try
                                                If File.Exists(emailrow("emailname") & ".eml") Then Kill(emailrow("emailname") & ".eml")
                                            Catch ex As Exception
                                                updatestatus3(ex.Message.ToString, "Process Mail - No Original Stamp") '145
                                            End Try
                                            emailrow.Delete()
                                        End If
                                    Catch ex As Exception
                                        updatestatus3(ex.Message.ToString, "Process Mail - Case 4") '230 No Original Stamp
                                    End Try
                                Case 5
                                    'User Request From Friend Site Deliver Immedietly
                                    If Not emailrow("delivered") Then 'check to see if this email has been delivered.  We do not 
                                        ' want to send from friends site multiple times to the same user.  Doing so would overwhelm 
                                        ' the friend's server.
                                        emailrow("oktodeliver") = True
                                        emailrow("pending") = False
                                        emailrow("prioritydelivery") = True ' move to delivery que even if user has paused delivery
                                        'check to see if email from should be added to whitelist
                                        If checkwhitelist(emailrow("emailemail")) = False Then
                                            addtowhitelist(emailrow("emailemail"))
                                        End If
                                        If deliveryreceipt = True Then
                                            senddeliveryreceipt(result, emailrow)
                                        End If
                                        updatestatus("Email from " & emailrow("emailfrom") & " Accepted Because White List Keyword Found In Email.")
                                    End If
                                Case Else
                                    'Brand New Incoming Email (0 = Stamp Doesn't Exist)
                                    'NEW EMAIL
                                    Try
                                        updatestatus("New Incoming Email Detected")
                                        If IsDBNull(emailrow("EmailSubject")) Then emailrow("EmailSubject") = "No Subject"
                                        If checkwhitelist(emailrow("emailemail"), True) = True Or emailrow("Emailsubject") = "(BELVODEX) Registration" Or _
                                            emailrow("Emailsubject") = "RE : (BELVODEX) Registration" Then
                                            updatestatus(emailrow("emailfrom") & " validated On WhiteList Email Sent To Delivery Que.")
                                            emailrow("oktodeliver") = True
                                            emailrow("pending") = False
                                            emailrow("prioritydelivery") = True ' move to delivery que even if user has paused delivery
                                            If deliveryreceipt = True Then
                                                senddeliveryreceipt(result, emailrow)
                                            End If
                                            removefromlist(emailrow, "M")
                                        Else
                                            If checkwhitelist(emailrow("emailsubject"), True) = True Then ' add in check for whitelist subject keywords
                                                updatestatus(emailrow("emailfrom") & " was validated due to subject " & emailrow("emailsubject") & " being on whitelist.")
                                                emailrow("oktodeliver") = True
                                                emailrow("pending") = False
                                                emailrow("prioritydelivery") = True ' move to delivery que even if user has paused delivery
                                                If deliveryreceipt = True Then
                                                    senddeliveryreceipt(result, emailrow)
                                                End If
                                                removefromlist(emailrow, "M")
                                            Else
                                                If IsDBNull(emailrow("emailemail")) Then ' if no email address attached then send to spam.  Email has no return address.
                                                    updatestatus(emailrow("emailfrom") & " has no valid return address and has been sent to spam.")
                                                    emailrow("detectedasspam") = True
                                                    emailrow("pending") = False
                                                    emailrow("oktodeliver") = True
                                                    removefromlist(emailrow, "M")
                                                Else
                                                    If checkblacklist(emailrow("emailsubject"), True) = True Then ' check for blacklist subject keywords
                                                        updatestatus(emailrow("emailsubject") & " was on black list, email sent to spam.")
                                                        emailrow("detectedasspam") = True
                                                        emailrow("pending") = False
                                                        emailrow("oktodeliver") = True
                                                        removefromlist(emailrow, "M")
                                                    Else
                                                        If checkblacklist(emailrow("emailemail"), True) = True Then
                                                            'yes
                                                            updatestatus(emailrow("emailfrom") & " is On BlackList Email Sent To Spam.")
                                                            emailrow("detectedasspam") = True
                                                            emailrow("pending") = False
                                                            emailrow("oktodeliver") = True
                                                            removefromlist(emailrow, "M")
                                                        End If ' blacklist
                                                    End If ' subject line blacklist
                                                End If 'end emailemail not dbnull (on whitelist)
                                            End If 'end whitelist subject
                                        End If ' end whitelist keywords
                                    Catch ex As Exception
                                        updatestatus("Process Mail - Case Else") '224
                                        updatestatus3(ex.Message.ToString, "Process Mail - Case Else")
                                    End Try
                            End Select
                        End If
                    End If
                Catch ex As Exception
                    updatestatus3(ex.Message.ToString, "Process Mail - Section 1") '255
                End Try

                Try
                    SmtpClient.Reset()
                    SmtpClient.Blocking = False

                    'prepare and send the validation request
                    If emailrow.RowState <> DataRowState.Deleted And connectionlive() Then
                        If emailrow("Pending") = True And emailrow("WaitingReply") = False Then
                            MailMessage.Reset()
                            MailMessage.To = emailrow("emailfrom")
                            MailMessage.Subject = "RE : " & emailrow("emailsubject") & " (!STAMP:" & emailrow("emailstamp") & "|)"
                            'GET FROM NAME
                            Dim theseparams As New Stack
                            Dim mystring, fromname As String

                            theseparams = getfromname(result, emailrow)
                            fromname = theseparams.Pop
                            mystring = theseparams.Pop

                            MailMessage.From = """" & fromname & """" & " <" & mystring & ">"
                            MailMessage.Text = vbCrLf & translatemessage(general.msg_validationrequest, emailrow, fromname, mystring) & vbCrLf + vbCrLf + vbCrLf + vbCrLf + vbCrLf + vbCrLf + vbCrLf + vbCrLf + vbCrLf + vbCrLf + vbCrLf + " (!STAMP:" & emailrow("emailstamp") & "|)" & " (!ID:" & uniqueid & "|)"
                            Try
                                If File.Exists(Application.StartupPath & "\" & "tempmail" & ".eml") Then
                                    Kill(Application.StartupPath & "\" & "tempmail" & ".eml")
                                End If
                            Catch ex As Exception
                                updatestatus3(ex.Message.ToString, "Process Mail - Validation Requset Prep") '352
                            End Try
                            MailMessage.ExportFile(Application.StartupPath & "\" & "tempmail" & ".eml")
                            MailExchange = MailMessage.To
                            MailExchange = MailExchange.Remove(0, InStr(MailExchange, "@")) 'action
                            MailExchange = strip(MailExchange) 'action add

                            'do not look up mx record if a relay server is being used or an from name is not an email 
                            'address.
                            '100 add smtp relay
                            If Not result("smtphttpmail") Then
                                If general.relaysend Then
                                    If IsDBNull(result("SMTPMailServer")) Then
                                        MailExchange = result("SMTPDeliveryServer")
                                    Else
                                        MailExchange = result("SMTPMailServer")
                                    End If
                                    If IsDBNull(result("SMTPPortNumber")) Then
                                        SmtpClient.RemotePort = result("SMTPDeliveryPortNumber")
                                    Else
                                        SmtpClient.RemotePort = result("SMTPPortNumber")
                                    End If
                                Else
                                    'lookup mx record
                                    Try
                                        DNSClient.HostName = MailExchange
                                        mxrecord = DNSClient.MailExchange
                                    Catch ex As Exception
                                        updatestatus3(ex.Message.ToString, "Process Mail - DNS Lookup") '239
                                        mxrecord = ""
                                        Err.Clear()
                                    End Try
                                    If mxrecord <> "" Then
                                        MailExchange = mxrecord
                                        SmtpClient.RemotePort = 25
                                    Else
                                        'use backup delivery server entered under service provider.
                                        If IsDBNull(result("SMTPMailServer")) Then
                                            MailExchange = result("SMTPDeliveryServer")
                                        Else
                                            MailExchange = result("SMTPMailServer")
                                        End If
                                        If IsDBNull(result("SMTPPortNumber")) Then
                                            SmtpClient.RemotePort = result("SMTPDeliveryPortNumber")
                                        Else
                                            SmtpClient.RemotePort = result("SMTPPortNumber")
                                        End If
                                    End If
                                End If
                            End If
                            ' end of relay server lookup of port # and ip

                            ' send email via smtp
                            If Not result("smtphttpmail") Then
                                SmtpClient.HostName = MailExchange
                                updatestatus("Connecting SMTP " & MailExchange & " for email " & emailrow("ID") & " to " & emailrow("emailfrom"))  '310

                                SmtpClient.Blocking = True
                                If result("SMTPAuth") Then
                                    SmtpClient.UserName = result("SMTPUserName")
                                    SmtpClient.Password = crypto.CryptoUtil.Decrypt(result("SMTPPassword"))
                                    SmtpClient.Extended = True
                                End If
                                SmtpClient.Connect()
                                updatestatus("Sending (BELVODEX) Reply Request For " & emailrow("ID") & " to : " & emailrow("emailfrom"))
                                If Not IsDBNull(emailrow("emailemail")) Then
                                    keyval = SmtpClient.SendMessage("""" & fromname & """" & " <" & mystring & ">", emailrow("emailemail"), Application.StartupPath & "\" & "tempmail" & ".eml")
                                Else
                                    keyval = 1
                                    updatestatus("No Reply Email To Send Request Back To " & emailrow("ID"))
                                End If

                            Else
                                sendmailviahttp(result("smtpusername"), mystring, fromname, emailrow("emailemail"), MailMessage.Subject, crypto.CryptoUtil.Decrypt(result("smtppassword")), MailMessage.Text)
                                keyval = 0
                            End If
                            If Not result("smtphttpmail") Then
                                SmtpClient.Disconnect()
                                SmtpClient.Reset()
                                updatestatus("Disconnecting SMTP")
                            End If
                            If keyval = 0 Then
                                'Email was delivered.  Add email to wait for reply que
                                emailrow("WaitingReply") = True
                                removefromlist(emailrow, "M")
                                addtolist(emailrow, "M")
                            Else
                                If connectionlive() Then
                                    updatestatus("Unable To Send Reply Error " & keyval & " probable SPAM. (" & SmtpClient.ResultString & ")") '353 added connectionlive()
                                    emailrow("pending") = False
                                    'Email was probably identified as spammer mark as detected spam
                                    emailrow("detectedasspam") = True
                                    emailrow("pending") = False
                                    emailrow("oktodeliver") = True
                                    emailrow("errorcode") = keyval
                                    removefromlist(emailrow, "M")
                                    'Add email to black list
                                    If checkblacklist(emailrow("emailemail")) = False Then
                                        addtoblacklist(emailrow("emailemail"))
                                    End If
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                    updatestatus3(ex.ToString, "Process Mail - Outside Validation Request") ' 262
                    SmtpClient.Reset()
                End Try
            Next emailrow
            Try
                If Not Ds_Process1.GetChanges(DataRowState.Modified Or DataRowState.Deleted) Is Nothing Then  'Modified or deleted
                    Try
                        da_emailstore.Update(Ds_Process1.GetChanges(DataRowState.Modified Or DataRowState.Deleted), "EmailStore")
                        Ds_Process1.EmailStore.AcceptChanges()
                    Catch ex As Exception
                        updatestatus3(ex.Message.ToString, "Updating Email Store") '373
                        '60 added error checking routine
                        deleterows = Ds_Process1.EmailStore.GetErrors()
                        For Each row In deleterows
                            updatestatus3(row.RowError.ToString, "Add Email2b")
                        Next row
                    End Try
                End If
            Catch ex As Exception
                updatestatus3(ex.Message.ToString, "Process Mail Update EmailStore - Modified / Deleted") '395
            End Try

        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Process Mail - Overall Trap") '379
        End Try 'delivery status try at begining of routine
        updatenow = True
        checkexpires()
        enablebuttons()
        updatestatus("Processing Mail Completed")
    End Sub

End Class
