' A typed DataSet holding one table of whitelist entries, each with a hit count, a last-hit time,
' an auto-numbered ID and a string value. It builds its schema in one of two ways. A new instance
' builds it in code through InitClass. On deserialization or XML read, it rebuilds the schema from
' the incoming data and then merges that data in. After any rebuild, clone or table removal,
' InitVars rebinds the cached table and column fields, because every typed row accessor reads
' through them. The WhiteListDataTable overrides the base row hooks to re-raise them as typed
' events carrying a WhiteListRowChangeEvent.
Option Strict Off
Option Explicit On 

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema


<Serializable(), _
 System.Diagnostics.DebuggerStepThrough(), _
 ToolboxItem(True), _
 DesignerCategory("code")> _
Public Class ds_whitelist
	Inherits DataSet

#Region "DataSet Members"


#Region "Public Constructors"

	''' <summary>
	''' InitClass builds the table first. The handlers are attached afterwards, so the table add
	''' inside InitClass does not trigger SchemaChanged.
	''' </summary>
	Public Sub New()
		MyBase.New()

		InitClass()

		AddHandler Tables.CollectionChanged, AddressOf SchemaChanged
		AddHandler Relations.CollectionChanged, AddressOf SchemaChanged
	End Sub		'New

	''' <summary>
	''' Deserialization constructor. When the "XmlSchema" entry is present, the schema is rebuilt
	''' from that string. Otherwise the fixed schema from InitClass is used. In both cases
	''' GetSerializationData then loads the serialized content.
	''' </summary>
	Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New()

		Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(System.String)))
		If strSchema IsNot Nothing Then
			Dim ds As New DataSet()
			ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
			' The typed table has to be added before Merge, so that Merge fills it rather than
			' adding an untyped table named "WhiteList". Other tables in the schema are added as
			' plain tables because of MissingSchemaAction.Add.
			If ds.Tables("WhiteList") IsNot Nothing Then Tables.Add(New WhiteListDataTable(ds.Tables("WhiteList")))
			DataSetName = ds.DataSetName
			Prefix = ds.Prefix
			Me.Namespace = ds.Namespace
			Locale = ds.Locale
			CaseSensitive = ds.CaseSensitive
			EnforceConstraints = ds.EnforceConstraints
			Merge(ds, False, System.Data.MissingSchemaAction.Add)
			' The copy constructor creates no columns, so the column fields stay Nothing until
			' Merge has added the columns and InitVars looks them up.
			InitVars()
		Else
			InitClass()
		End If
		GetSerializationData(info, context)

		AddHandler Tables.CollectionChanged, AddressOf SchemaChanged
		AddHandler Relations.CollectionChanged, AddressOf SchemaChanged
	End Sub		'New

#End Region


#Region "Public Properties"

	<Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property WhiteList() As WhiteListDataTable
		Get
			Return tableWhiteList
		End Get
	End Property		'WhiteList

#End Region


#Region "Overridden Methods"

	Public Overrides Function Clone() As DataSet

		' The clone has its own tables, so InitVars points its cached field at those rather than
		' at this instance's table.
		Dim cln As ds_whitelist = CType(MyBase.Clone, ds_whitelist)

		cln.InitVars()

		Return cln

	End Function		'Clone

#End Region


#Region "Overridden Serialization Methods"

	''' <summary>
	''' Returning False here and in ShouldSerializeRelations keeps the design-time serializer from
	''' writing these collections, since the constructors recreate them.
	''' </summary>
	Protected Overrides Function ShouldSerializeTables() As Boolean
		Return False
	End Function		'ShouldSerializeTables

	Protected Overrides Function ShouldSerializeRelations() As Boolean
		Return False
	End Function		'ShouldSerializeRelations

	''' <summary>
	''' Reset removes the existing tables, which fires SchemaChanged. The same rebuild as in the
	''' deserialization constructor then runs, taking both schema and rows from the XML reader.
	''' </summary>
	Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
		Reset()

		Dim ds As New DataSet()
		ds.ReadXml(reader)
		If ds.Tables("WhiteList") IsNot Nothing Then Tables.Add(New WhiteListDataTable(ds.Tables("WhiteList")))
		DataSetName = ds.DataSetName
		Prefix = ds.Prefix
		Me.Namespace = ds.Namespace
		Locale = ds.Locale
		CaseSensitive = ds.CaseSensitive
		EnforceConstraints = ds.EnforceConstraints
		Merge(ds, False, System.Data.MissingSchemaAction.Add)
		InitVars()
	End Sub		'ReadXmlSerializable

	''' <summary>
	''' The schema is written into memory and then parsed back into an XmlSchema object.
	''' </summary>
	Protected Overrides Function GetSchemaSerializable() As XmlSchema
		Dim stream As New System.IO.MemoryStream()
		WriteXmlSchema(New XmlTextWriter(stream, Nothing))
		' Rewinding is needed because the writer leaves the position at the end, and a reader
		' started there would find no content.
		stream.Position = 0
		Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
	End Function		'GetSchemaSerializable

#End Region


	''' <summary>
	''' If no "WhiteList" table exists, for example after removal, the field becomes Nothing and the
	''' table-level rebind is skipped.
	''' </summary>
	Friend Sub InitVars()
		tableWhiteList = CType(Tables("WhiteList"), WhiteListDataTable)
		If tableWhiteList IsNot Nothing Then tableWhiteList.InitVars()
	End Sub		'InitVars

	Private Sub InitClass()
		DataSetName = "ds_whitelist"
		Prefix = ""
		Me.Namespace = "http://www.tempuri.org/ds_whitelist.xsd"
		Locale = New System.Globalization.CultureInfo("en-AU")
		CaseSensitive = False
		EnforceConstraints = True

		tableWhiteList = New WhiteListDataTable()
		Tables.Add(tableWhiteList)
	End Sub		'InitClass

	''' <summary>
	''' Returning False keeps the WhiteList property out of design-time serialization.
	''' </summary>
	Private Function ShouldSerializeWhiteList() As Boolean
		Return False
	End Function		'ShouldSerializeWhiteList

	''' <summary>
	''' Only removals trigger a rebind. After an add, the cached field stays as it was until
	''' InitVars is called by other code.
	''' </summary>
	Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
		If e.Action = System.ComponentModel.CollectionChangeAction.Remove Then
			InitVars()
		End If
	End Sub		'SchemaChanged

#End Region


	''' <summary>
	''' Signature shared by the four typed row events declared on WhiteListDataTable.
	''' </summary>
	Public delegate Sub WhiteListRowChangeEventHandler(ByVal sender As Object, ByVal e As WhiteListRowChangeEvent)

	Private tableWhiteList As WhiteListDataTable


	'''<summary>
	'''Represents the strongly named DataTable class.
	'''</summary>
	<DebuggerStepThrough()> _
	Public Class WhiteListDataTable
		Inherits DataTable
		Implements System.Collections.IEnumerable

		Public Event WhiteListRowChanging As WhiteListRowChangeEventHandler
		Public Event WhiteListRowDeleted As WhiteListRowChangeEventHandler
		Public Event WhiteListRowDeleting As WhiteListRowChangeEventHandler
		Public Event WhiteListRowChanged As WhiteListRowChangeEventHandler

		Private columnHits As DataColumn
		Private columnLastHit As DataColumn
		Private columnID As DataColumn
		Private columnWhiteList As DataColumn


#Region "Public Constructors"

		Friend Sub New()
			MyBase.New("WhiteList")
			InitClass()
		End Sub		'New

		''' <summary>
		''' Copies only table-level settings from a schema-loaded table, never its columns or rows.
		''' CaseSensitive, Locale and Namespace are copied only when they differ from the source's
		''' DataSet, so otherwise they follow whichever DataSet holds this table. The source table
		''' must belong to a DataSet.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New(table.TableName)
			If table.CaseSensitive <> table.DataSet.CaseSensitive Then
				CaseSensitive = table.CaseSensitive
			End If
			If table.Locale.ToString <> table.DataSet.Locale.ToString Then
				Locale = table.Locale
			End If
			If table.Namespace <> table.DataSet.Namespace Then
				Me.Namespace = table.Namespace
			End If
			Prefix = table.Prefix
			MinimumCapacity = table.MinimumCapacity
			DisplayExpression = table.DisplayExpression
		End Sub		'New

#End Region


#Region "Public Properties"

		''' <summary>
		''' Rows.Count also counts rows marked Deleted that have not yet been accepted.
		''' </summary>
		<Browsable(False)> _
		Public ReadOnly Property Count() As Integer
			Get
				Return Rows.Count
			End Get
		End Property		'Count

		Friend ReadOnly Property HitsColumn() As DataColumn
			Get
				Return columnHits
			End Get
		End Property		'HitsColumn

		Friend ReadOnly Property LastHitColumn() As DataColumn
			Get
				Return columnLastHit
			End Get
		End Property		'LastHitColumn

		Friend ReadOnly Property IDColumn() As DataColumn
			Get
				Return columnID
			End Get
		End Property		'IDColumn

		Friend ReadOnly Property WhiteListColumn() As DataColumn
			Get
				Return columnWhiteList
			End Get
		End Property		'WhiteListColumn

		''' <summary>
		''' The cast cannot fail because NewRowFromBuilder makes every row a WhiteListRow. An
		''' out-of-range index throws from the Rows collection.
		''' </summary>
		Public Default ReadOnly Property Item(ByVal index As Integer) As WhiteListRow
			Get
				Return CType(Rows(index), WhiteListRow)
			End Get
		End Property		'Item

#End Region


#Region "Public Methods"

		Public Sub AddWhiteListRow(ByVal row As WhiteListRow)
			Rows.Add(row)
		End Sub		'AddWhiteListRow

		''' <summary>
		''' The array order matches the column order set in InitClass: Hits, LastHit, ID, WhiteList.
		''' The Nothing in the ID slot leaves the auto-increment value from NewRow in place. For
		''' example, a first call with (3, now, "x") gives ID 0 and a second call gives ID 1, using
		''' the default seed 0 and step 1.
		''' </summary>
		Public Function AddWhiteListRow(ByVal Hits As Integer, ByVal LastHit As Date, ByVal WhiteList As String) As WhiteListRow

			Dim rowWhiteListRow As WhiteListRow = CType(NewRow(), WhiteListRow)
			rowWhiteListRow.ItemArray = New Object() {Hits, LastHit, Nothing, WhiteList}
			Rows.Add(rowWhiteListRow)
			Return rowWhiteListRow
		End Function		'AddWhiteListRow

		''' <summary>
		''' Rows.Find searches the primary key that InitClass sets on ID. It returns Nothing when no
		''' row matches.
		''' </summary>
		Public Function FindByID(ByVal ID As Integer) As WhiteListRow
			Return CType(Rows.Find(New Object() {ID}), WhiteListRow)
		End Function		'FindByID

		Public Function GetEnumerator() As System.Collections.IEnumerator	 Implements System.Collections.IEnumerable.GetEnumerator
			Return Rows.GetEnumerator()
		End Function		'GetEnumerator

		''' <summary>
		''' The base Clone builds the copy through CreateInstance, so the cast holds. InitVars then
		''' binds the column fields to the copy's own columns.
		''' </summary>
		Public Overrides Function Clone() As DataTable
			Dim cln As WhiteListDataTable = CType(MyBase.Clone, WhiteListDataTable)
			cln.InitVars()
			Return cln
		End Function		'Clone

		Protected Overrides Function CreateInstance() As DataTable
			Return New WhiteListDataTable()
		End Function		'CreateInstance

		''' <summary>
		''' Looks up columns by name. A column that is missing leaves its field Nothing, and the
		''' typed accessors that use that field will then fail.
		''' </summary>
		Friend Sub InitVars()
			columnHits = Columns("Hits")
			columnLastHit = Columns("LastHit")
			columnID = Columns("ID")
			columnWhiteList = Columns("WhiteList")
		End Sub		'InitVars

		Private Sub InitClass()
			columnHits = New DataColumn("Hits", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
			Columns.Add(columnHits)
			columnLastHit = New DataColumn("LastHit", GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
			Columns.Add(columnLastHit)
			columnID = New DataColumn("ID", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
			Columns.Add(columnID)
			columnWhiteList = New DataColumn("WhiteList", GetType(System.String), Nothing, System.Data.MappingType.Element)
			Columns.Add(columnWhiteList)
			' The True argument makes ID the primary key, which FindByID depends on. With
			' AutoIncrement set, new rows receive sequential IDs without the caller supplying one.
			Constraints.Add(New UniqueConstraint("Constraint1", New DataColumn() {columnID}, True))
			columnID.AutoIncrement = True
			columnID.AllowDBNull = False
			columnID.Unique = True
		End Sub		'InitClass

		Public Function NewWhiteListRow() As WhiteListRow
			Return CType(NewRow(), WhiteListRow)
		End Function		'NewWhiteListRow

#End Region


		''' <summary>
		''' NewRow goes through this builder, which is what makes the WhiteListRow casts elsewhere
		''' in the file valid.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New WhiteListRow(builder)
		End Function	'NewRowFromBuilder

		Protected Overrides Function GetRowType() As System.Type
			Return GetType(WhiteListRow)
		End Function	'GetRowType

		''' <summary>
		''' The base handler runs first, so subscribers to the plain RowChanged event see the change
		''' before the typed event fires. The other three overrides follow the same order.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			RaiseEvent WhiteListRowChanged(Me, New WhiteListRowChangeEvent(CType(e.Row, WhiteListRow), e.Action))
		End Sub		'OnRowChanged

		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			RaiseEvent WhiteListRowChanging(Me, New WhiteListRowChangeEvent(CType(e.Row, WhiteListRow), e.Action))
		End Sub		'OnRowChanging

		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			RaiseEvent WhiteListRowDeleted(Me, New WhiteListRowChangeEvent(CType(e.Row, WhiteListRow), e.Action))
		End Sub		'OnRowDeleted

		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			RaiseEvent WhiteListRowDeleting(Me, New WhiteListRowChangeEvent(CType(e.Row, WhiteListRow), e.Action))
		End Sub		'OnRowDeleting

		Public Sub RemoveWhiteListRow(ByVal row As WhiteListRow)
			Rows.Remove(row)
		End Sub		'RemoveWhiteListRow

	End Class		'WhiteListDataTable


	'''<summary>
	'''Represents strongly named DataRow class.
	'''</summary>
	<DebuggerStepThrough()> _
	Public Class WhiteListRow
		Inherits DataRow

		Private tableWhiteList As WhiteListDataTable

		''' <summary>
		''' Caches the owning typed table so the property accessors can reach its column fields.
		''' </summary>
		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			tableWhiteList = CType(Table, WhiteListDataTable)
		End Sub		'New

		''' <summary>
		''' Reading a DBNull value makes CInt throw InvalidCastException, which is rethrown as
		''' StrongTypingException. Callers should check IsHitsNull first, and the same applies to
		''' LastHit and WhiteList.
		''' </summary>
		Public Property Hits() As Integer
			Get
				Try
					Return CInt(Me(tableWhiteList.HitsColumn))
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Integer)
				Me(tableWhiteList.HitsColumn) = Value
			End Set
		End Property		'Hits

		Public Property LastHit() As Date
			Get
				Try
					Return CDate(Me(tableWhiteList.LastHitColumn))
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Date)
				Me(tableWhiteList.LastHitColumn) = Value
			End Set
		End Property		'LastHit

		''' <summary>
		''' No DBNull guard here, because InitClass sets AllowDBNull False on ID.
		''' </summary>
		Public Property ID() As Integer
			Get
				Return CInt(Me(tableWhiteList.IDColumn))
			End Get
			Set(ByVal Value As Integer)
				Me(tableWhiteList.IDColumn) = Value
			End Set
		End Property		'ID

		Public Property WhiteList() As String
			Get
				Try
					Return CStr(Me(tableWhiteList.WhiteListColumn))
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(tableWhiteList.WhiteListColumn) = Value
			End Set
		End Property		'WhiteList

		Public Function IsHitsNull() As Boolean
			Return IsNull(tableWhiteList.HitsColumn)
		End Function		'IsHitsNull

		''' <summary>
		''' The typed setters take non-nullable values, so these SetXNull methods are the only typed
		''' way to clear a column.
		''' </summary>
		Public Sub SetHitsNull()
			Me(tableWhiteList.HitsColumn) = System.Convert.DBNull
		End Sub		'SetHitsNull

		Public Function IsLastHitNull() As Boolean
			Return IsNull(tableWhiteList.LastHitColumn)
		End Function		'IsLastHitNull

		Public Sub SetLastHitNull()
			Me(tableWhiteList.LastHitColumn) = System.Convert.DBNull
		End Sub		'SetLastHitNull

		Public Function IsWhiteListNull() As Boolean
			Return IsNull(tableWhiteList.WhiteListColumn)
		End Function		'IsWhiteListNull

		Public Sub SetWhiteListNull()
			Me(tableWhiteList.WhiteListColumn) = System.Convert.DBNull
		End Sub		'SetWhiteListNull

	End Class		'WhiteListRow


	'''<summary>
	'''Row event argument class
	'''</summary>
	<DebuggerStepThrough()> _
	Public Class WhiteListRowChangeEvent
		Inherits EventArgs

		Private eventRow As WhiteListRow
		Private eventAction As DataRowAction

		''' <summary>
		''' Captures the row and the action passed in from the table's row-event overrides.
		''' </summary>
		Public Sub New(ByVal row As WhiteListRow, ByVal action As DataRowAction)
			MyBase.New()
			eventRow = row
			eventAction = action
		End Sub		'New

		Public ReadOnly Property Row() As WhiteListRow
			Get
				Return eventRow
			End Get
		End Property		'Row

		Public ReadOnly Property Action() As DataRowAction
			Get
				Return eventAction
			End Get
		End Property		'Action

	End Class		'WhiteListRowChangeEvent

End Class		'ds_whitelist
