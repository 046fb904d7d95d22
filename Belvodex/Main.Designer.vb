Partial Class Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents DockableWindow6 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents WindowDockingArea7 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents mnu_FilterViews As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem45 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem46 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem47 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_layoutsave As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_layoutreset As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem48 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem49 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem50 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem51 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem52 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem53 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem54 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem55 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem56 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem62 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem63 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_webserver2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem58 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem64 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem66 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem67 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem69 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem70 As System.Windows.Forms.MenuItem
    Friend WithEvents _Main_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _Main_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Main_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Main_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents OleDbSelectCommand3 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand3 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand3 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand3 As System.Data.OleDb.OleDbCommand
    Friend WithEvents mnu_showwhiteliststats As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_slwhitelistdomain As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_slblacklistdomain As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents dpreview As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_deliveragain As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents OleDbSelectCommand6 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand6 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand6 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand6 As System.Data.OleDb.OleDbCommand
    Friend WithEvents MailMessage3 As AxMailMessageCtrl.AxMailMessage
    Friend WithEvents mnu_sort As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_blacklistsort As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Ds_Process1 = New Belvodex.ds_Process
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection
        Me.da_MailServers = New System.Data.OleDb.OleDbDataAdapter
        Me.da_emailstore = New System.Data.OleDb.OleDbDataAdapter
        Me.da_WhiteList = New System.Data.OleDb.OleDbDataAdapter
        Me.da_BlackList = New System.Data.OleDb.OleDbDataAdapter
        Me.da_localdomains = New System.Data.OleDb.OleDbDataAdapter
        Me.da_attachments = New System.Data.OleDb.OleDbDataAdapter
        Me.da_SetupInformation = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand
        Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand
        Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand
        Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand
        Me.OleDbSelectCommand2 = New System.Data.OleDb.OleDbCommand
        Me.OleDbInsertCommand2 = New System.Data.OleDb.OleDbCommand
        Me.OleDbUpdateCommand2 = New System.Data.OleDb.OleDbCommand
        Me.OleDbDeleteCommand2 = New System.Data.OleDb.OleDbCommand
        Me.OleDbSelectCommand3 = New System.Data.OleDb.OleDbCommand
        Me.OleDbInsertCommand3 = New System.Data.OleDb.OleDbCommand
        Me.OleDbUpdateCommand3 = New System.Data.OleDb.OleDbCommand
        Me.OleDbDeleteCommand3 = New System.Data.OleDb.OleDbCommand
        Me.OleDbSelectCommand4 = New System.Data.OleDb.OleDbCommand
        Me.OleDbInsertCommand4 = New System.Data.OleDb.OleDbCommand
        Me.OleDbUpdateCommand4 = New System.Data.OleDb.OleDbCommand
        Me.OleDbDeleteCommand4 = New System.Data.OleDb.OleDbCommand
        Me.OleDbSelectCommand5 = New System.Data.OleDb.OleDbCommand
        Me.OleDbInsertCommand5 = New System.Data.OleDb.OleDbCommand
        Me.OleDbUpdateCommand5 = New System.Data.OleDb.OleDbCommand
        Me.OleDbDeleteCommand5 = New System.Data.OleDb.OleDbCommand
        Me.OleDbSelectCommand6 = New System.Data.OleDb.OleDbCommand
        Me.OleDbInsertCommand6 = New System.Data.OleDb.OleDbCommand
        Me.OleDbUpdateCommand6 = New System.Data.OleDb.OleDbCommand
        Me.OleDbDeleteCommand6 = New System.Data.OleDb.OleDbCommand
        Me.OleDbSelectCommand7 = New System.Data.OleDb.OleDbCommand
        Me.OleDbInsertCommand7 = New System.Data.OleDb.OleDbCommand
        Me.OleDbUpdateCommand7 = New System.Data.OleDb.OleDbCommand
        Me.OleDbDeleteCommand7 = New System.Data.OleDb.OleDbCommand
        Me.MailMessage = New AxMailMessageCtrl.AxMailMessage
        Me.MailMessage2 = New AxMailMessageCtrl.AxMailMessage
        Me.MailMessage3 = New AxMailMessageCtrl.AxMailMessage
        Me.SmtpClient = New AxSmtpClientCtrl.AxSmtpClient
        Me.PopClient = New AxPopClientCtrl.AxPopClient
        Me.DNSClient = New AxDnsClientCtrl.AxDnsClient
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.mnu_processnowc = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.MenuItem69 = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.mnu_SMTPServer2 = New System.Windows.Forms.MenuItem
        Me.mnu_webserver2 = New System.Windows.Forms.MenuItem
        Me.MenuItem56 = New System.Windows.Forms.MenuItem
        Me.MenuItem58 = New System.Windows.Forms.MenuItem
        Me.MenuItem64 = New System.Windows.Forms.MenuItem
        Me.MenuItem62 = New System.Windows.Forms.MenuItem
        Me.MenuItem70 = New System.Windows.Forms.MenuItem
        Me.MenuItem67 = New System.Windows.Forms.MenuItem
        Me.MenuItem66 = New System.Windows.Forms.MenuItem
        Me.MenuItem63 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.maillistmenu = New System.Windows.Forms.ContextMenu
        Me.Accept = New System.Windows.Forms.MenuItem
        Me.SingleAccept = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.Delete = New System.Windows.Forms.MenuItem
        Me.SingleDelete = New System.Windows.Forms.MenuItem
        Me.MenuItem28 = New System.Windows.Forms.MenuItem
        Me.mnu_whitelistdomain = New System.Windows.Forms.MenuItem
        Me.mnu_BlackListDomain = New System.Windows.Forms.MenuItem
        Me.MenuItem43 = New System.Windows.Forms.MenuItem
        Me.mnu_previewemail = New System.Windows.Forms.MenuItem
        Me.MenuItem46 = New System.Windows.Forms.MenuItem
        Me.MenuItem47 = New System.Windows.Forms.MenuItem
        Me.mnu_layoutsave = New System.Windows.Forms.MenuItem
        Me.mnu_layoutreset = New System.Windows.Forms.MenuItem
        Me.spamlistmenu = New System.Windows.Forms.ContextMenu
        Me.WhiteListSender = New System.Windows.Forms.MenuItem
        Me.acceptemail = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnu_slwhitelistdomain = New System.Windows.Forms.MenuItem
        Me.mnu_slblacklistdomain = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.Clear = New System.Windows.Forms.MenuItem
        Me.clearall = New System.Windows.Forms.MenuItem
        Me.MenuItem44 = New System.Windows.Forms.MenuItem
        Me.mnu_spreviewemail = New System.Windows.Forms.MenuItem
        Me.MenuItem48 = New System.Windows.Forms.MenuItem
        Me.MenuItem49 = New System.Windows.Forms.MenuItem
        Me.MenuItem50 = New System.Windows.Forms.MenuItem
        Me.MenuItem51 = New System.Windows.Forms.MenuItem
        Me.deliveredmenu = New System.Windows.Forms.ContextMenu
        Me.dpreview = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.mnu_deliveragain = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnu_dclear = New System.Windows.Forms.MenuItem
        Me.mnu_dclearall = New System.Windows.Forms.MenuItem
        Me.MenuItem52 = New System.Windows.Forms.MenuItem
        Me.MenuItem53 = New System.Windows.Forms.MenuItem
        Me.MenuItem54 = New System.Windows.Forms.MenuItem
        Me.MenuItem55 = New System.Windows.Forms.MenuItem
        Me.WhiteListMenu = New System.Windows.Forms.ContextMenu
        Me.mnu_manualaddwhite = New System.Windows.Forms.MenuItem
        Me.WhiteListDelete = New System.Windows.Forms.MenuItem
        Me.whitelisttransfertoblack = New System.Windows.Forms.MenuItem
        Me.MenuItem35 = New System.Windows.Forms.MenuItem
        Me.mnu_nodeliveryreceipt = New System.Windows.Forms.MenuItem
        Me.MenuItem36 = New System.Windows.Forms.MenuItem
        Me.ImportWhiteList = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.mnu_importfromsteven = New System.Windows.Forms.MenuItem
        Me.mnu_clearallwhitelistentries = New System.Windows.Forms.MenuItem
        Me.MenuItem41 = New System.Windows.Forms.MenuItem
        Me.mnu_sort = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.mnu_showwhiteliststats = New System.Windows.Forms.MenuItem
        Me.blacklistmenu = New System.Windows.Forms.ContextMenu
        Me.mnu_manualaddblacklist = New System.Windows.Forms.MenuItem
        Me.blacklistdelete = New System.Windows.Forms.MenuItem
        Me.blacklistmovetowhite = New System.Windows.Forms.MenuItem
        Me.MenuItem37 = New System.Windows.Forms.MenuItem
        Me.MenuItem38 = New System.Windows.Forms.MenuItem
        Me.mnu_importblack = New System.Windows.Forms.MenuItem
        Me.mnu_importblacksteven = New System.Windows.Forms.MenuItem
        Me.mnu_clearallblacklist = New System.Windows.Forms.MenuItem
        Me.MenuItem40 = New System.Windows.Forms.MenuItem
        Me.mnu_blacklistsort = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.mnu_showblackliststats = New System.Windows.Forms.MenuItem
        Me.AccountsMenu = New System.Windows.Forms.ContextMenu
        Me.AccountAdd = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.AccountEdit = New System.Windows.Forms.MenuItem
        Me.AccountDelete = New System.Windows.Forms.MenuItem
        Me.MenuItem45 = New System.Windows.Forms.MenuItem
        Me.mnu_FilterViews = New System.Windows.Forms.MenuItem
        Me.ValidationQue = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.SpamList = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.DeliveredList = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.serverlist = New System.Windows.Forms.ListView
        Me.ServerID = New System.Windows.Forms.ColumnHeader
        Me.Description = New System.Windows.Forms.ColumnHeader
        Me.smtpserver = New System.Windows.Forms.ColumnHeader
        Me.popserver = New System.Windows.Forms.ColumnHeader
        Me.UserName = New System.Windows.Forms.ColumnHeader
        Me.UltraDockManager1 = New Infragistics.Win.UltraWinDock.UltraDockManager(Me.components)
        Me.WindowDockingArea1 = New Infragistics.Win.UltraWinDock.WindowDockingArea
        Me.WindowDockingArea3 = New Infragistics.Win.UltraWinDock.WindowDockingArea
        Me.WindowDockingArea4 = New Infragistics.Win.UltraWinDock.WindowDockingArea
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._Main_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.statusbar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar
        Dim DockAreaPane1 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane("queues")
        Dim DockAreaPane2 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane("accounts")
        Dim DockAreaPane3 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane("lists")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnu_file")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnu_logs")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnu_helpmenu")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnu_manualmode")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_start")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_stop")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_processnow")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_retrievemail")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_processmail")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_delivermail")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_popserver")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_smtpserver")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_webserver")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_setup")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_AddAccount")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_adminpassword")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_showconfiguration")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_hide")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_quit")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_genlog")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_smtplog")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_log")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("clearlog")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_clearsmtplog")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_clearerrorlog")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_clearalllogs")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("help")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("forum")
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_checkforupdates")
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnu_register")
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("about")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar
        Me.SuspendLayout()
        '
        'Ds_Process1
        '
        Me.Ds_Process1.DataSetName = "ds_Process"
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = general.getsource()
        '
        'da_MailServers
        '
        Me.da_MailServers.SelectCommand = Me.OleDbSelectCommand1
        Me.da_MailServers.InsertCommand = Me.OleDbInsertCommand1
        Me.da_MailServers.UpdateCommand = Me.OleDbUpdateCommand1
        Me.da_MailServers.DeleteCommand = Me.OleDbDeleteCommand1
        Me.da_MailServers.TableMappings.Add("Table", "MailServers")
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT ID, Description, PopMailServer, PopPortNumber, UserName, [Password], SMTPMailServer, SMTPPortNumber, SMTPDeliveryServer, SMTPDeliveryPortNumber, SMTPAuth, SMTPUserName, SMTPPassword, FromEmail, FromName, CheckInterval, LastChecked, EmailsRetrieved, EmailsSent, EmailsSpam, EmailsDeleted, EmailsKBReceived, EmailsKBSent, AccountValidTo, Expires, DeliverViaSMTP, DeliverViaPOP, DoNotCheck, httpmail, smtphttpmail, SMTPServerOnlyAccount, SMTPRouter, UseOutgoingSMTPSettings FROM MailServers ORDER BY ID"
        Me.OleDbSelectCommand1.Connection = Me.OleDbConnection1
        '
        'OleDbInsertCommand1
        '
        Me.OleDbInsertCommand1.CommandText = "INSERT INTO MailServers (Description, PopMailServer, PopPortNumber, UserName, [Password], SMTPMailServer, SMTPPortNumber, SMTPDeliveryServer, SMTPDeliveryPortNumber, SMTPAuth, SMTPUserName, SMTPPassword, FromEmail, FromName, CheckInterval, LastChecked, EmailsRetrieved, EmailsSent, EmailsSpam, EmailsDeleted, EmailsKBReceived, EmailsKBSent, AccountValidTo, Expires, DeliverViaSMTP, DeliverViaPOP, DoNotCheck, httpmail, smtphttpmail, SMTPServerOnlyAccount, SMTPRouter, UseOutgoingSMTPSettings) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
        Me.OleDbInsertCommand1.Connection = Me.OleDbConnection1
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Description", System.Data.OleDb.OleDbType.VarWChar, 50, "Description"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PopMailServer", System.Data.OleDb.OleDbType.VarWChar, 100, "PopMailServer"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PopPortNumber", System.Data.OleDb.OleDbType.Integer, 0, "PopPortNumber"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UserName", System.Data.OleDb.OleDbType.VarWChar, 50, "UserName"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Password", System.Data.OleDb.OleDbType.VarWChar, 150, "Password"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SMTPMailServer", System.Data.OleDb.OleDbType.VarWChar, 100, "SMTPMailServer"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SMTPPortNumber", System.Data.OleDb.OleDbType.Integer, 0, "SMTPPortNumber"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SMTPDeliveryServer", System.Data.OleDb.OleDbType.VarWChar, 100, "SMTPDeliveryServer"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SMTPDeliveryPortNumber", System.Data.OleDb.OleDbType.Integer, 0, "SMTPDeliveryPortNumber"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SMTPAuth", System.Data.OleDb.OleDbType.Boolean, 0, "SMTPAuth"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SMTPUserName", System.Data.OleDb.OleDbType.VarWChar, 50, "SMTPUserName"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SMTPPassword", System.Data.OleDb.OleDbType.VarWChar, 150, "SMTPPassword"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("FromEmail", System.Data.OleDb.OleDbType.VarWChar, 150, "FromEmail"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("FromName", System.Data.OleDb.OleDbType.VarWChar, 150, "FromName"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CheckInterval", System.Data.OleDb.OleDbType.Integer, 0, "CheckInterval"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("LastChecked", System.Data.OleDb.OleDbType.Date, 0, "LastChecked"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailsRetrieved", System.Data.OleDb.OleDbType.Integer, 0, "EmailsRetrieved"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailsSent", System.Data.OleDb.OleDbType.Integer, 0, "EmailsSent"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailsSpam", System.Data.OleDb.OleDbType.Integer, 0, "EmailsSpam"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailsDeleted", System.Data.OleDb.OleDbType.Integer, 0, "EmailsDeleted"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailsKBReceived", System.Data.OleDb.OleDbType.Double, 0, "EmailsKBReceived"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailsKBSent", System.Data.OleDb.OleDbType.Double, 0, "EmailsKBSent"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("AccountValidTo", System.Data.OleDb.OleDbType.Date, 0, "AccountValidTo"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Expires", System.Data.OleDb.OleDbType.Boolean, 0, "Expires"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DeliverViaSMTP", System.Data.OleDb.OleDbType.Boolean, 0, "DeliverViaSMTP"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DeliverViaPOP", System.Data.OleDb.OleDbType.Boolean, 0, "DeliverViaPOP"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DoNotCheck", System.Data.OleDb.OleDbType.Boolean, 0, "DoNotCheck"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("httpmail", System.Data.OleDb.OleDbType.Boolean, 0, "httpmail"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("smtphttpmail", System.Data.OleDb.OleDbType.Boolean, 0, "smtphttpmail"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SMTPServerOnlyAccount", System.Data.OleDb.OleDbType.Boolean, 0, "SMTPServerOnlyAccount"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SMTPRouter", System.Data.OleDb.OleDbType.VarWChar, 50, "SMTPRouter"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UseOutgoingSMTPSettings", System.Data.OleDb.OleDbType.Boolean, 0, "UseOutgoingSMTPSettings"))
        '
        'OleDbUpdateCommand1
        '
        Me.OleDbUpdateCommand1.CommandText = "UPDATE MailServers SET Description = ?, PopMailServer = ?, PopPortNumber = ?, UserName = ?, [Password] = ?, SMTPMailServer = ?, SMTPPortNumber = ?, SMTPDeliveryServer = ?, SMTPDeliveryPortNumber = ?, SMTPAuth = ?, SMTPUserName = ?, SMTPPassword = ?, FromEmail = ?, FromName = ?, CheckInterval = ?, LastChecked = ?, EmailsRetrieved = ?, EmailsSent = ?, EmailsSpam = ?, EmailsDeleted = ?, EmailsKBReceived = ?, EmailsKBSent = ?, AccountValidTo = ?, Expires = ?, DeliverViaSMTP = ?, DeliverViaPOP = ?, DoNotCheck = ?, httpmail = ?, smtphttpmail = ?, SMTPServerOnlyAccount = ?, SMTPRouter = ?, UseOutgoingSMTPSettings = ? WHERE ID = ?"
        Me.OleDbUpdateCommand1.Connection = Me.OleDbConnection1
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Description", System.Data.OleDb.OleDbType.VarWChar, 50, "Description"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PopMailServer", System.Data.OleDb.OleDbType.VarWChar, 100, "PopMailServer"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PopPortNumber", System.Data.OleDb.OleDbType.Integer, 0, "PopPortNumber"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UserName", System.Data.OleDb.OleDbType.VarWChar, 50, "UserName"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Password", System.Data.OleDb.OleDbType.VarWChar, 150, "Password"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SMTPMailServer", System.Data.OleDb.OleDbType.VarWChar, 100, "SMTPMailServer"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SMTPPortNumber", System.Data.OleDb.OleDbType.Integer, 0, "SMTPPortNumber"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SMTPDeliveryServer", System.Data.OleDb.OleDbType.VarWChar, 100, "SMTPDeliveryServer"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SMTPDeliveryPortNumber", System.Data.OleDb.OleDbType.Integer, 0, "SMTPDeliveryPortNumber"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SMTPAuth", System.Data.OleDb.OleDbType.Boolean, 0, "SMTPAuth"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SMTPUserName", System.Data.OleDb.OleDbType.VarWChar, 50, "SMTPUserName"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SMTPPassword", System.Data.OleDb.OleDbType.VarWChar, 150, "SMTPPassword"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("FromEmail", System.Data.OleDb.OleDbType.VarWChar, 150, "FromEmail"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("FromName", System.Data.OleDb.OleDbType.VarWChar, 150, "FromName"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CheckInterval", System.Data.OleDb.OleDbType.Integer, 0, "CheckInterval"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("LastChecked", System.Data.OleDb.OleDbType.Date, 0, "LastChecked"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailsRetrieved", System.Data.OleDb.OleDbType.Integer, 0, "EmailsRetrieved"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailsSent", System.Data.OleDb.OleDbType.Integer, 0, "EmailsSent"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailsSpam", System.Data.OleDb.OleDbType.Integer, 0, "EmailsSpam"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailsDeleted", System.Data.OleDb.OleDbType.Integer, 0, "EmailsDeleted"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailsKBReceived", System.Data.OleDb.OleDbType.Double, 0, "EmailsKBReceived"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailsKBSent", System.Data.OleDb.OleDbType.Double, 0, "EmailsKBSent"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("AccountValidTo", System.Data.OleDb.OleDbType.Date, 0, "AccountValidTo"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Expires", System.Data.OleDb.OleDbType.Boolean, 0, "Expires"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DeliverViaSMTP", System.Data.OleDb.OleDbType.Boolean, 0, "DeliverViaSMTP"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DeliverViaPOP", System.Data.OleDb.OleDbType.Boolean, 0, "DeliverViaPOP"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DoNotCheck", System.Data.OleDb.OleDbType.Boolean, 0, "DoNotCheck"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("httpmail", System.Data.OleDb.OleDbType.Boolean, 0, "httpmail"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("smtphttpmail", System.Data.OleDb.OleDbType.Boolean, 0, "smtphttpmail"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SMTPServerOnlyAccount", System.Data.OleDb.OleDbType.Boolean, 0, "SMTPServerOnlyAccount"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SMTPRouter", System.Data.OleDb.OleDbType.VarWChar, 50, "SMTPRouter"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UseOutgoingSMTPSettings", System.Data.OleDb.OleDbType.Boolean, 0, "UseOutgoingSMTPSettings"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))
        '
        'OleDbDeleteCommand1
        '
        Me.OleDbDeleteCommand1.CommandText = "DELETE FROM MailServers WHERE ID = ?"
        Me.OleDbDeleteCommand1.Connection = Me.OleDbConnection1
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))
        '
        'da_emailstore
        '
        Me.da_emailstore.SelectCommand = Me.OleDbSelectCommand2
        Me.da_emailstore.InsertCommand = Me.OleDbInsertCommand2
        Me.da_emailstore.UpdateCommand = Me.OleDbUpdateCommand2
        Me.da_emailstore.DeleteCommand = Me.OleDbDeleteCommand2
        Me.da_emailstore.TableMappings.Add("Table", "EmailStore")
        '
        'OleDbSelectCommand2
        '
        Me.OleDbSelectCommand2.CommandText = "SELECT ID, EmailSubject, EmailEmail, EmailFrom, EmailTo, FromAccount, EmailDateReceived, Pending, WaitingReply, Delivered, OkToDeliver, DetectedAsSpam, PriorityDelivery, EmailSize, EmailName, EmailStamp, DeliveredWhen, ErrorCode FROM EmailStore ORDER BY ID"
        Me.OleDbSelectCommand2.Connection = Me.OleDbConnection1
        '
        'OleDbInsertCommand2
        '
        Me.OleDbInsertCommand2.CommandText = "INSERT INTO EmailStore (ID, EmailSubject, EmailEmail, EmailFrom, EmailTo, FromAccount, EmailDateReceived, Pending, WaitingReply, Delivered, OkToDeliver, DetectedAsSpam, PriorityDelivery, EmailSize, EmailName, EmailStamp, DeliveredWhen, ErrorCode) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
        Me.OleDbInsertCommand2.Connection = Me.OleDbConnection1
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailSubject", System.Data.OleDb.OleDbType.VarWChar, 255, "EmailSubject"))
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailEmail", System.Data.OleDb.OleDbType.VarWChar, 255, "EmailEmail"))
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailFrom", System.Data.OleDb.OleDbType.VarWChar, 255, "EmailFrom"))
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailTo", System.Data.OleDb.OleDbType.VarWChar, 255, "EmailTo"))
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("FromAccount", System.Data.OleDb.OleDbType.Integer, 0, "FromAccount"))
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailDateReceived", System.Data.OleDb.OleDbType.Date, 0, "EmailDateReceived"))
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Pending", System.Data.OleDb.OleDbType.Boolean, 0, "Pending"))
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("WaitingReply", System.Data.OleDb.OleDbType.Boolean, 0, "WaitingReply"))
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Delivered", System.Data.OleDb.OleDbType.Boolean, 0, "Delivered"))
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("OkToDeliver", System.Data.OleDb.OleDbType.Boolean, 0, "OkToDeliver"))
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("DetectedAsSpam", System.Data.OleDb.OleDbType.Boolean, 0, "DetectedAsSpam"))
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("PriorityDelivery", System.Data.OleDb.OleDbType.Boolean, 0, "PriorityDelivery"))
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailSize", System.Data.OleDb.OleDbType.Integer, 0, "EmailSize"))
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailName", System.Data.OleDb.OleDbType.VarWChar, 255, "EmailName"))
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailStamp", System.Data.OleDb.OleDbType.VarWChar, 255, "EmailStamp"))
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("DeliveredWhen", System.Data.OleDb.OleDbType.Date, 0, "DeliveredWhen"))
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("ErrorCode", System.Data.OleDb.OleDbType.Integer, 0, "ErrorCode"))
        '
        'OleDbUpdateCommand2
        '
        Me.OleDbUpdateCommand2.CommandText = "UPDATE EmailStore SET EmailSubject = ?, EmailEmail = ?, EmailFrom = ?, EmailTo = ?, FromAccount = ?, EmailDateReceived = ?, Pending = ?, WaitingReply = ?, Delivered = ?, OkToDeliver = ?, DetectedAsSpam = ?, PriorityDelivery = ?, EmailSize = ?, EmailName = ?, EmailStamp = ?, DeliveredWhen = ?, ErrorCode = ? WHERE ID = ?"
        Me.OleDbUpdateCommand2.Connection = Me.OleDbConnection1
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailSubject", System.Data.OleDb.OleDbType.VarWChar, 255, "EmailSubject"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailEmail", System.Data.OleDb.OleDbType.VarWChar, 255, "EmailEmail"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailFrom", System.Data.OleDb.OleDbType.VarWChar, 255, "EmailFrom"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailTo", System.Data.OleDb.OleDbType.VarWChar, 255, "EmailTo"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("FromAccount", System.Data.OleDb.OleDbType.Integer, 0, "FromAccount"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailDateReceived", System.Data.OleDb.OleDbType.Date, 0, "EmailDateReceived"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Pending", System.Data.OleDb.OleDbType.Boolean, 0, "Pending"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("WaitingReply", System.Data.OleDb.OleDbType.Boolean, 0, "WaitingReply"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Delivered", System.Data.OleDb.OleDbType.Boolean, 0, "Delivered"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("OkToDeliver", System.Data.OleDb.OleDbType.Boolean, 0, "OkToDeliver"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("DetectedAsSpam", System.Data.OleDb.OleDbType.Boolean, 0, "DetectedAsSpam"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("PriorityDelivery", System.Data.OleDb.OleDbType.Boolean, 0, "PriorityDelivery"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailSize", System.Data.OleDb.OleDbType.Integer, 0, "EmailSize"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailName", System.Data.OleDb.OleDbType.VarWChar, 255, "EmailName"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("EmailStamp", System.Data.OleDb.OleDbType.VarWChar, 255, "EmailStamp"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("DeliveredWhen", System.Data.OleDb.OleDbType.Date, 0, "DeliveredWhen"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("ErrorCode", System.Data.OleDb.OleDbType.Integer, 0, "ErrorCode"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))
        '
        'OleDbDeleteCommand2
        '
        Me.OleDbDeleteCommand2.CommandText = "DELETE FROM EmailStore WHERE ID = ?"
        Me.OleDbDeleteCommand2.Connection = Me.OleDbConnection1
        Me.OleDbDeleteCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))
        '
        'da_WhiteList
        '
        Me.da_WhiteList.SelectCommand = Me.OleDbSelectCommand3
        Me.da_WhiteList.InsertCommand = Me.OleDbInsertCommand3
        Me.da_WhiteList.UpdateCommand = Me.OleDbUpdateCommand3
        Me.da_WhiteList.DeleteCommand = Me.OleDbDeleteCommand3
        Me.da_WhiteList.TableMappings.Add("Table", "WhiteList")
        '
        'OleDbSelectCommand3
        '
        Me.OleDbSelectCommand3.CommandText = "SELECT ID, WhiteList, DeliveryReceipt, Hits, LastHit FROM WhiteList ORDER BY WhiteList"
        Me.OleDbSelectCommand3.Connection = Me.OleDbConnection1
        '
        'OleDbInsertCommand3
        '
        Me.OleDbInsertCommand3.CommandText = "INSERT INTO WhiteList (ID, WhiteList, DeliveryReceipt, Hits, LastHit) VALUES (?, ?, ?, ?, ?)"
        Me.OleDbInsertCommand3.Connection = Me.OleDbConnection1
        Me.OleDbInsertCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))
        Me.OleDbInsertCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("WhiteList", System.Data.OleDb.OleDbType.VarWChar, 255, "WhiteList"))
        Me.OleDbInsertCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("DeliveryReceipt", System.Data.OleDb.OleDbType.Boolean, 0, "DeliveryReceipt"))
        Me.OleDbInsertCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Hits", System.Data.OleDb.OleDbType.Integer, 0, "Hits"))
        Me.OleDbInsertCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("LastHit", System.Data.OleDb.OleDbType.Date, 0, "LastHit"))
        '
        'OleDbUpdateCommand3
        '
        Me.OleDbUpdateCommand3.CommandText = "UPDATE WhiteList SET WhiteList = ?, DeliveryReceipt = ?, Hits = ?, LastHit = ? WHERE ID = ?"
        Me.OleDbUpdateCommand3.Connection = Me.OleDbConnection1
        Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("WhiteList", System.Data.OleDb.OleDbType.VarWChar, 255, "WhiteList"))
        Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("DeliveryReceipt", System.Data.OleDb.OleDbType.Boolean, 0, "DeliveryReceipt"))
        Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Hits", System.Data.OleDb.OleDbType.Integer, 0, "Hits"))
        Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("LastHit", System.Data.OleDb.OleDbType.Date, 0, "LastHit"))
        Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))
        '
        'OleDbDeleteCommand3
        '
        Me.OleDbDeleteCommand3.CommandText = "DELETE FROM WhiteList WHERE ID = ?"
        Me.OleDbDeleteCommand3.Connection = Me.OleDbConnection1
        Me.OleDbDeleteCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))
        '
        'da_BlackList
        '
        Me.da_BlackList.SelectCommand = Me.OleDbSelectCommand4
        Me.da_BlackList.InsertCommand = Me.OleDbInsertCommand4
        Me.da_BlackList.UpdateCommand = Me.OleDbUpdateCommand4
        Me.da_BlackList.DeleteCommand = Me.OleDbDeleteCommand4
        Me.da_BlackList.TableMappings.Add("Table", "BlackList")
        '
        'OleDbSelectCommand4
        '
        Me.OleDbSelectCommand4.CommandText = "SELECT ID, BlackList, Hits, LastHit FROM BlackList ORDER BY BlackList"
        Me.OleDbSelectCommand4.Connection = Me.OleDbConnection1
        '
        'OleDbInsertCommand4
        '
        Me.OleDbInsertCommand4.CommandText = "INSERT INTO BlackList (ID, BlackList, Hits, LastHit) VALUES (?, ?, ?, ?)"
        Me.OleDbInsertCommand4.Connection = Me.OleDbConnection1
        Me.OleDbInsertCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))
        Me.OleDbInsertCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("BlackList", System.Data.OleDb.OleDbType.VarWChar, 255, "BlackList"))
        Me.OleDbInsertCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("Hits", System.Data.OleDb.OleDbType.Integer, 0, "Hits"))
        Me.OleDbInsertCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("LastHit", System.Data.OleDb.OleDbType.Date, 0, "LastHit"))
        '
        'OleDbUpdateCommand4
        '
        Me.OleDbUpdateCommand4.CommandText = "UPDATE BlackList SET BlackList = ?, Hits = ?, LastHit = ? WHERE ID = ?"
        Me.OleDbUpdateCommand4.Connection = Me.OleDbConnection1
        Me.OleDbUpdateCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("BlackList", System.Data.OleDb.OleDbType.VarWChar, 255, "BlackList"))
        Me.OleDbUpdateCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("Hits", System.Data.OleDb.OleDbType.Integer, 0, "Hits"))
        Me.OleDbUpdateCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("LastHit", System.Data.OleDb.OleDbType.Date, 0, "LastHit"))
        Me.OleDbUpdateCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))
        '
        'OleDbDeleteCommand4
        '
        Me.OleDbDeleteCommand4.CommandText = "DELETE FROM BlackList WHERE ID = ?"
        Me.OleDbDeleteCommand4.Connection = Me.OleDbConnection1
        Me.OleDbDeleteCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))
        '
        'da_localdomains
        '
        Me.da_localdomains.SelectCommand = Me.OleDbSelectCommand5
        Me.da_localdomains.InsertCommand = Me.OleDbInsertCommand5
        Me.da_localdomains.UpdateCommand = Me.OleDbUpdateCommand5
        Me.da_localdomains.DeleteCommand = Me.OleDbDeleteCommand5
        Me.da_localdomains.TableMappings.Add("Table", "LocalDomains")
        '
        'OleDbSelectCommand5
        '
        Me.OleDbSelectCommand5.CommandText = "SELECT ID, LocalDomains, UserName, UserPassword, ForwardMail, ForwardTo, PrefixSubject, KeepLocalCopy, MaximumEmailSize, FromName, FromEmail, attachmentpath, saveattachment FROM LocalDomains ORDER BY ID"
        Me.OleDbSelectCommand5.Connection = Me.OleDbConnection1
        '
        'OleDbInsertCommand5
        '
        Me.OleDbInsertCommand5.CommandText = "INSERT INTO LocalDomains (LocalDomains, UserName, UserPassword, ForwardMail, ForwardTo, PrefixSubject, KeepLocalCopy, MaximumEmailSize, FromName, FromEmail, attachmentpath, saveattachment) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
        Me.OleDbInsertCommand5.Connection = Me.OleDbConnection1
        Me.OleDbInsertCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("LocalDomains", System.Data.OleDb.OleDbType.VarWChar, 100, "LocalDomains"))
        Me.OleDbInsertCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("UserName", System.Data.OleDb.OleDbType.VarWChar, 50, "UserName"))
        Me.OleDbInsertCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("UserPassword", System.Data.OleDb.OleDbType.VarWChar, 150, "UserPassword"))
        Me.OleDbInsertCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("ForwardMail", System.Data.OleDb.OleDbType.Boolean, 0, "ForwardMail"))
        Me.OleDbInsertCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("ForwardTo", System.Data.OleDb.OleDbType.VarWChar, 150, "ForwardTo"))
        Me.OleDbInsertCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("PrefixSubject", System.Data.OleDb.OleDbType.VarWChar, 50, "PrefixSubject"))
        Me.OleDbInsertCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("KeepLocalCopy", System.Data.OleDb.OleDbType.Boolean, 0, "KeepLocalCopy"))
        Me.OleDbInsertCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("MaximumEmailSize", System.Data.OleDb.OleDbType.Integer, 0, "MaximumEmailSize"))
        Me.OleDbInsertCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("FromName", System.Data.OleDb.OleDbType.VarWChar, 150, "FromName"))
        Me.OleDbInsertCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("FromEmail", System.Data.OleDb.OleDbType.VarWChar, 150, "FromEmail"))
        Me.OleDbInsertCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("attachmentpath", System.Data.OleDb.OleDbType.VarWChar, 255, "attachmentpath"))
        Me.OleDbInsertCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("saveattachment", System.Data.OleDb.OleDbType.Boolean, 0, "saveattachment"))
        '
        'OleDbUpdateCommand5
        '
        Me.OleDbUpdateCommand5.CommandText = "UPDATE LocalDomains SET LocalDomains = ?, UserName = ?, UserPassword = ?, ForwardMail = ?, ForwardTo = ?, PrefixSubject = ?, KeepLocalCopy = ?, MaximumEmailSize = ?, FromName = ?, FromEmail = ?, attachmentpath = ?, saveattachment = ? WHERE ID = ?"
        Me.OleDbUpdateCommand5.Connection = Me.OleDbConnection1
        Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("LocalDomains", System.Data.OleDb.OleDbType.VarWChar, 100, "LocalDomains"))
        Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("UserName", System.Data.OleDb.OleDbType.VarWChar, 50, "UserName"))
        Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("UserPassword", System.Data.OleDb.OleDbType.VarWChar, 150, "UserPassword"))
        Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("ForwardMail", System.Data.OleDb.OleDbType.Boolean, 0, "ForwardMail"))
        Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("ForwardTo", System.Data.OleDb.OleDbType.VarWChar, 150, "ForwardTo"))
        Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("PrefixSubject", System.Data.OleDb.OleDbType.VarWChar, 50, "PrefixSubject"))
        Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("KeepLocalCopy", System.Data.OleDb.OleDbType.Boolean, 0, "KeepLocalCopy"))
        Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("MaximumEmailSize", System.Data.OleDb.OleDbType.Integer, 0, "MaximumEmailSize"))
        Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("FromName", System.Data.OleDb.OleDbType.VarWChar, 150, "FromName"))
        Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("FromEmail", System.Data.OleDb.OleDbType.VarWChar, 150, "FromEmail"))
        Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("attachmentpath", System.Data.OleDb.OleDbType.VarWChar, 255, "attachmentpath"))
        Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("saveattachment", System.Data.OleDb.OleDbType.Boolean, 0, "saveattachment"))
        Me.OleDbUpdateCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))
        '
        'OleDbDeleteCommand5
        '
        Me.OleDbDeleteCommand5.CommandText = "DELETE FROM LocalDomains WHERE ID = ?"
        Me.OleDbDeleteCommand5.Connection = Me.OleDbConnection1
        Me.OleDbDeleteCommand5.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))
        '
        'da_attachments
        '
        Me.da_attachments.SelectCommand = Me.OleDbSelectCommand6
        Me.da_attachments.InsertCommand = Me.OleDbInsertCommand6
        Me.da_attachments.UpdateCommand = Me.OleDbUpdateCommand6
        Me.da_attachments.DeleteCommand = Me.OleDbDeleteCommand6
        Me.da_attachments.TableMappings.Add("Table", "Attachments")
        '
        'OleDbSelectCommand6
        '
        Me.OleDbSelectCommand6.CommandText = "SELECT ID, AttachmentExt FROM Attachments ORDER BY ID"
        Me.OleDbSelectCommand6.Connection = Me.OleDbConnection1
        '
        'OleDbInsertCommand6
        '
        Me.OleDbInsertCommand6.CommandText = "INSERT INTO Attachments (AttachmentExt) VALUES (?)"
        Me.OleDbInsertCommand6.Connection = Me.OleDbConnection1
        Me.OleDbInsertCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("AttachmentExt", System.Data.OleDb.OleDbType.VarWChar, 50, "AttachmentExt"))
        '
        'OleDbUpdateCommand6
        '
        Me.OleDbUpdateCommand6.CommandText = "UPDATE Attachments SET AttachmentExt = ? WHERE ID = ?"
        Me.OleDbUpdateCommand6.Connection = Me.OleDbConnection1
        Me.OleDbUpdateCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("AttachmentExt", System.Data.OleDb.OleDbType.VarWChar, 50, "AttachmentExt"))
        Me.OleDbUpdateCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))
        '
        'OleDbDeleteCommand6
        '
        Me.OleDbDeleteCommand6.CommandText = "DELETE FROM Attachments WHERE ID = ?"
        Me.OleDbDeleteCommand6.Connection = Me.OleDbConnection1
        Me.OleDbDeleteCommand6.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))
        '
        'da_SetupInformation
        '
        Me.da_SetupInformation.SelectCommand = Me.OleDbSelectCommand7
        Me.da_SetupInformation.InsertCommand = Me.OleDbInsertCommand7
        Me.da_SetupInformation.UpdateCommand = Me.OleDbUpdateCommand7
        Me.da_SetupInformation.DeleteCommand = Me.OleDbDeleteCommand7
        Me.da_SetupInformation.TableMappings.Add("Table", "SetupInformation")
        '
        'OleDbSelectCommand7
        '
        Me.OleDbSelectCommand7.CommandText = "SELECT ID, AutoStartSMTP, ScanAttachments, DeleteBadAttachments, Version FROM SetupInformation ORDER BY ID"
        Me.OleDbSelectCommand7.Connection = Me.OleDbConnection1
        '
        'OleDbInsertCommand7
        '
        Me.OleDbInsertCommand7.CommandText = "INSERT INTO SetupInformation (AutoStartSMTP, ScanAttachments, DeleteBadAttachments, Version) VALUES (?, ?, ?, ?)"
        Me.OleDbInsertCommand7.Connection = Me.OleDbConnection1
        Me.OleDbInsertCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("AutoStartSMTP", System.Data.OleDb.OleDbType.Boolean, 0, "AutoStartSMTP"))
        Me.OleDbInsertCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("ScanAttachments", System.Data.OleDb.OleDbType.Boolean, 0, "ScanAttachments"))
        Me.OleDbInsertCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("DeleteBadAttachments", System.Data.OleDb.OleDbType.Boolean, 0, "DeleteBadAttachments"))
        Me.OleDbInsertCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("Version", System.Data.OleDb.OleDbType.Integer, 0, "Version"))
        '
        'OleDbUpdateCommand7
        '
        Me.OleDbUpdateCommand7.CommandText = "UPDATE SetupInformation SET AutoStartSMTP = ?, ScanAttachments = ?, DeleteBadAttachments = ?, Version = ? WHERE ID = ?"
        Me.OleDbUpdateCommand7.Connection = Me.OleDbConnection1
        Me.OleDbUpdateCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("AutoStartSMTP", System.Data.OleDb.OleDbType.Boolean, 0, "AutoStartSMTP"))
        Me.OleDbUpdateCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("ScanAttachments", System.Data.OleDb.OleDbType.Boolean, 0, "ScanAttachments"))
        Me.OleDbUpdateCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("DeleteBadAttachments", System.Data.OleDb.OleDbType.Boolean, 0, "DeleteBadAttachments"))
        Me.OleDbUpdateCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("Version", System.Data.OleDb.OleDbType.Integer, 0, "Version"))
        Me.OleDbUpdateCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))
        '
        'OleDbDeleteCommand7
        '
        Me.OleDbDeleteCommand7.CommandText = "DELETE FROM SetupInformation WHERE ID = ?"
        Me.OleDbDeleteCommand7.Connection = Me.OleDbConnection1
        Me.OleDbDeleteCommand7.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.Integer, 0, "ID"))

        '
        'MailMessage, MailMessage2, MailMessage3, SmtpClient, PopClient, DNSClient
        '
        'The ActiveX wrappers are used without a window, so they are not added to Controls.
        Me.MailMessage.Name = "MailMessage"
        Me.MailMessage2.Name = "MailMessage2"
        Me.MailMessage3.Name = "MailMessage3"
        Me.SmtpClient.Name = "SmtpClient"
        Me.PopClient.Name = "PopClient"
        Me.DNSClient.Name = "DNSClient"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.Images.Add(New System.Drawing.Bitmap(16, 16))
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenu = Me.ContextMenu1
        Me.NotifyIcon1.Icon = System.Drawing.Icon.FromHandle(New System.Drawing.Bitmap(16, 16).GetHicon())
        Me.NotifyIcon1.Text = "(BELVODEX)"
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem18, Me.MenuItem17, Me.MenuItem7, Me.MenuItem8, Me.MenuItem26, Me.mnu_processnowc, Me.MenuItem9, Me.MenuItem19, Me.MenuItem69, Me.MenuItem56, Me.MenuItem58, Me.MenuItem64, Me.MenuItem62, Me.MenuItem70, Me.MenuItem63, Me.MenuItem2})
        Me.MenuItem18.Enabled = False
        Me.MenuItem18.Text = "Show Console"
        Me.MenuItem17.Text = "-"
        Me.MenuItem7.Text = "Start"
        Me.MenuItem8.Enabled = False
        Me.MenuItem8.Text = "Stop"
        Me.MenuItem26.Text = "-"
        Me.mnu_processnowc.Text = "Process Now"
        Me.MenuItem9.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem4, Me.MenuItem5})
        Me.MenuItem9.Text = "Manual Mode"
        Me.MenuItem1.Text = "Retrieve Mail"
        Me.MenuItem4.Text = "Process Mail"
        Me.MenuItem5.Text = "Deliver Mail"
        Me.MenuItem19.Text = "-"
        Me.MenuItem69.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem16, Me.mnu_SMTPServer2, Me.mnu_webserver2})
        Me.MenuItem69.Text = "Servers"
        Me.MenuItem16.Text = "POP3 Server"
        Me.mnu_SMTPServer2.Text = "SMTP Server"
        Me.mnu_webserver2.Text = "Web Server"
        Me.MenuItem56.Text = "-"
        Me.MenuItem58.Text = "Setup ..."
        Me.MenuItem64.Text = "Hide Console"
        Me.MenuItem62.Text = "-"
        Me.MenuItem70.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem67, Me.MenuItem66})
        Me.MenuItem70.Text = "Help"
        Me.MenuItem67.Text = "Help Contents"
        Me.MenuItem66.Text = "About ..."
        Me.MenuItem63.Text = "-"
        Me.MenuItem2.Text = "Quit"
        '
        'maillistmenu
        '
        Me.maillistmenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Accept, Me.SingleAccept, Me.MenuItem11, Me.Delete, Me.SingleDelete, Me.MenuItem28, Me.mnu_whitelistdomain, Me.mnu_BlackListDomain, Me.MenuItem43, Me.mnu_previewemail, Me.MenuItem46, Me.MenuItem47})
        Me.Accept.Text = "Accept And White List Sender"
        Me.SingleAccept.Text = "Accept Email Only"
        Me.MenuItem11.Text = "-"
        Me.Delete.Text = "Delete And Black List Sender"
        Me.SingleDelete.Text = "Delete Email Only"
        Me.MenuItem28.Text = "-"
        Me.mnu_whitelistdomain.Text = "White List Sender's Domain"
        Me.mnu_BlackListDomain.Text = "Black List Sender's Domain"
        Me.MenuItem43.Text = "-"
        Me.mnu_previewemail.Text = "Preview Email"
        Me.MenuItem46.Text = "-"
        Me.MenuItem47.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_layoutsave, Me.mnu_layoutreset})
        Me.MenuItem47.Text = "Layout"
        Me.mnu_layoutsave.Text = "Save Layout"
        Me.mnu_layoutreset.Text = "Reset Layout"
        '
        'spamlistmenu
        '
        Me.spamlistmenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.WhiteListSender, Me.acceptemail, Me.MenuItem3, Me.mnu_slwhitelistdomain, Me.mnu_slblacklistdomain, Me.MenuItem12, Me.Clear, Me.clearall, Me.MenuItem44, Me.mnu_spreviewemail, Me.MenuItem48, Me.MenuItem49})
        Me.WhiteListSender.Text = "Accept And White List Sender"
        Me.acceptemail.Text = "Accept Email Only"
        Me.MenuItem3.Text = "-"
        Me.mnu_slwhitelistdomain.Text = "White List Sender's Domain"
        Me.mnu_slblacklistdomain.Text = "Black List Sender's Domain"
        Me.MenuItem12.Text = "-"
        Me.Clear.Text = "Delete Selected"
        Me.clearall.Text = "Delete All"
        Me.MenuItem44.Text = "-"
        Me.mnu_spreviewemail.Text = "Preview Email"
        Me.MenuItem48.Text = "-"
        Me.MenuItem49.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem50, Me.MenuItem51})
        Me.MenuItem49.Text = "Layout"
        Me.MenuItem50.Text = "Save Layout"
        Me.MenuItem51.Text = "Reset Layout"
        '
        'deliveredmenu
        '
        Me.deliveredmenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.dpreview, Me.MenuItem13, Me.mnu_deliveragain, Me.MenuItem6, Me.mnu_dclear, Me.mnu_dclearall, Me.MenuItem52, Me.MenuItem53})
        Me.dpreview.Text = "Preview Email"
        Me.MenuItem13.Text = "-"
        Me.mnu_deliveragain.Text = "Deliver Again"
        Me.MenuItem6.Text = "-"
        Me.mnu_dclear.Text = "Delete Selected"
        Me.mnu_dclearall.Text = "Delete All"
        Me.MenuItem52.Text = "-"
        Me.MenuItem53.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem54, Me.MenuItem55})
        Me.MenuItem53.Text = "Layout"
        Me.MenuItem54.Text = "Save Layout"
        Me.MenuItem55.Text = "Reset Layout"
        '
        'WhiteListMenu
        '
        Me.WhiteListMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_manualaddwhite, Me.WhiteListDelete, Me.whitelisttransfertoblack, Me.MenuItem35, Me.mnu_nodeliveryreceipt, Me.MenuItem36, Me.ImportWhiteList, Me.mnu_clearallwhitelistentries, Me.MenuItem41, Me.mnu_sort, Me.MenuItem14, Me.mnu_showwhiteliststats})
        Me.mnu_manualaddwhite.Text = "Add Entry ..."
        Me.WhiteListDelete.Text = "Delete Entry"
        Me.whitelisttransfertoblack.Text = "Move To Black List"
        Me.MenuItem35.Text = "-"
        Me.mnu_nodeliveryreceipt.Text = "No Delivery Receipt"
        Me.MenuItem36.Text = "-"
        Me.ImportWhiteList.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem25, Me.mnu_importfromsteven})
        Me.ImportWhiteList.Text = "Import"
        Me.MenuItem25.Text = "From Text File ..."
        Me.mnu_importfromsteven.Text = "From Exported List ..."
        Me.mnu_clearallwhitelistentries.Text = "Clear All Entries"
        Me.MenuItem41.Text = "-"
        Me.mnu_sort.Text = "Sort List"
        Me.MenuItem14.Text = "-"
        Me.mnu_showwhiteliststats.Text = "White List Statistics ..."
        '
        'blacklistmenu
        '
        Me.blacklistmenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_manualaddblacklist, Me.blacklistdelete, Me.blacklistmovetowhite, Me.MenuItem37, Me.MenuItem38, Me.mnu_clearallblacklist, Me.MenuItem40, Me.mnu_blacklistsort, Me.MenuItem15, Me.mnu_showblackliststats})
        Me.mnu_manualaddblacklist.Text = "Add Entry ..."
        Me.blacklistdelete.Text = "Delete Entry"
        Me.blacklistmovetowhite.Text = "Move To White List"
        Me.MenuItem37.Text = "-"
        Me.MenuItem38.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_importblack, Me.mnu_importblacksteven})
        Me.MenuItem38.Text = "Import"
        Me.mnu_importblack.Text = "From Text File ..."
        Me.mnu_importblacksteven.Text = "From Exported List ..."
        Me.mnu_clearallblacklist.Text = "Clear All Entries"
        Me.MenuItem40.Text = "-"
        Me.mnu_blacklistsort.Text = "Sort List"
        Me.MenuItem15.Text = "-"
        Me.mnu_showblackliststats.Text = "Black List Statistics ..."
        '
        'AccountsMenu
        '
        Me.AccountsMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.AccountAdd, Me.MenuItem24, Me.MenuItem29, Me.AccountEdit, Me.AccountDelete, Me.MenuItem45, Me.mnu_FilterViews})
        Me.AccountAdd.Text = "Add Account"
        Me.MenuItem24.Text = "Account Wizard ..."
        Me.MenuItem29.Text = "-"
        Me.AccountEdit.Text = "Edit Account ..."
        Me.AccountDelete.Text = "Delete Account"
        Me.MenuItem45.Text = "-"
        Me.mnu_FilterViews.Text = "Filter Views By This Account"
        '
        'ValidationQue
        '
        Me.ValidationQue.ContextMenu = Me.maillistmenu
        Me.ValidationQue.DataMember = "EmailStore"
        Me.ValidationQue.DataSource = Me.Ds_Process1
        Me.ValidationQue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ValidationQue.Name = "ValidationQue"
        Me.ValidationQue.TabIndex = 0
        '
        'SpamList
        '
        Me.SpamList.ContextMenu = Me.spamlistmenu
        Me.SpamList.DataMember = "EmailStore"
        Me.SpamList.DataSource = Me.Ds_Process1
        Me.SpamList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpamList.Name = "SpamList"
        Me.SpamList.TabIndex = 1
        '
        'DeliveredList
        '
        Me.DeliveredList.ContextMenu = Me.deliveredmenu
        Me.DeliveredList.DataMember = "EmailStore"
        Me.DeliveredList.DataSource = Me.Ds_Process1
        Me.DeliveredList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DeliveredList.Name = "DeliveredList"
        Me.DeliveredList.TabIndex = 2
        '
        'ListBox1
        '
        Me.ListBox1.ContextMenu = Me.WhiteListMenu
        Me.ListBox1.DataSource = Me.Ds_Process1.WhiteList
        Me.ListBox1.DisplayMember = "WhiteList"
        Me.ListBox1.ValueMember = "ID"
        Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox1.IntegralHeight = False
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.TabIndex = 3
        '
        'ListBox2
        '
        Me.ListBox2.ContextMenu = Me.blacklistmenu
        Me.ListBox2.DataSource = Me.Ds_Process1.BlackList
        Me.ListBox2.DisplayMember = "BlackList"
        Me.ListBox2.ValueMember = "ID"
        Me.ListBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox2.IntegralHeight = False
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.TabIndex = 4
        '
        'serverlist
        '
        Me.serverlist.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ServerID, Me.Description, Me.smtpserver, Me.popserver, Me.UserName})
        Me.serverlist.ContextMenu = Me.AccountsMenu
        Me.serverlist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.serverlist.FullRowSelect = True
        Me.serverlist.HideSelection = False
        Me.serverlist.MultiSelect = False
        Me.serverlist.Name = "serverlist"
        Me.serverlist.TabIndex = 5
        Me.serverlist.View = System.Windows.Forms.View.Details
        Me.ServerID.Text = "ID"
        Me.ServerID.Width = 40
        Me.Description.Text = "Description"
        Me.Description.Width = 200
        Me.smtpserver.Text = "SMTP Server"
        Me.smtpserver.Width = 160
        Me.popserver.Text = "POP Server"
        Me.popserver.Width = 160
        Me.UserName.Text = "User Name"
        Me.UserName.Width = 140
        '
        'UltraDockManager1
        '
        Me.UltraDockManager1.HostControl = Me
        '
        'WindowDockingArea1
        '
        'Pane 0 is the validation queue (Main_Load activates it), 1 the spam list, 2 the delivered list.
        DockAreaPane1.Panes.Add(New Infragistics.Win.UltraWinDock.DockableControlPane("validationqueue", "Validation Queue", Me.ValidationQue))
        DockAreaPane1.Panes.Add(New Infragistics.Win.UltraWinDock.DockableControlPane("spamlist", "Spam List", Me.SpamList))
        DockAreaPane1.Panes.Add(New Infragistics.Win.UltraWinDock.DockableControlPane("deliveredlist", "Delivered List", Me.DeliveredList))
        Me.WindowDockingArea1.Pane = DockAreaPane1
        Me.WindowDockingArea1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WindowDockingArea1.Name = "WindowDockingArea1"
        Me.WindowDockingArea1.TabIndex = 6
        '
        'WindowDockingArea3
        '
        DockAreaPane2.Panes.Add(New Infragistics.Win.UltraWinDock.DockableControlPane("accountlist", "Accounts", Me.serverlist))
        Me.WindowDockingArea3.Pane = DockAreaPane2
        Me.WindowDockingArea3.Dock = System.Windows.Forms.DockStyle.Top
        Me.WindowDockingArea3.Name = "WindowDockingArea3"
        Me.WindowDockingArea3.Size = New System.Drawing.Size(800, 130)
        Me.WindowDockingArea3.TabIndex = 7
        '
        'WindowDockingArea4
        '
        DockAreaPane3.Panes.Add(New Infragistics.Win.UltraWinDock.DockableControlPane("whitelist", "White List", Me.ListBox1))
        DockAreaPane3.Panes.Add(New Infragistics.Win.UltraWinDock.DockableControlPane("blacklist", "Black List", Me.ListBox2))
        Me.WindowDockingArea4.Pane = DockAreaPane3
        Me.WindowDockingArea4.Dock = System.Windows.Forms.DockStyle.Right
        Me.WindowDockingArea4.Name = "WindowDockingArea4"
        Me.WindowDockingArea4.Size = New System.Drawing.Size(240, 350)
        Me.WindowDockingArea4.TabIndex = 8
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.ImageListSmall = Me.ImageList1
        PopupMenuTool1.SharedProps.Caption = "File"
        PopupMenuTool2.SharedProps.Caption = "Logs"
        PopupMenuTool3.SharedProps.Caption = "Help"
        PopupMenuTool4.SharedProps.Caption = "Manual Mode"
        ButtonTool1.SharedProps.Caption = "Start"
        ButtonTool2.SharedProps.Caption = "Stop"
        ButtonTool3.SharedProps.Caption = "Process Now"
        ButtonTool4.SharedProps.Caption = "Retrieve Mail"
        ButtonTool5.SharedProps.Caption = "Process Mail"
        ButtonTool6.SharedProps.Caption = "Deliver Mail"
        ButtonTool7.SharedProps.Caption = "POP3 Server"
        ButtonTool7.SharedProps.AppearancesSmall.Appearance.Image = -1
        ButtonTool8.SharedProps.Caption = "SMTP Server"
        ButtonTool8.SharedProps.AppearancesSmall.Appearance.Image = -1
        ButtonTool9.SharedProps.Caption = "Web Server"
        ButtonTool9.SharedProps.AppearancesSmall.Appearance.Image = -1
        ButtonTool10.SharedProps.Caption = "Setup ..."
        ButtonTool11.SharedProps.Caption = "Add Account ..."
        ButtonTool12.SharedProps.Caption = "Console Password ..."
        ButtonTool13.SharedProps.Caption = "Configuration Summary"
        ButtonTool14.SharedProps.Caption = "Hide Console"
        ButtonTool15.SharedProps.Caption = "Quit"
        ButtonTool16.SharedProps.Caption = "View Log"
        ButtonTool17.SharedProps.Caption = "View SMTP Log"
        ButtonTool18.SharedProps.Caption = "View Error Log"
        ButtonTool19.SharedProps.Caption = "Clear Log"
        ButtonTool20.SharedProps.Caption = "Clear SMTP Log"
        ButtonTool21.SharedProps.Caption = "Clear Error Log"
        ButtonTool22.SharedProps.Caption = "Clear All Logs"
        ButtonTool23.SharedProps.Caption = "Help Contents"
        ButtonTool24.SharedProps.Caption = "Forum"
        ButtonTool25.SharedProps.Caption = "Check For Updates"
        ButtonTool26.SharedProps.Caption = "Register ..."
        ButtonTool27.SharedProps.Caption = "About ..."
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool2, PopupMenuTool3, PopupMenuTool4, ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14, ButtonTool15, ButtonTool16, ButtonTool17, ButtonTool18, ButtonTool19, ButtonTool20, ButtonTool21, ButtonTool22, ButtonTool23, ButtonTool24, ButtonTool25, ButtonTool26, ButtonTool27})
        PopupMenuTool1.Tools.AddTool("mnu_setup")
        PopupMenuTool1.Tools.AddTool("mnu_AddAccount")
        PopupMenuTool1.Tools.AddTool("mnu_adminpassword")
        PopupMenuTool1.Tools.AddTool("mnu_showconfiguration")
        PopupMenuTool1.Tools.AddTool("mnu_hide")
        PopupMenuTool1.Tools.AddTool("mnu_quit")
        PopupMenuTool2.Tools.AddTool("mnu_genlog")
        PopupMenuTool2.Tools.AddTool("mnu_smtplog")
        PopupMenuTool2.Tools.AddTool("mnu_log")
        PopupMenuTool2.Tools.AddTool("clearlog")
        PopupMenuTool2.Tools.AddTool("mnu_clearsmtplog")
        PopupMenuTool2.Tools.AddTool("mnu_clearerrorlog")
        PopupMenuTool2.Tools.AddTool("mnu_clearalllogs")
        PopupMenuTool3.Tools.AddTool("help")
        PopupMenuTool3.Tools.AddTool("forum")
        PopupMenuTool3.Tools.AddTool("mnu_checkforupdates")
        PopupMenuTool3.Tools.AddTool("mnu_register")
        PopupMenuTool3.Tools.AddTool("about")
        PopupMenuTool4.Tools.AddTool("mnu_retrievemail")
        PopupMenuTool4.Tools.AddTool("mnu_processmail")
        PopupMenuTool4.Tools.AddTool("mnu_delivermail")
        UltraToolbar1 = Me.UltraToolbarsManager1.Toolbars.AddToolbar("MainMenu")
        UltraToolbar1.Text = "Main Menu"
        UltraToolbar1.Tools.AddTools(New String() {"mnu_file", "mnu_logs", "mnu_helpmenu"})
        UltraToolbar2 = Me.UltraToolbarsManager1.Toolbars.AddToolbar("Commands")
        UltraToolbar2.Text = "Commands"
        UltraToolbar2.Tools.AddTools(New String() {"mnu_start", "mnu_stop", "mnu_processnow", "mnu_manualmode", "mnu_popserver", "mnu_smtpserver", "mnu_webserver"})
        '
        '_Main_Toolbars_Dock_Area_Top
        '
        Me._Main_Toolbars_Dock_Area_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me._Main_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._Main_Toolbars_Dock_Area_Top.Name = "_Main_Toolbars_Dock_Area_Top"
        Me._Main_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'statusbar
        '
        Me.statusbar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.statusbar.Name = "statusbar"
        Me.statusbar.Panels.Add("status")
        Me.statusbar.Size = New System.Drawing.Size(800, 23)
        Me.statusbar.TabIndex = 9
        '
        'Main
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(800, 560)
        Me.Controls.Add(Me.WindowDockingArea1)
        Me.Controls.Add(Me.WindowDockingArea4)
        Me.Controls.Add(Me.WindowDockingArea3)
        Me.Controls.Add(Me.statusbar)
        Me.Controls.Add(Me._Main_Toolbars_Dock_Area_Top)
        Me.Name = "Main"
        Me.Text = "(BELVODEX) Central Control Console"
        Me.ResumeLayout(False)

    End Sub

End Class
