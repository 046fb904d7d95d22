Partial Class frmWebServer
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

    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents cmdAbort As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents groupConnections As System.Windows.Forms.GroupBox
    Friend WithEvents listConnections As System.Windows.Forms.ListBox
    Friend WithEvents cboAddresses As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents imageList As System.Windows.Forms.ImageList
    Friend WithEvents mainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents menuFile As System.Windows.Forms.MenuItem
    Friend WithEvents menuFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents menuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents menuHelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents server1 As Dart.PowerTCP.Sockets.Server
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmWebServer))
        Me.label1 = New System.Windows.Forms.Label
        Me.lblPort = New System.Windows.Forms.Label
        Me.cmdAbort = New System.Windows.Forms.Button
        Me.lblStatus = New System.Windows.Forms.Label
        Me.groupConnections = New System.Windows.Forms.GroupBox
        Me.listConnections = New System.Windows.Forms.ListBox
        Me.cboAddresses = New System.Windows.Forms.ComboBox
        Me.cmdOpen = New System.Windows.Forms.Button
        Me.txtPort = New System.Windows.Forms.TextBox
        Me.imageList = New System.Windows.Forms.ImageList(Me.components)
        Me.mainMenu = New System.Windows.Forms.MainMenu
        Me.menuFile = New System.Windows.Forms.MenuItem
        Me.menuFileExit = New System.Windows.Forms.MenuItem
        Me.menuHelp = New System.Windows.Forms.MenuItem
        Me.menuHelpAbout = New System.Windows.Forms.MenuItem
        Me.server1 = New Dart.PowerTCP.Sockets.Server(Me.components)
        Me.groupConnections.SuspendLayout()
        Me.SuspendLayout()
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(403, 55)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(49, 16)
        Me.label1.TabIndex = 46
        Me.label1.Text = "Address:"
        '
        'lblPort
        '
        Me.lblPort.AutoSize = True
        Me.lblPort.Location = New System.Drawing.Point(423, 82)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(28, 16)
        Me.lblPort.TabIndex = 45
        Me.lblPort.Text = "Port:"
        '
        'cmdAbort
        '
        Me.cmdAbort.Enabled = False
        Me.cmdAbort.Location = New System.Drawing.Point(383, 105)
        Me.cmdAbort.Name = "cmdAbort"
        Me.cmdAbort.Size = New System.Drawing.Size(184, 24)
        Me.cmdAbort.TabIndex = 44
        Me.cmdAbort.Text = "Abort"
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Pink
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatus.Location = New System.Drawing.Point(7, 13)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(368, 116)
        Me.lblStatus.TabIndex = 41
        Me.lblStatus.Text = "Select ""Open"" to accept connections from clients..."
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'groupConnections
        '
        Me.groupConnections.Controls.Add(Me.listConnections)
        Me.groupConnections.Location = New System.Drawing.Point(7, 137)
        Me.groupConnections.Name = "groupConnections"
        Me.groupConnections.Size = New System.Drawing.Size(561, 101)
        Me.groupConnections.TabIndex = 48
        Me.groupConnections.TabStop = False
        Me.groupConnections.Text = "Connections"
        '
        'listConnections
        '
        Me.listConnections.BackColor = System.Drawing.Color.LightSteelBlue
        Me.listConnections.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listConnections.Location = New System.Drawing.Point(3, 16)
        Me.listConnections.Name = "listConnections"
        Me.listConnections.Size = New System.Drawing.Size(555, 82)
        Me.listConnections.TabIndex = 0
        Me.listConnections.TabStop = False
        '
        'cboAddresses
        '
        Me.cboAddresses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAddresses.Location = New System.Drawing.Point(455, 51)
        Me.cboAddresses.Name = "cboAddresses"
        Me.cboAddresses.Size = New System.Drawing.Size(112, 21)
        Me.cboAddresses.TabIndex = 47
        '
        'cmdOpen
        '
        Me.cmdOpen.Location = New System.Drawing.Point(383, 13)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(184, 28)
        Me.cmdOpen.TabIndex = 42
        Me.cmdOpen.Text = "Open"
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(455, 78)
        Me.txtPort.MaxLength = 5
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(48, 20)
        Me.txtPort.TabIndex = 43
        Me.txtPort.Text = ""
        Me.txtPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'imageList
        '
        Me.imageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.imageList.ImageStream = CType(resources.GetObject("imageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'mainMenu
        '
        Me.mainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuFile, Me.menuHelp})
        '
        'menuFile
        '
        Me.menuFile.Index = 0
        Me.menuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuFileExit})
        Me.menuFile.Text = "&File"
        '
        'menuFileExit
        '
        Me.menuFileExit.Index = 0
        Me.menuFileExit.Text = "E&xit"
        '
        'menuHelp
        '
        Me.menuHelp.Index = 1
        Me.menuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuHelpAbout})
        Me.menuHelp.Text = "&Help"
        '
        'menuHelpAbout
        '
        Me.menuHelpAbout.Index = 0
        Me.menuHelpAbout.Text = "&About ..."
        '
        'server1
        '
        Me.server1.Editor = CType(Me.server1, System.Object)
        '
        'frmWebServer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(578, 251)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.lblPort)
        Me.Controls.Add(Me.cmdAbort)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.groupConnections)
        Me.Controls.Add(Me.cboAddresses)
        Me.Controls.Add(Me.cmdOpen)
        Me.Controls.Add(Me.txtPort)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mainMenu
        Me.MinimumSize = New System.Drawing.Size(300, 262)
        Me.Name = "frmWebServer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Generic Server Form"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.groupConnections.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
