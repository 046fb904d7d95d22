Partial Class SetupInformation
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_attachmentdelete As System.Windows.Forms.MenuItem
    Friend WithEvents Ds_setup1 As Belvodex.ds_setup
    Friend WithEvents lst_attachments As System.Windows.Forms.ListBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents UltraDockManager1 As Infragistics.Win.UltraWinDock.UltraDockManager
    Friend WithEvents _SetupInformationUnpinnedTabAreaLeft As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _SetupInformationUnpinnedTabAreaRight As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _SetupInformationUnpinnedTabAreaTop As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _SetupInformationUnpinnedTabAreaBottom As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _SetupInformationAutoHideControl As Infragistics.Win.UltraWinDock.AutoHideControl
    Friend WithEvents mnu_requests As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_youremail As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_yourname As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_emailsubject As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_sendersemail As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_date As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_time As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txt_validationrequest As System.Windows.Forms.TextBox
    Friend WithEvents txt_deliveryreceipt As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_port As System.Windows.Forms.TextBox
    Friend WithEvents autostartsmtp As System.Windows.Forms.CheckBox
    Friend WithEvents smtpport As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_mailserverdomain As System.Windows.Forms.TextBox
    Friend WithEvents da_mailservers As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents smtpaccount As System.Windows.Forms.ComboBox
    Friend WithEvents chk_popdelete As System.Windows.Forms.CheckBox
    Friend WithEvents chk_minimize As System.Windows.Forms.CheckBox
    Friend WithEvents chk_forceprocessnow As System.Windows.Forms.CheckBox
    Friend WithEvents chk_relay As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents popaddress As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DockableWindow1 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents WindowDockingArea2 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents WindowDockingArea3 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents DockableWindow2 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents DockableWindow3 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents DockableWindow4 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents DockableWindow5 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents smtpaddress As System.Windows.Forms.ComboBox
    Friend WithEvents WindowDockingArea1 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents chk_nolog As System.Windows.Forms.CheckBox
    Friend WithEvents chk_smtplog As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_validationque As System.Windows.Forms.NumericUpDown

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Ds_setup1 = New Belvodex.ds_setup
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection
        Me.da_setup = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand
        Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand
        Me.da_attachments = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand2 = New System.Data.OleDb.OleDbCommand
        Me.OleDbInsertCommand2 = New System.Data.OleDb.OleDbCommand
        Me.OleDbDeleteCommand2 = New System.Data.OleDb.OleDbCommand
        Me.da_localdomains = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand3 = New System.Data.OleDb.OleDbCommand
        Me.OleDbInsertCommand3 = New System.Data.OleDb.OleDbCommand
        Me.OleDbDeleteCommand3 = New System.Data.OleDb.OleDbCommand
        Me.da_mailservers = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand4 = New System.Data.OleDb.OleDbCommand
        Me.mnu_requests = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnu_yourname = New System.Windows.Forms.MenuItem
        Me.mnu_youremail = New System.Windows.Forms.MenuItem
        Me.mnu_emailsubject = New System.Windows.Forms.MenuItem
        Me.mnu_sendersemail = New System.Windows.Forms.MenuItem
        Me.mnu_date = New System.Windows.Forms.MenuItem
        Me.mnu_time = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.mnu_reset = New System.Windows.Forms.MenuItem
        Me.mnu_localdomain = New System.Windows.Forms.ContextMenu
        Me.mnu_domainadd = New System.Windows.Forms.MenuItem
        Me.mnu_domaindelete = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.emaildomainextended = New System.Windows.Forms.MenuItem
        Me.mnu_attachments = New System.Windows.Forms.ContextMenu
        Me.mnu_attachmentadd = New System.Windows.Forms.MenuItem
        Me.mnu_attachmentdelete = New System.Windows.Forms.MenuItem
        Me.UltraDockManager1 = New Infragistics.Win.UltraWinDock.UltraDockManager(Me.components)
        Me.DockableWindow1 = New Infragistics.Win.UltraWinDock.DockableWindow
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.chk_minimize = New System.Windows.Forms.CheckBox
        Me.chk_forceprocessnow = New System.Windows.Forms.CheckBox
        Me.chk_popdelete = New System.Windows.Forms.CheckBox
        Me.chk_relay = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.logerrors = New System.Windows.Forms.CheckBox
        Me.chk_nolog = New System.Windows.Forms.CheckBox
        Me.chk_smtplog = New System.Windows.Forms.CheckBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txt_whitelistkey = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txt_pingserver = New System.Windows.Forms.TextBox
        Me.chk_connectiontest = New System.Windows.Forms.CheckBox
        Me.DockableWindow2 = New Infragistics.Win.UltraWinDock.DockableWindow
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.autostartpop = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.popaddress = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt_port = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.autostartsmtp = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.smtpaddress = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.smtpport = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_mailserverdomain = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.smtpaccount = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label17 = New System.Windows.Forms.Label
        Me.chk_autostartweb = New System.Windows.Forms.CheckBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.webaddress = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txt_webport = New System.Windows.Forms.TextBox
        Me.DockableWindow3 = New Infragistics.Win.UltraWinDock.DockableWindow
        Me.Label1 = New System.Windows.Forms.Label
        Me.txt_validationque = New System.Windows.Forms.NumericUpDown
        Me.Label8 = New System.Windows.Forms.Label
        Me.txt_deliveredlist = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.txt_spamlist = New System.Windows.Forms.NumericUpDown
        Me.Label10 = New System.Windows.Forms.Label
        Me.txt_blacklistclear = New System.Windows.Forms.NumericUpDown
        Me.DockableWindow4 = New Infragistics.Win.UltraWinDock.DockableWindow
        Me.Label11 = New System.Windows.Forms.Label
        Me.domainlist = New System.Windows.Forms.ListBox
        Me.DockableWindow5 = New Infragistics.Win.UltraWinDock.DockableWindow
        Me.Label12 = New System.Windows.Forms.Label
        Me.lst_attachments = New System.Windows.Forms.ListBox
        Me.scanattachments = New System.Windows.Forms.CheckBox
        Me.deleteattachments = New System.Windows.Forms.CheckBox
        Me.txt_deliveryreceipt = New System.Windows.Forms.TextBox
        Me.txt_validationrequest = New System.Windows.Forms.TextBox
        Me.WindowDockingArea3 = New Infragistics.Win.UltraWinDock.WindowDockingArea
        Me.WindowDockingArea1 = New Infragistics.Win.UltraWinDock.WindowDockingArea
        Me.Label18 = New System.Windows.Forms.Label
        Me.WindowDockingArea2 = New Infragistics.Win.UltraWinDock.WindowDockingArea
        Dim DockAreaPane1 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane("settings")
        Dim DockAreaPane2 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane("lists")
        Dim DockAreaPane3 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane("messages")
        Dim DockableControlPane1 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane("general", "General", Me.DockableWindow1)
        Dim DockableControlPane2 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane("servers", "Servers", Me.DockableWindow2)
        Dim DockableControlPane3 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane("queues", "Queues", Me.DockableWindow3)
        Dim DockableControlPane4 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane("localdomains", "Local Domains", Me.DockableWindow4)
        Dim DockableControlPane5 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane("attachments", "Attachments", Me.DockableWindow5)
        Dim DockableControlPane6 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane("deliveryreceipt", "Delivery Receipt", Me.txt_deliveryreceipt)
        Dim DockableControlPane7 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane("validationrequest", "Validation Request", Me.txt_validationrequest)
        CType(Me.Ds_setup1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockableWindow1.SuspendLayout()
        Me.DockableWindow2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.DockableWindow3.SuspendLayout()
        CType(Me.txt_validationque, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_deliveredlist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_spamlist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_blacklistclear, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockableWindow4.SuspendLayout()
        Me.DockableWindow5.SuspendLayout()
        Me.SuspendLayout()
        '
        'da_setup
        '
        Me.da_setup.SelectCommand = Me.OleDbSelectCommand1
        Me.da_setup.UpdateCommand = Me.OleDbUpdateCommand1
        Me.da_setup.TableMappings.Add("Table", "SetupInformation")
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT ID, AutoStartSMTP, ScanAttachments, DeleteBadAttachments, Version FROM SetupInformation"
        Me.OleDbSelectCommand1.Connection = Me.OleDbConnection1
        '
        'OleDbUpdateCommand1
        '
        Me.OleDbUpdateCommand1.CommandText = "UPDATE SetupInformation SET AutoStartSMTP = ?, ScanAttachments = ?, DeleteBadAttachments = ? WHERE ID = ?"
        Me.OleDbUpdateCommand1.Connection = Me.OleDbConnection1
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("AutoStartSMTP", System.Data.OleDb.OleDbType.Boolean, 2, "AutoStartSMTP"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ScanAttachments", System.Data.OleDb.OleDbType.Boolean, 2, "ScanAttachments"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DeleteBadAttachments", System.Data.OleDb.OleDbType.Boolean, 2, "DeleteBadAttachments"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))
        '
        'da_attachments
        '
        Me.da_attachments.SelectCommand = Me.OleDbSelectCommand2
        Me.da_attachments.InsertCommand = Me.OleDbInsertCommand2
        Me.da_attachments.DeleteCommand = Me.OleDbDeleteCommand2
        '
        'OleDbSelectCommand2
        '
        Me.OleDbSelectCommand2.CommandText = "SELECT ID, AttachmentExt FROM Attachments"
        Me.OleDbSelectCommand2.Connection = Me.OleDbConnection1
        '
        'OleDbInsertCommand2
        '
        Me.OleDbInsertCommand2.CommandText = "INSERT INTO Attachments (AttachmentExt) VALUES (?)"
        Me.OleDbInsertCommand2.Connection = Me.OleDbConnection1
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("AttachmentExt", System.Data.OleDb.OleDbType.VarWChar, 50, "AttachmentExt"))
        '
        'OleDbDeleteCommand2
        '
        Me.OleDbDeleteCommand2.CommandText = "DELETE FROM Attachments WHERE ID = ?"
        Me.OleDbDeleteCommand2.Connection = Me.OleDbConnection1
        Me.OleDbDeleteCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))
        '
        'da_localdomains
        '
        Me.da_localdomains.SelectCommand = Me.OleDbSelectCommand3
        Me.da_localdomains.InsertCommand = Me.OleDbInsertCommand3
        Me.da_localdomains.DeleteCommand = Me.OleDbDeleteCommand3
        '
        'OleDbSelectCommand3
        '
        Me.OleDbSelectCommand3.CommandText = "SELECT ID, LocalDomains FROM LocalDomains"
        Me.OleDbSelectCommand3.Connection = Me.OleDbConnection1
        '
        'OleDbInsertCommand3
        '
        Me.OleDbInsertCommand3.CommandText = "INSERT INTO LocalDomains (LocalDomains) VALUES (?)"
        Me.OleDbInsertCommand3.Connection = Me.OleDbConnection1
        Me.OleDbInsertCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("LocalDomains", System.Data.OleDb.OleDbType.VarWChar, 150, "LocalDomains"))
        '
        'OleDbDeleteCommand3
        '
        Me.OleDbDeleteCommand3.CommandText = "DELETE FROM LocalDomains WHERE ID = ?"
        Me.OleDbDeleteCommand3.Connection = Me.OleDbConnection1
        Me.OleDbDeleteCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))
        '
        'da_mailservers
        '
        Me.da_mailservers.SelectCommand = Me.OleDbSelectCommand4
        '
        'OleDbSelectCommand4
        '
        Me.OleDbSelectCommand4.CommandText = "SELECT ID, Description FROM MailServers ORDER BY ID"
        Me.OleDbSelectCommand4.Connection = Me.OleDbConnection1
        '
        'mnu_requests
        '
        Me.mnu_requests.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem8, Me.mnu_reset})
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_yourname, Me.mnu_youremail, Me.mnu_emailsubject, Me.mnu_sendersemail, Me.mnu_date, Me.mnu_time})
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Insert"
        '
        'mnu_yourname
        '
        Me.mnu_yourname.Index = 0
        Me.mnu_yourname.Text = "Your Name"
        '
        'mnu_youremail
        '
        Me.mnu_youremail.Index = 1
        Me.mnu_youremail.Text = "Your Email"
        '
        'mnu_emailsubject
        '
        Me.mnu_emailsubject.Index = 2
        Me.mnu_emailsubject.Text = "Email Subject"
        '
        'mnu_sendersemail
        '
        Me.mnu_sendersemail.Index = 3
        Me.mnu_sendersemail.Text = "Sender's Email"
        '
        'mnu_date
        '
        Me.mnu_date.Index = 4
        Me.mnu_date.Text = "Date"
        '
        'mnu_time
        '
        Me.mnu_time.Index = 5
        Me.mnu_time.Text = "Time"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 1
        Me.MenuItem8.Text = "-"
        '
        'mnu_reset
        '
        Me.mnu_reset.Index = 2
        Me.mnu_reset.Text = "Reset To The Default Message"
        '
        'mnu_localdomain
        '
        Me.mnu_localdomain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_domainadd, Me.mnu_domaindelete, Me.MenuItem3, Me.emaildomainextended})
        '
        'mnu_domainadd
        '
        Me.mnu_domainadd.Index = 0
        Me.mnu_domainadd.Text = "Add Domain / Address"
        '
        'mnu_domaindelete
        '
        Me.mnu_domaindelete.Index = 1
        Me.mnu_domaindelete.Text = "Delete"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "-"
        '
        'emaildomainextended
        '
        Me.emaildomainextended.Index = 3
        Me.emaildomainextended.Text = "Extended Settings ..."
        '
        'mnu_attachments
        '
        Me.mnu_attachments.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_attachmentadd, Me.mnu_attachmentdelete})
        '
        'mnu_attachmentadd
        '
        Me.mnu_attachmentadd.Index = 0
        Me.mnu_attachmentadd.Text = "Add Attachment Type"
        '
        'mnu_attachmentdelete
        '
        Me.mnu_attachmentdelete.Index = 1
        Me.mnu_attachmentdelete.Text = "Delete"
        '
        'UltraDockManager1
        '
        Me.UltraDockManager1.HostControl = Me
        '
        'DockableWindow1
        '
        Me.DockableWindow1.Controls.Add(Me.chk_connectiontest)
        Me.DockableWindow1.Controls.Add(Me.txt_pingserver)
        Me.DockableWindow1.Controls.Add(Me.Label15)
        Me.DockableWindow1.Controls.Add(Me.txt_whitelistkey)
        Me.DockableWindow1.Controls.Add(Me.Label14)
        Me.DockableWindow1.Controls.Add(Me.chk_smtplog)
        Me.DockableWindow1.Controls.Add(Me.chk_nolog)
        Me.DockableWindow1.Controls.Add(Me.logerrors)
        Me.DockableWindow1.Controls.Add(Me.CheckBox1)
        Me.DockableWindow1.Controls.Add(Me.chk_relay)
        Me.DockableWindow1.Controls.Add(Me.chk_popdelete)
        Me.DockableWindow1.Controls.Add(Me.chk_forceprocessnow)
        Me.DockableWindow1.Controls.Add(Me.chk_minimize)
        Me.DockableWindow1.Controls.Add(Me.CheckBox2)
        Me.DockableWindow1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DockableWindow1.Name = "DockableWindow1"
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(8, 8)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(420, 20)
        Me.CheckBox2.TabIndex = 0
        Me.CheckBox2.Text = "Start (BELVODEX) with Windows and process mail automatically"
        '
        'chk_minimize
        '
        Me.chk_minimize.Location = New System.Drawing.Point(8, 32)
        Me.chk_minimize.Name = "chk_minimize"
        Me.chk_minimize.Size = New System.Drawing.Size(420, 20)
        Me.chk_minimize.TabIndex = 1
        Me.chk_minimize.Text = "Minimize to the tray on startup"
        '
        'chk_forceprocessnow
        '
        Me.chk_forceprocessnow.Location = New System.Drawing.Point(8, 56)
        Me.chk_forceprocessnow.Name = "chk_forceprocessnow"
        Me.chk_forceprocessnow.Size = New System.Drawing.Size(420, 20)
        Me.chk_forceprocessnow.TabIndex = 2
        Me.chk_forceprocessnow.Text = "Process mail each time a mail program checks the POP server"
        '
        'chk_popdelete
        '
        Me.chk_popdelete.Location = New System.Drawing.Point(8, 80)
        Me.chk_popdelete.Name = "chk_popdelete"
        Me.chk_popdelete.Size = New System.Drawing.Size(420, 20)
        Me.chk_popdelete.TabIndex = 3
        Me.chk_popdelete.Text = "Delete black listed mail on the provider's server without downloading it"
        '
        'chk_relay
        '
        Me.chk_relay.Location = New System.Drawing.Point(8, 104)
        Me.chk_relay.Name = "chk_relay"
        Me.chk_relay.Size = New System.Drawing.Size(420, 20)
        Me.chk_relay.TabIndex = 4
        Me.chk_relay.Text = "Send outgoing mail through each account's SMTP server (relay)"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(8, 128)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(420, 20)
        Me.CheckBox1.TabIndex = 5
        Me.CheckBox1.Text = "Send a delivery receipt to senders once they are validated"
        '
        'logerrors
        '
        Me.logerrors.Location = New System.Drawing.Point(8, 152)
        Me.logerrors.Name = "logerrors"
        Me.logerrors.Size = New System.Drawing.Size(120, 20)
        Me.logerrors.TabIndex = 6
        Me.logerrors.Text = "Log errors"
        '
        'chk_nolog
        '
        Me.chk_nolog.Location = New System.Drawing.Point(136, 152)
        Me.chk_nolog.Name = "chk_nolog"
        Me.chk_nolog.Size = New System.Drawing.Size(184, 20)
        Me.chk_nolog.TabIndex = 7
        Me.chk_nolog.Text = "Do not keep the activity log"
        '
        'chk_smtplog
        '
        Me.chk_smtplog.Location = New System.Drawing.Point(328, 152)
        Me.chk_smtplog.Name = "chk_smtplog"
        Me.chk_smtplog.Size = New System.Drawing.Size(184, 20)
        Me.chk_smtplog.TabIndex = 8
        Me.chk_smtplog.Text = "Do not keep the SMTP log"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 182)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(140, 16)
        Me.Label14.Text = "White List Key Word :"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_whitelistkey
        '
        Me.txt_whitelistkey.Location = New System.Drawing.Point(152, 180)
        Me.txt_whitelistkey.Name = "txt_whitelistkey"
        Me.txt_whitelistkey.Size = New System.Drawing.Size(200, 20)
        Me.txt_whitelistkey.TabIndex = 9
        Me.txt_whitelistkey.Text = ""
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 208)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(140, 16)
        Me.Label15.Text = "Ping Server :"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_pingserver
        '
        Me.txt_pingserver.Location = New System.Drawing.Point(152, 206)
        Me.txt_pingserver.Name = "txt_pingserver"
        Me.txt_pingserver.Size = New System.Drawing.Size(200, 20)
        Me.txt_pingserver.TabIndex = 10
        Me.txt_pingserver.Text = ""
        '
        'chk_connectiontest
        '
        Me.chk_connectiontest.Location = New System.Drawing.Point(360, 206)
        Me.chk_connectiontest.Name = "chk_connectiontest"
        Me.chk_connectiontest.Size = New System.Drawing.Size(260, 20)
        Me.chk_connectiontest.TabIndex = 11
        Me.chk_connectiontest.Text = "Test the connection before checking mail"
        '
        'DockableWindow2
        '
        Me.DockableWindow2.Controls.Add(Me.Panel1)
        Me.DockableWindow2.Controls.Add(Me.GroupBox2)
        Me.DockableWindow2.Controls.Add(Me.GroupBox1)
        Me.DockableWindow2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DockableWindow2.Name = "DockableWindow2"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txt_port)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.popaddress)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.autostartpop)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 108)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.Text = "POP Server"
        '
        'autostartpop
        '
        Me.autostartpop.Location = New System.Drawing.Point(8, 20)
        Me.autostartpop.Name = "autostartpop"
        Me.autostartpop.Size = New System.Drawing.Size(184, 20)
        Me.autostartpop.TabIndex = 0
        Me.autostartpop.Text = "Start automatically"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 16)
        Me.Label6.Text = "Address :"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'popaddress
        '
        Me.popaddress.Location = New System.Drawing.Point(68, 46)
        Me.popaddress.Name = "popaddress"
        Me.popaddress.Size = New System.Drawing.Size(124, 21)
        Me.popaddress.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.Text = "Port :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_port
        '
        Me.txt_port.Location = New System.Drawing.Point(68, 72)
        Me.txt_port.Name = "txt_port"
        Me.txt_port.Size = New System.Drawing.Size(60, 20)
        Me.txt_port.TabIndex = 2
        Me.txt_port.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.smtpaccount)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txt_mailserverdomain)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.smtpport)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.smtpaddress)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.autostartsmtp)
        Me.GroupBox2.Location = New System.Drawing.Point(216, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(200, 160)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.Text = "SMTP Server"
        '
        'autostartsmtp
        '
        Me.autostartsmtp.Location = New System.Drawing.Point(8, 20)
        Me.autostartsmtp.Name = "autostartsmtp"
        Me.autostartsmtp.Size = New System.Drawing.Size(184, 20)
        Me.autostartsmtp.TabIndex = 0
        Me.autostartsmtp.Text = "Start automatically"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.Text = "Address :"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'smtpaddress
        '
        Me.smtpaddress.Location = New System.Drawing.Point(68, 46)
        Me.smtpaddress.Name = "smtpaddress"
        Me.smtpaddress.Size = New System.Drawing.Size(124, 21)
        Me.smtpaddress.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.Text = "Port :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'smtpport
        '
        Me.smtpport.Location = New System.Drawing.Point(68, 72)
        Me.smtpport.Name = "smtpport"
        Me.smtpport.Size = New System.Drawing.Size(60, 20)
        Me.smtpport.TabIndex = 2
        Me.smtpport.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.Text = "Domain :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_mailserverdomain
        '
        Me.txt_mailserverdomain.Location = New System.Drawing.Point(68, 98)
        Me.txt_mailserverdomain.Name = "txt_mailserverdomain"
        Me.txt_mailserverdomain.Size = New System.Drawing.Size(124, 20)
        Me.txt_mailserverdomain.TabIndex = 3
        Me.txt_mailserverdomain.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.Text = "Account :"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'smtpaccount
        '
        Me.smtpaccount.DataSource = Me.Ds_setup1.MailServers
        Me.smtpaccount.DisplayMember = "Description"
        Me.smtpaccount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.smtpaccount.Location = New System.Drawing.Point(68, 124)
        Me.smtpaccount.Name = "smtpaccount"
        Me.smtpaccount.Size = New System.Drawing.Size(124, 21)
        Me.smtpaccount.TabIndex = 4
        Me.smtpaccount.ValueMember = "ID"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txt_webport)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.webaddress)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.chk_autostartweb)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(424, 14)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 102)
        Me.Panel1.TabIndex = 2
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label17.Location = New System.Drawing.Point(8, 4)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(184, 16)
        Me.Label17.Text = "Web Server"
        '
        'chk_autostartweb
        '
        Me.chk_autostartweb.Location = New System.Drawing.Point(8, 22)
        Me.chk_autostartweb.Name = "chk_autostartweb"
        Me.chk_autostartweb.Size = New System.Drawing.Size(184, 20)
        Me.chk_autostartweb.TabIndex = 0
        Me.chk_autostartweb.Text = "Start automatically"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 50)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 16)
        Me.Label16.Text = "Address :"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'webaddress
        '
        Me.webaddress.Location = New System.Drawing.Point(68, 48)
        Me.webaddress.Name = "webaddress"
        Me.webaddress.Size = New System.Drawing.Size(124, 21)
        Me.webaddress.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 76)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 16)
        Me.Label13.Text = "Port :"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_webport
        '
        Me.txt_webport.Location = New System.Drawing.Point(68, 74)
        Me.txt_webport.Name = "txt_webport"
        Me.txt_webport.Size = New System.Drawing.Size(60, 20)
        Me.txt_webport.TabIndex = 2
        Me.txt_webport.Text = ""
        '
        'DockableWindow3
        '
        Me.DockableWindow3.Controls.Add(Me.txt_blacklistclear)
        Me.DockableWindow3.Controls.Add(Me.Label10)
        Me.DockableWindow3.Controls.Add(Me.txt_spamlist)
        Me.DockableWindow3.Controls.Add(Me.Label9)
        Me.DockableWindow3.Controls.Add(Me.txt_deliveredlist)
        Me.DockableWindow3.Controls.Add(Me.Label8)
        Me.DockableWindow3.Controls.Add(Me.txt_validationque)
        Me.DockableWindow3.Controls.Add(Me.Label1)
        Me.DockableWindow3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DockableWindow3.Name = "DockableWindow3"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(320, 16)
        Me.Label1.Text = "Days before unvalidated mail goes to the spam list :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_validationque
        '
        Me.txt_validationque.Location = New System.Drawing.Point(336, 8)
        Me.txt_validationque.Maximum = New Decimal(9999)
        Me.txt_validationque.Minimum = New Decimal(0)
        Me.txt_validationque.Name = "txt_validationque"
        Me.txt_validationque.Size = New System.Drawing.Size(72, 20)
        Me.txt_validationque.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 36)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(320, 16)
        Me.Label8.Text = "Days to keep the delivered list (0 keeps it) :"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_deliveredlist
        '
        Me.txt_deliveredlist.Location = New System.Drawing.Point(336, 34)
        Me.txt_deliveredlist.Maximum = New Decimal(9999)
        Me.txt_deliveredlist.Minimum = New Decimal(0)
        Me.txt_deliveredlist.Name = "txt_deliveredlist"
        Me.txt_deliveredlist.Size = New System.Drawing.Size(72, 20)
        Me.txt_deliveredlist.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 62)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(320, 16)
        Me.Label9.Text = "Days to keep the spam list (0 keeps it) :"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_spamlist
        '
        Me.txt_spamlist.Location = New System.Drawing.Point(336, 60)
        Me.txt_spamlist.Maximum = New Decimal(9999)
        Me.txt_spamlist.Minimum = New Decimal(0)
        Me.txt_spamlist.Name = "txt_spamlist"
        Me.txt_spamlist.Size = New System.Drawing.Size(72, 20)
        Me.txt_spamlist.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 88)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(320, 16)
        Me.Label10.Text = "Days before an unused black list entry is removed :"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_blacklistclear
        '
        Me.txt_blacklistclear.Location = New System.Drawing.Point(336, 86)
        Me.txt_blacklistclear.Maximum = New Decimal(9999)
        Me.txt_blacklistclear.Minimum = New Decimal(0)
        Me.txt_blacklistclear.Name = "txt_blacklistclear"
        Me.txt_blacklistclear.Size = New System.Drawing.Size(72, 20)
        Me.txt_blacklistclear.TabIndex = 3
        '
        'DockableWindow4
        '
        Me.DockableWindow4.Controls.Add(Me.domainlist)
        Me.DockableWindow4.Controls.Add(Me.Label11)
        Me.DockableWindow4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DockableWindow4.Name = "DockableWindow4"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 4)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(200, 44)
        Me.Label11.Text = "Domains and addresses this computer takes mail for. Right click to add or delete; addresses (with @) have extended settings."
        '
        'domainlist
        '
        Me.domainlist.ContextMenu = Me.mnu_localdomain
        Me.domainlist.DataSource = Me.Ds_setup1.LocalDomains
        Me.domainlist.DisplayMember = "LocalDomains"
        Me.domainlist.Location = New System.Drawing.Point(8, 52)
        Me.domainlist.Name = "domainlist"
        Me.domainlist.Size = New System.Drawing.Size(200, 160)
        Me.domainlist.TabIndex = 0
        Me.domainlist.ValueMember = "ID"
        '
        'DockableWindow5
        '
        Me.DockableWindow5.Controls.Add(Me.deleteattachments)
        Me.DockableWindow5.Controls.Add(Me.scanattachments)
        Me.DockableWindow5.Controls.Add(Me.lst_attachments)
        Me.DockableWindow5.Controls.Add(Me.Label12)
        Me.DockableWindow5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DockableWindow5.Name = "DockableWindow5"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 4)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(200, 32)
        Me.Label12.Text = "Attachment types that are not allowed. Right click to add or delete."
        '
        'lst_attachments
        '
        Me.lst_attachments.ContextMenu = Me.mnu_attachments
        Me.lst_attachments.DataSource = Me.Ds_setup1.Attachments
        Me.lst_attachments.DisplayMember = "AttachmentExt"
        Me.lst_attachments.Location = New System.Drawing.Point(8, 40)
        Me.lst_attachments.Name = "lst_attachments"
        Me.lst_attachments.Size = New System.Drawing.Size(200, 121)
        Me.lst_attachments.TabIndex = 0
        Me.lst_attachments.ValueMember = "ID"
        '
        'scanattachments
        '
        Me.scanattachments.Location = New System.Drawing.Point(8, 168)
        Me.scanattachments.Name = "scanattachments"
        Me.scanattachments.Size = New System.Drawing.Size(200, 20)
        Me.scanattachments.TabIndex = 1
        Me.scanattachments.Text = "Scan attachments"
        '
        'deleteattachments
        '
        Me.deleteattachments.Location = New System.Drawing.Point(8, 192)
        Me.deleteattachments.Name = "deleteattachments"
        Me.deleteattachments.Size = New System.Drawing.Size(200, 20)
        Me.deleteattachments.TabIndex = 2
        Me.deleteattachments.Text = "Delete attachments that are not allowed"
        '
        'txt_deliveryreceipt
        '
        Me.txt_deliveryreceipt.AcceptsReturn = True
        Me.txt_deliveryreceipt.ContextMenu = Me.mnu_requests
        Me.txt_deliveryreceipt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_deliveryreceipt.Multiline = True
        Me.txt_deliveryreceipt.Name = "txt_deliveryreceipt"
        Me.txt_deliveryreceipt.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_deliveryreceipt.Text = ""
        '
        'txt_validationrequest
        '
        Me.txt_validationrequest.AcceptsReturn = True
        Me.txt_validationrequest.ContextMenu = Me.mnu_requests
        Me.txt_validationrequest.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_validationrequest.Multiline = True
        Me.txt_validationrequest.Name = "txt_validationrequest"
        Me.txt_validationrequest.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_validationrequest.Text = ""
        '
        'WindowDockingArea3
        '
        Me.WindowDockingArea3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WindowDockingArea3.Location = New System.Drawing.Point(0, 264)
        Me.WindowDockingArea3.Name = "WindowDockingArea3"
        Me.WindowDockingArea3.Size = New System.Drawing.Size(416, 276)
        Me.WindowDockingArea3.TabIndex = 0
        '
        'WindowDockingArea1
        '
        Me.WindowDockingArea1.Dock = System.Windows.Forms.DockStyle.Right
        Me.WindowDockingArea1.Location = New System.Drawing.Point(416, 264)
        Me.WindowDockingArea1.Name = "WindowDockingArea1"
        Me.WindowDockingArea1.Size = New System.Drawing.Size(224, 276)
        Me.WindowDockingArea1.TabIndex = 1
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label18.Location = New System.Drawing.Point(0, 540)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(640, 20)
        Me.Label18.Text = "Right click a message to insert the sender's details, the date or the time, or to reset it."
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WindowDockingArea2
        '
        Me.WindowDockingArea2.Dock = System.Windows.Forms.DockStyle.Top
        Me.WindowDockingArea2.Location = New System.Drawing.Point(0, 0)
        Me.WindowDockingArea2.Name = "WindowDockingArea2"
        Me.WindowDockingArea2.Size = New System.Drawing.Size(640, 264)
        Me.WindowDockingArea2.TabIndex = 2
        '
        'DockAreaPane1
        '
        DockAreaPane1.Panes.Add(DockableControlPane1)
        DockAreaPane1.Panes.Add(DockableControlPane2)
        DockAreaPane1.Panes.Add(DockableControlPane3)
        Me.WindowDockingArea2.Pane = DockAreaPane1
        '
        'DockAreaPane2
        '
        DockAreaPane2.Panes.Add(DockableControlPane4)
        DockAreaPane2.Panes.Add(DockableControlPane5)
        Me.WindowDockingArea1.Pane = DockAreaPane2
        '
        'DockAreaPane3
        '
        DockAreaPane3.Panes.Add(DockableControlPane6)
        DockAreaPane3.Panes.Add(DockableControlPane7)
        Me.WindowDockingArea3.Pane = DockAreaPane3
        '
        'bindings
        '
        Me.autostartpop.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.Ds_setup1, "SetupInformation.AutoStartSMTP", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.scanattachments.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.Ds_setup1, "SetupInformation.ScanAttachments", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.deleteattachments.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.Ds_setup1, "SetupInformation.DeleteBadAttachments", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        '
        'SetupInformation
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(640, 560)
        Me.Controls.Add(Me.WindowDockingArea3)
        Me.Controls.Add(Me.WindowDockingArea1)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.WindowDockingArea2)
        Me.Name = "SetupInformation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "(BELVODEX) Setup"
        CType(Me.Ds_setup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockableWindow1.ResumeLayout(False)
        Me.DockableWindow2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.DockableWindow3.ResumeLayout(False)
        CType(Me.txt_validationque, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_deliveredlist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_spamlist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_blacklistclear, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockableWindow4.ResumeLayout(False)
        Me.DockableWindow5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
