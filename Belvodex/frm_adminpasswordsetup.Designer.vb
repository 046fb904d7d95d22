Option Strict Off
Option Explicit On

Partial Class frm_adminpasswordsetup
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
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_newpassword As System.Windows.Forms.TextBox
    Friend WithEvents txt_confirmpassword As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt_newpassword = New System.Windows.Forms.TextBox
        Me.txt_confirmpassword = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(336, 32)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "The console asks for this password when it starts or is opened from the tray. Leave both boxes empty to remove the password."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "New Password :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_newpassword
        '
        Me.txt_newpassword.Location = New System.Drawing.Point(128, 48)
        Me.txt_newpassword.Name = "txt_newpassword"
        Me.txt_newpassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_newpassword.Size = New System.Drawing.Size(216, 20)
        Me.txt_newpassword.TabIndex = 2
        Me.txt_newpassword.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Confirm Password :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_confirmpassword
        '
        Me.txt_confirmpassword.Location = New System.Drawing.Point(128, 74)
        Me.txt_confirmpassword.Name = "txt_confirmpassword"
        Me.txt_confirmpassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_confirmpassword.Size = New System.Drawing.Size(216, 20)
        Me.txt_confirmpassword.TabIndex = 4
        Me.txt_confirmpassword.Text = ""
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(128, 104)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(104, 24)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "OK"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(240, 104)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(104, 24)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "Cancel"
        '
        'frm_adminpasswordsetup
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.Button2
        Me.ClientSize = New System.Drawing.Size(352, 136)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txt_confirmpassword)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_newpassword)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_adminpasswordsetup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Console Password"
        Me.ResumeLayout(False)

    End Sub

End Class
