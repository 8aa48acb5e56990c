' Edits one record of the table named by DataMemberTable in a Windows Forms dialog, binding
' controls whose Tag names a column of that table to a BindingSource over a DataSet. On Load,
' proInit prepares the factory, the DataSet (the caller's, passed as the "ds" extra parameter, or
' a new cemfuDataSet) and the BindingSource. NewItem then adds a row with a fresh GUID when GUID
' is empty; otherwise Sync locates or fetches the existing row. A focused control's Parse followed
' by a successful BindingComplete marks the form modified, raises eChangedFieldValue and refreshes
' the OK button and title through the isModi delegate. UpdateItem validates every bound field,
' then either commits the edit into the caller's DataSet or saves it through a factory data
' object, raising before/after events that subscribers can cancel. The OK, Cancel and closing
' paths all work through UpdateItem and the modified flag.
Imports System.Data
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing
Imports Jallavik
Imports Jallavik.DataObjects.Library
Imports Jallavik.Framework
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.Framework.UI.Grid
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports System.Windows.Forms


Namespace WinManager
''' <summary>
''' Finestra di servizio per la gestione di una proprietà.
''' </summary>
Public Class frmPro
    Implements IFactoryConsumer
    Implements IFactoryConsumerState
    Implements IUserSupportInterface
    Implements IAppWinStyle

#Region " Public property, method and event explicit "

#Region " Property "


#Region " Maschera "

    ''' <summary>
    ''' Attached to every binding's BindingComplete by the second proAssegnaCTRL overload. It relays
    ''' the event to eControlBindingComplete subscribers first. It then counts a successful push of
    ''' a control value into the data source as a user edit only when the bound control has focus,
    ''' so pushes from an unfocused control never reach OnChangedFieldValue.
    ''' </summary>
    Protected Overridable Sub OnControlBindingComplete(ByVal sender As Object, ByVal e As BindingCompleteEventArgs)
        If Not Me.Events("eControlBindingComplete") Is Nothing Then
            RaiseEvent eControlBindingComplete(sender, e)
        End If
        ' For example, typing in a focused TextBox bound with OnPropertyChanged fires Parse, which
        ' records the field, and then a DataSourceUpdate completion with state Success, which
        ' reports that field. A completion in any other state is ignored here.
        If e.BindingCompleteContext = BindingCompleteContext.DataSourceUpdate AndAlso _
        e.BindingCompleteState = BindingCompleteState.Success AndAlso _
        e.Binding.Control.Focused Then
            OnChangedFieldValue()
        End If
    End Sub

    ''' <summary>
    ''' Subscribers are kept in the form's Events list under a string key rather than in a delegate
    ''' field. The same add, remove and raise pattern is used by every custom event in this class,
    ''' and raising with no subscriber stored does nothing.
    ''' </summary>
    Public Custom Event eControlBindingComplete As EventHandler(Of BindingCompleteEventArgs)
        AddHandler(ByVal value As EventHandler(Of BindingCompleteEventArgs))
            Dim d As EventHandler(Of BindingCompleteEventArgs) = CType(Me.Events("eControlBindingComplete"), EventHandler(Of BindingCompleteEventArgs))
            If d Is Nothing Then
                Me.Events.AddHandler("eControlBindingComplete", value)
            Else
                ' An existing delegate is combined with the new one and stored back under the same
                ' key, so handlers run in the order they were added.
                Me.Events("eControlBindingComplete") = System.Delegate.Combine(d, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of BindingCompleteEventArgs))
            Dim d As EventHandler(Of BindingCompleteEventArgs) = CType(Me.Events("eControlBindingComplete"), EventHandler(Of BindingCompleteEventArgs))
            ' With no stored delegate there is nothing to remove. Otherwise Delegate.Remove drops
            ' the last matching occurrence, and can leave Nothing under the key, which every raise
            ' and OnXxx check then treats as having no subscribers.
            If d Is Nothing Then
                Me.Events.RemoveHandler("eControlBindingComplete", value)
            Else
                Me.Events("eControlBindingComplete") = System.Delegate.Remove(d, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As BindingCompleteEventArgs)
            ' The delegate is read at raise time, so adding or removing a handler while a handler
            ' runs only affects later raises.
            Dim d As EventHandler(Of BindingCompleteEventArgs) = CType(Me.Events("eControlBindingComplete"), EventHandler(Of BindingCompleteEventArgs))
            If Not d Is Nothing Then
                d.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Attached to every binding's Format event. It only relays the conversion from the data-source
    ''' value to the control value, so eControlFormatValue subscribers can replace e.Value before
    ''' the control shows it.
    ''' </summary>
    Protected Overridable Sub OnControlFormatValue(ByVal sender As Object, ByVal e As ConvertEventArgs)
        If Not Me.Events("eControlFormatValue") Is Nothing Then
            RaiseEvent eControlFormatValue(sender, e)
        End If
    End Sub

    Public Custom Event eControlFormatValue As EventHandler(Of ConvertEventArgs)
        AddHandler(ByVal value As EventHandler(Of ConvertEventArgs))
            Dim d As EventHandler(Of ConvertEventArgs) = CType(Me.Events("eControlFormatValue"), EventHandler(Of ConvertEventArgs))
            If d Is Nothing Then
                Me.Events.AddHandler("eControlFormatValue", value)
            Else
                Me.Events("eControlFormatValue") = System.Delegate.Combine(d, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of ConvertEventArgs))
            Dim d As EventHandler(Of ConvertEventArgs) = CType(Me.Events("eControlFormatValue"), EventHandler(Of ConvertEventArgs))
            If d Is Nothing Then
                Me.Events.RemoveHandler("eControlFormatValue", value)
            Else
                Me.Events("eControlFormatValue") = System.Delegate.Remove(d, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As ConvertEventArgs)
            Dim d As EventHandler(Of ConvertEventArgs) = CType(Me.Events("eControlFormatValue"), EventHandler(Of ConvertEventArgs))
            If Not d Is Nothing Then
                d.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Attached to Parse only for controls that were enabled when bound. It records the column the
    ''' control writes and the value being written, so the BindingComplete that follows can report
    ''' the change. Subscribers to eControlParseValue run after this recording. If they replace
    ''' e.Value, the new value is what reaches the row, but the recorded value stays the earlier
    ''' one.
    ''' </summary>
    Protected Overridable Sub OnControlParseValue(ByVal sender As Object, ByVal e As ConvertEventArgs)
        If Not sender Is Nothing AndAlso TypeOf sender Is Binding Then
            ' For a binding created by proAssegnaCTRL the data member is sCampo itself, so
            ' BindingField is the same column name used as the key in dicDataBnd and in the row.
            sLastParseField = DirectCast(sender, Binding).BindingMemberInfo.BindingField
            objLastParseValue = e.Value
        End If
        If Not Me.Events("eControlParseValue") Is Nothing Then
            RaiseEvent eControlParseValue(sender, e)
        End If
    End Sub

    Public Custom Event eControlParseValue As EventHandler(Of ConvertEventArgs)
        AddHandler(ByVal value As EventHandler(Of ConvertEventArgs))
            Dim d As EventHandler(Of ConvertEventArgs) = CType(Me.Events("eControlParseValue"), EventHandler(Of ConvertEventArgs))
            If d Is Nothing Then
                Me.Events.AddHandler("eControlParseValue", value)
            Else
                Me.Events("eControlParseValue") = System.Delegate.Combine(d, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of ConvertEventArgs))
            Dim d As EventHandler(Of ConvertEventArgs) = CType(Me.Events("eControlParseValue"), EventHandler(Of ConvertEventArgs))
            If d Is Nothing Then
                Me.Events.RemoveHandler("eControlParseValue", value)
            Else
                Me.Events("eControlParseValue") = System.Delegate.Remove(d, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As ConvertEventArgs)
            Dim d As EventHandler(Of ConvertEventArgs) = CType(Me.Events("eControlParseValue"), EventHandler(Of ConvertEventArgs))
            If Not d Is Nothing Then
                d.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Pending change recorded by OnControlParseValue and consumed by the parameterless
    ''' OnChangedFieldValue. An empty name means nothing is pending.
    ''' </summary>
    Private sLastParseField As String = String.Empty
    Private objLastParseValue As Object = Nothing

#End Region

#End Region

#Region " Method "

    ''' <summary>
    ''' Raises eChangedFieldValue for one field and returns the ErrorMessage a handler left in the
    ''' shared args. The result is an empty string when nobody is subscribed. All handlers share one
    ''' args object, so the message set last wins.
    ''' </summary>
    Protected Friend Overridable Function OnChangedFieldValue( _
       ByVal sCampo As String, _
       ByVal objValore As Object _
    ) As String
        If Not Me.Events("eChangedFieldValue") Is Nothing Then
            Dim e As New FieldValueEventArgs(sCampo, objValore)
            RaiseEvent eChangedFieldValue(Me, e)
            Return e.ErrorMessage
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Reports the change recorded by the last Parse and then clears it, so each parsed value is
    ''' reported once. With nothing pending it returns an empty string and leaves the modified flag
    ''' alone. The form is marked modified even when a handler returns an error message.
    ''' </summary>
    Protected Friend Overridable Function OnChangedFieldValue() As String
        If Not String.IsNullOrEmpty(sLastParseField) Then
            Dim sError As String
            sError = OnChangedFieldValue(sLastParseField, objLastParseValue)
            ' Set before notifying the delegate, so frmPro_isModiChanged already sees isModi True
            ' when it enables OK and adds the modified suffix to the title.
            boIsModi = True
            If Not deleisModi Is Nothing Then
                ' A fresh args object carries the same field, value and error message to the
                ' isModi delegate.
                Dim e As New FieldValueEventArgs(sLastParseField, objLastParseValue)
                e.ErrorMessage = sError
                deleisModi(Me, e)
            End If
            ' Clearing here means a further BindingComplete for the same edit, with no new Parse
            ' in between, reports nothing.
            sLastParseField = String.Empty
            objLastParseValue = Nothing
            Return sError
        End If
        Return String.Empty
    End Function

#End Region

#Region " Event "

    ''' <summary>
    ''' Raised after a focused, enabled control has pushed a parsed value into the row. A handler
    ''' can set ErrorMessage, which OnChangedFieldValue returns and forwards to the isModi delegate.
    ''' </summary>
    Public Custom Event eChangedFieldValue As EventHandler(Of FieldValueEventArgs) _
        Implements IFactoryConsumerState.eChangedFieldValue
        AddHandler(ByVal value As EventHandler(Of FieldValueEventArgs))
            Dim d As EventHandler(Of FieldValueEventArgs) = CType(Me.Events("eChangedFieldValue"), EventHandler(Of FieldValueEventArgs))
            If d Is Nothing Then
                Me.Events.AddHandler("eChangedFieldValue", value)
            Else
                Me.Events("eChangedFieldValue") = System.Delegate.Combine(d, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of FieldValueEventArgs))
            Dim d As EventHandler(Of FieldValueEventArgs) = CType(Me.Events("eChangedFieldValue"), EventHandler(Of FieldValueEventArgs))
            If d Is Nothing Then
                Me.Events.RemoveHandler("eChangedFieldValue", value)
            Else
                Me.Events("eChangedFieldValue") = System.Delegate.Remove(d, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As FieldValueEventArgs)
            Dim d As EventHandler(Of FieldValueEventArgs) = CType(Me.Events("eChangedFieldValue"), EventHandler(Of FieldValueEventArgs))
            If Not d Is Nothing Then
                d.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Called by proValidateField with the value currently stored in the row, not the control's
    ''' text. A non-empty ErrorMessage marks that field invalid. With no subscriber every field
    ''' passes.
    ''' </summary>
    Friend Overridable Function OnValidateFieldValue( _
       ByVal sCampo As String, _
       ByVal objValore As Object _
    ) As String
        If Not Me.Events("eValidateFieldValue") Is Nothing Then
            Dim e As New FieldValueEventArgs(sCampo, objValore)
            RaiseEvent eValidateFieldValue(Me, e)
            Return e.ErrorMessage
        End If
        Return String.Empty
    End Function

    Public Custom Event eValidateFieldValue As EventHandler(Of FieldValueEventArgs) _
        Implements IFactoryConsumerState.eValidateFieldValue
        AddHandler(ByVal value As EventHandler(Of FieldValueEventArgs))
            Dim d As EventHandler(Of FieldValueEventArgs) = CType(Me.Events("eValidateFieldValue"), EventHandler(Of FieldValueEventArgs))
            If d Is Nothing Then
                Me.Events.AddHandler("eValidateFieldValue", value)
            Else
                Me.Events("eValidateFieldValue") = System.Delegate.Combine(d, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of FieldValueEventArgs))
            Dim d As EventHandler(Of FieldValueEventArgs) = CType(Me.Events("eValidateFieldValue"), EventHandler(Of FieldValueEventArgs))
            If d Is Nothing Then
                Me.Events.RemoveHandler("eValidateFieldValue", value)
            Else
                Me.Events("eValidateFieldValue") = System.Delegate.Remove(d, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As FieldValueEventArgs)
            Dim d As EventHandler(Of FieldValueEventArgs) = CType(Me.Events("eValidateFieldValue"), EventHandler(Of FieldValueEventArgs))
            If Not d Is Nothing Then
                d.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Saves through UpdateItem. On failure the queued messages are shown and DialogResult is reset
    ''' to None, so the dialog stays open. On success, setting OK closes a modal dialog, and because
    ''' UpdateItem has just cleared the modified flag, FormClosing does not prompt again.
    ''' </summary>
    Protected Overridable Sub OnOKClick(ByVal e As EventArgs)
        If Not UpdateItem() Then
            BaseApp.Current.EventMan.Display()
            DialogResult = Windows.Forms.DialogResult.None
        Else
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Protected Overridable Sub OnCancelClick(ByVal e As EventArgs)
        ' In caller-DataSet mode, RejectChanges undoes every pending change of the whole table,
        ' not only this record. Without a "ds" parameter nothing is rolled back here.
        If dicExtraParameters.ContainsKey("ds") Then
            ds.Tables(DataMemberTable).RejectChanges()
        End If
        ' The modified flag is not cleared, so a form with edits still goes through the
        ' unsaved-changes prompt in FormClosing when the dialog closes.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Like every OnBefore/OnAfter function here, it returns False only when a handler sets Cancel,
    ''' and True when nobody is subscribed. This overload gives handlers the newly added row.
    ''' </summary>
    Friend Function OnAfterNewItem(ByVal row As System.Data.DataRow) As Boolean
        If Not Me.Events("eAfterNewItem") Is Nothing Then
            Dim e As New FactoryConsumerCancelEventArgs(row)
            RaiseEvent eAfterNewItem(Me, e)
            Return Not e.Cancel
        End If
        Return True
    End Function

    ''' <summary>
    ''' Variant whose args carry no row; the same cancel rule applies.
    ''' </summary>
    Friend Function OnAfterNewItem() As Boolean
        If Not Me.Events("eAfterNewItem") Is Nothing Then
            Dim e As New FactoryConsumerCancelEventArgs
            RaiseEvent eAfterNewItem(Me, e)
            Return Not e.Cancel
        End If
        Return True
    End Function

    ''' <summary>
    ''' Raised by NewItem once the row exists and its GUID column is set. Cancelling makes NewItem
    ''' return False, and frmPro_Load then disables the controls.
    ''' </summary>
    Public Custom Event eAfterNewItem As EventHandler(Of FactoryConsumerCancelEventArgs) _
        Implements IFactoryConsumerState.eAfterNewItem
        AddHandler(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
            Dim d As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterNewItem"), EventHandler(Of FactoryConsumerCancelEventArgs))
            If d Is Nothing Then
                Me.Events.AddHandler("eAfterNewItem", value)
            Else
                Me.Events("eAfterNewItem") = System.Delegate.Combine(d, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
            Dim d As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterNewItem"), EventHandler(Of FactoryConsumerCancelEventArgs))
            If d Is Nothing Then
                Me.Events.RemoveHandler("eAfterNewItem", value)
            Else
                Me.Events("eAfterNewItem") = System.Delegate.Remove(d, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs)
            Dim d As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterNewItem"), EventHandler(Of FactoryConsumerCancelEventArgs))
            If Not d Is Nothing Then
                d.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Its result becomes Sync's return value. A cancel therefore makes the load count as failed,
    ''' although the row is already positioned or filled.
    ''' </summary>
    Friend Function OnAfterSync(ByVal row As System.Data.DataRow) As Boolean
        If Not Me.Events("eAfterSync") Is Nothing Then
            Dim e As New FactoryConsumerCancelEventArgs(row)
            RaiseEvent eAfterSync(Me, e)
            Return Not e.Cancel
        End If
        Return True
    End Function

    Friend Function OnAfterSync() As Boolean
        If Not Me.Events("eAfterSync") Is Nothing Then
            Dim e As New FactoryConsumerCancelEventArgs
            RaiseEvent eAfterSync(Me, e)
            Return Not e.Cancel
        End If
        Return True
    End Function

    ''' <summary>
    ''' Raised on both Sync paths after the current row's GUID column has been written, and before
    ''' the statistics control is initialised and the controls are bound.
    ''' </summary>
    Public Custom Event eAfterSync As EventHandler(Of FactoryConsumerCancelEventArgs) _
        Implements IFactoryConsumerState.eAfterSync
        AddHandler(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
            Dim d As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterSync"), EventHandler(Of FactoryConsumerCancelEventArgs))
            If d Is Nothing Then
                Me.Events.AddHandler("eAfterSync", value)
            Else
                Me.Events("eAfterSync") = System.Delegate.Combine(d, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
            Dim d As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterSync"), EventHandler(Of FactoryConsumerCancelEventArgs))
            If d Is Nothing Then
                Me.Events.RemoveHandler("eAfterSync", value)
            Else
                Me.Events("eAfterSync") = System.Delegate.Remove(d, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs)
            Dim d As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterSync"), EventHandler(Of FactoryConsumerCancelEventArgs))
            If Not d Is Nothing Then
                d.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Its result is UpdateItem's result. A cancel here, even after the data object has saved,
    ''' still reports failure and leaves the form marked modified.
    ''' </summary>
    Friend Function OnAfterUpdate(ByVal row As System.Data.DataRow) As Boolean
        If Not Me.Events("eAfterUpdate") Is Nothing Then
            Dim e As New FactoryConsumerCancelEventArgs(row)
            RaiseEvent eAfterUpdate(Me, e)
            Return Not e.Cancel
        End If
        Return True
    End Function

    Friend Function OnAfterUpdate() As Boolean
        If Not Me.Events("eAfterUpdate") Is Nothing Then
            Dim e As New FactoryConsumerCancelEventArgs
            RaiseEvent eAfterUpdate(Me, e)
            Return Not e.Cancel
        End If
        Return True
    End Function

    ''' <summary>
    ''' Raised after EndEdit in caller-DataSet mode, or after a data-object update that left no
    ''' LastException on the command.
    ''' </summary>
    Public Custom Event eAfterUpdate As EventHandler(Of FactoryConsumerCancelEventArgs) _
        Implements IFactoryConsumerState.eAfterUpdate
        AddHandler(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
            Dim d As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterUpdate"), EventHandler(Of FactoryConsumerCancelEventArgs))
            If d Is Nothing Then
                Me.Events.AddHandler("eAfterUpdate", value)
            Else
                Me.Events("eAfterUpdate") = System.Delegate.Combine(d, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
            Dim d As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterUpdate"), EventHandler(Of FactoryConsumerCancelEventArgs))
            If d Is Nothing Then
                Me.Events.RemoveHandler("eAfterUpdate", value)
            Else
                Me.Events("eAfterUpdate") = System.Delegate.Remove(d, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs)
            Dim d As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterUpdate"), EventHandler(Of FactoryConsumerCancelEventArgs))
            If Not d Is Nothing Then
                d.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Checked after the new GUID has been chosen but before the row is added. A cancel adds no
    ''' row, and NewItem returns False.
    ''' </summary>
    Friend Function OnBeforeNewItem() As Boolean
        If Not Me.Events("eBeforeNewItem") Is Nothing Then
            Dim e As New CancelEventArgs
            RaiseEvent eBeforeNewItem(Me, e)
            Return Not e.Cancel
        End If
        Return True
    End Function

    Public Custom Event eBeforeNewItem As EventHandler(Of CancelEventArgs) _
        Implements IFactoryConsumerState.eBeforeNewItem
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs))
            Dim d As EventHandler(Of CancelEventArgs) = CType(Me.Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
            If d Is Nothing Then
                Me.Events.AddHandler("eBeforeNewItem", value)
            Else
                Me.Events("eBeforeNewItem") = System.Delegate.Combine(d, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs))
            Dim d As EventHandler(Of CancelEventArgs) = CType(Me.Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
            If d Is Nothing Then
                Me.Events.RemoveHandler("eBeforeNewItem", value)
            Else
                Me.Events("eBeforeNewItem") = System.Delegate.Remove(d, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs)
            Dim d As EventHandler(Of CancelEventArgs) = CType(Me.Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
            If Not d Is Nothing Then
                d.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Checked on each Sync path before anything is positioned or filled. When cancelled on the
    ''' caller-DataSet path, Sync does not fall back to the factory path and returns False.
    ''' </summary>
    Friend Function OnBeforeSync() As Boolean
        If Not Me.Events("eBeforeSync") Is Nothing Then
            Dim e As New CancelEventArgs
            RaiseEvent eBeforeSync(Me, e)
            Return Not e.Cancel
        End If
        Return True
    End Function

    Public Custom Event eBeforeSync As EventHandler(Of CancelEventArgs) _
        Implements IFactoryConsumerState.eBeforeSync
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs))
            Dim d As EventHandler(Of CancelEventArgs) = CType(Me.Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
            If d Is Nothing Then
                Me.Events.AddHandler("eBeforeSync", value)
            Else
                Me.Events("eBeforeSync") = System.Delegate.Combine(d, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs))
            Dim d As EventHandler(Of CancelEventArgs) = CType(Me.Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
            If d Is Nothing Then
                Me.Events.RemoveHandler("eBeforeSync", value)
            Else
                Me.Events("eBeforeSync") = System.Delegate.Remove(d, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs)
            Dim d As EventHandler(Of CancelEventArgs) = CType(Me.Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
            If Not d Is Nothing Then
                d.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Checked only after validation has passed. Cancelling skips the save and makes UpdateItem
    ''' return False.
    ''' </summary>
    Friend Function OnBeforeUpdate() As Boolean
        If Not Me.Events("eBeforeUpdate") Is Nothing Then
            Dim e As New CancelEventArgs
            RaiseEvent eBeforeUpdate(Me, e)
            Return Not e.Cancel
        End If
        Return True
    End Function

    Public Custom Event eBeforeUpdate As EventHandler(Of CancelEventArgs) _
        Implements IFactoryConsumerState.eBeforeUpdate
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs))
            Dim d As EventHandler(Of CancelEventArgs) = CType(Me.Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
            If d Is Nothing Then
                Me.Events.AddHandler("eBeforeUpdate", value)
            Else
                Me.Events("eBeforeUpdate") = System.Delegate.Combine(d, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs))
            Dim d As EventHandler(Of CancelEventArgs) = CType(Me.Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
            If d Is Nothing Then
                Me.Events.RemoveHandler("eBeforeUpdate", value)
            Else
                Me.Events("eBeforeUpdate") = System.Delegate.Remove(d, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs)
            Dim d As EventHandler(Of CancelEventArgs) = CType(Me.Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
            If Not d Is Nothing Then
                d.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Called from proInit after factory and any caller DataSet are in place, but before the
    ''' BindingSource exists. A cancel stops initialisation and IsInit stays False.
    ''' </summary>
    Friend Function OnInitExternal() As Boolean
        If Not Me.Events("eInitExternal") Is Nothing Then
            Dim e As New CancelEventArgs
            RaiseEvent eInitExternal(Me, e)
            Return Not e.Cancel
        End If
        Return True
    End Function

    Public Custom Event eInitExternal As EventHandler(Of CancelEventArgs) _
        Implements IFactoryConsumerState.eInitExternal
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs))
            Dim d As EventHandler(Of CancelEventArgs) = CType(Me.Events("eInitExternal"), EventHandler(Of CancelEventArgs))
            If d Is Nothing Then
                Me.Events.AddHandler("eInitExternal", value)
            Else
                Me.Events("eInitExternal") = System.Delegate.Combine(d, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs))
            Dim d As EventHandler(Of CancelEventArgs) = CType(Me.Events("eInitExternal"), EventHandler(Of CancelEventArgs))
            If d Is Nothing Then
                Me.Events.RemoveHandler("eInitExternal", value)
            Else
                Me.Events("eInitExternal") = System.Delegate.Remove(d, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs)
            Dim d As EventHandler(Of CancelEventArgs) = CType(Me.Events("eInitExternal"), EventHandler(Of CancelEventArgs))
            If Not d Is Nothing Then
                d.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Gives eSync handlers the command and the data object just before Fill runs. It has no return
    ''' value and cannot stop the sync.
    ''' </summary>
    Friend Sub OnSync( _
          ByRef command As DataObjectCommand, _
          ByRef oggetto As IDataObject(Of DataSet) _
    )
        If Not Me.Events("eSync") Is Nothing Then
            Dim e As New FactoryConsumerOperationEventArgs(command, oggetto)
            RaiseEvent eSync(Me, e)
        End If
    End Sub

    Public Custom Event eSync As EventHandler(Of FactoryConsumerOperationEventArgs) _
        Implements IFactoryConsumerState.eSync
        AddHandler(ByVal value As EventHandler(Of FactoryConsumerOperationEventArgs))
            Dim d As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Me.Events("eSync"), EventHandler(Of FactoryConsumerOperationEventArgs))
            If d Is Nothing Then
                Me.Events.AddHandler("eSync", value)
            Else
                Me.Events("eSync") = System.Delegate.Combine(d, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of FactoryConsumerOperationEventArgs))
            Dim d As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Me.Events("eSync"), EventHandler(Of FactoryConsumerOperationEventArgs))
            If d Is Nothing Then
                Me.Events.RemoveHandler("eSync", value)
            Else
                Me.Events("eSync") = System.Delegate.Remove(d, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As FactoryConsumerOperationEventArgs)
            Dim d As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Me.Events("eSync"), EventHandler(Of FactoryConsumerOperationEventArgs))
            If Not d Is Nothing Then
                d.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Gives eUpdate handlers the command and the data object just before Update runs. It has no
    ''' return value and cannot stop the save; eBeforeUpdate is the cancellable step.
    ''' </summary>
    Friend Sub OnUpdate( _
       ByRef command As DataObjectCommand, _
       ByRef oggetto As IDataObject(Of DataSet) _
    )
        If Not Me.Events("eUpdate") Is Nothing Then
            Dim e As New FactoryConsumerOperationEventArgs(command, oggetto)
            RaiseEvent eUpdate(Me, e)
        End If
    End Sub

    Public Custom Event eUpdate As EventHandler(Of FactoryConsumerOperationEventArgs) _
        Implements IFactoryConsumerState.eUpdate
        AddHandler(ByVal value As EventHandler(Of FactoryConsumerOperationEventArgs))
            Dim d As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Me.Events("eUpdate"), EventHandler(Of FactoryConsumerOperationEventArgs))
            If d Is Nothing Then
                Me.Events.AddHandler("eUpdate", value)
            Else
                Me.Events("eUpdate") = System.Delegate.Combine(d, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of FactoryConsumerOperationEventArgs))
            Dim d As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Me.Events("eUpdate"), EventHandler(Of FactoryConsumerOperationEventArgs))
            If d Is Nothing Then
                Me.Events.RemoveHandler("eUpdate", value)
            Else
                Me.Events("eUpdate") = System.Delegate.Remove(d, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As FactoryConsumerOperationEventArgs)
            Dim d As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Me.Events("eUpdate"), EventHandler(Of FactoryConsumerOperationEventArgs))
            If Not d Is Nothing Then
                d.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region

#End Region

#Region " IFactoryConsumerState "

    ''' <summary>
    ''' DataSet holding the edited table: either the caller's object from the "ds" extra parameter
    ''' or one created in proInit.
    ''' </summary>
    Protected ds As DataSet
    ''' <summary>
    ''' Bound to ds with DataMemberTable. Every control binding and every row operation (AddNew,
    ''' Find, EndEdit, Current) goes through it.
    ''' </summary>
    Protected bsOggetto As BindingSource
    ''' <summary>
    ''' Created once in proInit from FactoryConfiguration and FactoryDataPath. proGetNewGuid, Sync
    ''' and UpdateItem use it, so they must run after proInit.
    ''' </summary>
    Protected factory As DataObjectFactory

    ''' <summary>
    ''' Always False; the form never reports a deleted record.
    ''' </summary>
    Public ReadOnly Property IsDel() As Boolean Implements IFactoryConsumerState.IsDel
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Set by proInit. NewItem, Sync and UpdateItem do nothing useful while it is False.
    ''' </summary>
    Private boInit As Boolean = False

    Public Overridable Property IsInit() As Boolean Implements IFactoryConsumerState.IsInit
        Get
            Return boInit
        End Get
        Set(ByVal value As Boolean)
            boInit = value
        End Set
    End Property

    ''' <summary>
    ''' Guards proBindControls, so controls are bound only once per form. Derived classes can reset
    ''' it through the protected setter.
    ''' </summary>
    Private boBound As Boolean = False

    Public Property IsBound() As Boolean Implements IFactoryConsumerState.IsBound
        Get
            Return boBound
        End Get
        Protected Set(ByVal value As Boolean)
            boBound = value
        End Set
    End Property

    ''' <summary>
    ''' Set True by OnChangedFieldValue and set to the inverse of the save result by UpdateItem. It
    ''' drives the OK button, the title and the closing prompt.
    ''' </summary>
    Private boIsModi As Boolean = False

    Public Overridable ReadOnly Property isModi() As Boolean Implements IFactoryConsumerState.IsModi
        Get
            Return boIsModi
        End Get
    End Property

    Private deleisModi As EventHandler(Of System.EventArgs)
    ''' <summary>
    ''' Write-only. Assigning Nothing removes every handler; any other value is appended to those
    ''' already stored, so assigning the same handler twice makes it run twice.
    ''' </summary>
    Public WriteOnly Property IsModiChangedDelegate() As EventHandler(Of System.EventArgs) Implements IFactoryConsumerState.IsModiChangedDelegate
        Set(ByVal value As EventHandler(Of System.EventArgs))
            If value Is Nothing Then
                deleisModi = Nothing
            Else
                If deleisModi Is Nothing Then
                    deleisModi = value
                Else
                    deleisModi = CType(System.Delegate.Combine(deleisModi, value), EventHandler(Of System.EventArgs))
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Set by NewItem and read by proUpdateTitle, which shows the modified suffix for a new record
    ''' even before any edit.
    ''' </summary>
    Private boNew As Boolean = False

    Public Overridable Property isNew() As Boolean Implements IFactoryConsumerState.IsNew
        Get
            Return boNew
        End Get
        Set(ByVal value As Boolean)
            ' The comparison only skips assigning an equal value; no notification is attached to a
            ' change.
            If Not value = boNew Then
                boNew = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Always reports True; assigned values are discarded.
    ''' </summary>
    Property isSync() As Boolean Implements IFactoryConsumerState.IsSync
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    ''' <summary>
    ''' Creates the record shown when GUID is empty. Controls are bound before AddNew, so they
    ''' already follow bsOggetto when the new row becomes current. The generated GUID is written
    ''' into the row and kept in the GUID property used by saves and titles. Returns False when not
    ''' initialised or when either new-item event is cancelled.
    ''' </summary>
    Protected Overridable Function NewItem() As Boolean Implements IFactoryConsumerState.NewItem
        Dim boOK As Boolean = False
        If IsInit Then
            isNew = True
            proBindControls()
            ' When reached from frmPro_Load, GUID is still empty here. The title therefore shows
            ' only the table name plus the modified suffix, because isNew is already True.
            proUpdateTitle()
            ' The safe variant checks each candidate through a factory data object, so this needs
            ' factory, which proInit creates.
            GUID = proGetNewGuid(True)
            If OnBeforeNewItem() Then
                ' AddNew on a BindingSource over a DataTable adds a new DataRowView and makes it
                ' Current, which is why the next line can cast Current.
                bsOggetto.AddNew()
                Dim row As System.Data.DataRowView = DirectCast(bsOggetto.Current, System.Data.DataRowView)
                row.Item("GUID") = GUID
                boOK = OnAfterNewItem(row.Row)
            End If
        End If

        Return boOK

    End Function

    ''' <summary>
    ''' Prepares the form's state once. It returns IsInit, which is True after a successful first
    ''' call and on every later call. The order matters: factory and a caller's ds exist before
    ''' eInitExternal handlers run, and ds is settled before the BindingSource is pointed at it.
    ''' </summary>
    Protected Overridable Function proInit() As Boolean Implements IFactoryConsumerState.proInit

        If Not IsInit Then
            If factory Is Nothing Then
                factory = New DataObjectFactory(FactoryConfiguration, FactoryDataPath)
            End If

            ' A "ds" extra parameter switches the form to caller-DataSet mode. Sync, UpdateItem
            ' and OnCancelClick check that mode again by the key's presence, not by the value.
            If dicExtraParameters.ContainsKey("ds") Then
                ds = DirectCast(dicExtraParameters.Item("ds"), DataSet)
            End If

            ' frmPro_isModiChanged keeps the OK button and title in step with isModi after edits
            ' and saves.
            IsModiChangedDelegate = AddressOf frmPro_isModiChanged
            If OnInitExternal() Then
                ' With no caller DataSet the form starts from an empty cemfuDataSet, which holds
                ' the table to bind, and Sync fills it through the factory.
                If ds Is Nothing Then
                    ds = New Global.Jallavik.Macchine.Datasets.cemfuDataSet
                End If
                ' DataMember must name a table of ds. frmPro_Load only calls proInit when
                ' DataMemberTable is not empty.
                bsOggetto = New BindingSource
                bsOggetto.DataSource = ds
                bsOggetto.DataMember = DataMemberTable
            Else
                ' A cancelled eInitExternal returns False without setting IsInit, so a later call
                ' to proInit runs these steps again.
                Return IsInit
            End If
        End If
        IsInit = True
        Return IsInit

    End Function

    ''' <summary>
    ''' Binds controls whose Tag names a column of the edited table. It runs once: after the first
    ''' call IsBound is True, and later calls from NewItem or Sync return at once, so controls added
    ''' afterwards are not bound. It needs ds, bsOggetto and DataMemberTable to be set.
    ''' </summary>
    Protected Overridable Function proBindControls() As Boolean Implements IFactoryConsumerState.proBindControls
        If Not IsBound Then
            Dim ctrlRef As Control
            For Each ctrlRef In Me.Controls
                priLoopAssegna(ctrlRef)
            Next
        Else
            Return IsBound
        End If
        IsBound = True
        Return IsBound

    End Function

    ''' <summary>
    ''' Loads the record identified by GUID. In caller-DataSet mode the row is expected to be in ds
    ''' already and is only located. When the caller's table is empty, or there is no "ds"
    ''' parameter, the row is fetched through a factory data object. Both paths write the GUID
    ''' column, raise eAfterSync, initialise the statistics control, bind and retitle.
    ''' </summary>
    Public Overridable Function Sync() As Boolean Implements IFactoryConsumerState.Sync
        Dim boOK As Boolean = False
        ' Only the key's presence matters; the stored value is read once, in proInit.
        Dim boDataSet As Boolean = dicExtraParameters.ContainsKey("ds")
        If IsInit Then
            If boDataSet Then
                ' An empty table in the caller's DataSet means the record is not loaded yet, so
                ' boDataSet is cleared and the factory path below fills it instead.
                If ds.Tables(DataMemberTable).Rows.Count = 0 Then
                    'Proprietà senza record
                    boDataSet = False
                Else
                    If OnBeforeSync() Then
                        ' Find returns the index of the first row whose GUID column equals GUID,
                        ' or -1 when none matches. The record with this GUID must be in the table
                        ' for the cast of Current below.
                        bsOggetto.Position = bsOggetto.Find("GUID", GUID)
                        Dim row As System.Data.DataRowView = DirectCast(bsOggetto.Current, System.Data.DataRowView)
                        row.Item("GUID") = GUID
                        boOK = OnAfterSync(row.Row)
                        ' The statistics control receives the same DataSet and record key after
                        ' every successful sync.
                        If Not grdStats Is Nothing Then
                            grdStats.Init(Me.ds, GUID)
                        End If
                        ' Binding happens after the row is current, so the first binding pass
                        ' already shows the record's values.
                        proBindControls()
                        proUpdateTitle()

                    End If
                End If
            End If
            ' Reached for forms without a "ds" parameter, or when the caller's table had no rows.
            If Not boDataSet Then
                If OnBeforeSync() Then
                    Dim cmd As DataObjectCommand
                    ' The factory returns the data object by table name. CType throws
                    ' InvalidCastException if that object does not implement IDataObject(Of
                    ' DataSet).
                    Dim obj As IDataObject(Of DataSet) = CType(factory.Create(DataMemberTable), IDataObject(Of DataSet))
                    ' For DataMemberTable "Macchina" the command text is "SyncMacchina(", the GUID
                    ' in its hyphenated form, and ")". The command also carries the key, the
                    ' edited table and the Statistiche table.
                    cmd = New DataObjectCommand( _
                        "Sync" & DataMemberTable & _
                        "(" & GUID.ToString & ")", _
                        GUID, _
                            DataMemberTable, _
                            "Statistiche" _
                    )
                    ' eSync handlers see the command before Fill uses it.
                    OnSync(cmd, obj)
                    ' Fill loads into the form's own ds, which bsOggetto already watches. The code
                    ' then treats bsOggetto.Current as the fetched record.
                    obj.Fill(Me.ds, cmd)
                    Dim row As System.Data.DataRowView = DirectCast(bsOggetto.Current, System.Data.DataRowView)
                    row.Item("GUID") = GUID
                    boOK = OnAfterSync(row.Row)
                    If Not grdStats Is Nothing Then
                        grdStats.Init(Me.ds, GUID)
                    End If
                    proBindControls()
                    proUpdateTitle()
                End If
            End If
        End If
        Return boOK

    End Function

    ''' <summary>
    ''' Saves the record. An unmodified form counts as success with nothing written; otherwise every
    ''' bound field is validated first. In caller-DataSet mode, saving only commits the pending edit
    ''' into ds and leaves persistence to the caller. Without it the row is sent through a factory
    ''' data object, and a LastException on the command becomes an error event. The modified flag
    ''' then becomes the inverse of the result.
    ''' </summary>
    Public Overridable Function UpdateItem() As Boolean Implements IFactoryConsumerState.UpdateItem

        Dim boOK As Boolean = False
        ' Caller-DataSet mode is decided again by the key's presence, as in Sync.
        Dim boDataSet As Boolean = dicExtraParameters.ContainsKey("ds")
        If IsInit Then
            ' An unmodified form needs no save. The Else branch returns True, so OK can close the
            ' dialog.
            If isModi Then
                ' A failed validation stops here; proLoopValidation has already generated the
                ' validation event and marked the failing controls.
                If proLoopValidation() Then
                    ' The two modes commit at different times. Here EndEdit runs after
                    ' eBeforeUpdate, so its handlers see the edit still pending, and a cancel
                    ' leaves it pending. In the factory branch EndEdit runs first, so a cancel
                    ' there leaves the edit committed in ds but not saved.
                    If boDataSet Then
                        'Factory non necessaria, dati caricati nel DS
                        If OnBeforeUpdate() Then
                            bsOggetto.EndEdit()
                            boOK = OnAfterUpdate()
                        End If
                    Else
                        'Factory necessaria, dati NON caricati nel DS
                        bsOggetto.EndEdit()
                        If OnBeforeUpdate() Then
                            Dim cmd As DataObjectCommand
                            ' The data object is created for each save attempt, by table name, as
                            ' in Sync.
                            Dim obj As IDataObject(Of DataSet) = CType(factory.Create(DataMemberTable), IDataObject(Of DataSet))
                            Dim sOp As String
                            ' For DataMemberTable "Progetto" the operation text is
                            ' "SalvaProgetto(", the GUID, and ")".
                            sOp = "Salva" & DataMemberTable & _
                                    "(" & GUID.ToString & ")"
                            ' A derived form that sets DataMemberChildTable gets that name passed
                            ' as an extra table argument of the command; otherwise only the edited
                            ' table and Statistiche are named.
                            If String.IsNullOrEmpty(DataMemberChildTable) Then
                                cmd = New DataObjectCommand( _
                                    sOp, _
                                    GUID, _
                                    DataMemberTable, _
                                    "Statistiche" _
                                )
                            Else
                                cmd = New DataObjectCommand( _
                                    sOp, _
                                    GUID, _
                                    DataMemberTable, _
                                    "Statistiche", _
                                    DataMemberChildTable _
                                )
                            End If
                            OnUpdate(cmd, obj)
                            ' Update works on the form's ds. Failures are read from
                            ' cmd.LastException below; an exception thrown by Update itself is not
                            ' caught here.
                            obj.Update(Me.ds, cmd)
                            If cmd.LastException Is Nothing Then
                                boOK = OnAfterUpdate()
                            Else

                                ' proERRUpdateItem generates event 210 for a
                                ' DBConcurrencyException and 209 for any other exception. boOK
                                ' stays False, so OnOKClick or FormClosing then displays the
                                ' message.
                                proERRUpdateItem(cmd.LastException)
                            End If
                        End If
                    End If
                End If
            Else
                boOK = True
            End If
        End If
        ' After a successful save, boOK is True and the flag clears. A failed validation, a
        ' cancelled event, a failed update, or a call before initialisation leaves boOK False and
        ' marks the form modified.
        boIsModi = Not boOK
        ' Notified on every call with plain EventArgs, so the OK button and title are refreshed
        ' after each save attempt.
        If Not deleisModi Is Nothing Then
            deleisModi(Me, New EventArgs)
        End If

        Return boOK

    End Function

    ''' <summary>
    ''' Optional child table name added to the save command; empty by default.
    ''' </summary>
    Private sDataMemberChildTable As String = String.Empty

    Protected Overridable Property DataMemberChildTable() As String _
        Implements IFactoryConsumerState.DataMemberChildTable
        Get
            Return sDataMemberChildTable
        End Get
        Set(ByVal value As String)
            sDataMemberChildTable = value
        End Set
    End Property

    ''' <summary>
    ''' Name of the edited table. It is used as the BindingSource member, factory key, authorisation
    ''' subject and title text, and it selects a branch in proLoadRelazioni. The base returns an
    ''' empty string, so a form that does not override it skips initialisation in Load and ends with
    ''' its controls disabled.
    ''' </summary>
    Protected Overridable ReadOnly Property DataMemberTable() As String Implements IFactoryConsumerState.DataMemberTable
        Get
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Passed with FactoryDataPath to the DataObjectFactory constructor in proInit; the base
    ''' returns an empty string.
    ''' </summary>
    Protected Overridable ReadOnly Property FactoryConfiguration() As String Implements IFactoryConsumerState.FactoryConfiguration
        Get
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Second constructor argument of the DataObjectFactory; the base returns an empty string.
    ''' </summary>
    Protected Overridable ReadOnly Property FactoryDataPath() As String Implements IFactoryConsumerState.FactoryDataPath
        Get
            Return String.Empty
        End Get
    End Property


#End Region

#Region " IUserSupportInterface "

    ''' <summary>
    ''' Built lazily by AutorizzazioneMinimaRichiesta and then reused.
    ''' </summary>
    Private cAutorizzazioneMinimaRichiesta As clAutorizzazioneUtente = Nothing
    ''' <summary>
    ''' Authorisation assigned by callers through AutorizzazioneUtente; AbilitaControlli reads it.
    ''' </summary>
    Private cAutorizzazioneUtente As clAutorizzazioneUtente = Nothing

    ''' <summary>
    ''' Allows editing only when a user authorisation is set, its TipoAccesso is not zero, and its
    ''' Valore equals Scrittura plus Consenti. Any other Valore, or no authorisation at all,
    ''' disables the controls.
    ''' </summary>
    Public Overridable Sub AbilitaControlli() Implements IUserSupportInterface.AbilitaControlli
        Dim boValido As Boolean = False
        If Not AutorizzazioneUtente Is Nothing Then
            boValido = (Not AutorizzazioneUtente.TipoAccesso = 0) And _
                (AutorizzazioneUtente.Valore = enValoreAutorizzazione.Scrittura + _
                                                enValoreAutorizzazione.Consenti)
        End If
        ' EnableControls walks the controls only when this value differs from the current one.
        EnableControls = boValido

    End Sub

    ''' <summary>
    ''' Built on the first read and cached. The access type is chosen from GUID at that moment:
    ''' write-only for a new record with an empty GUID, read-only for an existing one. It is not
    ''' recomputed if GUID changes later. Both variants use DataMemberTable as subject and require
    ''' Valore Scrittura plus Consenti.
    ''' </summary>
    Public Overridable ReadOnly Property AutorizzazioneMinimaRichiesta() As clAutorizzazioneUtente Implements IUserSupportInterface.AutorizzazioneMinimaRichiesta
        Get
            If GUID = System.Guid.Empty Then
                If cAutorizzazioneMinimaRichiesta Is Nothing Then
                    cAutorizzazioneMinimaRichiesta = New clAutorizzazioneUtente( _
                        DataMemberTable, _
                        enTipoAccesso.WriteOnlyAccess, _
                        0 _
                    )
                    cAutorizzazioneMinimaRichiesta.Valore = enValoreAutorizzazione.Scrittura + _
                                                enValoreAutorizzazione.Consenti
                End If
            Else
                If cAutorizzazioneMinimaRichiesta Is Nothing Then
                    cAutorizzazioneMinimaRichiesta = New clAutorizzazioneUtente( _
                        DataMemberTable, _
                        enTipoAccesso.ReadOnlyAccess, _
                        0 _
                    )
                    cAutorizzazioneMinimaRichiesta.Valore = enValoreAutorizzazione.Scrittura + _
                                                enValoreAutorizzazione.Consenti
                End If
            End If
            Return cAutorizzazioneMinimaRichiesta
        End Get
    End Property

    ''' <summary>
    ''' Plain stored value; assigning it does not re-evaluate the controls until AbilitaControlli is
    ''' called.
    ''' </summary>
    Public Overridable Property AutorizzazioneUtente() As clAutorizzazioneUtente Implements IUserSupportInterface.AutorizzazioneUtente
        Get
            Return cAutorizzazioneUtente
        End Get
        Set(ByVal value As clAutorizzazioneUtente)
            cAutorizzazioneUtente = value
        End Set
    End Property

    ''' <summary>
    ''' Generates event 206 with the required authorisation and the current user's text, and
    ''' displays it only when Generate returns True. The result is always AutorizzazioneNegata.
    ''' </summary>
    Public Overridable Function GeneraMostraErrore() As enAutorizzazioneElevata Implements IUserSupportInterface.GeneraMostraErrore

        If BaseApp.Current.EventMan.Generate( _
            206, _
            Me.AutorizzazioneMinimaRichiesta, _
            clUtente.CurrentUser.ToString _
        ) Then
            BaseApp.Current.EventMan.Display()
        End If
        Return enAutorizzazioneElevata.AutorizzazioneNegata

    End Function

    ''' <summary>
    ''' Always True: the form adds no conditions of its own.
    ''' </summary>
    Public Overridable Function ControllaCondizioni() As Boolean Implements IUserSupportInterface.ControllaCondizioni
        Return True
    End Function
#End Region

    ''' <summary>
    ''' Maps each field name to the first Binding created for it. proLoopValidation iterates its
    ''' keys, and proValidateField looks bindings up here.
    ''' </summary>
    Private dicDataBnd As New Dictionary(Of String, Binding)
    ''' <summary>
    ''' Returns Nothing for a field that has no binding, instead of throwing.
    ''' </summary>
    Default Protected Overridable ReadOnly Property DataBindingItems(ByVal sKey As String) As System.Windows.Forms.Binding
        Get
            Dim dataBnd As Binding = Nothing
            If Not dicDataBnd.TryGetValue(sKey, dataBnd) Then
                Return Nothing
            End If
            Return dataBnd
        End Get
    End Property

    ''' <summary>
    ''' Caller-supplied values by key, such as "ds" for a DataSet or "GUIDP" read by
    ''' proLoadRelazioni, and entries written back by proLoadRelazioni.
    ''' </summary>
    Private dicExtraParameters As New Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' Reading a missing key gives Nothing. Writing Nothing with an empty key clears every entry;
    ''' otherwise the value is added or replaces the previous one.
    ''' </summary>
    Public Overridable Property ExtraParameters(ByVal sKey As String) As Object Implements IFactoryConsumerState.ExtraParameters
        Get
            Dim objValue As Object = Nothing
            If Not dicExtraParameters.TryGetValue(sKey, objValue) Then
                objValue = Nothing
            End If
            Return objValue
        End Get
        Set(ByVal value As Object)
            If String.IsNullOrEmpty(sKey) And value Is Nothing Then
                dicExtraParameters.Clear()
            ElseIf Not dicExtraParameters.ContainsKey(sKey) Then
                dicExtraParameters.Add(sKey, value)
            Else
                dicExtraParameters.Item(sKey) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns a new GUID. With boSafe it asks the Statistiche data object to count existing uses
    ''' and draws again until the count is 0; for example, a first count of 1 replaces the candidate
    ''' and a second count of 0 ends the loop. If ReturnValue is missing or not numeric, the loop
    ''' ends and the current candidate is returned unchecked.
    ''' </summary>
    Protected Overridable Function proGetNewGuid(ByVal boSafe As Boolean) As System.Guid
        Dim gGuid As System.Guid = System.Guid.NewGuid
        If boSafe Then
            Dim cmdCount As DataObjectCommand
            ' Needs factory from proInit; the command is executed against ds.
            Dim objCount As IDataObject(Of DataSet) = CType(factory.Create("Statistiche"), IDataObject(Of DataSet))
            Dim iCount As Integer = -1
            ' KeyValue starts as Nothing and is set on each pass; the same command object is
            ' reused for every candidate.
            cmdCount = New DataObjectCommand("CountDuplicates", Nothing, "Statistiche")
            Do
                cmdCount.KeyValue = gGuid
                objCount.Execute(ds, cmdCount)
                ' IsNumeric also accepts numeric strings, which CInt then converts.
                If Not cmdCount.ReturnValue Is Nothing AndAlso IsNumeric(cmdCount.ReturnValue) Then
                    iCount = CInt(cmdCount.ReturnValue)
                Else
                    Exit Do
                End If
                ' iCount starts at -1 but is always overwritten before this test, because a
                ' non-numeric result has already left the loop.
                If Not iCount = 0 Then
                    gGuid = System.Guid.NewGuid
                End If

            Loop Until iCount = 0
        End If
        Return gGuid

    End Function

    ''' <summary>
    ''' With DataMemberTable "Progetto" and an empty GUID the title is "Proprietà progetto". With a
    ''' GUID, a space and CI (the GUID text) follow. When the form is modified or new, the localized
    ''' "(modificato)" string is appended with no separator added here.
    ''' </summary>
    Protected Overridable Sub proUpdateTitle()
        Dim sTitle As String = "Proprietà "
        If GUID = System.Guid.Empty Then
            sTitle += DataMemberTable.ToLower
        Else
            sTitle += DataMemberTable.ToLower & " " & CI
        End If
        If isModi Then
            sTitle += BaseApp.GetString("(modificato)")
        ElseIf isNew Then
            sTitle += BaseApp.GetString("(modificato)")
        End If
        Me.Text = sTitle

    End Sub

    ''' <summary>
    ''' Generates event 200 naming the table and CI. FormClosing shows the prompt and reads the
    ''' answer only when this returns True.
    ''' </summary>
    Protected Overridable Function proERRUnsaved() As Boolean
        Return BaseApp.Current.EventMan.Generate( _
            200, _
            DataMemberTable & " " & CI _
        )

    End Function

    ''' <summary>
    ''' Event 201 takes two arguments: the lowercase table name plus CI, and the joined field
    ''' errors. proLoopValidation treats a True return as failed validation.
    ''' </summary>
    Protected Overridable Function proERRValidation( _
        ByVal sDettagli As String _
    ) As Boolean
        Return BaseApp.Current.EventMan.Generate( _
            201, _
                { _
                    DataMemberTable.ToLower & " " & CI, _
                    sDettagli _
                } _
            )

    End Function

    ''' <summary>
    ''' Chooses the save-failure event: 202 when no exception is given, 210 for a
    ''' DBConcurrencyException, 209 for anything else. Each event names the lowercase table plus CI,
    ''' and Generate's result is returned.
    ''' </summary>
    Protected Overridable Function proERRUpdateItem(ByVal ex As Exception) As Boolean
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate( _
                202, _
                DataMemberTable.ToLower & " " & CI _
            )
        ElseIf TypeOf ex Is DBConcurrencyException Then
            Return BaseApp.Current.EventMan.Generate( _
                210, _
                ex, _
                DataMemberTable.ToLower & " " & CI _
            )
        Else
            Return BaseApp.Current.EventMan.Generate( _
                209, _
                ex, _
                DataMemberTable.ToLower & " " & CI _
            )
        End If
    End Function

    ''' <summary>
    ''' Validates every field that has a binding without stopping at the first failure, so each
    ''' invalid control gets its own marker. The result is False only when there were messages and
    ''' generating event 201 returned True.
    ''' </summary>
    Protected Overridable Function proLoopValidation() As Boolean

        Dim sError As String = String.Empty
        Dim sErrorTmp As String = String.Empty
        Dim boOK As Boolean = True

        For Each sCampo As String In dicDataBnd.Keys()
            sErrorTmp = proValidateField(sCampo)
            If Not String.IsNullOrEmpty(sErrorTmp) Then
                If String.IsNullOrEmpty(sError) Then
                    sError = sErrorTmp
                Else
                    ' Messages are joined with line breaks; two failures "A" and "B" give "A", a
                    ' new line, then "B".
                    sError = sError & vbNewLine & sErrorTmp
                End If
            End If
        Next
        If Not String.IsNullOrEmpty(sError) Then
            boOK = Not proERRValidation(sError)
        End If

        Return boOK

    End Function

    ''' <summary>
    ''' Validates one field by reading its value from the current row of the binding's
    ''' BindingSource, so it checks what the last push stored rather than the control's text. A
    ''' message from eValidateFieldValue puts a warning tooltip and an error icon on the control; an
    ''' empty message clears both. A field with no usable control is passed to
    ''' EventMan.ValidateField instead.
    ''' </summary>
    Protected Overridable Function proValidateField(ByVal sCampo As String) As String

        Dim sError As String = String.Empty
        Dim bnd As Binding = Me.DataBindingItems(sCampo)

        If Not bnd Is Nothing AndAlso Not bnd.Control Is Nothing Then
            Try
                Dim FieldValue As Object
                FieldValue = Nothing
                ' Bindings created by the first proAssegnaCTRL overload use bsOggetto as data
                ' source. A current item that is not a DataRowView is skipped, and the field
                ' counts as valid.
                If Not bnd.DataSource Is Nothing AndAlso _
                TypeOf bnd.DataSource Is BindingSource Then
                    With DirectCast(bnd.DataSource, BindingSource)
                        If Not .Current Is Nothing AndAlso _
                        TypeOf .Current Is DataRowView Then
                            Dim drv As DataRowView = DirectCast(.Current, DataRowView)
                            ' DataRowView.Item throws for a name that is not a column; the Catch
                            ' below logs it.
                            FieldValue = drv.Item(sCampo)
                            sError = OnValidateFieldValue(sCampo, FieldValue)
                            If Not String.IsNullOrEmpty(sError) Then
                                With tipError
                                    .IsBalloon = False
                                    .ToolTipIcon = ToolTipIcon.Warning
                                    .ToolTipTitle = BaseApp.GetString("Valore errato")
                                    .ShowAlways = True
                                    .SetToolTip(bnd.Control, sError)
                                End With
                                ' SetError with a message shows the icon next to the control, with
                                ' its text as tooltip; an empty string removes it.
                                errProv.BlinkStyle = ErrorBlinkStyle.NeverBlink
                                errProv.SetIconAlignment( _
                                    bnd.Control, _
                                    System.Windows.Forms.ErrorIconAlignment.MiddleLeft _
                                )
                                errProv.SetError(bnd.Control, sError)
                            Else
                                ' Clearing both markers means a field corrected and validated
                                ' again loses its warning at once.
                                tipError.SetToolTip(bnd.Control, String.Empty)
                                errProv.SetError(bnd.Control, String.Empty)
                            End If
                        End If
                    End With
                End If

            Catch ex As Exception
                ' Any exception during the check is logged and the message computed so far is
                ' returned. An exception raised before the event leaves the field counted as
                ' valid.
                Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        Else
            ' The returned text from EventMan becomes this field's error, with the table and field
            ' name identifying it.
            sError = BaseApp.Current.EventMan.ValidateField( _
                True, _
                DataMemberTable, _
                sCampo, _
                CType(-1, enFieldErrorType) _
            )

        End If
        Return sError

    End Function

    ''' <summary>
    ''' Set once the relation lookups succeed, so they run at most once per form.
    ''' </summary>
    Private boLoadRelazioni As Boolean = False
    ''' <summary>
    ''' Fills ExtraParameters with company, project and parent keys from FTRelazioniView. A new
    ''' record starts from the caller's GUIDP; an existing one looks up by its own GUID and derives
    ''' GUIDP. Every query takes the first row returned, so an empty result throws. Any exception is
    ''' logged and leaves boLoadRelazioni False, so the next call tries again.
    ''' </summary>
    Protected Overridable Sub proLoadRelazioni()
        ' Aggiunge le mie personali relazioni oltre a quelle già implementate
        ' da Jallavik e dichiarate nella factory.
        Try
            If Not boLoadRelazioni Then
                If GUID = System.Guid.Empty Then
                    ' DirectCast unboxes the stored value; a missing GUIDP, or one of another
                    ' type, throws and ends the method through the Catch.
                    Dim GUIDP As System.Guid = DirectCast(ExtraParameters("GUIDP"), System.Guid)
                    Dim row As FTRelazioniViewRow = Nothing
                    Using ta As New FTRelazioniViewTableAdapter
                        ' Branches compare the lowercase table name, so "Macchina" and "macchina"
                        ' pick the same case.
                        Select Case DataMemberTable.ToLower
                            Case "progetto"
                                ' GUIDP is used as the company key, and only AZIENDA is filled.
                                row = ta.GetDataByAziendaGUID(GUIDP)(0)
                                ExtraParameters("AZIENDA") = row.RagioneSociale
                            Case "macchina"
                                ' GUIDP is used as the project key; the row supplies the project
                                ' code, the company name and the company GUID.
                                row = ta.GetDataByProgettoGUID(GUIDP)(0)
                                ExtraParameters("PROGETTO") = row.CI
                                ExtraParameters("AZIENDA") = row.RagioneSociale
                                'Io sono già il progetto finale o un figlio
                                'Imposto GUIDP_AZIENDA solo se lo presumo
                                ExtraParameters("GUIDP_AZIENDA") = row.GUIDAzienda
                            Case "fascicolotecnico"
                                ' GUIDP is used as the machine key. GUIDP_PROGETTO is written only
                                ' when the row has a project GUID.
                                row = ta.GetDataByMacchinaGUID(GUIDP)(0)
                                ExtraParameters("PROGETTO") = row.CI
                                ExtraParameters("AZIENDA") = row.RagioneSociale
                                'Io sono già un FT con macchina associata
                                If Not row.IsGUIDProgettoNull Then
                                    ExtraParameters("GUIDP_PROGETTO") = row.GUIDProgetto
                                End If
                                ExtraParameters("GUIDP_AZIENDA") = row.GUIDAzienda
                            Case Else
                                ' Any other table uses GUIDP as a document key and fills the same
                                ' entries as the fascicolotecnico branch.
                                row = ta.GetDataByDocGUID(GUIDP)(0)
                                ExtraParameters("PROGETTO") = row.CI
                                ExtraParameters("AZIENDA") = row.RagioneSociale
                                'Io sono già un FT con macchina associata
                                If Not row.IsGUIDProgettoNull Then
                                    ExtraParameters("GUIDP_PROGETTO") = row.GUIDProgetto
                                End If
                                ExtraParameters("GUIDP_AZIENDA") = row.GUIDAzienda
                        End Select
                    End Using

                Else
                    'La proprietà è esistente, non ho il GUIDP ma so il mio GUID
                    'e tramite quello risalgo al GUIDP
                    'e quindi ottengo GUIDP...
                    Dim row As FTRelazioniViewRow = Nothing
                    Using ta As New FTRelazioniViewTableAdapter
                        ' With no Case Else, other table names fill nothing on this path, but
                        ' boLoadRelazioni is still set.
                        Select Case DataMemberTable.ToLower
                            Case "progetto"
                                ' The project's own GUID gives the company GUID, stored as its
                                ' GUIDP.
                                row = ta.GetDataByProgettoGUID(GUID)(0)
                                ExtraParameters("GUIDP") = row.GUIDAzienda
                                ExtraParameters("AZIENDA") = row.RagioneSociale
                            Case "macchina"
                                ' GUIDP becomes the project GUID only when the row has one, so a
                                ' machine without a project keeps any GUIDP already stored.
                                row = ta.GetDataByMacchinaGUID(GUID)(0)
                                If Not row.IsGUIDProgettoNull Then
                                    ExtraParameters("GUIDP") = row.GUIDProgetto
                                End If
                                ExtraParameters("PROGETTO") = row.CI
                                ExtraParameters("AZIENDA") = row.RagioneSociale
                                ExtraParameters("GUIDP_AZIENDA") = row.GUIDAzienda
                            Case "fascicolotecnico"
                                ' GUIDP becomes the machine GUID only when the row has one.
                                row = ta.GetDataByDocGUID(GUID)(0)
                                If Not row.IsGUIDMacchinaNull Then
                                    ExtraParameters("GUIDP") = row.GUIDMacchina
                                End If
                                ExtraParameters("PROGETTO") = row.CI
                                ExtraParameters("AZIENDA") = row.RagioneSociale
                                If Not row.IsGUIDProgettoNull Then
                                    ExtraParameters("GUIDP_PROGETTO") = row.GUIDProgetto
                                End If
                                ExtraParameters("GUIDP_AZIENDA") = row.GUIDAzienda
                        End Select
                    End Using
                End If
                ' Set only after the lookups succeed; a failure jumps to the Catch and leaves it
                ' False.
                boLoadRelazioni = True
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub


#Region " Assegnamento campi controlli "

    ''' <summary>
    ''' Applies EnableControls to tagged controls and descends only into untagged ones. A tagged
    ''' container is treated as a single control, so its children are not visited.
    ''' </summary>
    Private Sub priLoopEnable(ByRef ctrlRef As Control)

        ' Verifica la validità del controllo corrente
        If Not ctrlRef Is Nothing Then
            If Not ctrlRef.Tag Is Nothing Then
                ' Evento AssegnaCTRL
                priEnableCTRL(ctrlRef)
            ElseIf Not ctrlRef.Controls Is Nothing Then
                Dim ctrl1 As Control
                ' Ricerca ricorsiva sui controlli successivi
                For Each ctrl1 In ctrlRef.Controls
                    priLoopEnable(ctrl1)
                Next
            End If
        End If

    End Sub


    ''' <summary>
    ''' The same walk as priLoopEnable, used for binding. A control whose Tag text is a column of
    ''' the edited table is bound. A tagged control with an empty or unknown Tag is skipped, and its
    ''' children are not visited either.
    ''' </summary>
    Private Sub priLoopAssegna(ByRef ctrlRef As Control)

        Dim codice As String

        ' Verifica la validità del controllo corrente
        If Not ctrlRef Is Nothing Then
            If Not ctrlRef.Tag Is Nothing Then
                codice = ctrlRef.Tag.ToString()
                If Not String.IsNullOrEmpty(codice) Then
                    ' IndexOf returns -1 for a name that is not a column of the table, so such
                    ' Tags are ignored.
                    If ds.Tables(DataMemberTable).Columns.IndexOf(codice) >= 0 Then
                        ' Evento AssegnaCTRL
                        proAssegnaCTRL(ctrlRef, codice, Me.bsOggetto)
                    End If
                End If
            ElseIf Not ctrlRef.Controls Is Nothing Then
                Dim ctrl1 As Control
                ' Ricerca ricorsiva sui controlli successivi
                For Each ctrl1 In ctrlRef.Controls
                    priLoopAssegna(ctrl1)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the Binding that suits the control type and hands it to the other overload. TypeOf
    ''' also matches derived classes, so the order of the branches decides which binding a custom
    ''' control gets. Types not listed fall to a Text binding without formatting that pushes on
    ''' validation.
    ''' </summary>
    Protected Overridable Sub proAssegnaCTRL( _
       ByVal ctrl As System.Windows.Forms.Control, _
       ByVal sCampo As String, _
       ByRef bs As System.Windows.Forms.BindingSource _
    )
        Dim bind As System.Windows.Forms.Binding = Nothing
        ' TextBox writes on every Text change. A DBNull field shows as an empty string, and an
        ' empty box writes DBNull back.
        If TypeOf ctrl Is System.Windows.Forms.TextBox Then
            bind = New System.Windows.Forms.Binding _
            ( _
                "Text", _
                bs, _
                sCampo, _
                True, _
                System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, _
                String.Empty _
            )
        ElseIf TypeOf ctrl Is Label Then
            ' Label is display only: DataSourceUpdateMode.Never never writes back, so it has no
            ' Parse activity to report.
            bind = New Binding _
            ( _
                "Text", _
                bs, _
                sCampo, _
                False, _
                System.Windows.Forms.DataSourceUpdateMode.Never, _
                String.Empty, _
                String.Empty _
            )
        ElseIf TypeOf ctrl Is System.Windows.Forms.CheckBox Then
            ' CheckBox writes on every Checked change; a DBNull field shows as unchecked.
            bind = New Binding _
            ( _
                "Checked", _
                bs, _
                sCampo, _
                True, _
                System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, _
                False _
            )
        ElseIf TypeOf ctrl Is ucLocalListComboBox Then
            ' Two bindings on the same field. The first, added straight to the control, shows the
            ' locale through SelectedLocaleCI and never writes back. The second, on SelectedIndex,
            ' goes through the combo's own BindingComplete, Format and Parse handlers and is the
            ' one the form tracks. An exception discards the second binding; the first stays if it
            ' was already added.
            Try
                ' Vado a verificare il campo Locale come controllo comboBox a se stante.
                ' Prima inizializzo una stringa tipo "IT".
                Dim bnd As System.Windows.Forms.Binding
                Dim cmbLoc As ucLocalListComboBox = DirectCast(ctrl, ucLocalListComboBox)
                bnd = New Binding _
                ( _
                    "SelectedLocaleCI", _
                    bs, _
                    sCampo, _
                    True, _
                    System.Windows.Forms.DataSourceUpdateMode.Never, _
                    "IT" _
                )
                cmbLoc.DataBindings.Add(bnd)
                'poi creo il bind della chiave numerica da inserire
                'come integer come da dichiarazione
                bind = New Binding _
                ( _
                    "SelectedIndex", _
                    bs, _
                    sCampo, _
                    True, _
                    System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, _
                    String.Empty _
                )
                ' The combo's handlers are attached before the second overload adds the form's.
                ' Delegates run in subscription order, so the form's Parse handler records the
                ' value after the combo has converted it.
                AddHandler bind.BindingComplete, AddressOf cmbLoc.proBindingCompleteLocale
                AddHandler bind.Format, AddressOf cmbLoc.proFormatLocale
                AddHandler bind.Parse, AddressOf cmbLoc.proParseLocale
            Catch ex As Exception
                bind = Nothing
            End Try
        ElseIf TypeOf ctrl Is ucComboBox Then
            ' ucComboBox and ComboBox get the same SelectedValue binding, with DBNull as the null
            ' value.
            bind = New Binding _
            ( _
                "SelectedValue", _
                bs, _
                sCampo, _
                True, _
                System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, _
                Convert.DBNull _
            )
        ElseIf TypeOf ctrl Is ComboBox Then
            bind = New Binding _
            ( _
                "SelectedValue", _
                bs, _
                sCampo, _
                True, _
                System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, _
                Convert.DBNull _
            )
        ElseIf TypeOf ctrl Is ucGrid Then
            ' ucGrid exposes its bound value through a MyValue property, written back on every
            ' change.
            bind = New Binding _
            ( _
                "MyValue", _
                bs, _
                sCampo, _
                True, _
                System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, _
                Nothing _
            )
        ElseIf TypeOf ctrl Is System.Windows.Forms.DateTimePicker Then
            ' DateTimePicker binds Value and writes back on every change.
            bind = New Binding _
            ( _
                "Value", _
                bs, _
                sCampo, _
                True, _
                System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, _
                Nothing _
            )
        ElseIf TypeOf ctrl Is ucDataListView Then
            ' Like the locale combo, the list view converts between its SelectedIndex and the
            ' stored value with its own handlers, which run before the form's.
            Dim lstVC As ucDataListView = DirectCast(ctrl, ucDataListView)
            bind = New Binding( _
               "SelectedIndex", _
               bs, _
               sCampo, _
               True, _
               System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged _
            )
            AddHandler bind.BindingComplete, AddressOf lstVC.proBindingCompleteGUID
            AddHandler bind.Format, AddressOf lstVC.proFormatGUID
            AddHandler bind.Parse, AddressOf lstVC.proParseGUID
        Else
            ' The fallback binds Text without formatting and pushes only when the control
            ' validates.
            bind = New Binding( _
                "Text", _
                bs, _
                sCampo, _
                False, _
                System.Windows.Forms.DataSourceUpdateMode.OnValidation, _
                String.Empty, _
                String.Empty _
            )

        End If

        ' A Nothing bind, left by a failure in the locale combo branch, is ignored by the other
        ' overload.
        proAssegnaCTRL(ctrl, sCampo, bind)

    End Sub

    ''' <summary>
    ''' Registers a prepared Binding: hooks the form's relay handlers, attaches the binding to the
    ''' control, remembers the first binding per field, makes sure the Tag names the field and hooks
    ''' validation on leave. Derived forms can call it directly with a custom Binding.
    ''' </summary>
    Protected Overridable Sub proAssegnaCTRL( _
       ByVal ctrl As System.Windows.Forms.Control, _
       ByVal sCampo As String, _
       ByRef bnd As System.Windows.Forms.Binding _
    )
        If Not bnd Is Nothing Then
            ' Enabled is read once, at bind time. A control disabled then gets no Parse or
            ' Validated handler, so its edits do not mark the form modified and are checked only
            ' by proLoopValidation, even if it is enabled later.
            Dim boEnabled As Boolean = ctrl.Enabled
            AddHandler bnd.BindingComplete, AddressOf OnControlBindingComplete
            AddHandler bnd.Format, AddressOf OnControlFormatValue
            If boEnabled Then
                AddHandler bnd.Parse, AddressOf OnControlParseValue
            End If

            ctrl.DataBindings.Add(bnd)

            ' A second control on the same field is bound but not stored, so validation markers
            ' appear on the first control only.
            If Not dicDataBnd.ContainsKey(sCampo) Then
                dicDataBnd.Add(sCampo, bnd)
            End If

            ' A control bound directly by a derived form gets the field name as Tag, which
            ' priValidatedCTRL and priLoopEnable rely on.
            If ctrl.Tag Is Nothing Then
                ctrl.Tag = sCampo
            ElseIf String.IsNullOrEmpty(CStr(ctrl.Tag)) Then
                ctrl.Tag = sCampo
            End If

            If boEnabled Then
                AddHandler ctrl.Validated, AddressOf priValidatedCTRL

            End If

        End If

    End Sub

    ''' <summary>
    ''' TextBoxes become ReadOnly rather than disabled, so their text can still be selected.
    ''' ucAutorizzazioni switches its table to read-only, and every other tagged control is enabled
    ''' or disabled.
    ''' </summary>
    Private Sub priEnableCTRL(ByVal ctrl As System.Windows.Forms.Control)

        If TypeOf ctrl Is TextBox Then
            Dim txtCtrl As TextBox = DirectCast(ctrl, TextBox)
            txtCtrl.ReadOnly = Not EnableControls
        ElseIf TypeOf ctrl Is ucAutorizzazioni Then
            Dim objCtrl As ucAutorizzazioni = DirectCast(ctrl, ucAutorizzazioni)
            objCtrl.ReadOnlyTable = Not EnableControls
        Else
            ctrl.Enabled = EnableControls
        End If

    End Sub

    ''' <summary>
    ''' Runs after a bound, enabled control validates, and re-checks its field so the warning marker
    ''' appears or disappears at once. The message is only shown on the control; it is neither
    ''' returned nor raised.
    ''' </summary>
    Private Sub priValidatedCTRL(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not sender Is Nothing AndAlso _
        TypeOf sender Is Control AndAlso _
        Not DirectCast(sender, Control).Tag Is Nothing Then
            Dim ctrlRef As Control = DirectCast(sender, Control)
            Dim sCampo As String = ctrlRef.Tag.ToString()
            Dim sError As String = proValidateField(sCampo)
        End If
    End Sub
#End Region

#Region " Proprietà "

#Region " Data "

    ''' <summary>
    ''' Nothing gives Guid.Empty, which marks a new record.
    ''' </summary>
    Private gGuid As Guid = Nothing
    Private gGuidParent As Guid = Nothing

    ''' <summary>
    ''' Key of the edited record. When it is empty, Load creates a new item; otherwise Sync loads
    ''' the record. NewItem replaces it with a freshly generated value.
    ''' </summary>
    Public Overridable Property GUID() As System.Guid Implements IFactoryConsumerState.GUID
        Get
            Return gGuid
        End Get
        Set(ByVal value As System.Guid)
            gGuid = value
        End Set
    End Property

    ''' <summary>
    ''' Plain stored value of the parent key; nothing here derives it.
    ''' </summary>
    Public Overridable Property GUIDParent() As System.Guid Implements IFactoryConsumerState.GUIDParent
        Get
            Return gGuidParent
        End Get
        Set(ByVal value As System.Guid)
            gGuidParent = value
        End Set
    End Property

    ''' <summary>
    ''' Text of GUID, used in titles and error events. Being Overridable, it can return another code
    ''' in derived forms.
    ''' </summary>
    Public Overridable ReadOnly Property CI() As String Implements IFactoryConsumerState.CI
        Get
            Return GUID.ToString
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Starts True, so the first assignment of True walks nothing.
    ''' </summary>
    Private boEnableControls As Boolean = True

    ''' <summary>
    ''' A change walks every control through priLoopEnable. frmPro_Load sets it False when loading
    ''' fails, and AbilitaControlli sets it from the user's authorisation.
    ''' </summary>
    Public Overridable Property EnableControls() As Boolean _
        Implements IAppWinStyle.EnableControls
        Get
            Return boEnableControls
        End Get
        Set(ByVal value As Boolean)
            If Not value = boEnableControls Then
                boEnableControls = value
                Dim ctrlRef As Control
                For Each ctrlRef In Me.Controls
                    priLoopEnable(ctrlRef)
                Next
            End If
        End Set
    End Property

#End Region

#Region " Costruttori "
    ''' <summary>Inizializzazione del form</summary>
    Public Sub New()
        ' Runtime-only setup is skipped when BaseApp reports design mode, so the designer shows
        ' the form without localised button texts or application styling.
        MyBase.New()

        ' La chiamata è richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo InitializeComponent
        If Not BaseApp.DesignMode Then
            Me.buCancel.Text = BaseApp.GetString("&Annulla")
            Me.buHelp.Text = BaseApp.GetString("&Guida")
            BaseApp.Current.ApplyStyle(Me)
            ' grdStats already has an instance from its field initializer; this keeps one in place
            ' before Sync passes it data.
            If grdStats Is Nothing Then
                grdStats = New ucStatistiche
            End If
        End If
    End Sub

#End Region

#Region " Metodi "

    ''' <summary>
    ''' Prompts only when the form is modified, and only when event 200 was generated. Yes saves,
    ''' and keeps the form open with the save errors shown if saving fails. No closes without
    ''' saving, leaving the edits in ds. Cancel keeps the form open. Any other answer leaves
    ''' e.Cancel as it was.
    ''' </summary>
    Private Sub frmPro_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If isModi Then
            If proERRUnsaved() Then
                Select Case BaseApp.Current.EventMan.Display()
                    Case enMsgBoxResult.Yes
                        'Save
                        If UpdateItem() Then
                            e.Cancel = False
                        Else
                            BaseApp.Current.EventMan.Display()
                            e.Cancel = True
                        End If
                    Case enMsgBoxResult.mbrNo
                        ' ignora
                        e.Cancel = False
                    Case enMsgBoxResult.mbrCancel
                        e.Cancel = True
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Startup order: proInit, then NewItem for an empty GUID or Sync for an existing one, then a
    ''' refresh of the bound controls, all under a wait cursor. Any failure, including an empty
    ''' DataMemberTable, leaves boOK False and disables the controls.
    ''' </summary>
    Private Sub frmPro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim boOK As Boolean = False
        If Not Me.DesignMode Then 'Disegnatore
            hlpProv.HelpNamespace = BaseApp.HelpFile
            If Not String.IsNullOrEmpty(DataMemberTable) Then
                Using New clWaitCursor
                    If proInit() Then
                        'Da Creare la proprietà se nuova
                        If GUID = System.Guid.Empty Then
                            boOK = NewItem()
                        Else
                            boOK = Sync()
                        End If
                        ' ResetCurrentItem and ResetBindings(False) make every bound control
                        ' reread the current row after NewItem or Sync has changed it.
                        bsOggetto.ResetCurrentItem()
                        bsOggetto.ResetBindings(False)
                    End If
                End Using
            End If
            If Not boOK Then
                EnableControls = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Registered in proInit. OK is enabled only while there are unsaved changes, and the title
    ''' follows the same flag.
    ''' </summary>
    Private Sub frmPro_isModiChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        buOk.Enabled = Me.isModi
        proUpdateTitle()
    End Sub

    ''' <summary>
    ''' Routed through the overridable OnOKClick, so derived forms change the OK behaviour there.
    ''' </summary>
    Private Sub buOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buOk.Click
        OnOKClick(e)
    End Sub

    ''' <summary>
    ''' Routed through the overridable OnCancelClick.
    ''' </summary>
    Private Sub buCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buCancel.Click
        OnCancelClick(e)
    End Sub

    ''' <summary>
    ''' Opens the help file set in Load at the keyword the help provider holds for this form.
    ''' </summary>
    Private Sub buHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buHelp.Click
        Call Help.ShowHelp( _
            Me, _
            hlpProv.HelpNamespace, _
            hlpProv.GetHelpKeyword(Me) _
        )

    End Sub

#End Region

#Region " IAppWinStyle "

    ''' <summary>
    ''' Only panTitolo is reported as the title area to the application style.
    ''' </summary>
    Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements IAppWinStyle.TitleControls
        Get
            '' Restituisco solo il pannello titolo
            Return New Control() {panTitolo}
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Statistics control that Sync initialises with ds and the record's GUID.
    ''' </summary>
    Private grdStats As New ucStatistiche
End Class
End Namespace
