' Handles the tray and context-menu commands that drive the mail cycle (retrieve, process,
' deliver, start, stop), hides the window to the tray instead of closing it, and requires
' checkpassword before it is shown again. After the setup dialog closes, it reloads the setup and
' local-domain tables, the message templates and the registry settings into shared fields that the
' rest of the form reads. Address helpers pull addresses out of header text and keep only those
' whose domain or full address is in LocalDomains. A housekeeping routine runs once a day: it
' moves stale waiting mail to spam, purges old spam and delivered rows and their .eml files, drops
' idle blacklist entries, and saves the changes through the data adapters. Failures along the way
' go to updatestatus3.
Imports System.Text
Imports System.Data.OleDb
Imports System.Web.Mail
Imports System.IO
Imports Dart.PowerTCP.Sockets

Partial Public Class Main
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Appends a line of the form "timestamp - wherefrom : newstatus" to errorlog.txt in the
    ''' startup folder, but only when logerrors is set. Any exception is swallowed, so callers
    ''' inside Catch blocks can log without a second failure.
    ''' </summary>
    Public Sub updatestatus3(ByVal newstatus As String, ByVal wherefrom As String)
        Dim myfile As FileStream
        If logerrors Then
            Try
                myfile = New FileStream(Application.StartupPath & "\errorlog.txt", FileMode.Append)
                newstatus = Now & " - " & wherefrom & " : " & newstatus & vbNewLine
                ' With nolog set, the file is still opened (and created if absent) and then
                ' closed, but nothing is written.
                If nolog = False Then
                    ' The text is encoded as ASCII, one byte per character, so the byte count
                    ' equals newstatus.Length.
                    myfile.Write(Encoding.ASCII.GetBytes(newstatus), 0, newstatus.Length)
                End If
                myfile.Close()
            Catch ex As Exception
            End Try
        End If
    End Sub


    Private Sub MenuItem1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        retrievemail()
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Processmail()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        DeliverMail()
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Start()
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        StopBtn()
    End Sub

    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        showpop()
    End Sub

    ''' <summary>
    ''' Hides the main window and enables MenuItem18, the menu entry that shows it again.
    ''' </summary>
    Private Sub mnu_hide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MenuItem18.Enabled = True
        Me.Hide()

    End Sub

    ''' <summary>
    ''' The window comes back only when checkpassword returns True. MenuItem18 stays disabled while
    ''' the window is visible.
    ''' </summary>
    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        If checkpassword() Then

            Me.Show()
            MenuItem18.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Opens the setup dialog, then rebuilds every piece of state that setup can change: the
    ''' tables, the connection, the message templates, the ID seed and the registry-backed flags.
    ''' </summary>
    Private Sub mnu_setup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm_setup As New SetupInformation
        ' The session is stopped before setup opens. It restarts at the Start call further down
        ' only if AutoStartBelvodex is set and forceprocessnow is not.
        StopBtn()
        frm_setup.ShowDialog()
        frm_setup.Dispose()

        ' Layout is suspended here and resumed at the end of the method, so the form redraws once
        ' after all the reloads.
        SuspendLayout()

        ' Each table is cleared before Fill, so it holds only what the database now contains
        ' instead of old rows mixed with reloaded ones.
        Ds_Process1.SetupInformation.Clear()
        da_SetupInformation.Fill(Ds_Process1, "SetupInformation")
        Ds_Process1.LocalDomains.Clear()
        da_localdomains.Fill(Ds_Process1, "LocalDomains")

        buildserverlist()

        ' The connection string is read again in case setup changed the data source. The shared
        ' oledbconnection field points at the same connection object.
        OleDbConnection1.ConnectionString = general.getsource()
        oledbconnection = OleDbConnection1


        Me.Text = "(BELVODEX) Central Control Console (V" + Application.ProductVersion + ")"

        ' The AccountWizardRun registry flag defaults to False, so the first pass through here
        ' sets it and offers the wizard.
        If CBool(GetSetting("BELVODEX", "SetupInformation", "AccountWizardRun", CStr(False))) = False Then
            SaveSetting("BELVODEX", "SetupInformation", "AccountWizardRun", CStr(True))     'Only offer the account wizard on the first run.
            If MsgBox("It Appears This Is The First Time You Have Run (BELVODEX), Would You Like The Account Wizard To Walk You Through Adding A New Account ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm ...") = MsgBoxResult.Yes Then
                addnewaccount()
            End If
        End If

        ' The server list is built again because the wizard may have just added an account.
        buildserverlist()

        Dim strg As TextReader
        Dim holdstring As String
        Try
            strg = File.OpenText(Application.StartupPath & "\validationrequest.txt")
            holdstring = strg.ReadToEnd()
            strg.Close()
        Catch
            MsgBox("Error Unable To Find Validation Request Message.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Notice ...")
        End Try
        msg_validationrequest = holdstring

        ' If deliveryreceipt.txt cannot be read, the receipt text becomes an empty string after
        ' the warning.
        Try
            strg = File.OpenText(Application.StartupPath & "\deliveryreceipt.txt")
            holdstring = strg.ReadToEnd()
            strg.Close()
        Catch
            MsgBox("Error Unable To Find Delivery Receipt Message.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Notice ...")
            holdstring = ""
        End Try
        msg_deliveryreceipt = holdstring

        If registered = False Then
            ' The "(BELVODEX)" marker check keeps the footer from being added when the message
            ' text already names the product.
            If InStr(msg_validationrequest, "(BELVODEX)") = 0 Then
                msg_validationrequest = msg_validationrequest & vbNewLine + vbNewLine + "---" + vbNewLine + "This Email is Being Validated by the Free Version Of (BELVODEX), a spam control system, see http://www.mailfilter.example/product.htm for details."
            End If

            If InStr(msg_deliveryreceipt, "(BELVODEX)") = 0 Then
                msg_deliveryreceipt = msg_deliveryreceipt & vbNewLine + vbNewLine + "---" + vbNewLine + "Your Email has been successfully processed and delivered by the Free Version Of (BELVODEX), a spam control system, see http://www.mailfilter.example/product.htm for details."
            End If
        End If
        ' The ID seed continues from the ID of the last row in EmailStore. For example, if that
        ' row has ID 41, the next new row gets 42. An empty table starts at 1.
        If Ds_Process1.EmailStore.Rows.Count > 0 Then
            Ds_Process1.EmailStore.IDColumn.AutoIncrementSeed = Ds_Process1.EmailStore.Rows(Ds_Process1.EmailStore.Count - 1)("ID") + 1
        Else
            Ds_Process1.EmailStore.IDColumn.AutoIncrementSeed = 1
        End If

        Ds_Process1.EmailStore.IDColumn.AutoIncrementStep = 1
        Ds_Process1.EmailStore.IDColumn.AutoIncrement = True

        ' The Start call below depends on forceprocessnow, so forceprocessnow has to be read
        ' before that check.
        forceprocessnow = CBool(GetSetting("BELVODEX", "SetupInformation", "ForceProcessNow", CStr(False)))
        deleteonpop = CBool(GetSetting("BELVODEX", "SetupInformation", "POPDelete", CStr(False)))


        If CBool(GetSetting("BELVODEX", "Setupinformation", "AutoStartBelvodex", CStr(False))) And Not forceprocessnow Then
            Start()         'Auto start session.
        End If


        ' These fields are refreshed after Start has already been called above. Start therefore
        ' runs while they still hold their values from before the dialog.
        logerrors = CBool(GetSetting("BELVODEX", "SetupInformation", "LogErrors", CStr(False)))

        relaysend = CBool(GetSetting("BELVODEX", "SetupInformation", "RelaySend", CStr(False)))
        keyword = GetSetting("BELVODEX", "SetupInformation", "KeyWord", "")
        nolog = CBool(GetSetting("BELVODEX", "SetupInformation", "NOLOG", CStr(False)))
        nosmtplog = CBool(GetSetting("BELVODEX", "SetupInformation", "NOSMTPLOG", CStr(False)))
        ' The defaults apply when a key is missing: 7 days in the waiting pool, and 100 days each
        ' for the delivered list, the spam list and blacklist entries.
        validatequedelay = CLng(GetSetting("BELVODEX", "SetupInformation", "ValidationQueLength", CStr(7)))
        deliverylistclear = CLng(GetSetting("BELVODEX", "SetupInformation", "DeliveredQueLength", CStr(100)))
        spamlistclear = CLng(GetSetting("BELVODEX", "SetupInformation", "SpamQueLength", CStr(100)))
        blacklistdays = CLng(GetSetting("BELVODEX", "SetupInformation", "BlackListDays", CStr(100)))
        pingserver = GetSetting("BELVODEX", "SetupInformation", "PingServer", "")
        connectiontest = CBool(GetSetting("BELVODEX", "SetupInformation", "ConnectionTest", CStr(False)))

        ResumeLayout()

    End Sub


    Public Function extractemails(ByVal emailstring As String) As String
        Dim atpos As Long
        Dim startpoint As Long
        Dim holdstring As String
        Dim finalstring As String
        startpoint = 1
        finalstring = ""
        ' An empty input skips the loop and returns "".
        Do While startpoint <= Len(emailstring)
            atpos = InStr(CInt(startpoint), emailstring, ",", CompareMethod.Text)
            If atpos > 0 Then
                holdstring = stripemail(Mid(emailstring, CInt(startpoint), CInt(atpos - startpoint)))
                If checkdomains(holdstring) = True Then
                    finalstring = finalstring & Mid(emailstring, CInt(startpoint), CInt(atpos - startpoint)) & ", "
                End If
                ' Past the comma and the space after it, when there is one.
                startpoint = atpos + 1
                If Mid(emailstring, CInt(startpoint), 1) = " " Then startpoint += 1
            Else
                ' The last entry has no comma after it, so it runs to the end of the string and
                ' the loop ends.
                holdstring = stripemail(Mid(emailstring, CInt(startpoint)))
                If checkdomains(holdstring) = True Then
                    finalstring = finalstring & Mid(emailstring, CInt(startpoint), CInt(Len(emailstring) - (startpoint - 1)))
                End If
                Exit Do
            End If
        Loop
        If finalstring.Length > 0 Then
            ' Only the last kept entry can leave a trailing ", ". Removing two characters drops
            ' both the comma and the space.
            If finalstring.Trim.EndsWith(",") Then
                extractemails = Mid(finalstring, 1, Len(finalstring) - 2)
            Else
                extractemails = finalstring
            End If
        Else
            extractemails = ""
        End If
    End Function


    ''' <summary>
    ''' Returns True when either the part after the first "@" or the whole address matches an entry
    ''' in LocalDomains. The table can therefore list whole domains or single addresses.
    ''' </summary>
    Private Function checkdomains(ByVal email As String) As Boolean
        Dim holdstr As String
        Dim localdomains As DataView

        ' Without an "@", InStr returns 0 and Mid starts at position 1, so the whole string is
        ' looked up as the domain.
        holdstr = Mid(email, InStr(email, "@", CompareMethod.Text) + 1)
        ' The view is sorted on the LocalDomains column because DataView.Find searches by the sort
        ' key.
        localdomains = New DataView(Ds_Process1.Tables("LocalDomains"), "", "LocalDomains", DataViewRowState.CurrentRows)
        If localdomains.Find(holdstr) >= 0 Then
            checkdomains = True
        Else
            checkdomains = False
        End If
        If checkdomains = False Then
            If localdomains.Find(email) >= 0 Then
                checkdomains = True
            End If
        End If

    End Function

    ''' <summary>
    ''' Matches the last three characters of the file name against AttachmentExt. For example,
    ''' "report.exe" is checked as "exe". Names of three characters or fewer skip the lookup and
    ''' return the Boolean default, False.
    ''' </summary>
    Private Function checkattachments(ByVal filename As String) As Boolean
        Dim attachments As New DataView(Ds_Process1.Tables("Attachments"), "", "AttachmentExt", DataViewRowState.CurrentRows)
        If filename.Length > 3 Then
            filename = filename.Substring(Len(filename) - 3, 3)
            If attachments.Find(filename) >= 0 Then
                checkattachments = True
            Else
                checkattachments = False
            End If
        End If

    End Function


    ''' <summary>
    ''' The static checkexpireday keeps its value between calls, so the body runs only on the first
    ''' call after the day of the month changes. That includes the first call ever, because the
    ''' static starts at 0 and a day number is never 0.
    ''' </summary>
    Private Sub checkexpires()
        Static checkexpireday As Integer
        Dim rw As DataRow
        Dim spamdirname As String
        Dim startposition As Integer

        If checkexpireday <> Date.Now.Day Then
            checkexpireday = Date.Now.Day
            Try
                ' Select returns an array snapshot, so rows can be edited inside the loop.
                ' Filtering on Unchanged means that rows changed by an earlier pass in this same
                ' run are not picked up by a later pass.
                For Each rw In Ds_Process1.EmailStore.Select("Pending = True AND WaitingReply = True", "", DataViewRowState.Unchanged)
                    ' With the default delay of 7, mail received 8 days ago gives a DateDiff of 8,
                    ' which is at least 7. It is then released as spam, and its sender is added to
                    ' the blacklist if not already listed.
                    If DateDiff(DateInterval.Day, CDate(rw("emaildatereceived")), Now) >= validatequedelay Then
                        updatestatus("Email " & rw("ID") & " has been in waiting pool for more than " & validatequedelay & " days from " & rw("emailfrom") & " to " & rw("emailto") & " has been sent for spam delivery.")
                        rw("pending") = False
                        rw("waitingreply") = False
                        rw("Prioritydelivery") = False
                        rw("oktodeliver") = True
                        rw("detectedasspam") = True
                        removefromlist(rw, "M")
                        If CType(rw("emailemail"), Object) IsNot System.DBNull.Value Then
                            If checkblacklist(CType(rw("emailemail"), String)) = False Then
                                addtoblacklist(CType(rw("emailemail"), String))
                            End If
                        End If
                    End If
                Next
                ' Spam rows that had no DeliveredWhen are stamped with the current time, so their
                ' clock starts at the first check. This edit leaves them Modified, and they are
                ' saved below.
                For Each rw In Ds_Process1.EmailStore.Select("DetectedAsSpam = True", "", DataViewRowState.Unchanged)
                    If IsDBNull(rw("DeliveredWhen")) = True Then
                        rw("DeliveredWhen") = Date.Now
                    End If

                    ' A spamlistclear of 0 turns this purge off.
                    If DateDiff(DateInterval.Day, CDate(rw("DeliveredWhen")), Now) >= spamlistclear And spamlistclear > 0 Then
                        updatestatus("Email " & rw("ID") & " has been in spam list for more than " & spamlistclear & " days from " & rw("emailfrom") & " to " & rw("emailto") & " has been deleted.")
                        removefromlist(rw, "S")
                        ' InStrRev finds the last backslash, and Remove drops everything up to it.
                        ' For example, "C:\q\msg42" gives position 5 and then "msg42", which is
                        ' looked for as badmail\msg42.eml.
                        startposition = InStrRev(rw("emailname"), "\")
                        spamdirname = rw("emailname")
                        spamdirname = spamdirname.Remove(0, startposition)
                        ' A file that cannot be deleted is only logged. The row is deleted either
                        ' way.
                        Try
                            If File.Exists(Application.StartupPath & "\badmail\" & spamdirname & ".eml") Then
                                Kill(Application.StartupPath & "\badmail\" & spamdirname & ".eml")
                            End If
                        Catch ex As Exception
                            updatestatus3(ex.Message.ToString, "Check Expirers - Spam")
                        End Try
                        rw.Delete()
                    End If
                Next
                ' Delivered mail that is not spam keeps its file at the full emailname path with
                ' .eml added. Unlike the spam pass, there is no badmail folder here.
                For Each rw In Ds_Process1.EmailStore.Select("Delivered = True and DetectedAsSpam=False", "", DataViewRowState.Unchanged)
                    If IsDBNull(rw("DeliveredWhen")) = True Then
                        rw("DeliveredWhen") = Date.Now
                    End If

                    ' A deliverylistclear of 0 turns this purge off.
                    If DateDiff(DateInterval.Day, CDate(rw("DeliveredWhen")), Now) >= deliverylistclear And deliverylistclear > 0 Then
                        updatestatus("Email " & rw("ID") & " has been in delivered list for more than " & deliverylistclear & " days from " & rw("emailfrom") & " to " & rw("emailto") & " has been deleted.")
                        removefromlist(rw, "D")
                        Try
                            If File.Exists(rw("emailname") & ".eml") Then
                                Kill(rw("emailname") & ".eml")
                            End If
                        Catch ex As Exception
                            updatestatus3(ex.Message.ToString, "Purging Delivered Queue")
                        End Try
                        rw.Delete()
                    End If
                Next

                ' The same idea applies to the blacklist: LastHit is stamped when missing, and an
                ' entry is dropped once it has been idle for blacklistdays or more.
                For Each rw In Ds_Process1.BlackList.Select("BlackList <>''", "", DataViewRowState.Unchanged)
                    If IsDBNull(rw("LastHit")) = True Then
                        rw("LastHit") = Date.Now
                    End If
                    If DateDiff(DateInterval.Day, CDate(rw("LastHit")), Now) >= blacklistdays Then
                        updatestatus("Blacklist Entry " & rw("blacklist") & " Removed Due To Inactivity.")
                        rw.Delete()
                    End If
                Next
                ' The Modified and Deleted flags are separate bits, so adding them selects both.
                ' Only the EmailStore table is written and accepted here; BlackList follows.
                If Ds_Process1.GetChanges(DataRowState.Modified + DataRowState.Deleted) IsNot Nothing Then
                    Try
                        ' AcceptChanges runs only after Update succeeds. If Update fails, the rows
                        ' stay pending and are sent again on the next daily pass.
                        da_emailstore.Update(Ds_Process1.GetChanges(DataRowState.Modified + DataRowState.Deleted), "EmailStore")
                        Ds_Process1.EmailStore.AcceptChanges()
                    Catch ex As Exception
                        updatestatus3(ex.Message.ToString, "Check Expires emailstore update")
                    End Try
                End If
                If Ds_Process1.GetChanges(DataRowState.Deleted) IsNot Nothing Then
                    Try
                        da_BlackList.Update(Ds_Process1.GetChanges(DataRowState.Modified + DataRowState.Deleted), "BlackList")
                        Ds_Process1.BlackList.AcceptChanges()
                    Catch ex As Exception
                        updatestatus3(ex.Message.ToString, "Check Expires - Black List Update")
                    End Try
                End If


            Catch ex As Exception
                ' An exception outside the inner Try blocks stops the rest of the day's passes.
                ' The day has already been recorded, so the work does not run again until the next
                ' day.
                updatestatus3(ex.Message.ToString, "Check Expires")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Adds the entered value to the whitelist only when it is non-empty and not already present.
    ''' saveemailstore runs even when the dialog is cancelled.
    ''' </summary>
    Private Sub mnu_manualaddwhite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_manualaddwhite.Click
        Dim frm_quickentry As New quickentry
        frm_quickentry.Text = "New Whitelist Entry"
        frm_quickentry.Description.Text = "Email/Subject :"
        If frm_quickentry.ShowDialog = Windows.Forms.DialogResult.OK Then
            If checkwhitelist(frm_quickentry.entryvalue.Text) = False AndAlso frm_quickentry.entryvalue.Text <> "" Then
                addtowhitelist(frm_quickentry.entryvalue.Text)
            End If
        End If
        saveemailstore()
        frm_quickentry.Dispose()
    End Sub

    Public Function emailsonly(ByVal emailstring As String) As String
        Dim holdpos As Long
        Dim namestart As Long
        Dim startpos As Long
        Dim holdstr As String
        Dim holddomain As String
        Dim holdemails As String
        Dim lastpos As Long
        holdemails = ""
        lastpos = 1
        startpos = 1
        holdstr = ""
        holddomain = ""
        Do While startpos < Len(emailstring)
            startpos = InStr(CInt(lastpos), emailstring, "@", CompareMethod.Text)
            If startpos >= 1 Then
                holdstr = ""
                namestart = startpos - 1
                ' The backward walk stops at lastpos, so it never reaches into text that belongs
                ' to the previous address.
                For holdpos = namestart To lastpos Step -1
                    Select Case Mid(emailstring, CInt(holdpos), 1)
                        Case "a" To "z", "A" To "Z", ".", "-", "0" To "9", "_"
                        Case Else
                            Exit For
                    End Select
                    namestart = namestart - 1
                Next
                ' The local part may be empty. In that case the result still contains "@domain".
                If startpos - (namestart + 1) > 0 Then
                    holdstr = Mid(emailstring, CInt(namestart + 1), CInt(startpos - namestart - 1))
                End If
                holddomain = ""
                For holdpos = startpos + 1 To Len(emailstring)
                    Select Case Mid(emailstring, CInt(holdpos), 1)
                        Case "a" To "z", "A" To "Z", ".", "-", "0" To "9", "_"
                        Case Else
                            Exit For
                    End Select
                    holddomain = holddomain + Mid(emailstring, CInt(holdpos), 1)
                Next
                ' holdpos is at the character that stopped the domain, or one past the end of the
                ' string. The next search starts one character beyond that.
                lastpos = holdpos + 1
                If holdemails = "" Then
                    holdemails = holdstr & "@" & holddomain
                Else
                    holdemails = holdemails & ", " & holdstr & "@" & holddomain
                End If
                startpos = lastpos
            Else
                Exit Do
            End If
        Loop
        emailsonly = holdemails
    End Function

    ''' <summary>
    ''' The menu entry reuses the quit handler, with the same sender and arguments.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        mnu_quit_Click(sender, e)
    End Sub

    ''' <summary>
    ''' While the window is visible, a close started by the main form is cancelled and the window is
    ''' hidden to the tray instead. The exit notice is shown first, unless its "show again" box was
    ''' cleared the last time it appeared.
    ''' </summary>
    Private Sub Main_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If Me.Visible Then  'Once the form is hidden, closing goes ahead.
            If sender.GetType.FullName = "Belvodex.Main" Then
                If CBool(GetSetting("BELVODEX", "SetupInformation", "ShowExitNotice", CStr(True))) = True Then
                    Dim frm_exitnotice As New ExitNotice
                    frm_exitnotice.ShowDialog()
                    ' The state of the dialog's checkbox becomes the ShowExitNotice setting, so
                    ' clearing it stops the notice from appearing on later closes.
                    SaveSetting("BELVODEX", "SetupInformation", "ShowExitNotice", CStr(frm_exitnotice.showsteven.Checked))
                    frm_exitnotice.Dispose()
                End If
                e.Cancel = True
                MenuItem18.Enabled = True
                Me.Hide()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the tray icon follows the same password-gated path as MenuItem18.
    ''' </summary>
    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        If checkpassword() Then
            Me.Show()
            MenuItem18.Enabled = False
        End If
    End Sub

End Class
