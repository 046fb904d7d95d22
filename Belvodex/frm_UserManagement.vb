Option Strict Off
Option Explicit On

''' <summary>
''' Edits the extended settings of the LocalDomains row whose ID is in domainaccount: its local POP
''' mailbox, forwarding, sender name and attachment folder.
''' </summary>
Public Class frm_UserManagement

    Public domainaccount As Long

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub frm_UserManagement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        Dim row As DataRow
        Try
            Dim command As New OleDb.OleDbCommand("SELECT * FROM LocalDomains WHERE ID = ?", New OleDb.OleDbConnection(general.getsource()))
            Dim da As New OleDb.OleDbDataAdapter
            command.Parameters.AddWithValue("ID", domainaccount)
            da.SelectCommand = command
            da.Fill(ds, "LocalDomains")
        Catch ex As Exception
            MsgBox("Unable To Read The Address : " & ex.Message, MsgBoxStyle.Exclamation, "Notice ...")
            Me.Close()
            Exit Sub
        End Try
        If ds.Tables("LocalDomains").Rows.Count = 0 Then
            MsgBox("The Address Was Not Found.", MsgBoxStyle.Exclamation, "Notice ...")
            Me.Close()
            Exit Sub
        End If
        row = ds.Tables("LocalDomains").Rows(0)

        lbl_address.Text = Convert.ToString(row("LocalDomains"))
        txt_username.Text = Convert.ToString(row("UserName"))
        txt_userpassword.Text = ""
        If Convert.ToString(row("UserPassword")) <> "" Then
            Try
                txt_userpassword.Text = crypto.CryptoUtil.Decrypt(CStr(row("UserPassword")))
            Catch
            End Try
        End If
        chk_forwardmail.Checked = flag(row("ForwardMail"))
        txt_forwardto.Text = Convert.ToString(row("ForwardTo"))
        txt_prefixsubject.Text = Convert.ToString(row("PrefixSubject"))
        chk_keeplocalcopy.Checked = flag(row("KeepLocalCopy"))
        If Not IsDBNull(row("MaximumEmailSize")) Then num_maxsize.Value = CDec(row("MaximumEmailSize"))
        txt_fromname.Text = Convert.ToString(row("FromName"))
        txt_fromemail.Text = Convert.ToString(row("FromEmail"))
        chk_saveattachment.Checked = flag(row("saveattachment"))
        txt_attachmentpath.Text = Convert.ToString(row("attachmentpath"))
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim connection As New OleDb.OleDbConnection(general.getsource())
        Dim command As New OleDb.OleDbCommand("UPDATE LocalDomains SET UserName = ?, UserPassword = ?, ForwardMail = ?, ForwardTo = ?, " & _
            "PrefixSubject = ?, KeepLocalCopy = ?, MaximumEmailSize = ?, FromName = ?, FromEmail = ?, attachmentpath = ?, " & _
            "saveattachment = ? WHERE ID = ?", connection)
        Dim username As String = Trim(txt_username.Text)
        Dim password As String = ""
        ' Delivery into the mailbox needs both values non-empty, so an empty password stays "".
        If txt_userpassword.Text <> "" Then password = crypto.CryptoUtil.Encrypt(txt_userpassword.Text)

        With command.Parameters
            .AddWithValue("UserName", username)
            .AddWithValue("UserPassword", password)
            .AddWithValue("ForwardMail", chk_forwardmail.Checked)
            .AddWithValue("ForwardTo", Trim(txt_forwardto.Text))
            .AddWithValue("PrefixSubject", txt_prefixsubject.Text)
            .AddWithValue("KeepLocalCopy", chk_keeplocalcopy.Checked)
            .AddWithValue("MaximumEmailSize", CInt(num_maxsize.Value))
            .AddWithValue("FromName", txt_fromname.Text)
            .AddWithValue("FromEmail", Trim(txt_fromemail.Text))
            .AddWithValue("attachmentpath", Trim(txt_attachmentpath.Text))
            .AddWithValue("saveattachment", chk_saveattachment.Checked)
            .AddWithValue("ID", domainaccount)
        End With

        Try
            connection.Open()
            command.ExecuteNonQuery()
            connection.Close()
            If username <> "" And password <> "" Then AccountManagement.makemailbox(username, password)
        Catch ex As Exception
            connection.Close()
            MsgBox("Unable To Save The Address : " & ex.Message, MsgBoxStyle.Exclamation, "Notice ...")
            Exit Sub
        End Try
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Function flag(ByVal value As Object) As Boolean
        Return Not IsDBNull(value) AndAlso CBool(value)
    End Function
End Class
