Option Strict Off
Option Explicit On 

Imports System
Imports System.ComponentModel
Imports System.Data

<Serializable(), _
 System.Diagnostics.DebuggerStepThrough(), _
 ToolboxItem(True), _
 DesignerCategory("code")> _
Public Class ds_Process
	Inherits DataSet

#Region "DataSet Members"


#Region "Public Constructors"

	Public Sub New()
		MyBase.New()

		InitClass()

		AddHandler Tables.CollectionChanged, AddressOf SchemaChanged
	End Sub		'New

#End Region


#Region "Public Properties"

	<Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property MailServers() As ds_Process.MailServersDataTable
		Get
			Return tableMailServers
		End Get
	End Property		'MailServers

	<Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property EmailStore() As ds_Process.EmailStoreDataTable
		Get
			Return tableEmailStore
		End Get
	End Property		'EmailStore

	<Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property WhiteList() As ds_Process.WhiteListDataTable
		Get
			Return tableWhiteList
		End Get
	End Property		'WhiteList

	<Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property BlackList() As ds_Process.BlackListDataTable
		Get
			Return tableBlackList
		End Get
	End Property		'BlackList

	<Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property LocalDomains() As ds_Process.LocalDomainsDataTable
		Get
			Return tableLocalDomains
		End Get
	End Property		'LocalDomains

	<Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property Attachments() As ds_Process.AttachmentsDataTable
		Get
			Return tableAttachments
		End Get
	End Property		'Attachments

	<Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property SetupInformation() As ds_Process.SetupInformationDataTable
		Get
			Return tableSetupInformation
		End Get
	End Property		'SetupInformation

#End Region


#Region "Overridden Methods"

	Public Overrides Function Clone() As DataSet

		Dim cln As ds_Process = CType(MyBase.Clone, ds_Process)

		' The clone has its own table objects, so the cached fields are re-read from it.
		cln.InitVars()

		Return cln

	End Function		'Clone

#End Region


	Friend Sub InitVars()
		tableMailServers = CType(Tables("MailServers"), ds_Process.MailServersDataTable)
		tableEmailStore = CType(Tables("EmailStore"), ds_Process.EmailStoreDataTable)
		tableWhiteList = CType(Tables("WhiteList"), ds_Process.WhiteListDataTable)
		tableBlackList = CType(Tables("BlackList"), ds_Process.BlackListDataTable)
		tableLocalDomains = CType(Tables("LocalDomains"), ds_Process.LocalDomainsDataTable)
		tableAttachments = CType(Tables("Attachments"), ds_Process.AttachmentsDataTable)
		tableSetupInformation = CType(Tables("SetupInformation"), ds_Process.SetupInformationDataTable)
	End Sub		'InitVars

	Private Sub InitClass()
		DataSetName = "ds_Process"
		Prefix = ""
		Me.Namespace = "http://www.tempuri.org/ds_Process.xsd"
		' Locale and the case-insensitive setting govern string comparison in this DataSet,
		' including the unique check and Select filters.
		Locale = New System.Globalization.CultureInfo("en-AU")
		CaseSensitive = False
		EnforceConstraints = True

		tableMailServers = New ds_Process.MailServersDataTable()
		Tables.Add(tableMailServers)
		tableEmailStore = New ds_Process.EmailStoreDataTable()
		Tables.Add(tableEmailStore)
		tableWhiteList = New ds_Process.WhiteListDataTable()
		Tables.Add(tableWhiteList)
		tableBlackList = New ds_Process.BlackListDataTable()
		Tables.Add(tableBlackList)
		tableLocalDomains = New ds_Process.LocalDomainsDataTable()
		Tables.Add(tableLocalDomains)
		tableAttachments = New ds_Process.AttachmentsDataTable()
		Tables.Add(tableAttachments)
		tableSetupInformation = New ds_Process.SetupInformationDataTable()
		Tables.Add(tableSetupInformation)
	End Sub		'InitClass

	Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
		' Only removals rebind; after a table is removed, its property returns Nothing.
		If e.Action = System.ComponentModel.CollectionChangeAction.Remove Then
			InitVars()
		End If
	End Sub		'SchemaChanged

#End Region


	Private tableMailServers As ds_Process.MailServersDataTable
	Private tableEmailStore As ds_Process.EmailStoreDataTable
	Private tableWhiteList As ds_Process.WhiteListDataTable
	Private tableBlackList As ds_Process.BlackListDataTable
	Private tableLocalDomains As ds_Process.LocalDomainsDataTable
	Private tableAttachments As ds_Process.AttachmentsDataTable
	Private tableSetupInformation As ds_Process.SetupInformationDataTable


	' The table classes serve ds_setup as well. Yes/No (Boolean) columns default to False, as Jet
	' stores them (never Null), so new rows match what the database holds.
	'''<summary>
	'''Represents the strongly named DataTable class.
	'''</summary>
	<DebuggerStepThrough()> _
	Public Class MailServersDataTable
		Inherits DataTable

		Friend Sub New()
			MyBase.New("MailServers")
			InitClass()
		End Sub		'New

		Private Sub InitClass()
			Dim columnID As New DataColumn("ID", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
			Columns.Add(columnID)
			Columns.Add(New DataColumn("Description", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("PopMailServer", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("PopPortNumber", GetType(System.Int32), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("UserName", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("Password", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("SMTPMailServer", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("SMTPPortNumber", GetType(System.Int32), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("SMTPDeliveryServer", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("SMTPDeliveryPortNumber", GetType(System.Int32), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("SMTPAuth", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("SMTPUserName", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("SMTPPassword", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("FromEmail", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("FromName", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("CheckInterval", GetType(System.Int32), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("LastChecked", GetType(System.DateTime), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("EmailsRetrieved", GetType(System.Int32), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("EmailsSent", GetType(System.Int32), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("EmailsSpam", GetType(System.Int32), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("EmailsDeleted", GetType(System.Int32), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("EmailsKBReceived", GetType(System.Double), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("EmailsKBSent", GetType(System.Double), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("AccountValidTo", GetType(System.DateTime), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("Expires", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("DeliverViaSMTP", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("DeliverViaPOP", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("DoNotCheck", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("httpmail", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("smtphttpmail", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("SMTPServerOnlyAccount", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("SMTPRouter", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("UseOutgoingSMTPSettings", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Constraints.Add(New UniqueConstraint("Constraint1", New DataColumn() {columnID}, True))
			' New rows count on from the highest ID filled, as the database's key does.
			columnID.AutoIncrement = True
			columnID.AutoIncrementSeed = 1
			columnID.AllowDBNull = False
			columnID.Unique = True
		End Sub		'InitClass

	End Class		'MailServersDataTable


	'''<summary>
	'''Represents the strongly named DataTable class.
	'''</summary>
	<DebuggerStepThrough()> _
	Public Class EmailStoreDataTable
		Inherits DataTable

		Friend Sub New()
			MyBase.New("EmailStore")
			InitClass()
		End Sub		'New

		<Browsable(False)> _
		Public ReadOnly Property Count() As Integer
			Get
				Return Rows.Count
			End Get
		End Property		'Count

		''' <summary>
		''' Looked up by name, so it also holds in the copies that Clone and GetChanges make.
		''' </summary>
		Friend ReadOnly Property IDColumn() As DataColumn
			Get
				Return Columns("ID")
			End Get
		End Property		'IDColumn

		Private Sub InitClass()
			Dim columnID As New DataColumn("ID", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
			Columns.Add(columnID)
			Columns.Add(New DataColumn("EmailSubject", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("EmailEmail", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("EmailFrom", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("EmailTo", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("FromAccount", GetType(System.Int32), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("EmailDateReceived", GetType(System.DateTime), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("Pending", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("WaitingReply", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("Delivered", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("OkToDeliver", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("DetectedAsSpam", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("PriorityDelivery", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("EmailSize", GetType(System.Int32), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("EmailName", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("EmailStamp", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("DeliveredWhen", GetType(System.DateTime), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("ErrorCode", GetType(System.Int32), Nothing, System.Data.MappingType.Element))
			Constraints.Add(New UniqueConstraint("Constraint1", New DataColumn() {columnID}, True))
			' Rows get their ID here (Main sets the seed after each fill); the insert writes it.
			columnID.AutoIncrement = True
			columnID.AutoIncrementSeed = 1
			columnID.AllowDBNull = False
			columnID.Unique = True
		End Sub		'InitClass

	End Class		'EmailStoreDataTable


	'''<summary>
	'''Represents the strongly named DataTable class.
	'''</summary>
	<DebuggerStepThrough()> _
	Public Class WhiteListDataTable
		Inherits DataTable

		Friend Sub New()
			MyBase.New("WhiteList")
			InitClass()
		End Sub		'New

		Private Sub InitClass()
			Dim columnID As New DataColumn("ID", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
			Columns.Add(columnID)
			Columns.Add(New DataColumn("WhiteList", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("DeliveryReceipt", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("Hits", GetType(System.Int32), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("LastHit", GetType(System.DateTime), Nothing, System.Data.MappingType.Element))
			Constraints.Add(New UniqueConstraint("Constraint1", New DataColumn() {columnID}, True))
			' New rows count on from the highest ID filled, as the database's key does.
			columnID.AutoIncrement = True
			columnID.AutoIncrementSeed = 1
			columnID.AllowDBNull = False
			columnID.Unique = True
		End Sub		'InitClass

	End Class		'WhiteListDataTable


	'''<summary>
	'''Represents the strongly named DataTable class.
	'''</summary>
	<DebuggerStepThrough()> _
	Public Class BlackListDataTable
		Inherits DataTable

		Friend Sub New()
			MyBase.New("BlackList")
			InitClass()
		End Sub		'New

		Private Sub InitClass()
			Dim columnID As New DataColumn("ID", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
			Columns.Add(columnID)
			Columns.Add(New DataColumn("BlackList", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("Hits", GetType(System.Int32), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("LastHit", GetType(System.DateTime), Nothing, System.Data.MappingType.Element))
			Constraints.Add(New UniqueConstraint("Constraint1", New DataColumn() {columnID}, True))
			' New rows count on from the highest ID filled, as the database's key does.
			columnID.AutoIncrement = True
			columnID.AutoIncrementSeed = 1
			columnID.AllowDBNull = False
			columnID.Unique = True
		End Sub		'InitClass

	End Class		'BlackListDataTable


	'''<summary>
	'''Represents the strongly named DataTable class.
	'''</summary>
	<DebuggerStepThrough()> _
	Public Class LocalDomainsDataTable
		Inherits DataTable

		Friend Sub New()
			MyBase.New("LocalDomains")
			InitClass()
		End Sub		'New

		Private Sub InitClass()
			Dim columnID As New DataColumn("ID", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
			Columns.Add(columnID)
			Columns.Add(New DataColumn("LocalDomains", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("UserName", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("UserPassword", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("ForwardMail", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("ForwardTo", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("PrefixSubject", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("KeepLocalCopy", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("MaximumEmailSize", GetType(System.Int32), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("FromName", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("FromEmail", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("attachmentpath", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Columns.Add(New DataColumn("saveattachment", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Constraints.Add(New UniqueConstraint("Constraint1", New DataColumn() {columnID}, True))
			' New rows count on from the highest ID filled, as the database's key does.
			columnID.AutoIncrement = True
			columnID.AutoIncrementSeed = 1
			columnID.AllowDBNull = False
			columnID.Unique = True
		End Sub		'InitClass

	End Class		'LocalDomainsDataTable


	'''<summary>
	'''Represents the strongly named DataTable class.
	'''</summary>
	<DebuggerStepThrough()> _
	Public Class AttachmentsDataTable
		Inherits DataTable

		Friend Sub New()
			MyBase.New("Attachments")
			InitClass()
		End Sub		'New

		Private Sub InitClass()
			Dim columnID As New DataColumn("ID", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
			Columns.Add(columnID)
			Columns.Add(New DataColumn("AttachmentExt", GetType(System.String), Nothing, System.Data.MappingType.Element))
			Constraints.Add(New UniqueConstraint("Constraint1", New DataColumn() {columnID}, True))
			' New rows count on from the highest ID filled, as the database's key does.
			columnID.AutoIncrement = True
			columnID.AutoIncrementSeed = 1
			columnID.AllowDBNull = False
			columnID.Unique = True
		End Sub		'InitClass

	End Class		'AttachmentsDataTable


	'''<summary>
	'''Represents the strongly named DataTable class.
	'''</summary>
	<DebuggerStepThrough()> _
	Public Class SetupInformationDataTable
		Inherits DataTable

		Friend Sub New()
			MyBase.New("SetupInformation")
			InitClass()
		End Sub		'New

		Private Sub InitClass()
			Dim columnID As New DataColumn("ID", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
			Columns.Add(columnID)
			Columns.Add(New DataColumn("AutoStartSMTP", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("ScanAttachments", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("DeleteBadAttachments", GetType(System.Boolean), Nothing, System.Data.MappingType.Element) With {.DefaultValue = False})
			Columns.Add(New DataColumn("Version", GetType(System.Int32), Nothing, System.Data.MappingType.Element))
			Constraints.Add(New UniqueConstraint("Constraint1", New DataColumn() {columnID}, True))
			' New rows count on from the highest ID filled, as the database's key does.
			columnID.AutoIncrement = True
			columnID.AutoIncrementSeed = 1
			columnID.AllowDBNull = False
			columnID.Unique = True
		End Sub		'InitClass

	End Class		'SetupInformationDataTable

End Class		'ds_Process
