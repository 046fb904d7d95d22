Option Strict Off
Option Explicit On

Partial Class frm_UserManagement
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_address As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_username As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_userpassword As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chk_forwardmail As System.Windows.Forms.CheckBox
    Friend WithEvents txt_forwardto As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_prefixsubject As System.Windows.Forms.TextBox
    Friend WithEvents chk_keeplocalcopy As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_fromname As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_fromemail As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chk_saveattachment As System.Windows.Forms.CheckBox
    Friend WithEvents txt_attachmentpath As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents num_maxsize As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbl_address = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt_username = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt_userpassword = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chk_forwardmail = New System.Windows.Forms.CheckBox
        Me.txt_forwardto = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_prefixsubject = New System.Windows.Forms.TextBox
        Me.chk_keeplocalcopy = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txt_fromname = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txt_fromemail = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.chk_saveattachment = New System.Windows.Forms.CheckBox
        Me.txt_attachmentpath = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.num_maxsize = New System.Windows.Forms.NumericUpDown
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.num_maxsize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.Text = "Address :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_address
        '
        Me.lbl_address.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_address.Location = New System.Drawing.Point(112, 10)
        Me.lbl_address.Name = "lbl_address"
        Me.lbl_address.Size = New System.Drawing.Size(264, 16)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txt_userpassword)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txt_username)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(368, 74)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.Text = "Local POP Mailbox"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.Text = "User Name :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_username
        '
        Me.txt_username.Location = New System.Drawing.Point(112, 20)
        Me.txt_username.Name = "txt_username"
        Me.txt_username.Size = New System.Drawing.Size(248, 20)
        Me.txt_username.TabIndex = 0
        Me.txt_username.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 16)
        Me.Label3.Text = "Password :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_userpassword
        '
        Me.txt_userpassword.Location = New System.Drawing.Point(112, 46)
        Me.txt_userpassword.Name = "txt_userpassword"
        Me.txt_userpassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_userpassword.Size = New System.Drawing.Size(248, 20)
        Me.txt_userpassword.TabIndex = 1
        Me.txt_userpassword.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chk_keeplocalcopy)
        Me.GroupBox2.Controls.Add(Me.txt_prefixsubject)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txt_forwardto)
        Me.GroupBox2.Controls.Add(Me.chk_forwardmail)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 110)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(368, 100)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.Text = "Forwarding"
        '
        'chk_forwardmail
        '
        Me.chk_forwardmail.Location = New System.Drawing.Point(16, 20)
        Me.chk_forwardmail.Name = "chk_forwardmail"
        Me.chk_forwardmail.Size = New System.Drawing.Size(92, 20)
        Me.chk_forwardmail.TabIndex = 0
        Me.chk_forwardmail.Text = "Forward to :"
        '
        'txt_forwardto
        '
        Me.txt_forwardto.Location = New System.Drawing.Point(112, 20)
        Me.txt_forwardto.Name = "txt_forwardto"
        Me.txt_forwardto.Size = New System.Drawing.Size(248, 20)
        Me.txt_forwardto.TabIndex = 1
        Me.txt_forwardto.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 16)
        Me.Label4.Text = "Subject Prefix :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_prefixsubject
        '
        Me.txt_prefixsubject.Location = New System.Drawing.Point(112, 46)
        Me.txt_prefixsubject.Name = "txt_prefixsubject"
        Me.txt_prefixsubject.Size = New System.Drawing.Size(248, 20)
        Me.txt_prefixsubject.TabIndex = 2
        Me.txt_prefixsubject.Text = ""
        '
        'chk_keeplocalcopy
        '
        Me.chk_keeplocalcopy.Location = New System.Drawing.Point(16, 72)
        Me.chk_keeplocalcopy.Name = "chk_keeplocalcopy"
        Me.chk_keeplocalcopy.Size = New System.Drawing.Size(344, 20)
        Me.chk_keeplocalcopy.TabIndex = 3
        Me.chk_keeplocalcopy.Text = "Keep a copy in the local mailbox"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txt_fromemail)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.txt_fromname)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 214)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(368, 74)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.Text = "Requests And Receipts Sent As"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 16)
        Me.Label5.Text = "From Name :"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_fromname
        '
        Me.txt_fromname.Location = New System.Drawing.Point(112, 20)
        Me.txt_fromname.Name = "txt_fromname"
        Me.txt_fromname.Size = New System.Drawing.Size(248, 20)
        Me.txt_fromname.TabIndex = 0
        Me.txt_fromname.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 16)
        Me.Label6.Text = "From Email :"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_fromemail
        '
        Me.txt_fromemail.Location = New System.Drawing.Point(112, 46)
        Me.txt_fromemail.Name = "txt_fromemail"
        Me.txt_fromemail.Size = New System.Drawing.Size(248, 20)
        Me.txt_fromemail.TabIndex = 1
        Me.txt_fromemail.Text = ""
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txt_attachmentpath)
        Me.GroupBox4.Controls.Add(Me.chk_saveattachment)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 292)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(368, 48)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.Text = "Attachments"
        '
        'chk_saveattachment
        '
        Me.chk_saveattachment.Location = New System.Drawing.Point(16, 20)
        Me.chk_saveattachment.Name = "chk_saveattachment"
        Me.chk_saveattachment.Size = New System.Drawing.Size(92, 20)
        Me.chk_saveattachment.TabIndex = 0
        Me.chk_saveattachment.Text = "Save in :"
        '
        'txt_attachmentpath
        '
        Me.txt_attachmentpath.Location = New System.Drawing.Point(112, 20)
        Me.txt_attachmentpath.Name = "txt_attachmentpath"
        Me.txt_attachmentpath.Size = New System.Drawing.Size(248, 20)
        Me.txt_attachmentpath.TabIndex = 1
        Me.txt_attachmentpath.Text = ""
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 350)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(152, 16)
        Me.Label7.Text = "Maximum Email Size (KB) :"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'num_maxsize
        '
        Me.num_maxsize.Location = New System.Drawing.Point(168, 348)
        Me.num_maxsize.Maximum = New Decimal(1000000)
        Me.num_maxsize.Minimum = New Decimal(0)
        Me.num_maxsize.Name = "num_maxsize"
        Me.num_maxsize.Size = New System.Drawing.Size(88, 20)
        Me.num_maxsize.TabIndex = 4
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(168, 378)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(104, 24)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "OK"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(272, 378)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(104, 24)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "Cancel"
        '
        'frm_UserManagement
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.Button2
        Me.ClientSize = New System.Drawing.Size(384, 410)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.num_maxsize)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lbl_address)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_UserManagement"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Local Address"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.num_maxsize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
