' Defines the cancellable argument types raised around tree-model data work on a BaseNode: a
' check-state change, loading from a DbDataReader, and syncing from entities. The syncing type
' also has a form that carries a DbContext. Every type chains its parameterless constructor to the
' node overload with Nothing, so the node can be absent. The node and context are fixed by the
' constructors and have protected setters, while the payload properties such as DataReader and
' SourceEntities can be set by whoever handles the event. The check-state type stores one
' enEnableDisableCheckState value and exposes it as a plain CheckState in both directions.
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Windows.Forms
Imports Aga.Controls.Tree
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI.Enums
Imports System.Data.Entity

Namespace Core.UI.Tree.Events
  '================================================================================================================================
  Public Class BaseTreeModelDataCancelEventArgs
    Inherits CancelEventArgs
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Private nNode As BaseNode
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Property Node As BaseNode
      Get
        ' This is Nothing when the parameterless constructor was used.
        Return nNode
      End Get
      Protected Set(value As BaseNode)
        ' The setter is protected, so only the constructors and subclasses can attach the node.
        nNode = value
      End Set
    End Property 'Node
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub New()
      ' Chains to the node overload so that construction runs through a single path.
      Me.New(Nothing)
    End Sub 'New
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub New(nNodeNEW As BaseNode)
      ' Goes through the property rather than the field, so a subclass hooking the setter still
      ' sees the assignment.
      Me.Node = nNodeNEW
    End Sub 'New

    '--------------------------------------------------------------------------------------------------------------------------------------------
  End Class 'BaseTreeModelDataCancelEventArgs
  '================================================================================================================================
  Public Class BaseTreeModelDataCheckStateCancelEventArgs
    Inherits BaseTreeModelDataCancelEventArgs
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Private iCheckStateEnableDisable As enEnableDisableCheckState = enEnableDisableCheckState.UncheckedExplicit
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Overridable Overloads Property CheckState As CheckState
      Get
        '-- stato
        If CheckStateEnableDisable = enEnableDisableCheckState.LockedCheckedImplicit Or CheckStateEnableDisable = enEnableDisableCheckState.CheckedExplicit Then
          '-- Checked
          Return CheckState.Checked
        ElseIf CheckStateEnableDisable = enEnableDisableCheckState.LockedUncheckedImplicitNoSelectable Or CheckStateEnableDisable = enEnableDisableCheckState.UncheckedExplicitNoSelectable Then
          '-- indeterminate
          Return CheckState.Indeterminate
        Else
          '-- Unchecked
          Return CheckState.Unchecked
        End If
      End Get
      Set(value As CheckState)
        '-- assume it is unchanged
        Dim iResult As enEnableDisableCheckState = CheckStateEnableDisable
        '-- not gray, explicit states
        If CheckStateEnableDisable >= 0 Then
          ' The setter keeps the stored state in its current family: a stored value at or above
          ' zero is given an explicit state, any other value a locked one. For example, with the
          ' stored value UncheckedExplicit and Checked assigned, the result is CheckedExplicit,
          ' and the getter then reads it back as Checked.
          If value = CheckState.Checked Then
            iResult = enEnableDisableCheckState.CheckedExplicit
          ElseIf value = CheckState.Indeterminate Then
            ' Indeterminate is stored as the explicit no-selectable state, which the getter maps
            ' back to Indeterminate.
            iResult = enEnableDisableCheckState.UncheckedExplicitNoSelectable
          Else
            ' Unchecked, and any other value, becomes the plain explicit unchecked state.
            iResult = enEnableDisableCheckState.UncheckedExplicit
          End If
          '-- gray, locked states
        ElseIf value = CheckState.Checked Then
          ' For a locked stored state (a value below zero), assigning Checked yields
          ' LockedCheckedImplicit, which still reads back as Checked.
          iResult = enEnableDisableCheckState.LockedCheckedImplicit
        ElseIf value = CheckState.Indeterminate Then
          ' The locked form of Indeterminate, which the getter also reports as Indeterminate.
          iResult = enEnableDisableCheckState.LockedUncheckedImplicitNoSelectable
        Else
          ' The locked unchecked state is not listed in the getter's first two branches, so it
          ' reads back as Unchecked.
          iResult = enEnableDisableCheckState.LockedUncheckedImplicit
        End If

        '-- change? assign
        If iResult <> CheckStateEnableDisable Then CheckStateEnableDisable = iResult
      End Set
    End Property
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Overridable Property CheckStateEnableDisable As enEnableDisableCheckState
      Get
        ' This defaults to UncheckedExplicit, so a new instance reports CheckState.Unchecked.
        Return iCheckStateEnableDisable
      End Get
      Set(value As enEnableDisableCheckState)
        ' The field is written only on a real change. The CheckState setter also assigns through
        ' this overridable property, so an override sees every change made either way.
        If iCheckStateEnableDisable <> value Then
          iCheckStateEnableDisable = value
        End If
      End Set
    End Property
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub New()
      ' Creates arguments with no node and the default explicit unchecked state.
      Me.New(Nothing)
    End Sub 'New
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub New(nNodeNEW As BaseNode)
      MyBase.New(nNodeNEW)
    End Sub 'New
    '--------------------------------------------------------------------------------------------------------------------------------------------

  End Class 'BaseTreeModelDataCheckStateCancelEventArgs
  '================================================================================================================================
  Public Class BaseTreeModelDataLoadingCancelEventArgs
    Inherits BaseTreeModelDataCancelEventArgs
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Private cDataReader As DbDataReader = Nothing
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Property DataReader As DbDataReader
      Get
        ' This is Nothing unless a handler or the raiser assigns a reader.
        Return cDataReader
      End Get
      Set(value As DbDataReader)
        cDataReader = value
      End Set
    End Property 'DataReader
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub New()
      Me.New(Nothing)
    End Sub 'New
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub New(nNodeNEW As BaseNode)
      MyBase.New(nNodeNEW)
    End Sub 'New
    '--------------------------------------------------------------------------------------------------------------------------------------------

  End Class 'BaseTreeModelDataLoadingCancelEventArgs
  '================================================================================================================================
  Public Class BaseTreeModelDataSyncingCancelEventArgs
    Inherits BaseTreeModelDataCancelEventArgs
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Private rowsSourceEntities() As EntityBase = Nothing
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Property SourceEntities As EntityBase()
      Get
        ' This is Nothing until an array of source entities is assigned.
        Return rowsSourceEntities
      End Get
      Set(value As EntityBase())
        rowsSourceEntities = value
      End Set
    End Property 'SourceEntities
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub New()
      Me.New(Nothing)
    End Sub 'New
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub New(nNodeNEW As BaseNode)
      MyBase.New(nNodeNEW)
    End Sub 'New
    '--------------------------------------------------------------------------------------------------------------------------------------------

  End Class 'BaseTreeModelDataSyncingCancelEventArgs
  '================================================================================================================================
  Public Class BaseTreeModelDataSyncingCancelEventArgs(Of TContext As DbContext)
    Inherits BaseTreeModelDataSyncingCancelEventArgs
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Private cContext As TContext
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Property Context As TContext
      Get
        ' The setter is protected, so the context is normally the one given to the constructor.
        Return cContext
      End Get
      Protected Set(value As TContext)
        cContext = value
      End Set
    End Property 'Context
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub New(cContextNEW As TContext)
      ' This overload passes Nothing for the node and keeps only the context.
      Me.New(Nothing, cContextNEW)
    End Sub 'New
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub New(nNodeNEW As BaseNode, cContextNEW As TContext)
      ' The base chain stores the node first, and the context is added after it.
      MyBase.New(nNodeNEW)

      ' Writes the field directly rather than going through the protected setter.
      cContext = cContextNEW
    End Sub 'New

    '--------------------------------------------------------------------------------------------------------------------------------------------
  End Class 'BaseTreeModelDataSyncingCancelEventArgs
  '================================================================================================================================

End Namespace 'Jallavik.ADR.Core.UI.Tree.Events
