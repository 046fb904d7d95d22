Option Strict Off
Option Explicit On

''' <summary>
''' A read-only text summary of the settings and of every account.
''' </summary>
Public Class frm_ConfigurationSummary

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub frm_ConfigurationSummary_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Caption, settings section, key and the default its reader uses.
        Dim settings(,) As String = { _
            {"Start With Windows / Auto Process", "Setupinformation", "AutoStartBelvodex", "False"}, _
            {"Minimize On Startup", "SetupInformation", "MinimizeOnStartup", "False"}, _
            {"Process When A Mail Client Checks", "SetupInformation", "ForceProcessNow", "False"}, _
            {"Screen Senders On The POP Server", "SetupInformation", "POPDelete", "False"}, _
            {"Relay Outgoing Mail", "SetupInformation", "RelaySend", "True"}, _
            {"Send Delivery Receipts", "Setupinformation", "DeliveryReceipt", "False"}, _
            {"White List Key Word", "SetupInformation", "KeyWord", ""}, _
            {"Test Connection Before Checking", "SetupInformation", "ConnectionTest", "False"}, _
            {"Ping Server", "SetupInformation", "PingServer", ""}, _
            {"Days In Validation Queue", "SetupInformation", "ValidationQueLength", "7"}, _
            {"Days To Keep Delivered Mail", "SetupInformation", "DeliveredQueLength", "100"}, _
            {"Days To Keep Spam", "SetupInformation", "SpamQueLength", "100"}, _
            {"Days To Keep Unused Black List Entries", "SetupInformation", "BlackListDays", "100"}, _
            {"POP Server Address", "SetupInformation", "POPIP", "(Any)"}, _
            {"POP Server Port", "SetupInformation", "POPServerPort", "110"}, _
            {"SMTP Server Address", "SetupInformation", "SMTPIP", "(Any)"}, _
            {"SMTP Server Port", "SetupInformation", "SMTPServerPort", "25"}, _
            {"SMTP Server Auto Start", "SetupInformation", "AutoStartSMTP", "False"}, _
            {"Mail Server Domain", "SetupInformation", "MailServerDomain", "yourmailserverdomain.com"}, _
            {"SMTP Server Account", "SetupInformation", "SMTPAccount", "0"}, _
            {"Web Server Address", "SetupInformation", "WEBIP", "(Any)"}, _
            {"Web Server Port", "SetupInformation", "WEBPORT", "8010"}, _
            {"Web Server Auto Start", "SetupInformation", "AutoStartWeb", "False"}, _
            {"Log Errors", "SetupInformation", "LogErrors", "False"}, _
            {"No Activity Log", "SetupInformation", "NOLOG", "False"}, _
            {"No SMTP Log", "SetupInformation", "NOSMTPLOG", "False"}}
        Dim sb As New System.Text.StringBuilder
        Dim i As Integer
        Dim ds As New DataSet
        Dim connection As New OleDb.OleDbConnection(general.getsource())
        Dim row As DataRow

        sb.Append("(BELVODEX) Version " & Application.ProductVersion)
        If general.registered Then
            sb.Append(" (Registered)" & vbCrLf & vbCrLf)
        Else
            sb.Append(" (Unregistered)" & vbCrLf & vbCrLf)
        End If

        sb.Append("SETTINGS" & vbCrLf)
        For i = 0 To settings.GetUpperBound(0)
            addline(sb, settings(i, 0), GetSetting("BELVODEX", settings(i, 1), settings(i, 2), settings(i, 3)))
        Next

        Try
            Dim da As New OleDb.OleDbDataAdapter
            da.SelectCommand = New OleDb.OleDbCommand("SELECT * FROM SetupInformation", connection)
            da.Fill(ds, "SetupInformation")
            da.SelectCommand = New OleDb.OleDbCommand("SELECT * FROM MailServers ORDER BY ID", connection)
            da.Fill(ds, "MailServers")
        Catch ex As Exception
            sb.Append(vbCrLf & "Unable To Read The Database : " & ex.Message & vbCrLf)
            txt_summary.Text = sb.ToString
            Exit Sub
        End Try

        If ds.Tables("SetupInformation").Rows.Count > 0 Then
            row = ds.Tables("SetupInformation").Rows(0)
            addline(sb, "POP Server Auto Start", yesno(row("AutoStartSMTP")))
            addline(sb, "Scan Attachments", yesno(row("ScanAttachments")))
            addline(sb, "Delete Bad Attachments", yesno(row("DeleteBadAttachments")))
            addline(sb, "Database Version", Convert.ToString(row("Version")))
        End If

        sb.Append(vbCrLf & "ACCOUNTS (" & ds.Tables("MailServers").Rows.Count & ")" & vbCrLf)
        For Each row In ds.Tables("MailServers").Rows
            sb.Append(vbCrLf & "Account #" & row("ID") & " : " & Convert.ToString(row("Description")) & vbCrLf)
            addline(sb, "  Check Every (Minutes)", Convert.ToString(row("CheckInterval")))
            addline(sb, "  Last Checked", Convert.ToString(row("LastChecked")))
            addline(sb, "  POP Server", Convert.ToString(row("PopMailServer")) & ":" & Convert.ToString(row("PopPortNumber")))
            addline(sb, "  User Name", Convert.ToString(row("UserName")))
            addline(sb, "  Web Mail Account", yesno(row("httpmail")))
            addline(sb, "  SMTP Server Only Account", yesno(row("SMTPServerOnlyAccount")))
            addline(sb, "  SMTP Server", Convert.ToString(row("SMTPMailServer")) & ":" & Convert.ToString(row("SMTPPortNumber")))
            addline(sb, "  SMTP Authentication", yesno(row("SMTPAuth")) & " " & Convert.ToString(row("SMTPUserName")))
            addline(sb, "  Send Via Web Mail", yesno(row("smtphttpmail")))
            addline(sb, "  Use Outgoing SMTP Settings", yesno(row("UseOutgoingSMTPSettings")))
            If yesno(row("DeliverViaPOP")) = "Yes" Then
                addline(sb, "  Delivery", "Local POP Mailbox")
            Else
                addline(sb, "  Delivery", "SMTP " & Convert.ToString(row("SMTPDeliveryServer")) & ":" & Convert.ToString(row("SMTPDeliveryPortNumber")))
            End If
            addline(sb, "  From", Convert.ToString(row("FromName")) & " <" & Convert.ToString(row("FromEmail")) & ">")
            addline(sb, "  Retrieved / Sent / Spam / Deleted", Convert.ToString(row("EmailsRetrieved")) & " / " & Convert.ToString(row("EmailsSent")) & " / " & Convert.ToString(row("EmailsSpam")) & " / " & Convert.ToString(row("EmailsDeleted")))
        Next

        txt_summary.Text = sb.ToString
        txt_summary.SelectionStart = 0
    End Sub

    Private Sub addline(ByVal sb As System.Text.StringBuilder, ByVal caption As String, ByVal value As String)
        sb.Append(caption.PadRight(40) & ": " & value & vbCrLf)
    End Sub

    Private Function yesno(ByVal value As Object) As String
        If Not IsDBNull(value) AndAlso CBool(value) Then Return "Yes"
        Return "No"
    End Function
End Class
