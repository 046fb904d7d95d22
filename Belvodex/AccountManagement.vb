Option Strict Off
Option Explicit On

''' <summary>
''' Edits the MailServers row whose ID is in account. Passwords are shown decrypted and stored
''' encrypted; the counters and the SMTPRouter check sum are shown, not edited.
''' </summary>
Public Class AccountManagement

    Public account As Long

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub AccountManagement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        Dim row As DataRow
        Try
            Dim command As New OleDb.OleDbCommand("SELECT * FROM MailServers WHERE ID = ?", New OleDb.OleDbConnection(general.getsource()))
            Dim da As New OleDb.OleDbDataAdapter
            command.Parameters.AddWithValue("ID", account)
            da.SelectCommand = command
            da.Fill(ds, "MailServers")
        Catch ex As Exception
            MsgBox("Unable To Read The Account : " & ex.Message, MsgBoxStyle.Exclamation, "Notice ...")
            Me.Close()
            Exit Sub
        End Try
        If ds.Tables("MailServers").Rows.Count = 0 Then
            MsgBox("Account #" & account & " Was Not Found.", MsgBoxStyle.Exclamation, "Notice ...")
            Me.Close()
            Exit Sub
        End If
        row = ds.Tables("MailServers").Rows(0)

        Me.Text = "Account #" & account
        txt_description.Text = Convert.ToString(row("Description"))
        txt_fromname.Text = Convert.ToString(row("FromName"))
        txt_fromemail.Text = Convert.ToString(row("FromEmail"))
        num_checkinterval.Value = number(row("CheckInterval"), 5)

        txt_popserver.Text = Convert.ToString(row("PopMailServer"))
        num_popport.Value = number(row("PopPortNumber"), 110)
        txt_username.Text = Convert.ToString(row("UserName"))
        txt_password.Text = decrypted(row("Password"))
        chk_httpmail.Checked = flag(row("httpmail"))
        chk_smtpserveronly.Checked = flag(row("SMTPServerOnlyAccount"))

        txt_smtpserver.Text = Convert.ToString(row("SMTPMailServer"))
        num_smtpport.Value = number(row("SMTPPortNumber"), 25)
        chk_smtpauth.Checked = flag(row("SMTPAuth"))
        txt_smtpusername.Text = Convert.ToString(row("SMTPUserName"))
        txt_smtppassword.Text = decrypted(row("SMTPPassword"))
        chk_smtphttpmail.Checked = flag(row("smtphttpmail"))
        chk_useoutgoing.Checked = flag(row("UseOutgoingSMTPSettings"))

        ' The two delivery columns are kept opposite; POP delivery unless SMTP is set alone.
        opt_deliversmtp.Checked = flag(row("DeliverViaSMTP")) And Not flag(row("DeliverViaPOP"))
        opt_deliverpop.Checked = Not opt_deliversmtp.Checked
        txt_deliveryserver.Text = Convert.ToString(row("SMTPDeliveryServer"))
        num_deliveryport.Value = number(row("SMTPDeliveryPortNumber"), 25)

        lbl_statistics.Text = "Last Checked : " & Convert.ToString(row("LastChecked")) & vbCrLf & _
            "Retrieved " & number(row("EmailsRetrieved"), 0) & ", Sent " & number(row("EmailsSent"), 0) & _
            ", Spam " & number(row("EmailsSpam"), 0) & ", Deleted " & number(row("EmailsDeleted"), 0) & vbCrLf & _
            "KB Received " & number(row("EmailsKBReceived"), 0) & ", KB Sent " & number(row("EmailsKBSent"), 0)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim connection As New OleDb.OleDbConnection(general.getsource())
        Dim command As New OleDb.OleDbCommand("UPDATE MailServers SET Description = ?, FromName = ?, FromEmail = ?, CheckInterval = ?, " & _
            "PopMailServer = ?, PopPortNumber = ?, UserName = ?, [Password] = ?, " & _
            "httpmail = ?, SMTPServerOnlyAccount = ?, SMTPMailServer = ?, SMTPPortNumber = ?, SMTPAuth = ?, SMTPUserName = ?, " & _
            "SMTPPassword = ?, smtphttpmail = ?, UseOutgoingSMTPSettings = ?, DeliverViaPOP = ?, DeliverViaSMTP = ?, " & _
            "SMTPDeliveryServer = ?, SMTPDeliveryPortNumber = ? WHERE ID = ?", connection)
        Dim password As String = crypto.CryptoUtil.Encrypt(txt_password.Text)
        Dim username As String = Trim(txt_username.Text)

        With command.Parameters
            .AddWithValue("Description", txt_description.Text)
            .AddWithValue("FromName", txt_fromname.Text)
            .AddWithValue("FromEmail", Trim(txt_fromemail.Text))
            .AddWithValue("CheckInterval", CInt(num_checkinterval.Value))
            .AddWithValue("PopMailServer", Trim(txt_popserver.Text))
            .AddWithValue("PopPortNumber", CInt(num_popport.Value))
            .AddWithValue("UserName", username)
            .AddWithValue("Password", password)
            .AddWithValue("httpmail", chk_httpmail.Checked)
            .AddWithValue("SMTPServerOnlyAccount", chk_smtpserveronly.Checked)
            .AddWithValue("SMTPMailServer", Trim(txt_smtpserver.Text))
            .AddWithValue("SMTPPortNumber", CInt(num_smtpport.Value))
            .AddWithValue("SMTPAuth", chk_smtpauth.Checked)
            .AddWithValue("SMTPUserName", txt_smtpusername.Text)
            .AddWithValue("SMTPPassword", crypto.CryptoUtil.Encrypt(txt_smtppassword.Text))
            .AddWithValue("smtphttpmail", chk_smtphttpmail.Checked)
            .AddWithValue("UseOutgoingSMTPSettings", chk_useoutgoing.Checked)
            .AddWithValue("DeliverViaPOP", opt_deliverpop.Checked)
            .AddWithValue("DeliverViaSMTP", opt_deliversmtp.Checked)
            ' Delivery reads a non-null SMTPDeliveryServer as set, so an empty box stores null.
            If Trim(txt_deliveryserver.Text) = "" Then
                .AddWithValue("SMTPDeliveryServer", DBNull.Value)
            Else
                .AddWithValue("SMTPDeliveryServer", Trim(txt_deliveryserver.Text))
            End If
            .AddWithValue("SMTPDeliveryPortNumber", CInt(num_deliveryport.Value))
            .AddWithValue("ID", account)
        End With

        Try
            connection.Open()
            command.ExecuteNonQuery()
            connection.Close()
            If opt_deliverpop.Checked And username <> "" Then makemailbox(username, password)
        Catch ex As Exception
            connection.Close()
            MsgBox("Unable To Save The Account : " & ex.Message, MsgBoxStyle.Exclamation, "Notice ...")
            Exit Sub
        End Try
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Makes the local POP mailbox boxes\user\messages and writes its passwd file holding the
    ''' encrypted password, which the POP server's Connection decrypts at login.
    ''' </summary>
    Friend Shared Sub makemailbox(ByVal username As String, ByVal encryptedpassword As String)
        Dim boxdir As String = Application.StartupPath & "\boxes\" & username
        System.IO.Directory.CreateDirectory(boxdir & "\messages")
        Dim sw As New System.IO.StreamWriter(boxdir & "\passwd", False)
        sw.Write(encryptedpassword)
        sw.Close()
    End Sub

    Private Function decrypted(ByVal value As Object) As String
        If IsDBNull(value) Then Return ""
        Try
            Return crypto.CryptoUtil.Decrypt(CStr(value))
        Catch
            Return ""
        End Try
    End Function

    Private Function flag(ByVal value As Object) As Boolean
        Return Not IsDBNull(value) AndAlso CBool(value)
    End Function

    Private Function number(ByVal value As Object, ByVal defaultvalue As Decimal) As Decimal
        If IsDBNull(value) Then Return defaultvalue
        Return CDec(value)
    End Function
End Class
