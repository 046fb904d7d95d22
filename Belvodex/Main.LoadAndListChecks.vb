' Starts the main console window and provides the white-list, black-list and stamp checks used
' when mail is processed. Main_Load runs a fixed startup sequence: an optional password gate, the
' database connection and version check, grid filters, the installation ID, filling the dataset
' tables, service auto-starts, loading the message templates, and reading per-user settings from
' the registry. The list checks look for an address, and then its "@domain" part, among the items
' of ListBox1 (white list) or ListBox2 (black list). Their counting overloads also record hits in
' the dataset and write them back through the data adapters. checkstamp and checkstamp2 read a
' saved .eml file, pull a "|"-terminated token with extract, and return a numeric code that
' classifies the message.
#Region " Imports "

Imports Belvodex.General
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports System.Data
Imports System.Data.OleDb

Imports config = System.Configuration.ConfigurationSettings
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Net.Mail

#End Region

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region " Private Variables "

#End Region

#Region " Controls "
#End Region

#Region " Form On Load "

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Layout stays suspended for the whole load. The outer Catch does not leave the method, so
        ' the three Resume calls at the end still run after a startup error.
        Me.SuspendLayout()
        ListBox1.SuspendLayout()
        ListBox2.SuspendLayout()

        ' Initalize Variables
        Dim content As String

        Try
            updatestatus("Starting Up")

            ' The password prompt is shown only when MinimizeOnStartup is False, so a minimized
            ' start skips it. A missing value defaults to the string "False".
            If CBool(GetSetting("BELVODEX", "SetupInformation", "MinimizeOnStartup", CStr(False))) = False Then
                If checkpassword() = False Then
                    ' As mnu_quit_Click quits: hidden first, so Main_Closing lets the close go ahead.
                    NotifyIcon1.Visible = False
                    Me.Hide()
                    Application.Exit()
                    Exit Sub
                End If
            End If

            ' Stop starts out disabled because no processing has been started at this point; Start
            ' may run later in this method.
            UltraToolbarsManager1.Tools("mnu_stop").SharedProps.Enabled = False

            updatestatus("Checking For Affiliate")
            ReadAflDat()

            updatestatus("Setting Database Location")
            ' The connection string must be set before the version check and the adapter fills
            ' below, which all go through this connection. The same object is also kept in the
            ' shared oledbconnection field.
            OleDbConnection1.ConnectionString = getsource()

            oledbconnection = OleDbConnection1

            updatestatus("Checking Database Version")
            checkdatabaseversion()

            ' **********************************************************
            ' These filters are designed to help the filters pickup the
            ' data when it has been changed by this routine.
            ' **********************************************************
            updatestatus("Setting Filters")
            ' These filters decide which grid shows a row. ValidationQue shows rows with Pending =
            ' 1. SpamList shows rows with both Delivered and DetectedAsSpam = 1. DeliveredList
            ' shows rows with WaitingReply, DetectedAsSpam and Pending all 0. Changing these flags
            ' on a row therefore moves it between the grids.
            ValidationQue.DisplayLayout.Bands(0).ColumnFilters("Pending").FilterConditions.Add(FilterComparisionOperator.Equals, 1)
            SpamList.DisplayLayout.Bands(0).ColumnFilters("Delivered").FilterConditions.Add(FilterComparisionOperator.Equals, 1)
            SpamList.DisplayLayout.Bands(0).ColumnFilters("DetectedAsSpam").FilterConditions.Add(FilterComparisionOperator.Equals, 1)
            DeliveredList.DisplayLayout.Bands(0).ColumnFilters("WaitingReply").FilterConditions.Add(FilterComparisionOperator.Equals, 0)
            DeliveredList.DisplayLayout.Bands(0).ColumnFilters("DetectedAsSpam").FilterConditions.Add(FilterComparisionOperator.Equals, 0)
            DeliveredList.DisplayLayout.Bands(0).ColumnFilters("Pending").FilterConditions.Add(FilterComparisionOperator.Equals, 0)

            updatestatus("Checking Registration")
            ' An empty registration result means unregistered. The stored UNIQUEID is then used,
            ' or a new one is made from the current time. The yyMMddHHmmss format always gives 12
            ' digits, which is the length checkstamp2 requires of an ID token.
            uniqueid = getregistration()
            If uniqueid = "" Then
                registered = False
                uniqueid = GetSetting("BELVODEX", "SetupInformation", "UNIQUEID", "")
                If uniqueid = "" Then
                    uniqueid = Format(Now(), "yyMMddHHmmss")
                    'UPDATED TO OUTPUT UNIQUE ID IN PRECORRECT FORMAT. 8th AUG 2008
                    SaveSetting("BELVODEX", "SetupInformation", "UNIQUEID", uniqueid)
                End If
            Else
                ' When registered, uniqueid holds the registration value and the stored ID goes to
                ' uniqueid2, so checkstamp2 recognises tokens carrying either one.
                registered = True
                uniqueid2 = GetSetting("BELVODEX", "SetupInformation", "UNIQUEID", "")
            End If

            If registered = True Then UltraToolbarsManager1.Tools("mnu_register").SharedProps.Enabled = False

            updatestatus("Checking First Time Run Account")
            Me.Text = "(BELVODEX) Central Control Console (V" & Application.ProductVersion & ")"

            ' The first-run flag is saved before the question is asked. The wizard is therefore
            ' offered only once, even if the user answers No or startup fails later.
            If CBool(GetSetting("BELVODEX", "SetupInformation", "AccountWizardRun", CStr(False))) = False Then
                SaveSetting("BELVODEX", "SetupInformation", "AccountWizardRun", CStr(True))
                If MsgBox("It Appears This Is The First Time You Have Run (BELVODEX), Would You Like The Account Wizard To Walk You Through Adding A New Account ?", _
                            MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm ...") _
                            = MsgBoxResult.Yes Then
                    addnewaccount()
                End If
            End If

            updatestatus("Filling Mail Servers")
            ' All tables must be filled before BuildServerList, the password encoding and the
            ' SetupInformation read below, which work on this dataset.
            da_MailServers.Fill(Ds_Process1, "MailServers")

            updatestatus("Filling Email Store")
            da_emailstore.Fill(Ds_Process1, "EmailStore")

            updatestatus("Filling White List")
            da_WhiteList.Fill(Ds_Process1, "WhiteList")

            updatestatus("Filling Black List")
            da_BlackList.Fill(Ds_Process1, "BlackList")

            updatestatus("Filling Local Domains")
            da_localdomains.Fill(Ds_Process1, "LocalDomains")

            updatestatus("Filling Attachments")
            da_attachments.Fill(Ds_Process1, "Attachments")

            updatestatus("Filling Setup Information")
            da_SetupInformation.Fill(Ds_Process1, "SetupInformation")

            BuildServerList()

            If encodepasswords Then firsttimeencodepasswords()

            updatestatus("Check SMTP Auto Start")
            ' Reads row 0 of SetupInformation, so the table must have at least one row. An error
            ' here goes to the outer handler, which reports it and exits.
            If CBool(Ds_Process1.SetupInformation.Rows(0).Item("AutoStartSMTP")) Then ShowPOP()

            ' ***************************************************************************************************
            ' For V9 Only Atempt To Update Check Sums
            ' ***************************************************************************************************
            updatestatus("Checking Special Upgrade Requirements")
            If newversion9 Then updatechecksums()

            updatestatus("Check POP Auto Start")
            If CBool(GetSetting("BELVODEX", "SetupInformation", "AutoStartSMTP", CStr(False))) Then ShowSMTP()

            updatestatus("Check WEB Auto Start")
            If CBool(GetSetting("BELVODEX", "SetupInformation", "AutoStartWeb", CStr(False))) Then ShowWeb()

            updatestatus("Reading Delivery Receipt / Validation Request.")
            Try
                ' Templates are read as Windows-1252. If a file is missing, only a message is
                ' shown and startup continues with that template empty.
                Dim reader As New StreamReader(Application.StartupPath & "\validationrequest.txt", System.Text.Encoding.GetEncoding(1252))
                content = reader.ReadToEnd
                reader.Close()
            Catch
                MsgBox("Error Unable To Find Validation Request Message.", MsgBoxStyle.Critical, "Notice ...")
            End Try
            ' The template is stored in the shared module field, where the mail-processing code
            ' picks it up.
            general.msg_validationrequest = content

            Try
                Dim reader As New StreamReader(Application.StartupPath & "\deliveryreceipt.txt", System.Text.Encoding.GetEncoding(1252))
                content = reader.ReadToEnd
                reader.Close()
            Catch
                MsgBox("Error Unable To Find Delivery Receipt Message.", MsgBoxStyle.Critical, "Notice ...")
                content = ""
            End Try
            general.msg_deliveryreceipt = content

            updatestatus("Continuing Startup, Startup Ok")

            ' Only an unregistered installation gets the footer. The unqualified names here
            ' resolve to the module fields assigned just above.
            If registered = False Then

                ' The footer is appended only when the template does not already contain
                ' "(BELVODEX)" (case-sensitive), so it is never added twice.
                If InStr(msg_validationrequest, "(BELVODEX)", CompareMethod.Binary) = 0 Then
                    msg_validationrequest = msg_validationrequest & vbCrLf & vbCrLf & "---" & vbCrLf & "This Email is Being Validated by the Free Version Of (BELVODEX), a spam control system, see http://www.mailfilter-vendor.example/product.htm for details."
                End If

                If InStr(msg_deliveryreceipt, "(BELVODEX)", CompareMethod.Binary) = 0 Then
                    msg_deliveryreceipt = msg_deliveryreceipt & vbCrLf & vbCrLf & "---" & vbCrLf & "Your Email has been successfully processed and delivered by the Free Version Of (BELVODEX), a spam control system, see http://www.mailfilter-vendor.example/product.htm for details."
                End If

            End If

            ' ****************************************************************************************************
            ' Fixes problem with duplicate email
            ' ****************************************************************************************************
            If Ds_Process1.EmailStore.Rows.Count > 0 Then
                ' New rows continue numbering from the last filled row. For example, if that row's
                ' ID is 41, the next added row gets 42. An empty table starts at 1.
                Ds_Process1.EmailStore.IDColumn.AutoIncrementSeed = CLng(Ds_Process1.EmailStore.Rows(Ds_Process1.EmailStore.Count - 1)("ID") + 1)
            Else
                Ds_Process1.EmailStore.IDColumn.AutoIncrementSeed = 1
            End If
            Ds_Process1.EmailStore.IDColumn.AutoIncrementStep = 1
            Ds_Process1.EmailStore.IDColumn.AutoIncrement = True

            ' forceprocessnow must be read before the auto-start test on the next line, because a
            ' forced process run suppresses the automatic Start.
            general.forceprocessnow = CBool(GetSetting("BELVODEX", "SetupInformation", "ForceProcessNow", CStr(False)))
            general.deleteonpop = CBool(GetSetting("BELVODEX", "SetupInformation", "POPDelete", CStr(False)))

            If CBool(GetSetting("BELVODEX", "Setupinformation", "AutoStartBelvodex", CStr(False))) And forceprocessnow = False Then Start()

            relaysend = CBool(GetSetting("BELVODEX", "SetupInformation", "RelaySend", CStr(True)))
            logerrors = CBool(GetSetting("BELVODEX", "SetupInformation", "LogErrors", CStr(False)))
            pingserver = GetSetting("BELVODEX", "SetupInformation", "PingServer", "")
            connectiontest = CBool(GetSetting("BELVODEX", "SetupInformation", "ConnectionTest", CStr(False)))
            nolog = CBool(GetSetting("BELVODEX", "SetupInformation", "NOLOG", CStr(False)))
            nosmtplog = CBool(GetSetting("BELVODEX", "SetupInformation", "NOSMTPLOG", CStr(False)))
            ' These numeric settings default to 7, 100, 100 and 100. A non-numeric registry value
            ' makes CLng throw, which ends startup through the outer handler.
            validatequedelay = CLng(GetSetting("BELVODEX", "SetupInformation", "ValidationQueLength", CStr(7)))
            deliverylistclear = CLng(GetSetting("BELVODEX", "SetupInformation", "DeliveredQueLength", CStr(100)))
            spamlistclear = CLng(GetSetting("BELVODEX", "SetupInformation", "SpamQueLength", CStr(100)))
            keyword = GetSetting("BELVODEX", "SetupInformation", "KeyWord", "")
            blacklistdays = CLng(GetSetting("BELVODEX", "SetupInformation", "BlackListDays", CStr(100)))

            WindowDockingArea1.Pane.Panes(0).Activate()

            ' Each grid is activated in its own Try, so an error in one grid only shows a status
            ' message and does not stop the other grids or ReadLayout.
            Try
                If ValidationQue.Rows.Count > 0 Then ValidationQue.Rows(0).Activate()
            Catch ex As Exception
                updatestatus3(ex.Message.ToString)
            End Try

            Try
                If SpamList.Rows.Count > 0 Then SpamList.Rows(0).Activate()
            Catch ex As Exception
                updatestatus3(ex.Message.ToString)
            End Try

            Try
                If DeliveredList.Rows.Count > 0 Then DeliveredList.Rows(0).Activate()
            Catch ex As Exception
                updatestatus3(ex.Message.ToString)
            End Try

            ' The saved layout is applied last, after the data and row activation are in place.
            ReadLayout()

        Catch Ex As Exception
            ' Any unhandled startup failure shows the full exception text and then asks the
            ' application to exit.
            MsgBox("Error " & Ex.Message.ToString & " - (" & Ex.Source.ToString & ")" & vbCrLf & Ex.ToString, MsgBoxStyle.Exclamation, "(BELVODEX) Error.  Please contact (BELVODEX) Support - http://www.mailfilter-vendor.example/product.htm")
            Application.Exit()
        End Try

        Me.ResumeLayout()
        ListBox1.ResumeLayout()
        ListBox2.ResumeLayout()

    End Sub

#End Region

#Region "WhiteList Functions"

    Function checkwhitelist(ByVal email As String) As Boolean
        Dim found As Boolean
        Dim index As Long

        ' See if the entire email is on the white list
        If Not IsDBNull(email) Then
            index = ListBox1.FindStringExact(email)
            If Not index < 0 Then
                found = True
            Else
                found = False
            End If
        Else
            Return False
        End If

        ' Now Parse The Email Looking For Allow Domain Entry
        Dim domain As String
        Dim i As Long
        If Not found Then

            ' InStr is 1-based, so Mid starting at i includes the "@" itself.
            i = InStr(email, "@", CompareMethod.Text)
            If i > 0 Then
                domain = Mid(email, CInt(i))
                If domain.Length > 0 Then
                    index = ListBox1.FindStringExact(domain)
                    If Not index < 0 Then found = True
                End If
            End If

        End If

        Return found

    End Function

    ''' <summary>
    ''' Does the same matching as the one-argument overload, then records a hit on the matched
    ''' entry. The increasestats argument is not read.
    ''' </summary>
    Function checkwhitelist(ByVal email As String, ByVal increasestats As Boolean) As Boolean
        Dim found As Boolean
        Dim index As Long

        If Not IsDBNull(email) Then
            index = ListBox1.FindStringExact(email)
            If Not index < 0 Then
                found = True
            Else
                found = False
            End If

        Else
            Return False
        End If

        ' Now Parse The Email Looking For Allow Domain Entry
        Dim domain As String
        Dim i As Long
        If Not found Then
            i = InStr(email, "@", CompareMethod.Text)
            If i > 0 Then
                domain = Mid(email, CInt(i))
                If domain.Length > 0 Then
                    index = ListBox1.FindStringExact(domain)
                    If Not index < 0 Then found = True
                End If
            End If
        End If

        If found Then
            Dim dr As DataRow

            ' Selecting the matched item makes SelectedValue return its key, which Rows.Find uses.
            ' This requires ListBox1's value member to be the WhiteList primary key.
            ListBox1.SelectedIndex = CInt(index)
            dr = Ds_Process1.WhiteList.Rows.Find(ListBox1.SelectedValue)
            dr.Item("lasthit") = Now()

            ' A null hit count is treated as 0, so a new entry goes from DBNull to 1 on its first
            ' match.
            If IsDBNull(dr.Item("hits")) Then dr.Item("hits") = 0
            dr.Item("hits") = dr.Item("hits") + 1

            Try
                ' GetChanges sends every modified row in the dataset, but AcceptChanges runs only
                ' on WhiteList. If the update fails, AcceptChanges is skipped, the row stays
                ' Modified, and it is sent again on the next update.
                da_WhiteList.Update(Ds_Process1.GetChanges(DataRowState.Modified), "WhiteList")
                Ds_Process1.WhiteList.AcceptChanges()
            Catch ex As Exception
                updatestatus3(ex.Message.ToString, "Check White List")
            End Try

            updatestatus("White List Entry " & dr.Item("WhiteList") & " has been matched " & dr.Item("hits") & " times.")

        End If

        Return found
    End Function

    Function findinwhitelist(ByVal email As Object) As Long
        Dim index As Long
        Dim domain As String
        Dim i As Long
        Dim found As Long = -1

        If Not IsDBNull(email) Then
            index = ListBox1.FindStringExact(email)
            If Not index < 0 Then
                found = index
            Else
                found = -1
            End If
        Else
            Return -1
        End If

        ' Now Parse The Email Looking For Allow Domain Entry
        If found = -1 Then
            i = InStr(email, "@", CompareMethod.Text)
            If i > 0 Then
                domain = Mid(email, CInt(i))
                If domain.Length > 0 Then
                    index = ListBox1.FindStringExact(domain)
                    If Not index < 0 Then found = index
                End If
            End If
        End If

        Return found
    End Function

#End Region

#Region " BlackList Functions "

    ''' <summary>
    ''' Uses the same two-step lookup against ListBox2. An empty address is treated as blacklisted
    ''' without any lookup.
    ''' </summary>
    Function checkblacklist(ByVal email As String) As Boolean
        Dim found As Boolean
        Dim index As Long

        If Not IsDBNull(email) Then
            If email.Length > 0 Then
                index = ListBox2.FindStringExact(email)
                If Not index < 0 Then
                    found = True
                Else
                    found = False
                End If
            Else
                found = True
            End If
        Else
            Return False
        End If

        ' Now Parse The Email Looking For Allow Domain Entry
        Dim domain As String
        Dim i As Long
        If Not found Then

            i = InStr(email, "@", CompareMethod.Text)
            If i > 0 Then
                domain = Mid(email, CInt(i))
                If domain.Length > 0 Then
                    index = ListBox2.FindStringExact(domain)
                    If Not index < 0 Then found = True
                End If
            End If

        End If

        Return found

    End Function

    ''' <summary>
    ''' Matches like the one-argument overload, then records the hit on the matched black-list row.
    ''' increasestats is not read.
    ''' </summary>
    Function checkblacklist(ByVal email As String, ByVal increasestats As Boolean) As Boolean
        Dim index As Long
        Dim found As Boolean

        If Not IsDBNull(email) Then
            If email.Length > 0 Then
                index = ListBox2.FindStringExact(email)
                If Not index < 0 Then
                    found = True
                Else
                    found = False
                End If
            Else
                found = True
            End If
        Else
            Return False
        End If

        ' Now Parse The Email Looking For Allow Domain Entry
        Dim domain As String
        Dim i As Long
        If Not found Then
            i = InStr(email, "@", CompareMethod.Text)
            If i > 0 Then
                domain = Mid(email, CInt(i))
                If domain.Length > 0 Then
                    index = ListBox2.FindStringExact(domain)
                    If Not index < 0 Then found = True
                End If
            End If
        End If

        ' An empty sender counts as blacklisted but matched no entry, so no entry gets the hit.
        If found And email.Length > 0 Then
            Dim dr As DataRow

            ' SelectedValue must be the BlackList primary key for Rows.Find to return the row that
            ' was hit.
            ListBox2.SelectedIndex = CInt(index)
            dr = Ds_Process1.BlackList.Rows.Find(ListBox2.SelectedValue)
            dr.Item("lasthit") = Now()

            If IsDBNull(dr.Item("hits")) Then dr.Item("hits") = 0
            dr.Item("hits") = dr.Item("hits") + 1

            Try
                ' As with the white list, a failed update leaves the row Modified, so it is resent
                ' on the next update.
                da_BlackList.Update(Ds_Process1.GetChanges(DataRowState.Modified), "BlackList")
                Ds_Process1.BlackList.AcceptChanges()
            Catch ex As Exception
                updatestatus3(ex.Message.ToString, "Check Black List")
            End Try

            updatestatus("Black List Entry " & dr.Item("blacklist") & " has been matched " & dr.Item("hits") & " times.")

        End If

        Return found

    End Function

#End Region

#Region "Stamp Checking"

    ''' <summary>
    ''' Result codes: 1 means the file could not be read, or the message came back from the address
    ''' it was sent to; 5 means the keyword was found; 3 means there is no stamp; 4 means the stamp
    ''' is unknown or does not match; 2 means it is a validation reply. The keyword test runs before
    ''' any stamp parsing.
    ''' </summary>
    Function checkstamp(ByVal emailname As Object) As Integer
        Dim extract As String
        Dim dr As DataRow
        Dim fileln As String

        Try
            Dim reader As StreamReader
            reader = File.OpenText(emailname & ".eml")
            fileln = reader.ReadToEnd
            reader.Close()
        Catch
            updatestatus("Error Reading In File " & emailname & ".eml")
            Return 1
        End Try

        If keyword.Length > 0 Then
            If InStr(fileln, keyword, CompareMethod.Text) > 0 Then Return 5
        End If

        extract = Me.extract("(!STAMP", fileln)

        If extract = "" Then Return 3

        Try
            ' The email ID is the text after the first ":" in the token. For example, "abc:57"
            ' gives 57. Text that is not numeric gives 0.
            emailid = CLng(Mid(extract, InStr(extract, ":") + 1, Len(extract) - InStr(extract, ":") + 1))
        Catch
            emailid = 0
        End Try

        dr = Ds_Process1.Tables("EmailStore").Rows.Find(emailid)

        If dr IsNot Nothing Then

            ' If the From address equals the stored recipient, the message is this program's own
            ' mail coming back.
            If Me.stripemail(Me.getline("From:", fileln)) = dr.Item("emailemail") Then
                Return 1 ' LOOP PROTECTION
            ElseIf InStr(dr.Item("emailstamp"), extract, CompareMethod.Text) < 1 Then
                Return 4  'SPOOF ATTEMPT REJECTED
            Else
                Return 2  'EMAIL ID MATCHES - ITS A VALIDATION  REQUEST REJECTED
            End If

        Else
            Return 4  'SPOOF ATTEMPT ?
        End If

    End Function

    ''' <summary>
    ''' Returns 1 when the "(!ID" token equals either installation ID or is not 12 characters long.
    ''' This includes a missing token, which extract returns as "". Otherwise it returns 2. Note
    ''' that a read failure also returns 2.
    ''' </summary>
    Function checkstamp2(ByVal emailname As Object) As Integer
        Dim fileln As String
        Dim extract As String

        Try
            Dim reader As StreamReader
            reader = File.OpenText(emailname & ".eml")
            fileln = reader.ReadToEnd
            reader.Close()
        Catch
            updatestatus("Error Reading In File " & emailname & ".eml")
            Return 2
        End Try

        extract = Me.extract("(!ID", fileln)

        If extract = uniqueid Or extract = uniqueid2 Or extract.Length <> 12 Then
            Return 1 ' LOOP PROTECTION FOR PRIMARY INSTALLATION
        Else
            Return 2  'EMAIL ID MATCHES - ITS A VALIDATION  REQUEST
        End If

    End Function

#End Region

#Region " Extract Function "

    ''' <summary>
    ''' Returns the text between the marker and the next "|", skipping one character after the
    ''' marker. For example, with the message "x(!STAMP ab:57|y", the marker is found at 2, the
    ''' start becomes 2 + 7 + 1 = 10, "|" is at 15, and the result is "ab:57". Returns "" when
    ''' either the marker or the "|" is missing. The search is case-sensitive.
    ''' </summary>
    Function extract(ByVal findvalue As String, ByVal msg As String) As Object
        Dim start As Long
        Dim ending As Long

        start = InStr(1, msg, findvalue)
        If start = 0 Then
            Return ""
        Else
            start = start + Len(findvalue) + 1
            ending = InStr(CInt(start), msg, "|")
            If ending = 0 Then
                Return ""
            Else
                Return (Mid(msg, CInt(start), CInt(ending) - CInt(start)))
            End If
        End If

    End Function

#End Region

End Class
