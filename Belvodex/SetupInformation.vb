' A settings window, built as a partial Windows Forms form, whose fields hold its text boxes,
' check boxes, numeric spinners, list box, combo box, menus, an OLE DB connection, and three OLE
' DB data adapters with their select, insert, update and delete commands. The constructor runs the
' base form setup and then InitializeComponent, so every field is assigned before the form is
' used. Dispose releases the components container and then the base form.
Imports System

Partial Public Class SetupInformation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets procedures in this class bind to these controls' events through Handles
    ''' clauses, and Friend opens the fields to code in the same assembly.
    ''' </summary>
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents txt_webport As System.Windows.Forms.TextBox
    Friend WithEvents webaddress As System.Windows.Forms.ComboBox
    Friend WithEvents chk_autostartweb As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents mnu_reset As System.Windows.Forms.MenuItem
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents emaildomainextended As System.Windows.Forms.MenuItem
    Friend WithEvents txt_whitelistkey As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents chk_connectiontest As System.Windows.Forms.CheckBox
    Friend WithEvents txt_pingserver As System.Windows.Forms.TextBox
    Friend WithEvents logerrors As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Each data adapter here is paired with numbered OleDb command fields, which are declared only
    ''' as fields in this class.
    ''' </summary>
    Friend WithEvents da_setup As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents txt_blacklistclear As System.Windows.Forms.NumericUpDown
    Friend WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents da_attachments As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents txt_deliveredlist As System.Windows.Forms.NumericUpDown
    Friend WithEvents da_localdomains As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents txt_spamlist As System.Windows.Forms.NumericUpDown
    Friend WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents OleDbInsertCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents OleDbDeleteCommand3 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand3 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand3 As System.Data.OleDb.OleDbCommand
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents OleDbSelectCommand3 As System.Data.OleDb.OleDbCommand
    Friend WithEvents autostartpop As System.Windows.Forms.CheckBox
    Friend WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    Friend WithEvents mnu_attachmentadd As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_attachments As System.Windows.Forms.ContextMenu
    Friend WithEvents mnu_domaindelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_domainadd As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_localdomain As System.Windows.Forms.ContextMenu
    Friend WithEvents domainlist As System.Windows.Forms.ListBox
    Friend WithEvents deleteattachments As System.Windows.Forms.CheckBox
    Friend WithEvents scanattachments As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Holds the components that Dispose releases, and stays Nothing if none were ever added.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' MyBase.New must run before InitializeComponent so the Form exists when controls are created
    ''' and attached to it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Required by the Windows Form Designer
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only when disposing is True; the Nothing check prevents a
        ' NullReferenceException when no components were created.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs on every path, including when disposing is False.
        MyBase.Dispose(disposing)
    End Sub

#End Region

    ''' <summary>
    ''' As an Int32 field it starts at 0, and no code in this class assigns it.
    ''' </summary>
    Public idnew As Int32

End Class
