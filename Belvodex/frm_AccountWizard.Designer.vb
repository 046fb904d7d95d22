Option Strict Off
Option Explicit On

Partial Class frm_AccountWizard
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbl_step As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_description As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_fromname As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_fromemail As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_popserver As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_username As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_password As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_smtpserver As System.Windows.Forms.TextBox
    Friend WithEvents btn_back As System.Windows.Forms.Button
    Friend WithEvents btn_next As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lbl_step = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt_description = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt_fromname = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_fromemail = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txt_popserver = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txt_username = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txt_password = New System.Windows.Forms.TextBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txt_smtpserver = New System.Windows.Forms.TextBox
        Me.btn_back = New System.Windows.Forms.Button
        Me.btn_next = New System.Windows.Forms.Button
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_step
        '
        Me.lbl_step.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lbl_step.Location = New System.Drawing.Point(8, 8)
        Me.lbl_step.Name = "lbl_step"
        Me.lbl_step.Size = New System.Drawing.Size(376, 20)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txt_fromemail)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txt_fromname)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txt_description)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(8, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(376, 136)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(376, 44)
        Me.Label1.Text = "Give the account a description and tell (BELVODEX) who you are. Validation requests are sent to unknown senders in your name."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(0, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.Text = "Description :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_description
        '
        Me.txt_description.Location = New System.Drawing.Point(104, 52)
        Me.txt_description.Name = "txt_description"
        Me.txt_description.Size = New System.Drawing.Size(264, 20)
        Me.txt_description.TabIndex = 0
        Me.txt_description.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(0, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 16)
        Me.Label3.Text = "Your Name :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_fromname
        '
        Me.txt_fromname.Location = New System.Drawing.Point(104, 78)
        Me.txt_fromname.Name = "txt_fromname"
        Me.txt_fromname.Size = New System.Drawing.Size(264, 20)
        Me.txt_fromname.TabIndex = 1
        Me.txt_fromname.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(0, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 16)
        Me.Label4.Text = "Your Email :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_fromemail
        '
        Me.txt_fromemail.Location = New System.Drawing.Point(104, 104)
        Me.txt_fromemail.Name = "txt_fromemail"
        Me.txt_fromemail.Size = New System.Drawing.Size(264, 20)
        Me.txt_fromemail.TabIndex = 2
        Me.txt_fromemail.Text = ""
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txt_password)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.txt_username)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.txt_popserver)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Location = New System.Drawing.Point(8, 32)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(376, 136)
        Me.Panel2.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(376, 44)
        Me.Label5.Text = "Enter the POP server, user name and password your provider gave you for collecting mail."
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(0, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 16)
        Me.Label6.Text = "POP Server :"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_popserver
        '
        Me.txt_popserver.Location = New System.Drawing.Point(104, 52)
        Me.txt_popserver.Name = "txt_popserver"
        Me.txt_popserver.Size = New System.Drawing.Size(264, 20)
        Me.txt_popserver.TabIndex = 0
        Me.txt_popserver.Text = ""
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(0, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 16)
        Me.Label7.Text = "User Name :"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_username
        '
        Me.txt_username.Location = New System.Drawing.Point(104, 78)
        Me.txt_username.Name = "txt_username"
        Me.txt_username.Size = New System.Drawing.Size(264, 20)
        Me.txt_username.TabIndex = 1
        Me.txt_username.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(0, 106)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 16)
        Me.Label8.Text = "Password :"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_password
        '
        Me.txt_password.Location = New System.Drawing.Point(104, 104)
        Me.txt_password.Name = "txt_password"
        Me.txt_password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_password.Size = New System.Drawing.Size(264, 20)
        Me.txt_password.TabIndex = 2
        Me.txt_password.Text = ""
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txt_smtpserver)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Location = New System.Drawing.Point(8, 32)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(376, 136)
        Me.Panel3.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(0, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(376, 44)
        Me.Label9.Text = "Enter your provider's SMTP server for sending mail. Accepted mail is kept in a local POP mailbox with the same user name and password."
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(0, 54)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 16)
        Me.Label10.Text = "SMTP Server :"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_smtpserver
        '
        Me.txt_smtpserver.Location = New System.Drawing.Point(104, 52)
        Me.txt_smtpserver.Name = "txt_smtpserver"
        Me.txt_smtpserver.Size = New System.Drawing.Size(264, 20)
        Me.txt_smtpserver.TabIndex = 0
        Me.txt_smtpserver.Text = ""
        '
        'btn_back
        '
        Me.btn_back.Location = New System.Drawing.Point(64, 176)
        Me.btn_back.Name = "btn_back"
        Me.btn_back.Size = New System.Drawing.Size(100, 24)
        Me.btn_back.TabIndex = 3
        Me.btn_back.Text = "< Back"
        '
        'btn_next
        '
        Me.btn_next.Location = New System.Drawing.Point(172, 176)
        Me.btn_next.Name = "btn_next"
        Me.btn_next.Size = New System.Drawing.Size(100, 24)
        Me.btn_next.TabIndex = 4
        Me.btn_next.Text = "Next >"
        '
        'btn_cancel
        '
        Me.btn_cancel.Location = New System.Drawing.Point(284, 176)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(100, 24)
        Me.btn_cancel.TabIndex = 5
        Me.btn_cancel.Text = "Cancel"
        '
        'frm_AccountWizard
        '
        Me.AcceptButton = Me.btn_next
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(392, 208)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.btn_next)
        Me.Controls.Add(Me.btn_back)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbl_step)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_AccountWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "(BELVODEX) Account Wizard"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
