' Pulls the current account's mail from its POP server into the EmailStore table and into a folder
' named after the host, holding one .eml file per message. retrievemail logs in and walks the
' messages by number. Each message is stored to tempmail.eml, read for its subject, sender and
' recipient, and added as a pending row. The file is then copied under a timestamped name and the
' message is deleted on the server. With deleteonpop set, only the header is read first, and a
' blacklisted sender's message is deleted without being downloaded. The account's counters are
' saved at the end.
Imports crypto.cryptoutil
Imports System.data.oledb
Imports System.Drawing.Color


Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region


#Region " Retrieve Mail "

  Public Function strip(ByVal tostrip As String) As String

    tostrip = tostrip.Replace("<", "")
    tostrip = tostrip.Replace(">", "")

    If InStr(tostrip, " ") > 0 Then
      tostrip = Mid(tostrip, 1, InStr(tostrip, " ") - 1)

    End If

    Return tostrip

  End Function


	''' <summary>
	''' Runs start to finish for the account that setaccount chooses, disabling the buttons for the
	''' duration. The "Retrieving Mail Completed" status is shown after a normal run and after a
	''' caught exception, but not after a failed login.
	''' </summary>
	Private Sub retrievemail()


      If setaccount() = False Then
          Exit Sub
      End If

      disablebuttons()

      Try

          ' Looks up the account by the primary key of MailServers; a missing row fails at the
          ' next line and lands in the outer handler.
          Dim accountrow As DataRow = Ds_Process1.MailServers.Rows.Find(account)

          ' SMTP-only accounts skip fetching entirely, but still reach the counter save below.
          If Not accountrow("smtpserveronlyaccount") Then


              updatestatus("Checking Mail Box On Account : " & accountrow("popmailserver"))

              ' HTTP-mail accounts are handed to retrievemailviahttp, and none of the POP steps
              ' run for them.
              If accountrow("httpmail") = True Then
                  retrievemailviahttp()
              Else

              With PopClient
                  .HostName = CStr(accountrow("popmailserver"))
                  .Username = CStr(accountrow("username"))
                  .Password = crypto.CryptoUtil.Decrypt(CStr(accountrow("password")))
                  .RemotePort = accountrow("popportnumber")
                  .Binary = True
                  .Blocking = True
              End With

              Dim m_NumberOfMessages As Long, m_SelectedMsg As Long

              Dim m_Response As Long

              m_Response = PopClient.Connect()

              ' A positive result is a failure. Code 26725 gets the username/password text and a
              ' message box; any other code is logged with its number and ResultString. The run
              ' then ends without saving the counters.
              If m_Response > 0 Then
                Select Case m_Response
                    Case 26725
                        updatestatus("Unable To Authenticate With Pop Server, Probably Invalid Username / Password " & accountrow("PopMailServer"))
                        MsgBox("Unable To Authenticate With Pop Server, Probable Invalid Username / Passowrd " & accountrow("popmailserver"), MsgBoxStyle.Exclamation, "Notice ...")
                    Case Else
                        updatestatus("Error Occured Logging Into Server " & accountrow("Popmailserver") & " Error Number " & m_Response & " - " & PopClient.ResultString)
                End Select
                enablebuttons()
                Exit Sub
              End If

              m_NumberOfMessages = PopClient.MessageCount

              updatestatus("Messages : " & PopClient.MessageCount & " to be retrieved from " & accountrow("popmailserver"))

              ' Messages are numbered from 1 to MessageCount, and each number is deleted at the
              ' end of its own pass, so the server's count is read only once.
              For m_SelectedMsg = 1 To m_NumberOfMessages

                  updatestatus("Retrieving Message " & m_SelectedMsg & " of " & m_NumberOfMessages)

                  ' The row is only created here; it joins the table further down, once the
                  ' message has been stored and read.
                  Dim emailrow As DataRow = Ds_Process1.EmailStore.NewRow

                  Try
                      ' Clears the previous message's temp file. If that fails, the error is
                      ' logged and the loop goes on.
                      If System.IO.File.Exists(Application.StartupPath & "\tempmail.eml") Then
                          Kill(Application.StartupPath & "\tempmail.eml")
                      End If
                  Catch FinalException As Exception
                      updatestatus3(FinalException.Message.ToString, "Retrieve Mail - Delete Temp File")
                  End Try

                  Dim processecurrenttmessage As Boolean = True

                  Dim checkblack As String = ""

                  ' With deleteonpop set, the header is read in chunks of 100 until an empty chunk
                  ' comes back. The From address is checked against the lists: whitelist first, so
                  ' a sender on both lists is still fetched, and a blacklist hit skips the
                  ' download.
                  If general.deleteonpop Then
                      Dim fullheader As String = ""
                      Dim emailheader As String = ""
                      PopClient.GetHeader(m_SelectedMsg)
                      PopClient.RecvLen = 100
                      emailheader = ""
                      emailheader = PopClient.RecvData
                      While emailheader.Length > 0
                          fullheader &= emailheader
                          PopClient.RecvLen = 100
                          emailheader = PopClient.RecvData
                      End While
                      checkblack = getline("from:", fullheader)
                      checkblack = stripemail(checkblack)
                      If checkblack.Length > 0 Then
                          If checkwhitelist(checkblack) Then
                              processecurrenttmessage = True
                          ElseIf checkblacklist(checkblack, True) Then
                              processecurrenttmessage = False
                          End If
                      End If
                  End If


                  If processecurrenttmessage Then

                      ' The whole message is written to disk; its file length becomes emailsize.
                      PopClient.StoreMessage(m_SelectedMsg, Application.StartupPath & "\tempmail.eml")

                      Try
                          emailrow("emailsize") = FileLen(Application.StartupPath & "\tempmail.eml")
                      Catch
                          MsgBox("Unable To Read tempmail.eml, Please ensure if you are running virus software you exclude the (BELVODEX) folder from real time protection as it inteferes with mail processing.", MsgBoxStyle.Exclamation, "Notice ...")
                          enablebuttons()
                          ' Leaves the whole run. This message and the later ones stay on the
                          ' server, because DeleteMessage is never reached; Disconnect commits the
                          ' deletions of the messages stored before it.
                          PopClient.Disconnect()
                          Exit Sub
                      End Try

                      Dim eml As String
                      Try
                          ' Read with code page 1252, so any byte value becomes a character and
                          ' getline can search the raw text for the From and To lines.
                          Dim re As New System.IO.StreamReader(Application.StartupPath & "\tempmail.eml", System.Text.Encoding.GetEncoding(1252))
                          eml = re.ReadToEnd()
                          re.Close()
                      Catch FinalException As Exception
                          MsgBox("Unable To Read tempmail.eml, Please ensure if you are running virus software you exclude the (BELVODEX) folder from real time protection as it inteferes with mail processing.", MsgBoxStyle.Exclamation, "Notice ...")
                          enablebuttons()
                          PopClient.Disconnect()
                          Exit Sub
                      End Try

                      ' Reset clears the previous message's data before the import; the subject is
                      ' taken from this parsed copy.
                      MailMessage2.Reset()
                      MailMessage2.ImportFile(Application.StartupPath & "\tempmail.eml")

                      ' Subject, sender and recipient are each cut to 255 characters, but
                      ' emailemail is stored as stripemail returns it.
                      emailrow("emailsubject") = Strings.Left(MailMessage2.Subject, 255)

                      emailrow("emailemail") = stripemail(getline("FROM:", eml))
                      emailrow("emailfrom") = Strings.Left(getline("FROM:", eml), 255)
                      emailrow("emailto") = Strings.Left(getline("TO:", eml), 255)
                      emailrow("fromaccount") = accountrow("ID")

                      emailrow("emaildatereceived") = Now

                      emailrow("pending") = True
                      emailrow("waitingreply") = False
                      emailrow("delivered") = False
                      emailrow("oktodeliver") = False
                      emailrow("detectedasspam") = False

                      ' Null counters are set to 0 first, so the += below has a number to add to.
                      If IsDBNull(accountrow("emailsretrieved")) Then
                          accountrow("emailsretrieved") = 0
                      End If

                      If IsDBNull(accountrow("emailskbreceived")) Then
                          accountrow("emailskbreceived") = 0
                      End If

                      accountrow("emailsretrieved") += 1

                      Try
                          ' A failure to create the folder is ignored here; it shows up later when
                          ' the copy fails.
                          If Not IO.Directory.Exists(Application.StartupPath & "\" & PopClient.HostName) Then
                              MkDir(Application.StartupPath & "\" & PopClient.HostName)
                          End If
                      Catch

                      End Try

                      Dim datestamp As String

                      ' A 12-digit stamp (two-digit year through seconds). Together with the row's
                      ' ID, it gives the file a unique name.
                      datestamp = Format(Now, "yyMMddHHmmss")

                      ' emailname holds the path without the extension; the file saved below is
                      ' this path plus ".eml".
                      emailrow("emailname") = Application.StartupPath & "\" & PopClient.HostName & "\" & datestamp & "_" & emailrow("ID")
                      emailrow("emailstamp") = datestamp & ":" & emailrow("ID")


                      Ds_Process1.EmailStore.Rows.Add(emailrow)

                      ' Only the newly added rows are sent to the database, one message at a time,
                      ' so rows already stored survive if a later message fails.
                      da_emailstore.Update(Ds_Process1.GetChanges(DataRowState.Added), "EmailStore")

                      Call addtolist(emailrow, "M")

                      Try
                          Try
                              ' A leftover file of the same name is removed first, so File.Copy,
                              ' which will not overwrite, can succeed.
                              If System.IO.File.Exists(Application.StartupPath & "\" & PopClient.HostName & "\" & datestamp & "_" & emailrow("ID") & ".eml") Then
                                  Kill(Application.StartupPath & "\" & PopClient.HostName & "\" & datestamp & "_" & emailrow("ID") & ".eml")
                              End If
                          Catch FinalException As Exception
                              updatestatus3(FinalException.Message.ToString, "Error Killing Old Redundent File")
                          End Try
                          System.IO.File.Copy(Application.StartupPath & "\tempmail.eml", Application.StartupPath & "\" & PopClient.HostName & "\" & datestamp & "_" & emailrow("ID") & ".eml")
                      Catch FinalException As Exception
                          updatestatus3(FinalException.Message.ToString, "Error Copying Temp File")
                      End Try

                      ' If the copy failed, this throws, and the outer handler ends the run (after
                      ' disconnecting, so the messages stored before it are deleted on the server).
                      accountrow("emailskbreceived") += FileLen(Application.StartupPath & "\" & PopClient.HostName & "\" & datestamp & "_" & emailrow("ID") & ".eml")

                      ' Marks the row as saved, so the next GetChanges(Added) does not send it
                      ' again; other pending edits stay for their own save.
                      emailrow.AcceptChanges()

                      updatestatus("Deleting Message " & m_SelectedMsg & " from " & accountrow("popmailserver"))
                  Else
                      updatestatus("Deleting Message Directly On POP Server, sender " & checkblack & " is on the blacklist.")
                  End If

                  ' Runs for stored and blacklisted messages alike; a message that fails earlier
                  ' leaves the loop before this point and stays on the server.
                  PopClient.DeleteMessage(m_SelectedMsg)

              Next m_SelectedMsg
              PopClient.Disconnect()
              End If

              ' Saves the changed account counters, and those of any other modified rows the
              ' adapter can map to MailServers. It then accepts the changes so the same edits are
              ' not sent again.
              If Ds_Process1.GetChanges(DataRowState.Modified) IsNot Nothing Then
                da_MailServers.Update(Ds_Process1.GetChanges(DataRowState.Modified), "MailServers")
                Ds_Process1.MailServers.AcceptChanges()
              End If
          End If
      Catch FinalException As Exception
          ' Any unexpected error ends the loop; the disconnect still commits the deletions already
          ' requested.
          updatestatus3(FinalException.Message.ToString, "Retrieve Mail - Main Loop")
          PopClient.Disconnect()
      End Try

      enablebuttons()

      updatestatus("Retrieving Mail Completed")


	End Sub
#End Region

End Class
