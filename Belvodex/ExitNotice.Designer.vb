Option Strict Off
Option Explicit On

Partial Class ExitNotice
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
    Friend WithEvents showsteven As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.showsteven = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(360, 56)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "(BELVODEX) is still running and keeps filtering your mail from the system tray. " & _
            "Right click the tray icon to open the console again or to exit (BELVODEX)."
        '
        'showsteven
        '
        Me.showsteven.Checked = True
        Me.showsteven.CheckState = System.Windows.Forms.CheckState.Checked
        Me.showsteven.Location = New System.Drawing.Point(8, 72)
        Me.showsteven.Name = "showsteven"
        Me.showsteven.Size = New System.Drawing.Size(240, 20)
        Me.showsteven.TabIndex = 1
        Me.showsteven.Text = "Show this notice next time"
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button1.Location = New System.Drawing.Point(264, 70)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(104, 24)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "OK"
        '
        'ExitNotice
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.Button1
        Me.ClientSize = New System.Drawing.Size(376, 102)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.showsteven)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExitNotice"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Notice ..."
        Me.ResumeLayout(False)

    End Sub

End Class
