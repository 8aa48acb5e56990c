Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Events

''' <summary>
''' Base class to help find type of operation
''' </summary>
''' <remarks></remarks>
Public Class DataObjectCommandHelper
	Implements IDisposable

	Public Const SEPARATOR As String = ";"
	''' <summary>
	''' For example a table named Orders with 5 rows gives "TOTAL.Orders=5;".
	''' </summary>
	Public Const LOG_MASK_TOT As String = "TOTAL.{0}={1};"
	Public Const LOG_MASK_UPD As String = "UPDATE.{0}={1};"
	Public Const LOG_MASK_DEL As String = "DELETE.{0}={1};"

	''' <summary>
	''' Placeholders: {0} table, {1} key column, {2} list of values, {3} separator; each value
	''' is cast to uniqueidentifier.
	''' </summary>
	Public Const DELETE_MASK_MULTIPLE As String = " DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) "

#Region " Private "

	Private cParent As DataObjectCommand
	Private byKeyType As enKeyType = enKeyType.Unknown

	Private gSingleRecord As Guid = Guid.Empty
	Private sMultipleRecords As String = String.Empty

	Private disposedValue As Boolean 'serve per rilevare chiamate ridondanti

#End Region

#Region " Static "

	''' <summary>
	''' Determine whether a command object is a clone or not
	''' </summary>
	''' <param name="command">the instance of the DataObjectCommand to be tested</param>
	Public Shared ReadOnly Property IsClone(ByVal command As DataObjectCommand) As Boolean
		Get
			' check derivation of DataObjectCommandClone
			If (command IsNot Nothing) AndAlso (TypeOf (command) Is DataObjectCommandClone) Then
				Return IsType(command, "clone")
			End If

			Return False
		End Get
	End Property
	''' <summary>
	''' Determine whether a command object is a performance delete or not
	''' </summary>
	''' <param name="command">the instance of the DataObjectCommand to be tested</param>
	Public Shared ReadOnly Property IsPerformanceDelete(ByVal command As DataObjectCommand) As Boolean
		Get
			Return (command IsNot Nothing) AndAlso IsType(command, "perfdelete")
		End Get
	End Property
	''' <summary>
	''' Determine whether a command object is an import command implementation
	''' </summary>
	''' <param name="command">the instance of the DataObjectCommand to be tested</param>
	Public Shared ReadOnly Property IsImportInterface(ByVal command As DataObjectCommand) As Boolean
		Get
			Dim boReturn As Boolean = False

			' check interface implementation
			If (command IsNot Nothing) AndAlso (TypeOf (command) Is ICommandImporter) Then
				boReturn = IsType(command, "import")
			End If

			Return boReturn
		End Get
	End Property
	''' <summary>
	''' Determine whether a command object is an export command implementation
	''' </summary>
	''' <param name="command">the instance of the DataObjectCommand to be tested</param>
	Public Shared ReadOnly Property IsExportInterface(ByVal command As DataObjectCommand) As Boolean
		Get
			Dim boReturn As Boolean = False

			' check interface implementation
			If (command IsNot Nothing) AndAlso (TypeOf (command) Is ICommandExporter) Then
				boReturn = IsType(command, "export")
			End If

			Return boReturn
		End Get
	End Property
	''' <summary>
	''' Determine whether a command has the name of a given type, more specific than pure interface implementation
	''' </summary>
	''' <param name="command">the instance of the DataObjectCommand to be tested</param>
	''' <param name="sType">the type to be of the command</param>
	Protected Shared Function IsType(command As DataObjectCommand, sType As String) As Boolean
		Dim boReturn As Boolean = False

		' A name match alone is not enough: a command with no child tables is never reported
		' as any type.
		If (command.Name.Length >= sType.Length) AndAlso (command.ChildTables.Count > 0) Then
			' A case-insensitive prefix test, so a name such as "CloneOrders" counts as
			' "clone".
			Dim sStart As Boolean = command.Name.ToLowerInvariant().StartsWith(sType.ToLowerInvariant())

			boReturn = sStart
		End If

		Return boReturn
	End Function

#End Region

#Region " Properties "

	''' <summary>
	''' the parent command object
	''' </summary>
	Public Overridable Property Parent As DataObjectCommand
		Get
			Return Me.cParent
		End Get
		Protected Set(value As DataObjectCommand)
			' Nothing and the current instance are ignored, and the field changes only when
			' proSetParent succeeds, so a helper built with Nothing keeps Parent as Nothing.
			If (value IsNot Nothing) AndAlso (value IsNot Me.cParent) AndAlso (Me.proSetParent(value)) Then
				Me.cParent = value
			End If
		End Set
	End Property
	''' <summary>
	''' the type of search to isolate record(s) in the database
	''' </summary>
	Public Overridable Property KeyType As enKeyType
		Get
			Return Me.byKeyType
		End Get
		Protected Set(value As enKeyType)
			Me.byKeyType = value
		End Set
	End Property
	''' <summary>
	''' a record to be isolated in the database
	''' </summary>
	Public Overridable Property SingleRecord As Guid
		Get
			Return Me.gSingleRecord
		End Get
		Protected Set(value As Guid)
			Me.gSingleRecord = value
		End Set
	End Property
	''' <summary>
	''' multiple record(s) to be isolated in the database
	''' </summary>
	Public Overridable Property MultipleRecords As String
		Get
			Return Me.sMultipleRecords
		End Get
		Protected Set(value As String)
			Me.sMultipleRecords = value
		End Set
	End Property
	''' <summary>
	''' True when the helper has a parent command to work on (see Parent)
	''' </summary>
	Public ReadOnly Property Enabled As Boolean
		Get
			Return (Me.Parent IsNot Nothing)
		End Get
	End Property
	''' <summary>
	''' Determine whether the parent command is a clone or not
	''' </summary>
	Public Overridable ReadOnly Property IsClone() As Boolean
		Get
			Return DataObjectCommandHelper.IsClone(Me.Parent)
		End Get
	End Property
	''' <summary>
	''' Determine whether the parent command is a performance delete or not
	''' </summary>
	Public Overridable ReadOnly Property IsPerformanceDelete() As Boolean
		Get
			Return DataObjectCommandHelper.IsPerformanceDelete(Me.Parent)
		End Get
	End Property

#End Region

#Region " Methods "

	Public Function AddChildTables(table As DataTable) As Integer
		Return Me.AddChildTables(table, Nothing, Nothing)
	End Function

	Public Function AddChildTables(ByVal table As DataTable, dsDestination As DataSet) As Integer
		Return Me.AddChildTables(table, dsDestination, Nothing)
	End Function

	''' <summary>
	''' Adds child tables recursively browsing all the child relations which cascade delete
	''' </summary>
	''' <param name="table"></param>
	Public Function AddChildTables(ByVal table As DataTable, dsDestination As DataSet, lisForbiddenRelations As List(Of String)) As Integer
		Dim intReturn As Integer = 0

		If (table IsNot Nothing) AndAlso (table.ChildRelations.Count > 0) Then
			For Each objVr As DataRelation In table.ChildRelations
				' check if is allowed add child relation table (relation not in forbidden relation list)
				If (lisForbiddenRelations Is Nothing) OrElse (Not lisForbiddenRelations.Contains(objVr.RelationName)) Then
					Dim tableChild As DataTable = objVr.ChildTable

					' Set only once; the same destination is then passed down to every level
					' of the recursion.
					If (dsDestination Is Nothing) Then
						dsDestination = table.DataSet
					End If

					' This Contains check stops the recursion on tables already listed, so
					' cyclic or shared relations are added only once.
					If (dsDestination.Tables.Contains(tableChild.TableName)) AndAlso (Not Me.Parent.ChildTables.Contains(tableChild.TableName)) Then
						Me.Parent.ChildTables.Add(tableChild.TableName)
						' The count includes all descendants. For example A with child B and
						' grandchild C returns 2.
						intReturn = intReturn + 1

						' recusive add child table recursively
						intReturn = intReturn + Me.AddChildTables(tableChild, dsDestination, lisForbiddenRelations)
					End If
				End If
			Next
		End If

		Return intReturn
	End Function

#End Region

#Region " Protected "

	''' <summary>
	''' Sets the parent command and provides the extraction of likely key values
	''' </summary>
	''' <param name="cParentNew"></param>
	Protected Overridable Function proSetParent(ByVal cParentNew As DataObjectCommand) As Boolean
		Dim boReturn As Boolean = False

		' All three fields are reset first, so nothing carries over from an earlier parent.
		Try
			Me.SingleRecord = Guid.Empty
			Me.MultipleRecords = String.Empty
			Me.KeyType = enKeyType.Unknown

			' The parent's KeyType is rewritten here, so this call changes the command as well
			' as filling the helper's fields.
			If (cParentNew.KeyValue IsNot Nothing) Then
				If (cParentNew.KeyType = enKeyType.Unknown) Then
					If (TypeOf (cParentNew.KeyValue) Is Guid) Then
						Me.SingleRecord = cParentNew.KeyValue

						If (Me.SingleRecord <> Guid.Empty) Then
							cParentNew.KeyType = enKeyType.Item
						End If
					Else
						Me.MultipleRecords = cParentNew.KeyValue.ToString

						' An empty string, or one that contains the separator, is taken as a
						' list. For example "a;b" gives ItemList with SingleRecord left at
						' Guid.Empty.
						If (Not String.IsNullOrEmpty(Me.MultipleRecords)) AndAlso (Not Me.MultipleRecords.Contains(SEPARATOR)) Then
							' Me.SingleRecord is a property, so VB copies the parsed value
							' back through its setter; when parsing fails it is set to
							' Guid.Empty.
							If (Guid.TryParse(Me.MultipleRecords, Me.SingleRecord)) Then
								If (Me.SingleRecord <> Guid.Empty) Then
									cParentNew.KeyType = enKeyType.Item
								End If
							Else
								cParentNew.KeyType = enKeyType.Unknown
							End If
						Else
							cParentNew.KeyType = enKeyType.ItemList
						End If
					End If
				Else
					Select Case cParentNew.KeyType
						Case enKeyType.Parent, enKeyType.Item
							' An explicit Parent or Item key must be a typed Guid; a GUID held
							' as a string falls back to Unknown.
							If (TypeOf (cParentNew.KeyValue) Is Guid) Then
								Me.SingleRecord = cParentNew.KeyValue

								If (Me.SingleRecord = Guid.Empty) Then
									cParentNew.KeyType = enKeyType.Unknown
								End If
							Else
								cParentNew.KeyType = enKeyType.Unknown
							End If
						Case enKeyType.ItemList, enKeyType.ParentList
							Me.MultipleRecords = cParentNew.KeyValue.ToString

							If (Not String.IsNullOrEmpty(Me.MultipleRecords)) AndAlso (Not Me.MultipleRecords.Contains(SEPARATOR)) Then
								If (Guid.TryParse(Me.MultipleRecords, Me.SingleRecord)) Then
									' A list with a single parsable GUID is moved to the
									' previous enum value, so this conversion depends on the
									' numeric order of enKeyType.
									cParentNew.KeyType -= 1
								Else
									cParentNew.KeyType = enKeyType.Unknown
								End If
							End If
					End Select
				End If
			End If

			boReturn = True
		Catch ex As Exception
			boReturn = False
		Finally
			' The helper copies the parent's key type only on success; otherwise it stays
			' Unknown from the reset above.
			If (boReturn) Then
				Me.KeyType = cParentNew.KeyType
			End If
		End Try

		Return boReturn
	End Function

#End Region

#Region " Constructor "

	''' <summary>
	''' Initializes the command helper for a given parent command object
	''' </summary>
	''' <param name="cParentNew">the instance of parent command object</param>
	Public Sub New(cParentNew As DataObjectCommand)
		Me.Parent = cParentNew
	End Sub

#End Region

#Region " IDisposable Support "

	' IDisposable
	Protected Overridable Sub Dispose(disposing As Boolean)
		If Not Me.disposedValue Then
			If disposing Then
			End If
		End If
		Me.disposedValue = True
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
		Me.Dispose(True)
	End Sub

#End Region

End Class

''' <summary>
''' Base class to help find type of operation, generic class
''' </summary>
''' <remarks></remarks>
Public Class DataObjectCommandHelper(Of TCommand As DataObjectCommand)
	Inherits DataObjectCommandHelper

	Public Overloads Property Parent As TCommand
		Get
			' The constructor accepts any command, so the parent must actually be a TCommand
			' for this cast to succeed.
			Return CType(MyBase.Parent, TCommand)
		End Get
		Protected Set(value As TCommand)
			MyBase.Parent = value
		End Set
	End Property

	Public Sub New(cParentNew As DataObjectCommand)
		MyBase.New(cParentNew)
	End Sub
End Class

''' <summary>
''' Base class to help find type of operation, generic class with filter delegate definition and relative filter method
''' </summary>
''' <remarks></remarks>
Public Class DataObjectCommandHelper(Of TDataRow As DataRow, TDataTable As DataTable)
	Inherits DataObjectCommandHelper

	Private cFilterDelegate As DataObjectCommandHelperFilterEventHandler(Of DataObjectCommandHelperFilterCancelEventArgs(Of TDataRow, TDataTable))

	''' <summary>
	''' provides the delegation for a custom filter of rows inside the table
	''' </summary>
	Public Property FilterDelegate As DataObjectCommandHelperFilterEventHandler(Of DataObjectCommandHelperFilterCancelEventArgs(Of TDataRow, TDataTable))
		Get
			Return Me.cFilterDelegate
		End Get
		Set(value As DataObjectCommandHelperFilterEventHandler(Of DataObjectCommandHelperFilterCancelEventArgs(Of TDataRow, TDataTable)))
			Me.cFilterDelegate = value
		End Set
	End Property

	''' <summary>
	''' call the filter method delegate and provides the array of filtered records
	''' </summary>
	''' <param name="table"></param>
	Public Function Filter(table As TDataTable) As TDataRow()
		' The row state and order are passed to the event arguments unchanged; this method
		' applies no filtering of its own.
		Return Me.Filter(table, String.Empty, DataViewRowState.None)
	End Function

	''' <summary>
	''' call the filter method delegate and provides the array of filtered records
	''' </summary>
	''' <param name="table"></param>
	''' <param name="iState"></param>
	Public Function Filter(table As TDataTable, iState As DataViewRowState) As TDataRow()
		Return Me.Filter(table, String.Empty, iState)
	End Function

	''' <summary>
	''' call the filter method delegate and provides the array of filtered records
	''' </summary>
	''' <param name="table"></param>
	''' <param name="sOrder">the order to filter rows returned</param>
	Public Function Filter(table As TDataTable, sOrder As String) As TDataRow()
		Return Me.Filter(table, sOrder, DataViewRowState.None)
	End Function

	''' <summary>
	''' call the filter method delegate and provides the array of filtered records
	''' </summary>
	''' <param name="table"></param>
	''' <param name="sOrder">the order to filter rows returned</param>
	''' <param name="iState"></param>
	Public Function Filter(table As TDataTable, sOrder As String, iState As DataViewRowState) As TDataRow()
		Dim arrReturn As TDataRow() = Nothing

		' Nothing is returned both when no delegate is set and when the delegate sets Cancel.
		If (Me.FilterDelegate IsNot Nothing) Then
			Dim ea As DataObjectCommandHelperFilterCancelEventArgs(Of TDataRow, TDataTable) = New DataObjectCommandHelperFilterCancelEventArgs(Of TDataRow, TDataTable)(table, iState, sOrder)

			Me.FilterDelegate.Invoke(Me, ea)

			If (Not ea.Cancel) Then
				arrReturn = ea.Rows
			End If
		End If

		Return arrReturn
	End Function

	''' <summary>
	''' Constructor
	''' </summary>
	''' <param name="cParentNew"></param>
	Public Sub New(cParentNew As DataObjectCommand)
		Me.New(cParentNew, Nothing)
	End Sub

	''' <summary>
	''' Constructor
	''' </summary>
	''' <param name="cParentNew"></param>
	''' <param name="cFilterDelegateNew"></param>
	Public Sub New(cParentNew As DataObjectCommand, cFilterDelegateNew As DataObjectCommandHelperFilterEventHandler(Of DataObjectCommandHelperFilterCancelEventArgs(Of TDataRow, TDataTable)))
		MyBase.New(cParentNew)
		Me.cFilterDelegate = cFilterDelegateNew
	End Sub

End Class
