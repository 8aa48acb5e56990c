' Event-argument classes for a data list view let a handler cancel an operation and see the
' entity, context and connection key involved. The base class fixes those three values at
' construction; their setters are protected, so only subclasses can change them. One subclass adds
' a check state and another adds a value with an optional format and column name. The two-argument
' constructors pass an empty connection key.
Imports System.ComponentModel
Imports System.Data.Entity
Imports Jallavik.Framework.Data.Entities

Namespace List.Events

	Public Class DataListViewCancelEventArgs(Of TEntityBase As EntityBase, TContext As DbContext)
		Inherits CancelEventArgs
		Implements Global.Jallavik.Framework.Data.Entities.IDataCRUDProperties(Of TEntityBase, TContext)

		''' <summary>
		''' EntityType of the Form.
		''' BIC( Business Important Class )
		'''  </summary> 
		Private cContext As TContext
		Public Overridable Property Context() As TContext Implements IDataCRUDProperties(Of TEntityBase, TContext).Context
			Get
				Return cContext
			End Get
			Protected Set(ByVal value As TContext)
				cContext = value
			End Set
		End Property

		''' <summary>
		''' Current Item in the Form
		''' IC( Important Class )
		''' </summary>
		Private cCurrent As TEntityBase
		Public Overridable Property Current As TEntityBase Implements IDataCRUDProperties(Of TEntityBase, TContext).Current
			Get
				Return cCurrent
			End Get
			Protected Set(ByVal value As TEntityBase)
				cCurrent = value
			End Set
		End Property

		''' <summary>
		''' Connection Key for manage different connection string in case of Multi-Tenant Project
		''' </summary>
		Private sConnectionKey As String
		Public Overridable Property ConnectionKey() As String Implements IDataCRUDProperties(Of TEntityBase, TContext).ConnectionKey
			Get
				Return sConnectionKey
			End Get
			Protected Set(ByVal value As String)
				sConnectionKey = value
			End Set
		End Property

		''' <summary>
		''' `ByRef` lets the constructor reassign the caller's variables, but it only reads them.
		''' The shorter overload supplies `String.Empty` as the connection key.
		''' </summary>
		Public Sub New(ByRef cCurrentNEW As TEntityBase, ByRef cContextNEW As TContext)
			Me.New(cCurrentNEW, cContextNEW, String.Empty)
		End Sub

		Public Sub New(ByRef cCurrentNEW As TEntityBase, ByRef cContextNEW As TContext, ByVal sConnectionKeyNEW As String)
			cCurrent = cCurrentNEW
			cContext = cContextNEW
			sConnectionKey = sConnectionKeyNEW
		End Sub
	End Class

	Public Class DataListViewCheckStateCancelEventArgs(Of TEntityBase As EntityBase, TContext As DbContext)
		Inherits DataListViewCancelEventArgs(Of TEntityBase, TContext)

		''' <summary>
		''' Unlike the inherited properties, `CheckValue` has a public setter, so a handler can
		''' change the check state it reports back.
		''' </summary>
		Public Overridable Property CheckValue As CheckState
			Get
				Return iCheckvalue
			End Get
			Set(ByVal value As CheckState)
				iCheckvalue = value
			End Set
		End Property
		Private iCheckvalue As CheckState

		Public Sub New(ByRef cCurrentNEW As TEntityBase, ByRef cContextNEW As TContext, ByRef iCheckValueNEW As CheckState)
			Me.New(cCurrentNEW, cContextNEW, String.Empty, iCheckValueNEW)
		End Sub

		Public Sub New(ByRef cCurrentNEW As TEntityBase, ByRef cContextNEW As TContext, ByVal sConnectionKeyNEW As String, ByRef iCheckValueNEW As CheckState)
			MyBase.New(cCurrentNEW, cContextNEW, sConnectionKeyNEW)
			iCheckvalue = iCheckValueNEW
		End Sub
	End Class

	Public Class DataListViewValueCancelEventArgs(Of TEntityBase As EntityBase, TContext As DbContext)
		Inherits DataListViewCancelEventArgs(Of TEntityBase, TContext)

		''' <summary>
		''' `Value` and `Format` are publicly settable, so a handler can alter what the list shows.
		''' `Column` can only be set by the constructor or a subclass.
		''' </summary>
		Public Overridable Property Value As Object
			Get
				Return _value
			End Get
			Set(ByVal value As Object)
				_value = value
			End Set
		End Property
		Private _value As Object

		Public Overloads Overridable Property Column As String
			Get
				Return sColumn
			End Get
			Protected Set(ByVal value As String)
				sColumn = value
			End Set
		End Property
		Private sColumn As String

		Public Overridable Property Format As String
			Get
				Return sFormat
			End Get
			Set(ByVal value As String)
				sFormat = value
			End Set
		End Property
		Private sFormat As String

		''' <summary>
		''' `sFormatNEW` and `sColumnNEW` default to empty strings when they are omitted.
		''' </summary>
		Public Sub New(ByRef cCurrentNEW As TEntityBase, ByRef cContextNEW As TContext, ByVal sConnectionKeyNEW As String, ByRef objValueNEW As Object, Optional ByRef sFormatNEW As String = "", Optional ByRef sColumnNEW As String = "")
			MyBase.New(cCurrentNEW, cContextNEW, sConnectionKeyNEW)
			_value = objValueNEW
			sFormat = sFormatNEW
			sColumn = sColumnNEW
		End Sub
	End Class

End Namespace
