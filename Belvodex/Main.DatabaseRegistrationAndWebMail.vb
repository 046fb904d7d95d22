' Keeps the local database schema up to date and handles registration, manual blacklist and
' whitelist edits, and receiving and sending mail over HTTP for the main form.
' checkdatabaseversion reads the stored schema version and applies each later upgrade step in
' order through sqlexecute. sqlexecute opens its own connection for each statement and discards
' any error. retrievemailviahttp downloads each inbox message, stores it as a file and an
' EmailStore row, then deletes it from the server. disablebuttons and enablebuttons bracket a
' processing run through the shared inprocess flag, which the whitelist menu also reads. Most
' methods read and write the form's dataset Ds_Process1 and save changes through its data
' adapters.
Imports System.Data.OleDb
Imports System.Math
Imports Microsoft.Win32
Imports System.Diagnostics
Imports System.Web.Mail

Partial Public Class Main
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region
    ''' <summary>
    ''' Upgrades the database one version at a time. Each block runs only when dbversion equals its
    ''' number, then raises it by one, so the blocks chain. For example, a database stored at
    ''' version 5 runs the blocks for 5, 6, 7 and so on through 11 in one call and ends at 12. A
    ''' database already at 12 matches no block, so nothing changes.
    ''' </summary>
    Private Sub checkdatabaseversion()
        Dim Myds As New DataSet()
        Dim myoleDbconnection As New System.Data.OleDb.OleDbConnection
        Dim myOleDbCommand As New System.Data.OleDb.OleDbCommand
        Dim myadapter As New OleDbDataAdapter
        Dim dbversion As Long
        ' On a database that already has the Version column this statement fails, and sqlexecute
        ' discards the error, so running it at every start has no effect after the first.
        sqlexecute("ALTER TABLE SetupInformation ADD COLUMN Version Int")
        myoleDbconnection.ConnectionString = general.getsource
        myOleDbCommand.CommandText = "SELECT * FROM SetupInformation"
        myOleDbCommand.CommandType = CommandType.Text
        myOleDbCommand.Connection = myoleDbconnection
        myadapter.SelectCommand = myOleDbCommand
        ' Fill opens the closed connection for the query and closes it again. Only row 0 is used
        ' below, so SetupInformation must hold at least one row.
        myadapter.Fill(Myds, "SetupInformation")
        If IsDBNull(Myds.Tables("SetupInformation").Rows(0).Item("Version")) Then
            ' Setting the in-memory row as well as the table lets the read on the next step see 1
            ' without querying again.
            Myds.Tables("SetupInformation").Rows(0).Item("Version") = 1
            sqlexecute("UPDATE SetupInformation SET SetupInformation.Version = 1")
        End If

        ' From here on, dbversion is the only thing that steers the upgrade. The stored value is
        ' updated by the UPDATE statement inside each block.
        dbversion = Myds.Tables("SetupInformation").Rows(0).Item("Version")
        If dbversion = 1 Then
            sqlexecute("ALTER TABLE MailServers ADD COLUMN DoNotCheck Bit")
            sqlexecute("ALTER TABLE MailServers ADD COLUMN SMTPDeliveryServer Text(100)")
            sqlexecute("ALTER TABLE MailServers ADD COLUMN SMTPDeliveryPortNumber Int")
            sqlexecute("ALTER TABLE MailServers ADD COLUMN SMTPAuth Bit")
            sqlexecute("ALTER TABLE MailServers ADD COLUMN SMTPUserName Text(50)")
            sqlexecute("ALTER TABLE MailServers ADD COLUMN SMTPPassword Text(50)")
            sqlexecute("UPDATE SetupInformation SET SetupInformation.Version = 2")
            dbversion = 2
        End If

        If dbversion = 2 Then
            sqlexecute("ALTER TABLE WhiteList ADD COLUMN DeliveryReceipt Bit")
            sqlexecute("UPDATE SetupInformation SET SetupInformation.Version=3")
            dbversion = 3
        End If

        If dbversion = 3 Then
            sqlexecute("ALTER TABLE MailServers ADD COLUMN httpmail Bit")
            sqlexecute("UPDATE SetupInformation SET SetupInformation.Version=4")
            dbversion = 4
        End If

        If dbversion = 4 Then
            sqlexecute("ALTER TABLE MailServers ADD COLUMN smtphttpmail Bit")
            sqlexecute("ALTER TABLE MailServers ADD COLUMN SMTPServerOnlyAccount Bit")
            sqlexecute("UPDATE SetupInformation SET SetupInformation.Version=5")
            dbversion = 5
        End If

        If dbversion = 5 Then
            ' The new column's default applies to rows inserted later. The UPDATE that follows
            ' fills LastHit on any existing rows left null.
            sqlexecute("ALTER TABLE BlackList ADD COLUMN Hits Int Default 0")
            sqlexecute("ALTER TABLE BlackList ADD COLUMN LastHit DateTime Default Date()")
            sqlexecute("UPDATE BlackList SET LastHit = Date() WHERE LastHit is null")
            sqlexecute("UPDATE SetupInformation SET SetupInformation.Version=6")
            dbversion = 6
        End If

        If dbversion = 6 Then
            ' Widens the three header columns to 255 characters so that longer subjects and
            ' addresses fit in EmailStore.
            sqlexecute("ALTER TABLE EmailStore ALTER COLUMN emailsubject text(255)")
            sqlexecute("ALTER TABLE EmailStore ALTER COLUMN emailfrom text(255)")
            sqlexecute("ALTER TABLE EmailStore ALTER COLUMN emailto text(255)")
            sqlexecute("UPDATE SetupInformation SET SetupInformation.Version=7")
            dbversion = 7
        End If

        If dbversion = 7 Then
            sqlexecute("ALTER TABLE WhiteList ADD COLUMN Hits Int Default 0")
            sqlexecute("ALTER TABLE WhiteList ADD COLUMN LastHit DateTime Default Date()")
            sqlexecute("UPDATE WhiteList SET LastHit = Date() WHERE LastHit is null")
            sqlexecute("UPDATE SetupInformation SET SetupInformation.Version=8")
            dbversion = 8
        End If
        If dbversion = 8 Then
            sqlexecute("ALTER TABLE MailServers ADD COLUMN SMTPRouter text(50)")
            sqlexecute("UPDATE SetupInformation SET SetupInformation.Version=9")
            dbversion = 9
            ' Sets a form-level flag recording that this run performed the version 9 step. Nothing
            ' in this method reads it.
            newversion9 = True
        End If
        If dbversion = 9 Then
            sqlexecute("ALTER TABLE LocalDomains ADD COLUMN UserName text(50)")
            sqlexecute("ALTER TABLE LocalDomains ADD COLUMN UserPassword text(50)")
            sqlexecute("ALTER TABLE LocalDomains ADD COLUMN ForwardMail Bit")
            sqlexecute("ALTER TABLE LocalDomains ADD COLUMN ForwardTo text(150)")
            sqlexecute("ALTER TABLE LocalDomains ADD COLUMN PrefixSubject text(50)")
            sqlexecute("ALTER TABLE LocalDomains ADD COLUMN KeepLocalCopy Bit")
            sqlexecute("ALTER TABLE LocalDomains ADD COLUMN MaximumEmailSize Integer")
            sqlexecute("ALTER TABLE LocalDomains ADD COLUMN FromName text(150)")
            sqlexecute("ALTER TABLE LocalDomains ADD COLUMN FromEmail text(150)")
            sqlexecute("ALTER TABLE MailServers ADD COLUMN UseOutgoingSMTPSettings Bit")

            sqlexecute("UPDATE SetupInformation SET SetupInformation.Version=10")
            dbversion = 10
        End If
        If dbversion = 10 Then
            ' Widens the password columns to 150 characters and sets encodepasswords. This records
            ' that stored passwords are now in the longer encoded form that retrievemailviahttp
            ' decrypts.
            sqlexecute("ALTER TABLE Mailservers ALTER COLUMN password text(150)")
            sqlexecute("ALTER TABLE LocalDomains ALTER COLUMN UserPassword text(150)")
            sqlexecute("ALTER TABLE MailServers ALTER COLUMN smtppassword text(150)")
            sqlexecute("ALTER TABLE MailServers ALTER COLUMN smtppassword text(150)")
            sqlexecute("ALTER TABLE MailServers ALTER COLUMN password name password")
            encodepasswords = True
            sqlexecute("UPDATE SetupInformation SET SetupInformation.Version=11")
            dbversion = 11
        End If
        If dbversion = 11 Then
            sqlexecute("ALTER TABLE LocalDomains ADD COLUMN attachmentpath text(255)")
            sqlexecute("ALTER TABLE LocalDomains ADD COLUMN saveattachment bit")
            sqlexecute("UPDATE SetupInformation SET SetupInformation.Version=12")
            dbversion = 12
        End If

        ' The adapter already closed the connection after Fill, so this Close has nothing left to
        ' do.
        myoleDbconnection.Close()

    End Sub
    ''' <summary>
    ''' Runs one non-query statement on a fresh connection built from general.getsource. Any
    ''' failure, whether opening, syntax or a schema clash, is caught and dropped after closing the
    ''' connection, so callers cannot tell whether the statement took effect.
    ''' </summary>
    Public Sub sqlexecute(ByVal myExecuteQuery As String)
        Dim myOleDbConn As New System.Data.OleDb.OleDbConnection
        Try
            myOleDbConn.ConnectionString = general.getsource

            Dim myOleDbCommand As New System.Data.OleDb.OleDbCommand(myExecuteQuery, myOleDbConn)
            myOleDbCommand.Connection.Open()
            myOleDbCommand.ExecuteNonQuery()
            myOleDbConn.Close()
        Catch ex As Exception
            myOleDbConn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Opens the About form modelessly, so the main window stays usable while it is open.
    ''' </summary>
    Private Sub MenuItem31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim myform As New frm_About
        myform.Show()
    End Sub
    ''' <summary>
    ''' Returns the value of general.checkcode as text for a valid code, or "" when there is none.
    ''' The stored code is read first, and "N/A" means no code is stored. In that case the Register
    ''' dialog asks for a code, and cancelling it returns "" at once. A code whose check result is
    ''' zero or less shows a notice, resets the stored code to "N/A" and returns "".
    ''' </summary>
    Private Function getregistration() As String
        Dim regcode As String
        Dim registrationcode As String
        Dim result As Long
        registrationcode = GetSetting("BELVODEX", "SetupInformation", "RegistrationCode", "N/A")
        If registrationcode = "N/A" Then
            Dim myregisterform As New Register
            myregisterform.ShowDialog()
            If myregisterform.DialogResult <> DialogResult.OK Then
                myregisterform.Dispose()
                Return ""
            End If
            registrationcode = myregisterform.registrationcode
            myregisterform.Dispose()
        End If
        result = general.checkcode(registrationcode)
        If result > 0 Then
            regcode = result.ToString
        Else
            MsgBox("Registartion Code Invalid", MsgBoxStyle.Exclamation, "Notice ...")
            SaveSetting("BELVODEX", "SetupInformation", "RegistrationCode", "N/A")
            Return ""
        End If
        Return regcode
    End Function
    ''' <summary>
    ''' Adds an address to the blacklist only if the dialog returned OK, the text is not empty, and
    ''' checkblacklist reports it as absent. saveemailstore runs whatever the dialog result.
    ''' </summary>
    Private Sub mnu_manualaddblacklist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_manualaddblacklist.Click
        Dim myform As New quickentry
        myform.Text = "New Blacklist Entry"
        myform.Description.Text = "Email :"
        Dim result As DialogResult = myform.ShowDialog()
        If result = DialogResult.OK Then
            If checkblacklist(myform.entryvalue.Text) = False Then
                If myform.entryvalue.Text <> "" Then
                    addtoblacklist(myform.entryvalue.Text)
                End If
            End If
        End If
        saveemailstore()
        myform.Dispose()
    End Sub

    ''' <summary>
    ''' Finds the exact text in ListBox2 and selects it, so that SelectedValue yields the row key
    ''' for Rows.Find. The row is then deleted and only deleted rows are sent to the BlackList
    ''' adapter. A text not in the list does nothing. Errors go to the status log instead of the
    ''' caller.
    ''' </summary>
    Private Sub removefromblacklist(ByVal email As String)
        Try
            Dim myrow As DataRow
            Dim i As Long = -1
            i = ListBox2.FindStringExact(email)
            If i > -1 Then
                ListBox2.SelectedIndex = i
                myrow = Me.Ds_Process1.BlackList.Rows.Find(ListBox2.SelectedValue)
                myrow.Delete()
                ' GetChanges(Deleted) takes the deleted rows from the whole dataset. AcceptChanges
                ' afterwards clears the pending delete so it is not sent again.
                da_BlackList.Update(Ds_Process1.GetChanges(DataRowState.Deleted), "BlackList")
                Ds_Process1.BlackList.AcceptChanges()
            End If
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Remove From Black List")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the selected whitelist entry's DeliveryReceipt flag as the menu check mark. It also
    ''' disables sorting while a processing run has inprocess set. With no selection the menu is
    ''' left as it was.
    ''' </summary>
    Private Sub WhiteListMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles WhiteListMenu.Popup
        If ListBox1.SelectedIndex < 0 Then
            Exit Sub
        End If
        Me.mnu_nodeliveryreceipt.Enabled = True
        Dim myrow As DataRow = Me.Ds_Process1.WhiteList.Rows.Find(Me.ListBox1.SelectedValue)
        If myrow.Item("DeliveryReceipt") Then
            Me.mnu_nodeliveryreceipt.Checked = True
        Else
            Me.mnu_nodeliveryreceipt.Checked = False
        End If
        If Me.inprocess = True Then
            Me.mnu_sort.Enabled = False
        Else
            Me.mnu_sort.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Flips DeliveryReceipt on the selected whitelist row and the check mark together, then saves
    ''' modified rows. AcceptChanges on WhiteList also marks any other pending WhiteList edits as
    ''' saved.
    ''' </summary>
    Private Sub mnu_nodeliveryreceipt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_nodeliveryreceipt.Click
        If ListBox1.SelectedIndex < 0 Then
            Exit Sub
        End If
        mnu_nodeliveryreceipt.Enabled = True
        Dim myrow As DataRow = Me.Ds_Process1.WhiteList.Rows.Find(Me.ListBox1.SelectedValue)
        If myrow.Item("DeliveryReceipt") Then
            mnu_nodeliveryreceipt.Checked = False
            myrow.Item("DeliveryReceipt") = False
        Else
            mnu_nodeliveryreceipt.Checked = True
            myrow.Item("DeliveryReceipt") = True
        End If
        Try
            Me.da_WhiteList.Update(Ds_Process1.GetChanges(DataRowState.Modified), "WhiteList")
            Me.Ds_Process1.WhiteList.AcceptChanges()
        Catch myerror As Exception
            updatestatus3(myerror.Message.ToString, "No Delivery Receipt - Accept")
        End Try
    End Sub
    ''' <summary>
    ''' Downloads every message in the HTTP mail inbox of the account held in the account field.
    ''' Before connecting, it saves the current-user zone 3 value named "1406", writes 0 in its
    ''' place, and puts the saved value back once the loop ends or fails. Any exception stops the
    ''' run, and the messages not yet handled stay on the server.
    ''' </summary>
    Private Sub retrievemailviahttp()
        Dim myrow As DataRow
        Dim newrow As DataRow
        Dim themessage As String
        Dim index As Long
        Dim MyMailClient As New MailClient()

        UltraToolbarsManager1.Tools("mnu_setup").SharedProps.Enabled = False
        Dim P As Integer = 0
        Dim rk As RegistryKey = Registry.CurrentUser.OpenSubKey( _
           "Software\Microsoft\Windows\CurrentVersion\Internet Settings\Zones\3", True)
        ' Val of the stored value, with 0 when the value is absent. This is what gets written back
        ' after the loop.
        Dim alloweventtriggers As Integer = Val(rk.GetValue("1406", 0))
        rk.SetValue("1406", P)
        rk.Close()
        myrow = Ds_Process1.MailServers.Rows.Find(account)
        Dim userfolder As String
        Dim base As Long
        Try
            Try
                ' A failed first connect is tried once more with the same credentials. A second
                ' failure falls to the outer Catch.
                MyMailClient.Connect(myrow.Item("username"), crypto.CryptoUtil.Decrypt(myrow.Item("password")))
                updatestatus("Accessing HTTP Mail Inbox")
            Catch
                MyMailClient.Connect(myrow.Item("username"), crypto.CryptoUtil.Decrypt(myrow.Item("password")))
                updatestatus("Accessing HTTP Mail Inbox")
            End Try

            Dim Msgs As ArrayList = MyMailClient.LoadInbox()
            base = Msgs.Count
            updatestatus("Messages : " & base & " to be retrieved from " & myrow.Item("popmailserver"))
            ' Messages are taken in inbox order. Index starts at 1 for the status text, so the
            ' list is read at index - 1.
            For index = 1 To base
                'download each message body
                Dim MailData As MailItem = Msgs(index - 1)
                Dim Body As String = MyMailClient.LoadMail(MailData)
                updatestatus("Retrieving Message " & index & " of " & base)
                newrow = Me.Ds_Process1.EmailStore.NewRow
                Try
                    If System.IO.File.Exists(Application.StartupPath & "\tempmail.eml") = True Then
                        Kill(Application.StartupPath & "\tempmail.eml")
                    End If
                Catch myerror As Exception
                    updatestatus3(myerror.Message.ToString, "Retrieve Mail Via HTTP")
                End Try
                ' The body goes through a temp file in code page 1252. The file length gives
                ' emailsize in bytes, and reading the file back gives the text whose headers are
                ' parsed.
                Dim MyFileWrite As New System.IO.StreamWriter(Application.StartupPath & "\tempmail.eml", False, System.Text.Encoding.GetEncoding(1252))
                MyFileWrite.Write(Body)
                MyFileWrite.Close()
                newrow.Item("emailsize") = FileLen(Application.StartupPath & "\tempmail.eml")
                Try
                    Dim myfile As New System.IO.StreamReader(Application.StartupPath & "\tempmail.eml", System.Text.Encoding.GetEncoding(1252))
                    themessage = myfile.ReadToEnd
                    myfile.Close()
                Catch
                    ' Ends the run through the outer Catch, so the zone value is still restored.
                    Throw
                End Try
                ' Sender, subject and recipients come from the header lines found by getline.
                ' emailemail holds the address taken out of the From line by stripemail.
                newrow.Item("emailemail") = stripemail(getline("FROM:", themessage))
                newrow.Item("emailsubject") = getline("SUBJECT:", themessage)
                newrow.Item("emailfrom") = getline("FROM:", themessage)
                newrow.Item("emailto") = getline("TO:", themessage)
                newrow.Item("fromaccount") = myrow.Item("ID")
                newrow.Item("emaildatereceived") = Date.Now
                ' A new message starts as pending and not yet delivered, approved or marked as
                ' spam. This is the queue state that checkques later looks for.
                newrow.Item("pending") = True
                newrow.Item("waitingreply") = False
                newrow.Item("delivered") = False
                newrow.Item("oktodeliver") = False
                newrow.Item("detectedasspam") = False
                ' The account counters may be null on a new account, so they start at 0 before any
                ' addition.
                If IsDBNull(myrow.Item("emailsretrieved")) Then
                    myrow.Item("emailsretrieved") = 0
                End If
                If IsDBNull(myrow.Item("emailskbreceived")) Then
                    myrow.Item("emailskbreceived") = 0
                End If
                myrow.Item("emailsretrieved") = myrow.Item("emailsretrieved") + 1
                'write to disk
                Try
                    If IO.Directory.Exists(Application.StartupPath & "\" & myrow.Item("PopMailServer")) = False Then
                        MkDir(Application.StartupPath & "\" & myrow.Item("PopMailServer"))
                    End If
                Catch
                End Try
                ' The 12-digit yyMMddHHmmss stamp plus the row ID names the stored file. For a
                ' stamp S and ID 42 the file is S_42.eml in the folder named after PopMailServer.
                ' emailname stores that path without the extension.
                userfolder = Format(Now, "yyMMddHHmmss")
                newrow.Item("emailname") = Application.StartupPath & "\" & myrow.Item("PopMailServer") & "\" & userfolder & "_" & newrow.Item("ID")
                newrow.Item("emailstamp") = userfolder & ":" & newrow.Item("ID")

                'Copy File To New Location
                Ds_Process1.EmailStore.Rows.Add(newrow)
                ' Saves only added rows, so the new message reaches the database before it is
                ' shown in the list and before the server copy is deleted.
                da_emailstore.Update(Ds_Process1.GetChanges(DataRowState.Added), "EmailStore")
                addtolist(newrow, "M")
                Try
                    If IO.Directory.Exists(myrow.Item("PopMailServer")) = False Then
                        IO.Directory.CreateDirectory((myrow.Item("PopMailServer")))
                    End If
                    System.IO.File.Copy(Application.StartupPath & "\tempmail.eml", Application.StartupPath & "\" & myrow.Item("PopMailServer") & "\" & userfolder & "_" & newrow.Item("ID") & ".eml")
                Catch myerror As Exception
                    updatestatus3(myerror.Message.ToString, "Retrieve Mail Via Http 2")
                End Try
                ' Adds the file length in bytes to emailskbreceived, read from the temp file, which
                ' is there even when the copy failed.
                myrow.Item("emailskbreceived") = myrow.Item("emailskbreceived") + FileLen(Application.StartupPath & "\tempmail.eml")



                ' Only the row saved above is marked saved; other pending edits stay for their save.
                newrow.AcceptChanges()
                updatestatus("Deleting Message " & index & " from " & myrow.Item("popmailserver"))
                ' Deletion on the server comes last, after the row is saved and the file copy was
                ' attempted. A failure earlier in the loop leaves the message on the server.
                Body = MyMailClient.deletemail(MailData)

            Next
        Catch ex As Exception
            updatestatus(ex.ToString)
        End Try
        rk = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings\Zones\3", True)
        rk.SetValue("1406", alloweventtriggers)
        rk.Close()

    End Sub
    ''' <summary>
    ''' Sends one message through the HTTP mail client using the password as given. It is not
    ''' decrypted here. A failed Connect sits outside the Try and reaches the caller, while a failed
    ''' SendMail is only written to the status line.
    ''' </summary>
    Public Sub sendmailviahttp(ByVal username As String, ByVal fromemail As String, ByVal fromname As String, ByVal toname As String, ByVal subject As String, ByVal password As String, ByVal Message As String)

        Dim MyMailClient As New MailClient()
        Dim from As String = fromemail

        updatestatus("Connecting to outgoing httpmail server")
        MyMailClient.Connect(username, password)
        Try

            Dim MessageBody As String = Message
            updatestatus("Sending Mail To " & toname)
            MyMailClient.SendMail(from, fromname, toname, subject, MessageBody)

        Catch ex As Exception
            updatestatus(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Marks a processing run as started. It sets inprocess, clears forceprocessnow for the run,
    ''' and disables the setup, processing, account, quit and context menu items so that they cannot
    ''' start a second run or change setup midway.
    ''' </summary>
    Public Sub disablebuttons()
        inprocess = True
        general.forceprocessnow = False
        UltraToolbarsManager1.Tools("mnu_setup").SharedProps.Enabled = False
        UltraToolbarsManager1.Tools("mnu_processnow").SharedProps.Enabled = False
        UltraToolbarsManager1.Tools("mnu_manualmode").SharedProps.Enabled = False
        mnu_processnowc.Enabled = False
        UltraToolbarsManager1.Tools("mnu_AddAccount").SharedProps.Enabled = False
        UltraToolbarsManager1.Tools("mnu_quit").SharedProps.Enabled = False
        MenuItem2.Enabled = False
    End Sub
    ''' <summary>
    ''' Undoes disablebuttons. It reloads forceprocessnow from the stored setting, which defaults to
    ''' "False" and is converted back to a Boolean, and re-enables the same items.
    ''' </summary>
    Public Sub enablebuttons()
        inprocess = False
        general.forceprocessnow = GetSetting("BELVODEX", "SetupInformation", "ForceProcessNow", CStr(False))
        UltraToolbarsManager1.Tools("mnu_setup").SharedProps.Enabled = True
        UltraToolbarsManager1.Tools("mnu_processnow").SharedProps.Enabled = True
        UltraToolbarsManager1.Tools("mnu_manualmode").SharedProps.Enabled = True
        mnu_processnowc.Enabled = True
        UltraToolbarsManager1.Tools("mnu_AddAccount").SharedProps.Enabled = True
        UltraToolbarsManager1.Tools("mnu_quit").SharedProps.Enabled = True
        MenuItem2.Enabled = True
    End Sub

    ''' <summary>
    ''' An empty result from getregistration leaves the program unregistered. uniqueid then holds
    ''' the stored UNIQUEID, and if that is missing a new 12-digit time stamp is made and stored.
    ''' When registered, uniqueid holds the check result, uniqueid2 holds the stored UNIQUEID, and
    ''' the register item is disabled.
    ''' </summary>
    Private Sub mnu_register_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        uniqueid = getregistration()
        If uniqueid = "" Then
            general.registered = False
            uniqueid = GetSetting("BELVODEX", "SetupInformation", "UNIQUEID", "")

            If uniqueid = "" Then
                uniqueid = Format(Now, "yyMMddHHmmss")
                SaveSetting("BELVODEX", "SetupInformation", "UNIQUEID", uniqueid)
            End If
        Else
            general.registered = True
            uniqueid2 = GetSetting("BELVODEX", "SetupInformation", "UNIQUEID", "")
        End If
        If general.registered = True Then
            UltraToolbarsManager1.Tools("mnu_register").SharedProps.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Releases queued mail from an address that has just been whitelisted. A queued message is one
    ''' awaiting a reply and not delivered, or still pending. It is marked approved, given priority
    ''' delivery and cleared of the spam flag. The changes stay in the dataset and are not saved
    ''' here. Single quotes are doubled so that the address stays a literal inside the filter.
    ''' </summary>
    Private Sub checkques(ByVal email As String)
        Dim myrow2 As DataRow()
        Dim myrow As DataRow
        Try
            myrow2 = Ds_Process1.EmailStore.Select("((WaitingReply = True AND Delivered = False) or Pending = True) AND EmailEmail = '" & Replace(email, "'", "''") & "'")
            For Each myrow In myrow2
                If (myrow.RowState <> DataRowState.Deleted) Then
                    updatestatus("Email Address Has Been Whitelisted " & myrow.Item("emailfrom") & ". Removing from Email #" & myrow.Item("ID") & " from Validation Queue and Delivering.")
                    myrow.Item("pending") = False
                    myrow.Item("waitingreply") = False
                    myrow.Item("Prioritydelivery") = True
                    myrow.Item("oktodeliver") = True
                    myrow.Item("detectedasspam") = False

                End If

            Next
            'check for wildcards individally
            If email.StartsWith("@") Then
                myrow2 = Ds_Process1.EmailStore.Select("((WaitingReply = True AND Delivered = False) or Pending = True) AND EmailEmail Like '*" & Replace(email, "'", "''") & "'")
                For Each myrow In myrow2
                    If (myrow.RowState <> DataRowState.Deleted) Then
                        updatestatus("Email Address Has Been Whitelisted " & myrow.Item("emailfrom") & ". Removing from Email #" & myrow.Item("ID") & " from Validation Queue and Delivering.")
                        myrow.Item("pending") = False
                        myrow.Item("waitingreply") = False
                        myrow.Item("Prioritydelivery") = True
                        myrow.Item("oktodeliver") = True
                        myrow.Item("detectedasspam") = False
                    End If
                Next
            End If
        Catch myerror As Exception
            updatestatus3(myerror.Message.ToString, "Error Cascading WhiteList Accept")
        End Try
    End Sub


    ''' <summary>
    ''' Opens the forum page through explorer. Affiliate builds use the address in
    ''' general.forumlink, and other builds use the fixed address.
    ''' </summary>
    Private Sub MenuItem34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If general.affiliate = True Then
            System.Diagnostics.Process.Start("explorer", general.forumlink)
        Else
            System.Diagnostics.Process.Start("explorer", "http://www.mailfilterforum.example/forum/")
        End If
    End Sub

    Private Sub mnu_showblackliststats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_showblackliststats.Click
        ' mode is set before Show, so the value is in place when the form loads.
        Dim myform As New frm_BlackListStats
        myform.mode = 2
        myform.Show()

    End Sub
End Class
