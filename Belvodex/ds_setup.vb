Option Strict Off
Option Explicit On 

Imports System
Imports System.ComponentModel
Imports System.Data

<Serializable(), _
 System.Diagnostics.DebuggerStepThrough(), _
 ToolboxItem(True), _
 DesignerCategory("code")> _
Public Class ds_setup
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
	Public ReadOnly Property SetupInformation() As ds_Process.SetupInformationDataTable
		Get
			Return tableSetupInformation
		End Get
	End Property		'SetupInformation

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
	Public ReadOnly Property MailServers() As ds_Process.MailServersDataTable
		Get
			Return tableMailServers
		End Get
	End Property		'MailServers

#End Region


#Region "Overridden Methods"

	Public Overrides Function Clone() As DataSet

		Dim cln As ds_setup = CType(MyBase.Clone, ds_setup)

		' The clone has its own table objects, so the cached fields are re-read from it.
		cln.InitVars()

		Return cln

	End Function		'Clone

#End Region


	Friend Sub InitVars()
		tableSetupInformation = CType(Tables("SetupInformation"), ds_Process.SetupInformationDataTable)
		tableLocalDomains = CType(Tables("LocalDomains"), ds_Process.LocalDomainsDataTable)
		tableAttachments = CType(Tables("Attachments"), ds_Process.AttachmentsDataTable)
		tableMailServers = CType(Tables("MailServers"), ds_Process.MailServersDataTable)
	End Sub		'InitVars

	Private Sub InitClass()
		DataSetName = "ds_setup"
		Prefix = ""
		Me.Namespace = "http://www.tempuri.org/ds_setup.xsd"
		' Locale and the case-insensitive setting govern string comparison in this DataSet,
		' including the unique check and Select filters.
		Locale = New System.Globalization.CultureInfo("en-AU")
		CaseSensitive = False
		EnforceConstraints = True

		tableSetupInformation = New ds_Process.SetupInformationDataTable()
		Tables.Add(tableSetupInformation)
		tableLocalDomains = New ds_Process.LocalDomainsDataTable()
		Tables.Add(tableLocalDomains)
		tableAttachments = New ds_Process.AttachmentsDataTable()
		Tables.Add(tableAttachments)
		tableMailServers = New ds_Process.MailServersDataTable()
		Tables.Add(tableMailServers)
	End Sub		'InitClass

	Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
		' Only removals rebind; after a table is removed, its property returns Nothing.
		If e.Action = System.ComponentModel.CollectionChangeAction.Remove Then
			InitVars()
		End If
	End Sub		'SchemaChanged

#End Region


	Private tableSetupInformation As ds_Process.SetupInformationDataTable
	Private tableLocalDomains As ds_Process.LocalDomainsDataTable
	Private tableAttachments As ds_Process.AttachmentsDataTable
	Private tableMailServers As ds_Process.MailServersDataTable

End Class		'ds_setup
