Option Strict Off
Option Explicit On

Partial Class frm_BlackListStats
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

    Friend WithEvents lst_stats As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Ds_whitelist1 As Belvodex.ds_whitelist
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lst_stats = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.Ds_whitelist1 = New Belvodex.ds_whitelist
        Me.SuspendLayout()
        '
        'lst_stats
        '
        Me.lst_stats.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lst_stats.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst_stats.FullRowSelect = True
        Me.lst_stats.GridLines = True
        Me.lst_stats.Location = New System.Drawing.Point(0, 0)
        Me.lst_stats.Name = "lst_stats"
        Me.lst_stats.Size = New System.Drawing.Size(472, 366)
        Me.lst_stats.TabIndex = 0
        Me.lst_stats.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 250
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Hits"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 60
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Last Hit"
        Me.ColumnHeader3.Width = 140
        '
        'frm_BlackListStats
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(472, 366)
        Me.Controls.Add(Me.lst_stats)
        Me.Name = "frm_BlackListStats"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Black List Statistics"
        Me.ResumeLayout(False)

    End Sub

End Class
