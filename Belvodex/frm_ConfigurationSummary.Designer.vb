Option Strict Off
Option Explicit On

Partial Class frm_ConfigurationSummary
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

    Friend WithEvents txt_summary As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txt_summary = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'txt_summary
        '
        Me.txt_summary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_summary.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.txt_summary.Location = New System.Drawing.Point(0, 0)
        Me.txt_summary.Multiline = True
        Me.txt_summary.Name = "txt_summary"
        Me.txt_summary.ReadOnly = True
        Me.txt_summary.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txt_summary.Size = New System.Drawing.Size(592, 446)
        Me.txt_summary.TabIndex = 0
        Me.txt_summary.Text = ""
        Me.txt_summary.WordWrap = False
        '
        'frm_ConfigurationSummary
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(592, 446)
        Me.Controls.Add(Me.txt_summary)
        Me.Name = "frm_ConfigurationSummary"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "(BELVODEX) Configuration Summary"
        Me.ResumeLayout(False)

    End Sub

End Class
