Option Strict Off
Option Explicit On

''' <summary>
''' Walks through a new account in three steps and inserts it with the defaults AccountAdd_Click
''' gives a new account, delivering into a local POP mailbox that is made for it.
''' </summary>
Public Class frm_AccountWizard

    Private stepno As Integer = 1

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        showstep()
    End Sub

    Private Sub showstep()
        Panel1.Visible = (stepno = 1)
        Panel2.Visible = (stepno = 2)
        Panel3.Visible = (stepno = 3)
        btn_back.Enabled = (stepno > 1)
        If stepno = 3 Then
            btn_next.Text = "Finish"
        Else
            btn_next.Text = "Next >"
        End If
        lbl_step.Text = "Step " & stepno & " Of 3 : " & Choose(stepno, "About You", "Collecting Your Mail", "Sending Your Mail")
    End Sub

    Private Sub btn_back_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_back.Click
        stepno -= 1
        showstep()
    End Sub

    Private Sub btn_next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_next.Click
        Dim required() As TextBox
        Select Case stepno
            Case 1 : required = New TextBox() {txt_description, txt_fromname, txt_fromemail}
            Case 2 : required = New TextBox() {txt_popserver, txt_username, txt_password}
            Case Else : required = New TextBox() {txt_smtpserver}
        End Select
        For Each box As TextBox In required
            If Trim(box.Text) = "" Then
                MsgBox("Please Fill In Every Box On This Page.", MsgBoxStyle.Exclamation, "Notice ...")
                box.Focus()
                Exit Sub
            End If
        Next
        If stepno < 3 Then
            stepno += 1
            showstep()
        ElseIf addaccount() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Function addaccount() As Boolean
        Dim connection As New OleDb.OleDbConnection(general.getsource())
        Dim command As New OleDb.OleDbCommand("INSERT INTO MailServers (Description, CheckInterval, PopPortNumber, SMTPPortNumber, " & _
            "EmailsRetrieved, EmailsSent, EmailsSpam, SMTPRouter, EmailsDeleted, AccountValidTo, Expires, EmailsKBReceived, " & _
            "EmailsKBSent, UserName, [Password], DeliverViaSMTP, DeliverViaPOP, LastChecked, FromEmail, FromName, PopMailServer, " & _
            "SMTPDeliveryPortNumber, SMTPDeliveryServer, SMTPMailServer) " & _
            "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", connection)
        Dim password As String = crypto.CryptoUtil.Encrypt(txt_password.Text)
        Dim username As String = Trim(txt_username.Text)

        With command.Parameters
            .AddWithValue("Description", Trim(txt_description.Text))
            .AddWithValue("CheckInterval", 5)
            .AddWithValue("PopPortNumber", 110)
            .AddWithValue("SMTPPortNumber", 25)
            .AddWithValue("EmailsRetrieved", 0)
            .AddWithValue("EmailsSent", 0)
            .AddWithValue("EmailsSpam", 0)
            ' The check sum of EmailsSpam, as AccountAdd_Click stores it.
            .AddWithValue("SMTPRouter", crypto.CryptoUtil.Encrypt("0"))
            .AddWithValue("EmailsDeleted", 0)
            .AddWithValue("AccountValidTo", Now())
            .AddWithValue("Expires", False)
            .AddWithValue("EmailsKBReceived", 0)
            .AddWithValue("EmailsKBSent", 0)
            .AddWithValue("UserName", username)
            .AddWithValue("Password", password)
            .AddWithValue("DeliverViaSMTP", False)
            .AddWithValue("DeliverViaPOP", True)
            .AddWithValue("LastChecked", Now())
            .AddWithValue("FromEmail", Trim(txt_fromemail.Text))
            .AddWithValue("FromName", Trim(txt_fromname.Text))
            .AddWithValue("PopMailServer", Trim(txt_popserver.Text))
            .AddWithValue("SMTPDeliveryPortNumber", 25)
            .AddWithValue("SMTPDeliveryServer", "YourLocalMailServer.com")
            .AddWithValue("SMTPMailServer", Trim(txt_smtpserver.Text))
        End With

        Try
            connection.Open()
            command.ExecuteNonQuery()
            connection.Close()
            AccountManagement.makemailbox(username, password)
        Catch ex As Exception
            connection.Close()
            MsgBox("Unable To Add The Account : " & ex.Message, MsgBoxStyle.Exclamation, "Notice ...")
            Return False
        End Try
        MsgBox("Your Account Has Been Added.  Set Your Mail Program To Collect Mail From This Computer's POP Server With The Same User Name And Password.", MsgBoxStyle.Information, "Account Wizard")
        Return True
    End Function
End Class
