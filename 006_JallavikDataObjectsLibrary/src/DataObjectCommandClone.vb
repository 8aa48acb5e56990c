Imports Jallavik.DataObjects.Library.Enums
Imports System.ComponentModel

''' <summary>
''' Represents the clone command definition, a database operation component
''' </summary>
''' <remarks></remarks>
Public Class DataObjectCommandClone
	Inherits DataObjectCommand

#Region " Private "

	Private iOperationState As enCloneOperationState
	Private objKeyNewFatherValue As Object
	Private dsIndex As DataSet
	Private boSimulation As Boolean
	Private boSubClone As Boolean
	Private boRevision As Boolean
	Private sNewName As String
	Private dtNewDate As Date
	Private iSubCloneBlob As Integer
	Private boAllowFakeCloneForSingleClone As Boolean

#End Region

#Region " Protected methods "

	''' <summary>
	''' Raises the event OperationStateChanged. It is invoked when the property OperationState is changed to a different value
	''' </summary>
	''' <remarks></remarks>
	Protected Friend Sub OnOperationStateChanged()

		If (Me.Events("OperationStateChanged") IsNot Nothing) Then
			RaiseEvent OperationStateChanged(Me, EventArgs.Empty)
		End If

	End Sub

#End Region

#Region " Events "

	''' <summary>
	''' Fires when the state of the operation is changed
	''' </summary>
	''' <remarks></remarks>
	Public Custom Event OperationStateChanged As EventHandler(Of EventArgs)
		AddHandler(value As EventHandler(Of EventArgs))
			' Handlers are stored in Events under the key "OperationStateChanged"; raising the
			' event and copying handlers between commands both depend on this exact key
			' string.
			Dim handler As EventHandler(Of EventArgs) = CType(Me.Events("OperationStateChanged"), EventHandler(Of EventArgs))

			If (handler Is Nothing) Then
				Me.Events.AddHandler("OperationStateChanged", value)
			Else
				Me.Events("OperationStateChanged") = CType([Delegate].Combine(handler, value), EventHandler(Of EventArgs))
			End If
		End AddHandler

		RemoveHandler(value As EventHandler(Of EventArgs))
			Dim handler As EventHandler(Of EventArgs) = CType(Me.Events("OperationStateChanged"), EventHandler(Of EventArgs))

			If (handler Is Nothing) Then
				Me.Events.RemoveHandler("OperationStateChanged", value)
			Else
				Me.Events("OperationStateChanged") = CType([Delegate].Remove(handler, value), EventHandler(Of EventArgs))
			End If
		End RemoveHandler

		RaiseEvent(sender As Object, e As EventArgs)
			' Nothing when no handler is attached, and raising is then a no-op.
			Dim handler As EventHandler(Of EventArgs) = CType(Me.Events("OperationStateChanged"), EventHandler(Of EventArgs))

			If (handler IsNot Nothing) Then
				handler.Invoke(sender, e)
			End If
		End RaiseEvent
	End Event

#End Region

#Region " Properties "

	''' <summary>
	''' Setting true also forces OperationState to Aborted, but setting false leaves the state
	''' alone; only a new OperationState clears the flag again.
	''' </summary>
	Public Overrides Property Canceled As Boolean
		Get
			Return MyBase.Canceled
		End Get
		Set(value As Boolean)
			MyBase.Canceled = value

			If (MyBase.Canceled) Then
				Me.OperationState = enCloneOperationState.Aborted
			End If
		End Set
	End Property
	''' <summary>
	''' Get the definition of a copy of this clone command object without data
	''' </summary>
	''' <param name="sNewName"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overrides Function GetEmptyCopy(sNewName As String) As DataObjectCommand
		' The empty copy keeps this command as ParentCommand but starts with default settings,
		' not with this command's values.
		Return New DataObjectCommandClone(sNewName) With {.ParentCommand = Me}
	End Function

	Public Overloads Overrides Function GetCopy(sNewName As String, sFirstTable As String, objNewKeyValue As Object) As DataObjectCommand
		Dim cReturn As DataObjectCommand = MyBase.GetCopy(sNewName, sFirstTable, objNewKeyValue)

		If (cReturn IsNot Nothing) AndAlso (TypeOf (cReturn) Is DataObjectCommandClone) Then
			Dim cReturnClone As DataObjectCommandClone = cReturn
			' Both commands now hold the same DataSet instance, so disposing either one
			' disposes the index the other still uses.
			cReturnClone.IndexDataset = Me.IndexDataset
			cReturn.AddEventHandlerFromCommand(Me, "OperationStateChanged")
		End If

		Return cReturn
	End Function

	Public Property OperationState As enCloneOperationState
		Get
			Return Me.iOperationState
		End Get
		Set(value As enCloneOperationState)

			' The event is raised and progress is reset only on a real change, so assigning
			' the current state again does nothing.
			If (value <> Me.iOperationState) Then
				Me.iOperationState = value

				If (Me.iOperationState = enCloneOperationState.Aborted) Then
					' MyBase is written here because the Canceled override sets
					' OperationState, and going through it would re-enter this setter.
					If (Not MyBase.Canceled) Then
						' do not write Me.Canceled to avoid convert aborted operation state if canceled property is reset after operation state changes
						MyBase.Canceled = True
					End If
				Else
					If (MyBase.Canceled) Then
						' do not write Me.Canceled to avoid convert aborted operation state if canceled property is reset after operation state changes
						MyBase.Canceled = False
					End If
				End If

				' Progress follows the state: 100 only for Completed, and every other state,
				' Aborted included, resets it to 0.
				If (Me.iOperationState = enCloneOperationState.Completed) Then
					Me.Progress.GlobalProgress = 100
				Else
					Me.Progress.GlobalProgress = 0
				End If

				Me.OnOperationStateChanged()
			End If
		End Set
	End Property

	''' <summary>
	''' The new value for the foreign key field
	''' </summary>
	''' <remarks></remarks>
	Public Property KeyNewFatherValue() As Object
		Get
			Return Me.objKeyNewFatherValue
		End Get
		Set(value As Object)
			Me.objKeyNewFatherValue = value
		End Set
	End Property
	''' <summary>
	''' Contains associated datasets containing translation indexes between original and clonated files
	''' </summary>
	''' <remarks></remarks>
	Public Property IndexDataset() As DataSet
		Get
			Return Me.dsIndex
		End Get
		Set(value As DataSet)
			Me.dsIndex = value
		End Set
	End Property
	''' <summary>
	''' Determine whether the command is in simulation mode or not
	''' </summary>
	''' <remarks></remarks>
	Public Property IsSimulation() As Boolean
		Get
			Return Me.boSimulation
		End Get
		Set(value As Boolean)
			Me.boSimulation = value
		End Set
	End Property
	''' <summary>
	''' Determines if the clone command will clone and re-associates with the new record existing records in the element database associated to the element being cloned
	''' </summary>
	''' <remarks></remarks>
	Public Property SubClone() As Boolean
		Get
			Return Me.boSubClone
		End Get
		Set(value As Boolean)
			Me.boSubClone = value
		End Set
	End Property
	''' <summary>
	''' Determines if the clone command will clone and re-associate with the new record, existing records files in the element database associated to the element being cloned
	''' </summary>
	''' <remarks></remarks>
	Public Property IsRevision() As Boolean
		Get
			Return Me.boRevision
		End Get
		Set(value As Boolean)
			Me.boRevision = value
		End Set
	End Property
	''' <summary>
	''' Contains the name of the record to be created by the copy process, equal to the original name in this property is the empty string
	''' </summary>
	''' <remarks></remarks>
	Public Property NewName() As String
		Get
			Return Me.sNewName
		End Get
		Set(value As String)
			Me.sNewName = value
		End Set
	End Property
	''' <summary>
	''' Contains the date of the record to be created by the copy process
	''' </summary>
	''' <remarks></remarks>
	Public Property NewDate() As Date
		Get
			Return Me.dtNewDate
		End Get
		Set(value As Date)
			Me.dtNewDate = value
		End Set
	End Property
	''' <summary>
	''' Contains the revision number of the record to be created by the copy process
	''' </summary>
	Public Property SubCloneBlob() As Integer
		Get
			Return Me.iSubCloneBlob
		End Get
		Set(value As Integer)
			Me.iSubCloneBlob = value
		End Set
	End Property
	''' <summary>
	''' Allows the use of the DLL for a single ClonePP operation to ClonePrePlan, ClonePreTCR or ClonePreTPR. These operations perform by themselves fake clones that copy data only to be used as templates.
	''' </summary>
	Public Property AllowFakeCloneForSingleClone() As Boolean
		Get
			Return Me.boAllowFakeCloneForSingleClone
		End Get
		Set(value As Boolean)
			Me.boAllowFakeCloneForSingleClone = value
		End Set
	End Property

#End Region

#Region " IDisposable "

	Private disposedValue As Boolean

	' IDisposable
	Protected Overrides Sub Dispose(disposing As Boolean)
		If Not Me.disposedValue Then
			' The index DataSet is disposed only on an explicit Dispose; the references below
			' are released in either case.
			If disposing Then
				If (Me.dsIndex IsNot Nothing) Then
					Me.dsIndex.Dispose()
				End If
			End If

			Me.dsIndex = Nothing
			Me.KeyNewFatherValue = Nothing
			Me.ReturnValue = Nothing
		End If

		' Set outside the guard, so repeated calls still reach the base Dispose each time.
		Me.disposedValue = True

		MyBase.Dispose(disposing)	' call default dispose method
	End Sub

#End Region

	''' <summary>
	''' Constructor
	''' </summary>
	''' <param name="sNameNEW"></param>
	''' <remarks></remarks>
	Public Sub New(sNameNEW As String)
		Me.New(sNameNEW, Nothing)
	End Sub

	''' <summary>
	''' Constructor
	''' </summary>
	''' <param name="sNameNEW"></param>
	''' <param name="objKeyValueNEW">a value of the key field of the record to be cloned. It can be a single ID or a list separated by comma</param>
	''' <param name="sChildTablesNEW">the list of table names to be cloned</param>
	''' <remarks></remarks>
	Public Sub New(sNameNEW As String, objKeyValueNEW As Object, ParamArray sChildTablesNEW() As String)
		MyBase.New(sNameNEW, objKeyValueNEW, sChildTablesNEW)

		' Defaults: a new command is Ready, has SubClone and AllowFakeCloneForSingleClone on,
		' and has an empty NewName.
		Me.iOperationState = enCloneOperationState.Ready
		Me.objKeyNewFatherValue = Nothing
		Me.dsIndex = Nothing
		Me.boSimulation = False
		Me.boSubClone = True
		Me.boRevision = False
		Me.sNewName = String.Empty
		' Nothing for a Date is Date.MinValue, not a null value.
		Me.dtNewDate = Nothing
		Me.iSubCloneBlob = 0
		Me.boAllowFakeCloneForSingleClone = True
	End Sub

End Class
