Option Strict Off
Option Explicit On

Partial Class AccountManagement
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

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_description As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_fromname As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_fromemail As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents num_checkinterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_popserver As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents num_popport As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_username As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_password As System.Windows.Forms.TextBox
    Friend WithEvents chk_httpmail As System.Windows.Forms.CheckBox
    Friend WithEvents chk_smtpserveronly As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_smtpserver As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents num_smtpport As System.Windows.Forms.NumericUpDown
    Friend WithEvents chk_smtpauth As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_smtpusername As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_smtppassword As System.Windows.Forms.TextBox
    Friend WithEvents chk_smtphttpmail As System.Windows.Forms.CheckBox
    Friend WithEvents chk_useoutgoing As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents opt_deliverpop As System.Windows.Forms.RadioButton
    Friend WithEvents opt_deliversmtp As System.Windows.Forms.RadioButton
    Friend WithEvents txt_deliveryserver As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents num_deliveryport As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_statistics As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txt_description = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt_fromname = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt_fromemail = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.num_checkinterval = New System.Windows.Forms.NumericUpDown
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txt_popserver = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.num_popport = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.txt_username = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txt_password = New System.Windows.Forms.TextBox
        Me.chk_httpmail = New System.Windows.Forms.CheckBox
        Me.chk_smtpserveronly = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txt_smtpserver = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.num_smtpport = New System.Windows.Forms.NumericUpDown
        Me.chk_smtpauth = New System.Windows.Forms.CheckBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txt_smtpusername = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txt_smtppassword = New System.Windows.Forms.TextBox
        Me.chk_smtphttpmail = New System.Windows.Forms.CheckBox
        Me.chk_useoutgoing = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.opt_deliverpop = New System.Windows.Forms.RadioButton
        Me.opt_deliversmtp = New System.Windows.Forms.RadioButton
        Me.txt_deliveryserver = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.num_deliveryport = New System.Windows.Forms.NumericUpDown
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.lbl_statistics = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        CType(Me.num_checkinterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.num_popport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.num_smtpport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.num_deliveryport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.num_checkinterval)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txt_fromemail)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txt_fromname)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txt_description)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(288, 128)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.Text = "Account"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.Text = "Description :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_description
        '
        Me.txt_description.Location = New System.Drawing.Point(112, 20)
        Me.txt_description.Name = "txt_description"
        Me.txt_description.Size = New System.Drawing.Size(168, 20)
        Me.txt_description.TabIndex = 0
        Me.txt_description.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.Text = "Your Name :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_fromname
        '
        Me.txt_fromname.Location = New System.Drawing.Point(112, 46)
        Me.txt_fromname.Name = "txt_fromname"
        Me.txt_fromname.Size = New System.Drawing.Size(168, 20)
        Me.txt_fromname.TabIndex = 1
        Me.txt_fromname.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 16)
        Me.Label3.Text = "Your Email :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_fromemail
        '
        Me.txt_fromemail.Location = New System.Drawing.Point(112, 72)
        Me.txt_fromemail.Name = "txt_fromemail"
        Me.txt_fromemail.Size = New System.Drawing.Size(168, 20)
        Me.txt_fromemail.TabIndex = 2
        Me.txt_fromemail.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 16)
        Me.Label4.Text = "Check Every (Min) :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'num_checkinterval
        '
        Me.num_checkinterval.Location = New System.Drawing.Point(112, 98)
        Me.num_checkinterval.Maximum = New Decimal(10080)
        Me.num_checkinterval.Minimum = New Decimal(0)
        Me.num_checkinterval.Name = "num_checkinterval"
        Me.num_checkinterval.Size = New System.Drawing.Size(72, 20)
        Me.num_checkinterval.TabIndex = 3
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chk_smtpserveronly)
        Me.GroupBox2.Controls.Add(Me.chk_httpmail)
        Me.GroupBox2.Controls.Add(Me.txt_password)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txt_username)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.num_popport)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txt_popserver)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 140)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(288, 180)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.Text = "Incoming Mail (POP)"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 16)
        Me.Label5.Text = "POP Server :"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_popserver
        '
        Me.txt_popserver.Location = New System.Drawing.Point(112, 20)
        Me.txt_popserver.Name = "txt_popserver"
        Me.txt_popserver.Size = New System.Drawing.Size(168, 20)
        Me.txt_popserver.TabIndex = 0
        Me.txt_popserver.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 16)
        Me.Label6.Text = "Port :"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'num_popport
        '
        Me.num_popport.Location = New System.Drawing.Point(112, 46)
        Me.num_popport.Maximum = New Decimal(65535)
        Me.num_popport.Minimum = New Decimal(1)
        Me.num_popport.Name = "num_popport"
        Me.num_popport.Size = New System.Drawing.Size(72, 20)
        Me.num_popport.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 74)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 16)
        Me.Label7.Text = "User Name :"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_username
        '
        Me.txt_username.Location = New System.Drawing.Point(112, 72)
        Me.txt_username.Name = "txt_username"
        Me.txt_username.Size = New System.Drawing.Size(168, 20)
        Me.txt_username.TabIndex = 2
        Me.txt_username.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 100)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 16)
        Me.Label8.Text = "Password :"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_password
        '
        Me.txt_password.Location = New System.Drawing.Point(112, 98)
        Me.txt_password.Name = "txt_password"
        Me.txt_password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_password.Size = New System.Drawing.Size(168, 20)
        Me.txt_password.TabIndex = 3
        Me.txt_password.Text = ""
        '
        'chk_httpmail
        '
        Me.chk_httpmail.Location = New System.Drawing.Point(16, 124)
        Me.chk_httpmail.Name = "chk_httpmail"
        Me.chk_httpmail.Size = New System.Drawing.Size(260, 20)
        Me.chk_httpmail.TabIndex = 4
        Me.chk_httpmail.Text = "Web mail account (HTTP)"
        '
        'chk_smtpserveronly
        '
        Me.chk_smtpserveronly.Location = New System.Drawing.Point(16, 150)
        Me.chk_smtpserveronly.Name = "chk_smtpserveronly"
        Me.chk_smtpserveronly.Size = New System.Drawing.Size(264, 20)
        Me.chk_smtpserveronly.TabIndex = 5
        Me.chk_smtpserveronly.Text = "SMTP server only account (no POP check)"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chk_useoutgoing)
        Me.GroupBox3.Controls.Add(Me.chk_smtphttpmail)
        Me.GroupBox3.Controls.Add(Me.txt_smtppassword)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.txt_smtpusername)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.chk_smtpauth)
        Me.GroupBox3.Controls.Add(Me.num_smtpport)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.txt_smtpserver)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Location = New System.Drawing.Point(304, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(288, 206)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.Text = "Outgoing Mail (SMTP)"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 16)
        Me.Label9.Text = "SMTP Server :"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_smtpserver
        '
        Me.txt_smtpserver.Location = New System.Drawing.Point(112, 20)
        Me.txt_smtpserver.Name = "txt_smtpserver"
        Me.txt_smtpserver.Size = New System.Drawing.Size(168, 20)
        Me.txt_smtpserver.TabIndex = 0
        Me.txt_smtpserver.Text = ""
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 16)
        Me.Label10.Text = "Port :"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'num_smtpport
        '
        Me.num_smtpport.Location = New System.Drawing.Point(112, 46)
        Me.num_smtpport.Maximum = New Decimal(65535)
        Me.num_smtpport.Minimum = New Decimal(1)
        Me.num_smtpport.Name = "num_smtpport"
        Me.num_smtpport.Size = New System.Drawing.Size(72, 20)
        Me.num_smtpport.TabIndex = 1
        '
        'chk_smtpauth
        '
        Me.chk_smtpauth.Location = New System.Drawing.Point(16, 72)
        Me.chk_smtpauth.Name = "chk_smtpauth"
        Me.chk_smtpauth.Size = New System.Drawing.Size(260, 20)
        Me.chk_smtpauth.TabIndex = 2
        Me.chk_smtpauth.Text = "Server requires authentication"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 100)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 16)
        Me.Label11.Text = "User Name :"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_smtpusername
        '
        Me.txt_smtpusername.Location = New System.Drawing.Point(112, 98)
        Me.txt_smtpusername.Name = "txt_smtpusername"
        Me.txt_smtpusername.Size = New System.Drawing.Size(168, 20)
        Me.txt_smtpusername.TabIndex = 3
        Me.txt_smtpusername.Text = ""
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 126)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 16)
        Me.Label12.Text = "Password :"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_smtppassword
        '
        Me.txt_smtppassword.Location = New System.Drawing.Point(112, 124)
        Me.txt_smtppassword.Name = "txt_smtppassword"
        Me.txt_smtppassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_smtppassword.Size = New System.Drawing.Size(168, 20)
        Me.txt_smtppassword.TabIndex = 4
        Me.txt_smtppassword.Text = ""
        '
        'chk_smtphttpmail
        '
        Me.chk_smtphttpmail.Location = New System.Drawing.Point(16, 150)
        Me.chk_smtphttpmail.Name = "chk_smtphttpmail"
        Me.chk_smtphttpmail.Size = New System.Drawing.Size(260, 20)
        Me.chk_smtphttpmail.TabIndex = 5
        Me.chk_smtphttpmail.Text = "Send through web mail (HTTP)"
        '
        'chk_useoutgoing
        '
        Me.chk_useoutgoing.Location = New System.Drawing.Point(16, 176)
        Me.chk_useoutgoing.Name = "chk_useoutgoing"
        Me.chk_useoutgoing.Size = New System.Drawing.Size(260, 20)
        Me.chk_useoutgoing.TabIndex = 6
        Me.chk_useoutgoing.Text = "Forward local mail through this server"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.num_deliveryport)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.txt_deliveryserver)
        Me.GroupBox4.Controls.Add(Me.opt_deliversmtp)
        Me.GroupBox4.Controls.Add(Me.opt_deliverpop)
        Me.GroupBox4.Location = New System.Drawing.Point(304, 218)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(288, 100)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.Text = "Delivery Of Accepted Mail"
        '
        'opt_deliverpop
        '
        Me.opt_deliverpop.Location = New System.Drawing.Point(16, 20)
        Me.opt_deliverpop.Name = "opt_deliverpop"
        Me.opt_deliverpop.Size = New System.Drawing.Size(260, 20)
        Me.opt_deliverpop.TabIndex = 0
        Me.opt_deliverpop.Text = "Into the local POP mailbox"
        '
        'opt_deliversmtp
        '
        Me.opt_deliversmtp.Location = New System.Drawing.Point(16, 44)
        Me.opt_deliversmtp.Name = "opt_deliversmtp"
        Me.opt_deliversmtp.Size = New System.Drawing.Size(260, 20)
        Me.opt_deliversmtp.TabIndex = 1
        Me.opt_deliversmtp.Text = "By SMTP to this mail server :"
        '
        'txt_deliveryserver
        '
        Me.txt_deliveryserver.Location = New System.Drawing.Point(16, 70)
        Me.txt_deliveryserver.Name = "txt_deliveryserver"
        Me.txt_deliveryserver.Size = New System.Drawing.Size(168, 20)
        Me.txt_deliveryserver.TabIndex = 2
        Me.txt_deliveryserver.Text = ""
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(184, 72)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(36, 16)
        Me.Label13.Text = "Port :"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'num_deliveryport
        '
        Me.num_deliveryport.Location = New System.Drawing.Point(224, 70)
        Me.num_deliveryport.Maximum = New Decimal(65535)
        Me.num_deliveryport.Minimum = New Decimal(1)
        Me.num_deliveryport.Name = "num_deliveryport"
        Me.num_deliveryport.Size = New System.Drawing.Size(56, 20)
        Me.num_deliveryport.TabIndex = 3
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lbl_statistics)
        Me.GroupBox5.Location = New System.Drawing.Point(304, 322)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(288, 64)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.Text = "Statistics"
        '
        'lbl_statistics
        '
        Me.lbl_statistics.Location = New System.Drawing.Point(8, 16)
        Me.lbl_statistics.Name = "lbl_statistics"
        Me.lbl_statistics.Size = New System.Drawing.Size(272, 44)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(384, 394)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(104, 24)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "OK"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(488, 394)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(104, 24)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "Cancel"
        '
        'AccountManagement
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.Button2
        Me.ClientSize = New System.Drawing.Size(600, 426)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AccountManagement"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Account"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.num_checkinterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.num_popport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.num_smtpport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.num_deliveryport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
