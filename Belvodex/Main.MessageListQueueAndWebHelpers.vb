Imports System.IO
Imports System.Text

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Files received by the SMTP server wait here (file, recipients, sender) until clearsmtpque
    ''' stores them. addemail runs on a socket thread, so every use takes the lock.
    ''' </summary>
    Private smtpque As New Queue

#Region " Message Helpers "

    ''' <summary>
    ''' The value of the first header line that starts with field (any case), without the field
    ''' name and trimmed, with folded continuation lines joined. The header ends at the first empty
    ''' line. Returns "" when the field is absent.
    ''' </summary>
    Public Function getline(ByVal field As String, ByVal text As String) As String
        Dim lines() As String = Split(text & "", vbLf)
        Dim value As String
        Dim i As Integer
        For i = 0 To lines.Length - 1
            Dim line As String = lines(i).TrimEnd(ControlChars.Cr)
            If line.Length = 0 Then Exit For
            If line.StartsWith(field, StringComparison.OrdinalIgnoreCase) Then
                value = line.Substring(field.Length)
                Do While i + 1 < lines.Length AndAlso lines(i + 1).Length > 0 AndAlso (lines(i + 1)(0) = " "c Or lines(i + 1)(0) = ControlChars.Tab)
                    i += 1
                    value &= " " & lines(i).Trim()
                Loop
                Return value.Trim()
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Fills the tokens of a validation request or delivery receipt template (the ones the setup
    ''' dialog's insert menu types): %yourname%, %youremail%, %emailsubject%, %sendersemail%,
    ''' %date% and %time%, the last two from the time the message was received.
    ''' </summary>
    Public Function translatemessage(ByVal template As String, ByVal emailrow As DataRow, ByVal fromname As String, ByVal fromemail As String) As String
        Dim received As Date = Now
        If template & "" = "" Then Return ""
        If Not IsDBNull(emailrow("emaildatereceived")) Then received = CDate(emailrow("emaildatereceived"))
        template = Strings.Replace(template, "%yourname%", fromname & "", , , CompareMethod.Text)
        template = Strings.Replace(template, "%youremail%", fromemail & "", , , CompareMethod.Text)
        template = Strings.Replace(template, "%emailsubject%", emailrow("emailsubject") & "", , , CompareMethod.Text)
        template = Strings.Replace(template, "%sendersemail%", emailrow("emailemail") & "", , , CompareMethod.Text)
        template = Strings.Replace(template, "%date%", FormatDateTime(received, DateFormat.ShortDate), , , CompareMethod.Text)
        template = Strings.Replace(template, "%time%", FormatDateTime(received, DateFormat.ShortTime), , , CompareMethod.Text)
        Return template
    End Function

    ''' <summary>
    ''' False only when the connection test is on and the ping server does not answer, the same
    ''' request the setup dialog's test makes.
    ''' </summary>
    Public Function connectionlive() As Boolean
        If Not connectiontest Then Return True
        Try
            Dim wReq As System.Net.WebRequest = System.Net.WebRequest.Create(New Uri("http://" & pingserver))
            wReq.Timeout = 2000
            Dim pReq As System.Net.WebResponse = wReq.GetResponse()
            pReq.Close()
            Return True
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Connection Test " & pingserver)
            Return False
        End Try
    End Function

#End Region

#Region " White / Black List "

    ''' <summary>
    ''' Adds the entry to the white list and the database (the insert writes the row's ID from the
    ''' dataset), then releases queued mail from it.
    ''' </summary>
    Public Sub addtowhitelist(ByVal email As String)
        Try
            Dim newrow As DataRow = Ds_Process1.WhiteList.NewRow
            newrow("WhiteList") = email
            newrow("DeliveryReceipt") = False
            newrow("Hits") = 0
            newrow("LastHit") = Now
            Ds_Process1.WhiteList.Rows.Add(newrow)
            da_WhiteList.Update(Ds_Process1.GetChanges(DataRowState.Added), "WhiteList")
            Ds_Process1.WhiteList.AcceptChanges()
            updatestatus(email & " Added To White List.")
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Add To White List")
        End Try
        checkques(email)
    End Sub

    ''' <summary>
    ''' Adds the entry to the black list and the database, then sends queued mail from it to spam.
    ''' </summary>
    Public Sub addtoblacklist(ByVal email As String)
        Try
            Dim newrow As DataRow = Ds_Process1.BlackList.NewRow
            newrow("BlackList") = email
            newrow("Hits") = 0
            newrow("LastHit") = Now
            Ds_Process1.BlackList.Rows.Add(newrow)
            da_BlackList.Update(Ds_Process1.GetChanges(DataRowState.Added), "BlackList")
            Ds_Process1.BlackList.AcceptChanges()
            updatestatus(email & " Added To Black List.")
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Add To Black List")
        End Try
        checkquesdelete(email)
    End Sub

    ''' <summary>
    ''' Imports a text file into the white ("W") or black ("B") list, one entry a line; entries
    ''' already listed are skipped.
    ''' </summary>
    Public Sub importlist(ByVal listtype As String)
        Dim entry As String
        Dim added As Long = 0
        If OpenFileDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        Try
            Dim reader As New StreamReader(OpenFileDialog.FileName, Encoding.GetEncoding(1252))
            entry = reader.ReadLine()
            Do While entry IsNot Nothing
                entry = entry.Trim()
                If entry.Length > 0 Then
                    If listtype = "W" Then
                        If ListBox1.FindStringExact(entry) < 0 Then
                            addtowhitelist(entry)
                            added += 1
                        End If
                    Else
                        If ListBox2.FindStringExact(entry) < 0 Then
                            addtoblacklist(entry)
                            added += 1
                        End If
                    End If
                End If
                entry = reader.ReadLine()
            Loop
            reader.Close()
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Import List " & listtype)
        End Try
        updatestatus(added & " Entries Imported From " & OpenFileDialog.FileName)
        saveemailstore()
    End Sub

#End Region

#Region " SMTP Server Queue "

    ''' <summary>
    ''' Called by the SMTP server's connection thread for each message it has written to the
    ''' program folder.
    ''' </summary>
    Public Sub addemail(ByVal file As String, ByVal recipients As String, ByVal sender As String)
        SyncLock smtpque
            smtpque.Enqueue(New String() {file, recipients, sender})
        End SyncLock
    End Sub

    ''' <summary>
    ''' Stores each message the SMTP server received as a pending EmailStore row of the SMTP
    ''' account (setting SMTPAccount), its file moved to the smtp folder, as retrievemail stores
    ''' POP mail.
    ''' </summary>
    Public Sub clearsmtpque()
        Dim queued As New ArrayList
        SyncLock smtpque
            Do While smtpque.Count > 0
                queued.Add(smtpque.Dequeue())
            Loop
        End SyncLock
        If queued.Count = 0 Then Exit Sub

        Dim accountrow As DataRow = Ds_Process1.MailServers.Rows.Find(CLng(GetSetting("BELVODEX", "SetupInformation", "SMTPAccount", "0")))
        If accountrow Is Nothing Then
            updatestatus3("No SMTP Account Set Up For " & queued.Count & " Received Messages", "Clear SMTP Queue")
            Exit Sub
        End If

        Dim folder As String = Application.StartupPath & "\smtp"
        If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)

        For Each entry As String() In queued
            Try
                Dim source As String = Application.StartupPath & "\" & entry(0)
                Dim reader As New StreamReader(source, Encoding.GetEncoding(1252))
                Dim eml As String = reader.ReadToEnd()
                reader.Close()

                ' The envelope stands in for headers the message lacks.
                Dim mailfrom As String = getline("FROM:", eml)
                If stripemail(mailfrom) = "" Then mailfrom = (entry(2) & "").Trim()
                Dim mailto As String = getline("TO:", eml)
                If mailto = "" Then mailto = (entry(1) & "").Trim()

                MailMessage2.Reset()
                MailMessage2.ImportFile(source)

                Dim emailrow As DataRow = Ds_Process1.EmailStore.NewRow
                Dim datestamp As String = Format(Now, "yyMMddHHmmss")
                emailrow("emailsize") = FileLen(source)
                emailrow("emailsubject") = Strings.Left(MailMessage2.Subject, 255)
                emailrow("emailemail") = stripemail(mailfrom)
                emailrow("emailfrom") = Strings.Left(mailfrom, 255)
                emailrow("emailto") = Strings.Left(mailto, 255)
                emailrow("fromaccount") = accountrow("ID")
                emailrow("emaildatereceived") = Now
                emailrow("pending") = True
                emailrow("waitingreply") = False
                emailrow("delivered") = False
                emailrow("oktodeliver") = False
                emailrow("detectedasspam") = False
                emailrow("emailname") = folder & "\" & datestamp & "_" & emailrow("ID")
                emailrow("emailstamp") = datestamp & ":" & emailrow("ID")

                File.Copy(source, emailrow("emailname") & ".eml", True)
                File.Delete(source)

                Ds_Process1.EmailStore.Rows.Add(emailrow)
                da_emailstore.Update(Ds_Process1.GetChanges(DataRowState.Added), "EmailStore")
                Ds_Process1.EmailStore.AcceptChanges()
                addtolist(emailrow, "M")

                If IsDBNull(accountrow("emailsretrieved")) Then accountrow("emailsretrieved") = 0
                If IsDBNull(accountrow("emailskbreceived")) Then accountrow("emailskbreceived") = 0
                accountrow("emailsretrieved") += 1
                accountrow("emailskbreceived") += emailrow("emailsize")

                updatestatus("SMTP Message From " & mailfrom & " Added To Queue As Email " & emailrow("ID"))
            Catch ex As Exception
                updatestatus3(ex.Message.ToString, "Clear SMTP Queue " & entry(0))
            End Try
        Next

        If Ds_Process1.GetChanges(DataRowState.Modified) IsNot Nothing Then
            Try
                da_MailServers.Update(Ds_Process1.GetChanges(DataRowState.Modified), "MailServers")
                Ds_Process1.MailServers.AcceptChanges()
            Catch ex As Exception
                updatestatus3(ex.Message.ToString, "Clear SMTP Queue - Update Mail Servers")
            End Try
        End If
    End Sub

#End Region

#Region " Accounts, Registration And Quit "

    ''' <summary>
    ''' Selects the account whose POP user name is username (the POP server's log-in). Returns
    ''' False when there is none.
    ''' </summary>
    Public Function setaccount(ByVal username As String) As Boolean
        Dim rows() As DataRow = Ds_Process1.MailServers.Select("UserName = '" & Replace(username & "", "'", "''") & "'")
        If rows.Length = 0 Then Return False
        account = rows(0)("ID")
        Return True
    End Function

    ''' <summary>
    ''' Writes each account's SMTPRouter check sum from its spam count, the value DeliverMail checks.
    ''' </summary>
    Public Sub updatechecksums()
        Try
            For Each dr As DataRow In Ds_Process1.MailServers.Rows
                If IsDBNull(dr("emailsspam")) Then dr("emailsspam") = 0
                dr("SMTPRouter") = crypto.CryptoUtil.Encrypt(dr("emailsspam"))
            Next
            If Ds_Process1.GetChanges(DataRowState.Modified) IsNot Nothing Then
                da_MailServers.Update(Ds_Process1.GetChanges(DataRowState.Modified), "MailServers")
                Ds_Process1.MailServers.AcceptChanges()
            End If
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Update Check Sums")
        End Try
    End Sub

    ''' <summary>
    ''' Affiliate copies ship afl.dat beside the program: its first line is the forum address and
    ''' its second the update address. Without it the copy is not an affiliate.
    ''' </summary>
    Public Sub ReadAflDat()
        Dim aflfile As String = Application.StartupPath & "\afl.dat"
        general.affiliate = False
        If Not File.Exists(aflfile) Then Exit Sub
        Try
            Dim lines() As String = File.ReadAllLines(aflfile)
            If lines.Length >= 2 AndAlso lines(0).Trim().Length > 0 AndAlso lines(1).Trim().Length > 0 Then
                general.forumlink = lines(0).Trim()
                general.updatelink = lines(1).Trim()
                general.affiliate = True
            End If
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Read Affiliate Data")
        End Try
    End Sub

    ''' <summary>
    ''' The unregistered copy's reminder, at most once a day.
    ''' </summary>
    Private Sub registrationnnagcheck()
        Dim today As String = Format(Now, "yyyyMMdd")
        If GetSetting("BELVODEX", "SetupInformation", "LastNag", "") = today Then Exit Sub
        SaveSetting("BELVODEX", "SetupInformation", "LastNag", today)
        checkregistration()
    End Sub

    ''' <summary>
    ''' Quits for real: stops the timer and the servers, hides the tray icon and the console (so
    ''' Main_Closing lets it close) and ends the application.
    ''' </summary>
    Private Sub mnu_quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        updatestatus("Shutting Down")
        StopBtn()
        Try
            If frm_popserver.server1.Active Then frm_popserver.server1.Close()
            If frm_smtpserver.server1.Active Then frm_smtpserver.server1.Close()
            If frm_webserver.server1.Active Then frm_webserver.server1.Close()
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Quit - Stop Servers")
        End Try
        NotifyIcon1.Visible = False
        Me.Hide()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Reads the key of the row an adapter has just inserted into idnew.
    ''' </summary>
    Private Sub OnRowUpdated(ByVal sender As Object, ByVal args As System.Data.OleDb.OleDbRowUpdatedEventArgs)
        If args.StatementType = StatementType.Insert Then
            Dim cmdNewID As New System.Data.OleDb.OleDbCommand("SELECT @@IDENTITY", OleDbConnection1)
            idnew = CLng(cmdNewID.ExecuteScalar)
        End If
    End Sub

#End Region

#Region " Web Server Pages "

    ''' <summary>
    ''' The whole HTTP response for one of the web server's report pages, built from its template
    ''' in root\. A missing template or a failed query gives 404.
    ''' </summary>
    Public Function web(ByVal page As String) As String
        Dim body As String = Nothing
        Try
            Select Case page
                Case "top10blacklistedaddresses.htm"
                    body = webtop10blacklisted()
                Case "top10spammers.htm"
                    body = webtop10spammers()
                Case "top10validatedsenders.htm"
                    body = webtop10validatedsenders()
                Case "top10spamsubjects.htm"
                    body = webtop10spamsubjects()
                Case "today.htm"
                    body = webtoday()
                Case "validationqueue.htm"
                    body = webvalidationqueue()
                Case "listindex.htm"
                    body = webtemplate("listindex.htm")
            End Select
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Web Page " & page)
            body = Nothing
        End Try
        If body Is Nothing Then
            Return "HTTP/1.0 404 Not Found" & vbCrLf & "Server: " & WebConnection.ServerName & vbCrLf & "Content-Type: text/html" & vbCrLf & vbCrLf & "<html><body>Page Not Available</body></html>"
        End If
        Return "HTTP/1.0 200 OK" & vbCrLf & "Server: " & WebConnection.ServerName & vbCrLf & "Content-Type: text/html" & vbCrLf & vbCrLf & body
    End Function

    Private Function webtop10spamsubjects() As String
        Dim template As String = webtemplate("top10spamsubjects.htm")
        If template Is Nothing Then Return Nothing
        For Each row As DataRow In webquery("SELECT TOP 10 Count(*) AS spamcount, EmailSubject FROM EmailStore WHERE DetectedAsSpam = ? AND EmailSubject <> '' GROUP BY EmailSubject ORDER BY Count(*) DESC", True).Rows
            template = webrow(template, row("EmailSubject"), row("spamcount"))
        Next
        Return template
    End Function

    ''' <summary>
    ''' Today's counts: received, delivered and sent to spam since midnight, and the mail now
    ''' waiting in the validation queue.
    ''' </summary>
    Private Function webtoday() As String
        Dim template As String = webtemplate("today.htm")
        If template Is Nothing Then Return Nothing
        Dim today As Date = Date.Today
        template = webrow(template, "Date", FormatDateTime(today, DateFormat.LongDate))
        template = webrow(template, "Emails Received", webcount("EmailDateReceived >= ?", today))
        template = webrow(template, "Emails Delivered", webcount("Delivered = ? AND DetectedAsSpam = ? AND DeliveredWhen >= ?", True, False, today))
        template = webrow(template, "Emails Sent To Spam", webcount("Delivered = ? AND DetectedAsSpam = ? AND DeliveredWhen >= ?", True, True, today))
        template = webrow(template, "Emails In Validation Queue", webcount("Pending = ?", True))
        Return template
    End Function

    Private Function webvalidationqueue() As String
        Dim template As String = webtemplate("validationqueue.htm")
        If template Is Nothing Then Return Nothing
        Dim status As String
        For Each row As DataRow In webquery("SELECT EmailDateReceived, EmailFrom, EmailSubject, WaitingReply FROM EmailStore WHERE Pending = ? ORDER BY EmailDateReceived DESC", True).Rows
            status = "Pending"
            If Not IsDBNull(row("WaitingReply")) AndAlso CBool(row("WaitingReply")) Then status = "Waiting Reply"
            template = webrow(template, row("EmailDateReceived"), row("EmailFrom"), row("EmailSubject"), status)
        Next
        Return template
    End Function

    Private Function webtemplate(ByVal name As String) As String
        Try
            Return File.ReadAllText(Application.StartupPath & "\root\" & name)
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Web Template " & name)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs a query on its own connection (the web server calls from a socket thread).
    ''' </summary>
    Private Function webquery(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim connection As New System.Data.OleDb.OleDbConnection
        Dim command As New System.Data.OleDb.OleDbCommand
        Dim da_process As New System.Data.OleDb.OleDbDataAdapter
        Dim ds As New DataSet
        connection.ConnectionString = getsource()
        command.Connection = connection
        command.CommandText = sql
        For Each value As Object In values
            command.Parameters.AddWithValue("?", value)
        Next
        da_process.SelectCommand = command
        da_process.Fill(ds, "Report")
        Return ds.Tables("Report")
    End Function

    Private Function webcount(ByVal condition As String, ByVal ParamArray values() As Object) As Object
        Return webquery("SELECT Count(*) AS total FROM EmailStore WHERE " & condition, values).Rows(0)("total")
    End Function

    ''' <summary>
    ''' Adds a row of HTML-encoded cells before the template's &lt;rowpos&gt; marker, after the rows
    ''' already added.
    ''' </summary>
    Private Function webrow(ByVal template As String, ByVal ParamArray cells() As Object) As String
        Dim html As String = "<tr bgcolor='#FFFFCC'>"
        For Each cell As Object In cells
            html &= "<td>" & System.Net.WebUtility.HtmlEncode(Convert.ToString(cell)) & "</td>"
        Next
        Return template.Insert(template.IndexOf("<rowpos>"), html & "</tr>")
    End Function

#End Region

End Class
