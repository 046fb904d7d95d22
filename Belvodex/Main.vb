' Declares the fields of a Windows Forms form. The fields are event-bound grid, list, menu and
' docking controls, ActiveX POP, SMTP, DNS and mail-message controls, and OleDb adapters, commands
' and connections with a typed dataset. They also include a block of public settings fields that
' other code reads and writes directly. Every control and component field is Friend WithEvents, so
' any Handles clause in the partial class can bind to its events, and assigning a new object to
' the field moves those handlers to it. None of the fields is initialised here, so each starts at
' its type's default value.
Imports AxMailMessageCtrl
Imports AxPopClientCtrl
Imports Infragistics.Win.UltraWinTree
Imports System.Security.Cryptography
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinEditors
Imports System.Web.Mail
Imports System.Data.OleDb
Imports System.Resources
Imports System.Xml
Imports System.Security.AccessControl
Partial Public Class Main
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' A Dim at class level is Private, so this Long is visible only inside Main, and it starts at
    ''' 0 until code assigns it.
    ''' </summary>
    Dim emailid As Long
    ''' <summary>
    ''' This and the other Ax-prefixed fields are ActiveX interop wrappers, and their events reach
    ''' the form only through WithEvents binding.
    ''' </summary>
    Friend WithEvents DNSClient As AxDnsClientCtrl.AxDnsClient
    ''' <summary>
    ''' Infragistics UltraGrid: its rows come from whatever data source is bound to it, and no
    ''' binding is declared in this file.
    ''' </summary>
    Friend WithEvents DeliveredList As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents popserver As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem44 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_spreviewemail As System.Windows.Forms.MenuItem
    Friend WithEvents SpamList As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents MenuItem43 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_previewemail As System.Windows.Forms.MenuItem
    Friend WithEvents ValidationQue As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents mnu_clearallwhitelistentries As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem41 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem36 As System.Windows.Forms.MenuItem
    Friend WithEvents UserName As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem40 As System.Windows.Forms.MenuItem
    Friend WithEvents smtpserver As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnu_clearallblacklist As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem38 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem37 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_showblackliststats As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' An OleDbDataAdapter runs its SelectCommand on Fill. On Update it runs its InsertCommand,
    ''' UpdateCommand or DeleteCommand for added, modified or deleted rows, so a missing command
    ''' makes Update throw only for that kind of change.
    ''' </summary>
    Friend WithEvents OleDbDeleteCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents da_SetupInformation As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents MenuItem35 As System.Windows.Forms.MenuItem
    Friend WithEvents OleDbInsertCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents mnu_nodeliveryreceipt As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_manualaddblacklist As System.Windows.Forms.MenuItem
    Friend WithEvents OleDbDeleteCommand2 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' This typed DataSet is the usual target for the adapters' Fill and source for their Update
    ''' calls. Its tables and columns are set by the ds_Process schema.
    ''' </summary>
    Friend WithEvents Ds_Process1 As Belvodex.ds_Process
    Friend WithEvents OleDbDeleteCommand7 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand7 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand7 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand7 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand5 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' This per-instance connection is separate from the Shared oledbconnection below, and opening
    ''' or closing one has no effect on the other.
    ''' </summary>
    Friend WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    Friend WithEvents da_MailServers As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbUpdateCommand5 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Each ListView column exists as its own ColumnHeader field (popserver, UserName, smtpserver,
    ''' Description, ServerID), so code can refer to a column without looking it up by index.
    ''' </summary>
    Friend WithEvents serverlist As System.Windows.Forms.ListView
    Friend WithEvents Description As System.Windows.Forms.ColumnHeader
    Friend WithEvents ServerID As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' A ContextMenu appears only when assigned to a control's ContextMenu property or shown
    ''' explicitly, and its MenuItem Click events arrive through WithEvents.
    ''' </summary>
    Friend WithEvents maillistmenu As System.Windows.Forms.ContextMenu
    Friend WithEvents OleDbInsertCommand5 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand5 As System.Data.OleDb.OleDbCommand
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents Accept As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_SMTPServer2 As System.Windows.Forms.MenuItem
    Friend WithEvents Delete As System.Windows.Forms.MenuItem
    Friend WithEvents SingleAccept As System.Windows.Forms.MenuItem
    Friend WithEvents SingleDelete As System.Windows.Forms.MenuItem
    Friend WithEvents blacklistmenu As System.Windows.Forms.ContextMenu
    Friend WithEvents blacklistdelete As System.Windows.Forms.MenuItem
    Friend WithEvents WindowDockingArea6 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents blacklistmovetowhite As System.Windows.Forms.MenuItem
    Friend WithEvents WhiteListMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents WhiteListDelete As System.Windows.Forms.MenuItem
    Friend WithEvents SmtpClient As AxSmtpClientCtrl.AxSmtpClient
    Friend WithEvents whitelisttransfertoblack As System.Windows.Forms.MenuItem
    Friend WithEvents AccountsMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents AccountAdd As System.Windows.Forms.MenuItem
    Friend WithEvents PopClient As AxPopClientCtrl.AxPopClient
    Friend WithEvents AccountEdit As System.Windows.Forms.MenuItem
    Friend WithEvents AccountDelete As System.Windows.Forms.MenuItem
    Friend WithEvents da_emailstore As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents MailMessage2 As AxMailMessageCtrl.AxMailMessage
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch these controls
    ''' directly. A long-running handler blocks the form until it returns.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' A NotifyIcon stays in the notification area until it is hidden or disposed, and its context
    ''' menu is separate from the form's.
    ''' </summary>
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MailMessage As AxMailMessageCtrl.AxMailMessage
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents DockableWindow3 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents DockableWindow5 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents da_localdomains As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents WindowDockingArea5 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents da_attachments As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents mnu_manualaddwhite As System.Windows.Forms.MenuItem
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents DockableWindow4 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents ImportWhiteList As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' OpenFileDialog.ShowDialog returns DialogResult.OK only when the user picks a file, and
    ''' FileName is valid only in that case.
    ''' </summary>
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents _MainAutoHideControl As Infragistics.Win.UltraWinDock.AutoHideControl
    Friend WithEvents mnu_BlackListDomain As System.Windows.Forms.MenuItem
    Friend WithEvents DockableWindow2 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents mnu_processnowc As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents DockableWindow1 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents WindowDockingArea1 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents spamlistmenu As System.Windows.Forms.ContextMenu
    Friend WithEvents mnu_whitelistdomain As System.Windows.Forms.MenuItem
    Friend WithEvents Clear As System.Windows.Forms.MenuItem
    Friend WithEvents clearall As System.Windows.Forms.MenuItem
    Friend WithEvents WhiteListSender As System.Windows.Forms.MenuItem
    Friend WithEvents acceptemail As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_importblacksteven As System.Windows.Forms.MenuItem
    Friend WithEvents deliveredmenu As System.Windows.Forms.ContextMenu
    Friend WithEvents mnu_importblack As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_dclear As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_importfromsteven As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The UltraDockManager manages the DockableWindow, WindowDockingArea, AutoHideControl and
    ''' UnpinnedTabArea fields, which hold the docked and auto-hidden panes on each edge of the
    ''' form.
    ''' </summary>
    Friend WithEvents UltraDockManager1 As Infragistics.Win.UltraWinDock.UltraDockManager
    Friend WithEvents da_BlackList As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents mnu_dclearall As System.Windows.Forms.MenuItem
    Friend WithEvents WindowDockingArea4 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents da_WhiteList As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents WindowDockingArea3 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents _MainUnpinnedTabAreaLeft As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _MainUnpinnedTabAreaTop As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _MainUnpinnedTabAreaBottom As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents statusbar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents _MainUnpinnedTabAreaRight As Infragistics.Win.UltraWinDock.UnpinnedTabArea

    ''' <summary>
    ''' An IContainer groups components so they can be disposed together, and it stays Nothing until
    ''' something creates it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Shared, so a single connection value is held for all Main instances and lives beyond any one
    ''' form. VB names are case-insensitive, so inside Main the bare name OleDbConnection resolves
    ''' to this field, and the type has to be written fully qualified.
    ''' </summary>
    Private Shared oledbconnection As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' These settings are plain Public fields rather than properties, so any code holding a Main
    ''' reference can change them with no validation or change notification.
    ''' </summary>
    Public account As Long
    Public uniqueid As String
    Public uniqueid2 As String
    ''' <summary>
    ''' Long fields start at 0 until assigned, so a caller cannot tell an unset value from a
    ''' deliberate 0.
    ''' </summary>
    Public idnew As Long
    ''' <summary>
    ''' Boolean flags start False, so each behaviour switched by one of these fields is off until
    ''' code sets it True.
    ''' </summary>
    Public deliveryreceipt As Boolean
    Public nosmtplog As Boolean
    Public nolog As Boolean
    ''' <summary>
    ''' deliverylistclear, spamlistclear, validatequedelay and blacklistdays are Long, a 64-bit
    ''' type, so values up to 9,223,372,036,854,775,807 fit without overflow.
    ''' </summary>
    Public deliverylistclear As Long
    Public spamlistclear As Long
    Public validatequedelay As Long
    Public blacklistdays As Long
    Public logerrors As Boolean
    ''' <summary>
    ''' String fields start as Nothing rather than an empty string, so code that reads pingserver,
    ''' accfilter, keyword or the uniqueid fields before assigning them gets a null reference.
    ''' </summary>
    Public pingserver As String
    Public connectiontest As Boolean
    Public accfilter As String
    Public newversion9 As Boolean
    Public noprocess As Boolean
    Public encodepasswords As Boolean
    Public rprocessnowstatus As Boolean
    Public updatenow As Boolean
    Public inprocess As Boolean
    Public keyword As String
End Class
