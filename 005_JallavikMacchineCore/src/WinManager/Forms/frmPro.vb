' Edits one record of a table in a bound properties window: the table is named by the derived
' form, the record sits in a DataSet and reaches the controls through a BindingSource whose
' bindings are created from each control's Tag. The Load handler calls proInit, then NewItem or
' Sync, and proBindControls links every tagged control to its column. Binding Parse and
' BindingComplete events mark the record modified and enable OK. OK runs UpdateItem, which
' validates each bound field and either saves through the data-object factory or, when the DataSet
' is shared with a parent consumer, only commits the edit into it.
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.Grid
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Users
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.Macchine.Core.UI

Namespace WinManager.Forms

    Partial Public Class frmPro
        Implements IFactoryConsumer
        Implements IFactoryConsumerState
        Implements IUserSupportInterface
        Implements IAppWinStyle

#Region " Fields "

        ''' <summary>
        ''' Created in proInit only when still Nothing, from FactoryConfiguration and
        ''' FactoryDataPath; Sync, UpdateItem and proGetNewGuid all ask it for data objects, so
        ''' proInit must run before them.
        ''' </summary>
        Protected factory As DataObjectFactory = Nothing
        ''' <summary>
        ''' Created in proInit over ConsumerDataSource and DataMemberTable; its Current row is the
        ''' record being edited, and Sync and NewItem move Position onto the row whose GUID matches.
        ''' </summary>
        Protected bsOggetto As BindingSource = Nothing
        ''' <summary>
        ''' Given the DataSet and the record GUID after each Sync, so its content follows the record
        ''' currently shown.
        ''' </summary>
        Protected grdStats As ucStatistiche = New ucStatistiche()
        ''' <summary>
        ''' Together with objLastParseValue this holds the field and value of the last Parse,
        ''' waiting for the BindingComplete that confirms the write; OnChangedFieldValue consumes
        ''' and clears the pair.
        ''' </summary>
        Protected sLastParseField As String = String.Empty
        Protected objLastParseValue As Object = Nothing

#End Region

#Region " Base events "

        ''' <summary>
        ''' Runs for every binding made by proBindControl. Subscribers are always notified, but the
        ''' record is marked changed only for a confirmed write from a focused control.
        ''' </summary>
        Protected Overridable Sub OnControlBindingComplete(ByVal sender As Object, ByVal e As BindingCompleteEventArgs)

            If Me.Events("eControlBindingComplete") IsNot Nothing Then
                RaiseEvent eControlBindingComplete(sender, e)
            End If

            ' BindingCompleteState value 0 is Success. Requiring the focused control filters out
            ' writes caused by refreshes such as ResetBindings, so loading or moving the record
            ' does not mark it modified.
            If e.BindingCompleteContext = BindingCompleteContext.DataSourceUpdate _
                AndAlso CType(e.BindingCompleteState, Integer) = 0 AndAlso e.Binding.Control.Focused = True Then
                Me.OnChangedFieldValue()
            End If

        End Sub

        ''' <summary>
        ''' Evento generato al termine di ogni operazione di binding di un controllo
        ''' </summary>
        Public Custom Event eControlBindingComplete As EventHandler(Of BindingCompleteEventArgs)
            AddHandler(ByVal value As EventHandler(Of BindingCompleteEventArgs))
                ' Handlers live in the form's Events list under the event name rather than in a
                ' field; a second subscriber is merged into the stored delegate with
                ' Delegate.Combine. The same pattern is repeated for each custom event below.
                Dim d As EventHandler(Of BindingCompleteEventArgs) = CType(Me.Events("eControlBindingComplete"), EventHandler(Of BindingCompleteEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eControlBindingComplete", value)
                Else
                    Me.Events("eControlBindingComplete") = System.Delegate.Combine(d, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of BindingCompleteEventArgs))
                ' Removing the last handler through Delegate.Remove stores Nothing back in the
                ' list, which the On methods read as having no subscribers.
                Dim d As EventHandler(Of BindingCompleteEventArgs) = CType(Me.Events("eControlBindingComplete"), EventHandler(Of BindingCompleteEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eControlBindingComplete", value)
                Else
                    Me.Events("eControlBindingComplete") = System.Delegate.Remove(d, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As BindingCompleteEventArgs)
                ' Reads the delegate at raise time, so handlers added or removed during setup are
                ' honoured without any stored copy.
                Dim d As EventHandler(Of BindingCompleteEventArgs) = CType(Me.Events("eControlBindingComplete"), EventHandler(Of BindingCompleteEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Evento generato per formattare un valore letto da dentro un controllo.
        ''' </summary>
        Protected Overridable Sub OnControlFormatValue(ByVal sender As Object, ByVal e As ConvertEventArgs)

            ' Attached to every binding's Format, so subscribers can change how a column value is
            ' shown before it reaches the control property.
            If Me.Events("eControlFormatValue") IsNot Nothing Then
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
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Evento generato per estrarre un valore da dentro un controllo
        ''' </summary>
        Protected Overridable Sub OnControlParseValue(ByVal sender As Object, ByVal e As ConvertEventArgs)

            ' The binding is the sender of Parse; its BindingField is the column name, remembered
            ' with the raw control value until BindingComplete decides whether the write
            ' succeeded.
            If sender IsNot Nothing AndAlso TypeOf (sender) Is Binding Then
                sLastParseField = CType(sender, Binding).BindingMemberInfo.BindingField
                objLastParseValue = e.Value
            End If

            ' Subscribers may replace e.Value, which is what the binding then writes into the row;
            ' the remembered value is the one before their change.
            If Me.Events("eControlParseValue") IsNot Nothing Then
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
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Evento generato quando il valore di un campo sotto binding viene modificato dall'utente.
        ''' </summary>
        Protected Friend Overridable Function OnChangedFieldValue(ByVal sCampo As String, ByVal objValore As Object) As String

            ' The handlers' ErrorMessage is returned as is; with no subscribers the result is an
            ' empty string, meaning no message.
            If Me.Events("eChangedFieldValue") IsNot Nothing Then
                Dim e As FieldValueCancelEventArgs = New FieldValueCancelEventArgs(sCampo, objValore)
                RaiseEvent eChangedFieldValue(Me, e)
                Return e.ErrorMessage
            End If

            Return String.Empty

        End Function

        ''' <summary>
        ''' Does nothing when no Parse has been recorded, so a BindingComplete without a prior Parse
        ''' returns an empty string and leaves isModi untouched.
        ''' </summary>
        Protected Friend Overridable Function OnChangedFieldValue() As String

            If String.IsNullOrEmpty(Me.sLastParseField) = False Then

                Dim sErrore As String = OnChangedFieldValue(Me.sLastParseField, Me.objLastParseValue)
                ' Set before the delegate runs, because frmPro_isModiChanged reads isModi to
                ' enable OK and to add the modified suffix to the title.
                boIsModi = True
                If IsModiChangedDelegate IsNot Nothing Then
                    Dim e As FieldValueCancelEventArgs = New FieldValueCancelEventArgs(Me.sLastParseField, Me.objLastParseValue)
                    e.ErrorMessage = sErrore
                    IsModiChangedDelegate.Invoke(Me, e)
                End If
                ' Clearing the pair makes each Parse count at most once, even if further
                ' BindingComplete events arrive for the same write.
                Me.sLastParseField = String.Empty
                Me.objLastParseValue = Nothing
                Return sErrore

            End If

            Return String.Empty

        End Function

        ''' <summary>
        ''' Evento generato quando il valore di un campo sotto binding viene modificato dall'utente e confermato.
        ''' </summary>
        ''' <remarks>L'argomento e.error contiene il testo da visualizzare nella label della console.</remarks>
        Public Custom Event eChangedFieldValue As EventHandler(Of FieldValueCancelEventArgs)
            AddHandler(ByVal value As EventHandler(Of FieldValueCancelEventArgs))
                Dim d As EventHandler(Of FieldValueCancelEventArgs) = CType(Me.Events("eChangedFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eChangedFieldValue", value)
                Else
                    Me.Events("eChangedFieldValue") = System.Delegate.Combine(d, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of FieldValueCancelEventArgs))
                Dim d As EventHandler(Of FieldValueCancelEventArgs) = CType(Me.Events("eChangedFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eChangedFieldValue", value)
                Else
                    Me.Events("eChangedFieldValue") = System.Delegate.Remove(d, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As FieldValueCancelEventArgs)
                Dim d As EventHandler(Of FieldValueCancelEventArgs) = CType(Me.Events("eChangedFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Evento generato per validare un dato appena letto dal binding.
        ''' </summary>
        Friend Overridable Function OnValidateFieldValue(ByVal sCampo As String, ByVal objValore As Object) As String

            ' Called by proValidateField for each bound field; a non-empty return is the message
            ' shown next to the control and joined into the validation summary.
            If Me.Events("eValidateFieldValue") IsNot Nothing Then
                Dim e As FieldValueCancelEventArgs = New FieldValueCancelEventArgs(sCampo, objValore)
                RaiseEvent eValidateFieldValue(Me, e)
                Return e.ErrorMessage
            Else
                Return String.Empty
            End If

        End Function

        ''' <summary>
        ''' Evento generato per validare un dato appena letto dal binding.
        ''' </summary>
        Public Custom Event eValidateFieldValue As EventHandler(Of FieldValueCancelEventArgs)
            AddHandler(ByVal value As EventHandler(Of FieldValueCancelEventArgs))
                Dim d As EventHandler(Of FieldValueCancelEventArgs) = CType(Me.Events("eValidateFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eValidateFieldValue", value)
                Else
                    Me.Events("eValidateFieldValue") = System.Delegate.Combine(d, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of FieldValueCancelEventArgs))
                Dim d As EventHandler(Of FieldValueCancelEventArgs) = CType(Me.Events("eValidateFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eValidateFieldValue", value)
                Else
                    Me.Events("eValidateFieldValue") = System.Delegate.Remove(d, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As FieldValueCancelEventArgs)
                Dim d As EventHandler(Of FieldValueCancelEventArgs) = CType(Me.Events("eValidateFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region " Multiple inheritance Implementations "

#Region " Base Events "

        ''' <summary>
        ''' The save runs under a wait cursor. Setting DialogResult to OK closes a modal form; the
        ''' later FormClosing check finds isModi cleared by the successful UpdateItem and so does
        ''' not ask again.
        ''' </summary>
        Protected Overridable Sub OnOKClick(ByVal e As EventArgs)

            Dim result As Boolean = False
            Using New clWaitCursor
                result = Me.UpdateItem()
            End Using

            If result = True Then
                ' OK closes the form once the item is saved (buOk carries no DialogResult: Mono
                ' closes on it before the click runs). None on failure keeps the form open so the user can correct the data.
                Me.DialogResult = DialogResult.OK
            Else
                ' Shows the event queued by the failed step, for example by proERRValidation or
                ' proERRUpdateItem.
                BaseApp.Current.EventMan.Display()
                Me.DialogResult = Windows.Forms.DialogResult.None
            End If

        End Sub

        ''' <summary>
        ''' Rolling back only matters when the DataSet is the parent's own object, because otherwise
        ''' the edited row would stay changed in the parent's data after this window closes.
        ''' </summary>
        Protected Overridable Sub OnCancelClick(ByVal e As EventArgs)

            Try
                'Annullato...
                If Me.ParentConsumer IsNot Nothing AndAlso Me.ParentConsumer.ConsumerDataSource Is Me.ConsumerDataSource Then

                    ' Rows.Find looks up the row by primary key, so the table's key must be the
                    ' GUID column; a missing row gives Nothing and nothing is rejected.
                    Dim row As System.Data.DataRow = Me.ConsumerDataSource.Tables(Me.DataMemberTable).Rows.Find(Me.GUID)

                    If row IsNot Nothing AndAlso row.RowState <> DataRowState.Unchanged Then
                        row.RejectChanges()
                    End If

                End If

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            ' Set even when the rollback threw, after logging the exception, so Cancel always ends
            ' the dialog with Cancel.
            Me.DialogResult = DialogResult.Cancel

        End Sub

#End Region

#Region " IFactoryConsumerState implementation "

#Region " State Events "

        ''' <summary>
        ''' Passes the new row so handlers can fill defaults; the result is False only when a
        ''' handler sets Cancel.
        ''' </summary>
        Friend Function OnAfterNewItem(ByVal row As System.Data.DataRow) As Boolean

            If Me.Events("eAfterNewItem") IsNot Nothing Then
                Dim e As FactoryConsumerCancelEventArgs = New FactoryConsumerCancelEventArgs(row)
                RaiseEvent eAfterNewItem(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If

        End Function

        ''' <summary>
        ''' Same as the row overload, for callers with no row to hand; with no subscribers it
        ''' returns True.
        ''' </summary>
        Friend Function OnAfterNewItem() As Boolean

            If Me.Events("eAfterNewItem") IsNot Nothing Then
                Dim e As FactoryConsumerCancelEventArgs = New FactoryConsumerCancelEventArgs()
                RaiseEvent eAfterNewItem(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If

        End Function

        ''' <summary>
        ''' The state events follow one contract: OnBefore methods return False when a handler sets
        ''' Cancel, stopping the step, OnAfter methods' results become the step's result, and with
        ''' no subscribers both return True.
        ''' </summary>
        Public Custom Event eAfterNewItem As EventHandler(Of FactoryConsumerCancelEventArgs) Implements IFactoryConsumerState.eAfterNewItem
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
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Friend Function OnAfterSync(ByVal row As System.Data.DataRow) As Boolean

            If Me.Events("eAfterSync") IsNot Nothing Then
                Dim e As FactoryConsumerCancelEventArgs = New FactoryConsumerCancelEventArgs(row)
                RaiseEvent eAfterSync(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If

        End Function

        Friend Function OnAfterSync() As Boolean

            If Me.Events("eAfterSync") IsNot Nothing Then
                Dim e As FactoryConsumerCancelEventArgs = New FactoryConsumerCancelEventArgs()
                RaiseEvent eAfterSync(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If

        End Function

        Public Custom Event eAfterSync As EventHandler(Of FactoryConsumerCancelEventArgs) Implements IFactoryConsumerState.eAfterSync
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
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Friend Function OnAfterUpdate(ByVal row As System.Data.DataRow) As Boolean

            If Me.Events("eAfterUpdate") IsNot Nothing Then
                Dim e As FactoryConsumerCancelEventArgs = New FactoryConsumerCancelEventArgs(row)
                RaiseEvent eAfterUpdate(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If

        End Function

        Friend Function OnAfterUpdate() As Boolean

            If Me.Events("eAfterUpdate") IsNot Nothing Then
                Dim e As FactoryConsumerCancelEventArgs = New FactoryConsumerCancelEventArgs()
                RaiseEvent eAfterUpdate(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If

        End Function

        Public Custom Event eAfterUpdate As EventHandler(Of FactoryConsumerCancelEventArgs) Implements IFactoryConsumerState.eAfterUpdate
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
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' NewItem calls this with bindings suspended; returning False leaves the form without a
        ''' new row and NewItem returns False.
        ''' </summary>
        Friend Function OnBeforeNewItem() As Boolean

            If Me.Events("eBeforeNewItem") IsNot Nothing Then
                Dim e As System.ComponentModel.CancelEventArgs = New System.ComponentModel.CancelEventArgs()
                RaiseEvent eBeforeNewItem(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If

        End Function

        Public Custom Event eBeforeNewItem As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements IFactoryConsumerState.eBeforeNewItem
            AddHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeNewItem"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eBeforeNewItem", value)
                Else
                    Me.Events("eBeforeNewItem") = System.Delegate.Combine(d, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeNewItem"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eBeforeNewItem", value)
                Else
                    Me.Events("eBeforeNewItem") = System.Delegate.Remove(d, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeNewItem"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Friend Function OnBeforeSync() As Boolean

            If Me.Events("eBeforeSync") IsNot Nothing Then
                Dim e As System.ComponentModel.CancelEventArgs = New System.ComponentModel.CancelEventArgs()
                RaiseEvent eBeforeSync(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If

        End Function

        Public Custom Event eBeforeSync As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements IFactoryConsumerState.eBeforeSync
            AddHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeSync"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eBeforeSync", value)
                Else
                    Me.Events("eBeforeSync") = System.Delegate.Combine(d, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeSync"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eBeforeSync", value)
                Else
                    Me.Events("eBeforeSync") = System.Delegate.Remove(d, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeSync"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Friend Function OnBeforeUpdate() As Boolean

            If Me.Events("eBeforeUpdate") IsNot Nothing Then
                Dim e As System.ComponentModel.CancelEventArgs = New System.ComponentModel.CancelEventArgs()
                RaiseEvent eBeforeUpdate(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If

        End Function

        Public Custom Event eBeforeUpdate As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements IFactoryConsumerState.eBeforeUpdate
            AddHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeUpdate"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eBeforeUpdate", value)
                Else
                    Me.Events("eBeforeUpdate") = System.Delegate.Combine(d, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeUpdate"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eBeforeUpdate", value)
                Else
                    Me.Events("eBeforeUpdate") = System.Delegate.Remove(d, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeUpdate"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Called by proInit before the BindingSource is built; a cancel leaves IsInit False, so
        ''' Load skips NewItem and Sync and disables the controls.
        ''' </summary>
        Friend Function OnInitExternal() As Boolean

            If Me.Events("eInitExternal") IsNot Nothing Then
                Dim e As System.ComponentModel.CancelEventArgs = New System.ComponentModel.CancelEventArgs()
                RaiseEvent eInitExternal(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If

        End Function

        Public Custom Event eInitExternal As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements IFactoryConsumerState.eInitExternal
            AddHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eInitExternal"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eInitExternal", value)
                Else
                    Me.Events("eInitExternal") = System.Delegate.Combine(d, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eInitExternal"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eInitExternal", value)
                Else
                    Me.Events("eInitExternal") = System.Delegate.Remove(d, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eInitExternal"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raised before Fill with the command and data object, so handlers can change the
        ''' command's settings before the server is asked; nothing is returned and cancel is not
        ''' possible here.
        ''' </summary>
        Friend Sub OnSync(ByRef command As DataObjectCommand, ByRef oggetto As IDataObject(Of DataSet))
            If Me.Events("eSync") IsNot Nothing Then
                Dim e As FactoryConsumerOperationEventArgs = New FactoryConsumerOperationEventArgs(command, oggetto)
                RaiseEvent eSync(Me, e)
            End If
        End Sub

        Public Custom Event eSync As EventHandler(Of FactoryConsumerOperationEventArgs) Implements IFactoryConsumerState.eSync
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
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raised before the data object's Update, letting handlers adjust the command that carries
        ''' the save.
        ''' </summary>
        Friend Sub OnUpdate(ByRef command As DataObjectCommand, ByRef oggetto As IDataObject(Of DataSet))
            If Me.Events("eUpdate") IsNot Nothing Then
                Dim e As FactoryConsumerOperationEventArgs = New FactoryConsumerOperationEventArgs(command, oggetto)
                RaiseEvent eUpdate(Me, e)
            End If
        End Sub

        Public Custom Event eUpdate As EventHandler(Of FactoryConsumerOperationEventArgs) Implements IFactoryConsumerState.eUpdate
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
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region " State Properties "

        ''' <summary>
        ''' Always False here; no delete path exists in this form.
        ''' </summary>
        Public ReadOnly Property IsDel As Boolean Implements IFactoryConsumerState.IsDel
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Set True only at the end of a proInit that passed OnInitExternal; NewItem, Sync and
        ''' UpdateItem do nothing while it is False.
        ''' </summary>
        Public Overridable Property IsInit As Boolean Implements IFactoryConsumerState.IsInit
            Get
                Return boInit
            End Get
            Set(ByVal value As Boolean)
                boInit = value
            End Set
        End Property
        Private boInit As Boolean = False

        ''' <summary>
        ''' Once True, proBindControls returns at once, so bindings are created a single time per
        ''' form even though NewItem and Sync both call it.
        ''' </summary>
        Public Property IsBound As Boolean Implements IFactoryConsumerState.IsBound
            Get
                Return boBound
            End Get
            Protected Set(ByVal value As Boolean)
                boBound = value
            End Set
        End Property
        Private boBound As Boolean = False

        ''' <summary>
        ''' True from the first confirmed user edit until a successful UpdateItem; the title, icon
        ''' state, OK button and the close prompt all follow it.
        ''' </summary>
        Public Overridable ReadOnly Property isModi As Boolean Implements IFactoryConsumerState.isModi
            Get
                Return Me.boIsModi
            End Get
        End Property
        Private boIsModi As Boolean = False

        ''' <summary>
        ''' Setting a handler adds it to those already stored instead of replacing them; setting
        ''' Nothing drops every handler. It is invoked after each confirmed edit and at the end of
        ''' each UpdateItem.
        ''' </summary>
        Public Property IsModiChangedDelegate As EventHandler(Of EventArgs) Implements IFactoryConsumerState.IsModiChangedDelegate
            Protected Get
                Return Me.deleisModi
            End Get
            Set(ByVal value As System.EventHandler(Of EventArgs))
                If value Is Nothing Then
                    deleisModi = Nothing
                Else
                    If deleisModi Is Nothing Then
                        deleisModi = value
                    Else
                        deleisModi = CType(System.Delegate.Combine(deleisModi, value), EventHandler(Of EventArgs))
                    End If
                End If
            End Set
        End Property
        Private deleisModi As EventHandler(Of EventArgs) = Nothing

        ''' <summary>
        ''' Decides whether Load calls NewItem or Sync, which title form is used, and which minimal
        ''' authorization is built; it must be set before the form loads.
        ''' </summary>
        Public Overridable Property isNew As Boolean Implements IFactoryConsumerState.isNew
            Get
                Return Me.boNew
            End Get
            Set(ByVal value As Boolean)
                If value <> Me.boNew Then
                    Me.boNew = value
                End If
            End Set
        End Property
        Private boNew As Boolean = False

        ''' <summary>
        ''' The getter always reports True.
        ''' </summary>
        Public Property isSync() As Boolean Implements IFactoryConsumerState.isSync
            Get
                Return True
            End Get
            Set(ByVal value As Boolean)
                Return
            End Set
        End Property

#End Region

        '''*******************************************************************************
        ''' <name>NewItem</name>
        ''' <summary>Crea un record nella tabella virtuale per inserire un nuovo elemento.</summary>
        ''' <date>13/11/2007</date>
        '''*******************************************************************************
        Protected Overridable Function NewItem() As Boolean Implements IFactoryConsumerState.NewItem

            ' Requires proInit to have succeeded; otherwise the result stays False and no row is
            ' added.
            Dim boReturn As Boolean = False

            If Me.IsInit = True Then

                Me.isNew = True

                ' Binding happens before the row exists, so the controls are attached to the
                ' BindingSource and pick up the new row once it becomes current.
                Me.proBindControls()
                Me.proUpdateTitle()

                ' Passing True asks proGetNewGuid to check the key against the server, so the GUID
                ' is settled before any handler or the new row sees it.
                Me.GUID = Me.proGetNewGuid(True)

                ' What eBeforeNewItem sets before the new row exists (the controls it binds again) must not
                ' be written to the row the window was left on, such as a schema it lists.
                Me.bsOggetto.SuspendBinding()
                Dim boBefore As Boolean = Me.OnBeforeNewItem()
                Me.bsOggetto.ResumeBinding()
                If boBefore Then

                    ' The new row is the one AddNew returns, made current (Mono's BindingSource leaves
                    ' Current on the first row loaded before, such as a schema the window lists).
                    Dim rowView As DataRowView = CType(Me.bsOggetto.AddNew(), DataRowView)
                    ' IndexOf finds the added view among the BindingSource's items so Position,
                    ' and with it Current and the bound controls, point at the new row.
                    Me.bsOggetto.Position = Me.bsOggetto.IndexOf(rowView)
                    'Massimizzazione della velocità nel generare la chiave
                    rowView("GUID") = Me.GUID

                    ' The handler's result is the method's result, so a cancel here reports
                    ' failure though the row already exists in the table.
                    boReturn = Me.OnAfterNewItem(rowView.Row)

                End If

            End If

            Return boReturn

        End Function

        ''' <summary>Inizializza le variabili dei Consumer.</summary>
        Protected Overridable Function proInit() As Boolean Implements IFactoryConsumerState.proInit

            ' Runs its body once; a second call after success only returns True. Order matters:
            ' the factory and data source must exist before OnInitExternal, and the BindingSource
            ' needs the data source.
            If Me.IsInit = False Then

                If Me.factory Is Nothing Then
                    Me.factory = New DataObjectFactory(Me.FactoryConfiguration, Me.FactoryDataPath)
                End If
                'Imposta il ConsumerDataSource con quello del ParentConsumer, se è stato impostato.
                If Me.ParentConsumer IsNot Nothing AndAlso Me.ParentConsumer.ConsumerDataSource IsNot Nothing Then
                    ' Sharing the same DataSet object is what the identity tests in Sync,
                    ' UpdateItem and OnCancelClick later detect as the parent path.
                    Me.ConsumerDataSource = Me.ParentConsumer.ConsumerDataSource
                End If

                ' Hooks the handler that updates OK and the title whenever isModi may have
                ' changed.
                Me.IsModiChangedDelegate = AddressOf frmPro_isModiChanged

                ' A cancel returns the still False IsInit, and no BindingSource is created.
                If Me.OnInitExternal Then

                    ' A form without a parent, or whose parent has no data yet, starts with an
                    ' empty DataSet that Sync or NewItem fills.
                    If Me.ConsumerDataSource Is Nothing Then
                        Me.ConsumerDataSource = New DataSet()
                    End If

                    Me.bsOggetto = New BindingSource()
                    Me.bsOggetto.DataSource = Me.ConsumerDataSource
                    Me.bsOggetto.DataMember = Me.DataMemberTable

                Else
                    Return Me.IsInit
                End If
            End If

            Me.IsInit = True

            Return Me.IsInit

        End Function

        '''*******************************************************************************
        ''' <name>proBindControls</name>
        ''' <summary>Imposta i valori iniziali dei controlli</summary>
        '''*******************************************************************************
        Protected Overridable Function proBindControls() As Boolean Implements IFactoryConsumerState.proBindControls

            ' Walks the top-level controls and lets proLoopBind descend into untagged containers;
            ' the flag then prevents a second pass.
            If Me.IsBound = False Then

                For Each ctrl As Control In Me.Controls
                    Me.proLoopBind(ctrl)
                Next

            Else
                Return Me.IsBound
            End If

            Me.IsBound = True
            Return Me.IsBound

        End Function

#End Region

#Region " Method - Sync - Update - New "

        ''' <summary>
        ''' Aggiorna l'oggetto e ricarica tutte le relazioni, ovvero i campi ripresi.
        ''' </summary>
        Public Overridable Function Sync() As Boolean Implements IFactoryConsumerState.Sync

            ' With a shared parent DataSet the row is taken from it; otherwise the record and its
            ' related tables are fetched from the server. Either way the current row is found by
            ' GUID, OnAfterSync decides the result, and the statistics grid, bindings and title
            ' are refreshed.
            Dim boReturn As Boolean = False
            Dim boParent As Boolean = (Me.ParentConsumer IsNot Nothing AndAlso Me.ParentConsumer.ConsumerDataSource Is Me.ConsumerDataSource)

            If Me.IsInit = True Then

                If boParent = True Then

                    ' A shared DataSet with no rows in this table holds nothing to show, so the
                    ' method falls through to the server fetch below.
                    If Me.ConsumerDataSource.Tables(Me.DataMemberTable).Rows.Count = 0 Then
                        boParent = False
                    Else

                        If Me.OnBeforeSync Then
                            ' Find returns the index of the row whose GUID column equals the
                            ' record key; moving Position there makes Current that row.
                            Me.bsOggetto.Position = Me.bsOggetto.Find("GUID", Me.GUID)
                            Dim row As DataRowView = CType(Me.bsOggetto.Current, DataRowView)

                            boReturn = Me.OnAfterSync(row.Row)

                            If Me.grdStats IsNot Nothing Then
                                Me.grdStats.Init(Me.ConsumerDataSource, Me.GUID)
                            End If

                            Me.proBindControls()
                            Me.proUpdateTitle()

                        End If

                    End If

                End If


                ' Reached without a parent, or when the parent's table was empty; a cancel in
                ' OnBeforeSync here returns False.
                If boParent = False Then

                    If Me.OnBeforeSync Then

                        Dim oggetto As IDataObject(Of DataSet) = Me.factory.Create(Of DataSet)(Me.DataMemberTable)
                        ' The configuration name joins a fixed prefix and the table; for a table
                        ' named Macchina it becomes PRO.SyncMacchina.
                        Dim sNamedConfiguration As String = String.Format("PRO.Sync{0}", Me.DataMemberTable)
                        'ATTENZIONE:
                        'Non gestiamo qui i registri associati perchè automaticamente viene caricato tutto ciò che è in relazione.
                        'Sarà compito della procedura remota determinare cosa fare e come.
                        Using command As New DataObjectCommand(sNamedConfiguration, Me.GUID, New String() {Me.DataMemberTable, "Statistiche"})

                            ' The command asks for the record by its key, loading both this table
                            ' and Statistiche into the same DataSet.
                            command.KeyType = enKeyType.Item
                            'Lanciato PRIMA dell'interrogazione al server
                            Me.OnSync(command, oggetto)
                            oggetto.Fill(Me.ConsumerDataSource, command)

                        End Using

                        ' After Fill the row with this GUID must be in the table, since Current is
                        ' cast and used straight away.
                        Me.bsOggetto.Position = Me.bsOggetto.Find("GUID", Me.GUID)
                        Dim row As DataRowView = CType(Me.bsOggetto.Current, DataRowView)

                        boReturn = Me.OnAfterSync(row.Row)

                        If Me.grdStats IsNot Nothing Then
                            Me.grdStats.Init(Me.ConsumerDataSource, Me.GUID)
                        End If

                        Me.proBindControls()
                        Me.proUpdateTitle()

                    End If

                End If

            End If

            Return boReturn

        End Function

        ''' <summary>Salva i dati sul database.</summary>
        Public Overridable Function UpdateItem() As Boolean Implements IFactoryConsumerState.UpdateItem

            ' Saves only when isModi is True; an unmodified record counts as saved. Field
            ' validation runs first, and any failure stops the save and leaves the record
            ' modified.
            Dim boReturn As Boolean = False
            Dim boParent As Boolean = (Me.ParentConsumer IsNot Nothing AndAlso Me.ParentConsumer.ConsumerDataSource Is Me.ConsumerDataSource)

            If IsInit Then

                If Me.isModi Then

                    'Verifica dei valori votati con interfaccia utente e salvataggio in un DataSet temporaneo
                    If Me.proLoopValidation() = True Then
                        ' With a parent DataSet, the edit is committed into the shared rows and no
                        ' database call is made here.
                        If boParent = True Then

                            If Me.OnBeforeUpdate Then
                                ' EndEdit pushes the pending edit into the DataRow so the parent
                                ' sees the new values.
                                Me.bsOggetto.EndEdit()
                                boReturn = Me.OnAfterUpdate()
                            End If

                        Else

                            '*********************************************************************************
                            'Salvataggio reale delle modifiche e recupero delle relazioni aggiornate.
                            Me.bsOggetto.EndEdit()

                            ' EndEdit already ran before this check, so the row carries the edits
                            ' even when a handler cancels the save.
                            If Me.OnBeforeUpdate Then
                                Dim oggetto As IDataObject(Of DataSet) = Me.factory.Create(Of DataSet)(Me.DataMemberTable)
                                ' For a table named Progetto the configuration name becomes
                                ' PRO.UpdateItemProgetto; the same key and table list as in Sync
                                ' let Update bring the related rows back.
                                Dim sNamedConfiguration As String = String.Format("PRO.UpdateItem{0}", Me.DataMemberTable)
                                Using command As New DataObjectCommand(sNamedConfiguration, Me.GUID, New String() {Me.DataMemberTable, "Statistiche"})

                                    'Lanciato PRIMA dell'interrogazione al server
                                    Me.OnUpdate(command, oggetto)
                                    'Salvatggio del DataSet temporaneo dentro il datasource del Form e contemporaneamente
                                    'recupero di tutte le relazioni aggiornate dal Database.
                                    oggetto.Update(Me.ConsumerDataSource, command)

                                    ' Errors are reported through the command instead of thrown;
                                    ' on one, the matching event is queued and the result stays
                                    ' False.
                                    If command.LastException IsNot Nothing Then
                                        Me.proERRUpdateItem(command.LastException)
                                    Else
                                        boReturn = Me.OnAfterUpdate()
                                    End If

                                End Using
                            End If
                        End If
                    End If
                Else

                    ' Nothing changed, so OK reports success and the form can close without a
                    ' save.
                    boReturn = True

                End If
            End If

            ' The modified flag is the inverse of the result: a save or an unmodified record
            ' clears it, while a failed validation or save leaves it True so OK stays enabled and
            ' closing prompts again.
            Me.boIsModi = Not boReturn

            If IsModiChangedDelegate IsNot Nothing Then
                IsModiChangedDelegate.Invoke(Me, EventArgs.Empty)
            End If

            Return boReturn

        End Function

#End Region

#Region " IFactoryConsumer "

        ''' <summary>
        ''' The base returns an empty string, which is passed to the data-object factory unchanged.
        ''' </summary>
        Protected Overridable ReadOnly Property FactoryConfiguration() As String Implements IFactoryConsumer.FactoryConfiguration
            Get
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Names the table edited, the BindingSource member, the row lookups and the window title;
        ''' with the base empty string Load skips initialisation entirely.
        ''' </summary>
        Protected Overridable ReadOnly Property DataMemberTable() As String Implements IFactoryConsumer.DataMemberTable
            Get
                Return String.Empty
            End Get
        End Property

        Protected Overridable ReadOnly Property FactoryDataPath() As String Implements IFactoryConsumer.FactoryDataPath
            Get
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Either the parent's DataSet or one created by proInit; the reference comparison with the
        ''' parent's decides the shared path.
        ''' </summary>
        Public Property ConsumerDataSource() As DataSet Implements IFactoryConsumer.ConsumerDataSource
            Get
                Return dsConsumerDataSource
            End Get
            Protected Set(ByVal value As DataSet)
                dsConsumerDataSource = value
            End Set
        End Property
        Private dsConsumerDataSource As DataSet = Nothing

#End Region

#End Region

#Region " IUserSupportInterface Implementation "

#Region " Membri relativi alla UI "

        ''' <summary>
        ''' Controls are enabled only when an authorization exists, grants some access type other
        ''' than Nessuno and has the value Tutto; with no authorization set they are disabled.
        ''' </summary>
        Public Overridable Sub AbilitaControlli() Implements IUserSupportInterface.AbilitaControlli
            Dim boA As Boolean = False
            If Me.AutorizzazioneUtente IsNot Nothing Then boA = (Me.AutorizzazioneUtente.TipoAccesso <> enTipoAccesso.Nessuno And Me.AutorizzazioneUtente.Valore = enValoreAutorizzazione.Tutto)
            Me.EnableControls = boA
        End Sub

#End Region

#Region " Membri relativi all'autorizzazione "

        ''' <summary>
        ''' Built once on first read and then cached, so the access type depends on isNew at that
        ''' moment: Admin for a new item, Nessuno otherwise, both with value Tutto.
        ''' </summary>
        Public Overridable ReadOnly Property AutorizzazioneMinimaRichiesta As clAutorizzazioneUtente Implements IUserSupportInterface.AutorizzazioneMinimaRichiesta
            Get
                If Me.isNew Then
                    If Me.cAutorizzazioneMinimaRichiesta Is Nothing Then
                        Me.cAutorizzazioneMinimaRichiesta = New clAutorizzazioneUtente(Me.DataMemberTable, enTipoAccesso.Admin, Global.Jallavik.Framework.Users.enRuoliUtente.Ospite)
                        Me.cAutorizzazioneMinimaRichiesta.Valore = enValoreAutorizzazione.Tutto
                    End If
                Else
                    If Me.cAutorizzazioneMinimaRichiesta Is Nothing Then
                        Me.cAutorizzazioneMinimaRichiesta = New clAutorizzazioneUtente(Me.DataMemberTable, enTipoAccesso.Nessuno, Global.Jallavik.Framework.Users.enRuoliUtente.Ospite)
                        Me.cAutorizzazioneMinimaRichiesta.Valore = enValoreAutorizzazione.Tutto
                    End If
                End If
                Return Me.cAutorizzazioneMinimaRichiesta
            End Get
        End Property
        Private cAutorizzazioneMinimaRichiesta As clAutorizzazioneUtente = Nothing

        Public Overridable Property AutorizzazioneUtente As clAutorizzazioneUtente Implements IUserSupportInterface.AutorizzazioneUtente
            Get
                Return Me.cAutorizzazioneUtente
            End Get

            Set(ByVal value As clAutorizzazioneUtente)
                Me.cAutorizzazioneUtente = value
            End Set

        End Property
        Private cAutorizzazioneUtente As clAutorizzazioneUtente = Nothing

        ''' <summary>
        ''' Queues event 206 with the required authorization and the current user and shows it when
        ''' generation reports True; the result is always NonApplicato.
        ''' </summary>
        Public Overridable Function GeneraMostraErrore() As enAutorizzazioneElevata Implements IUserSupportInterface.GeneraMostraErrore
            If BaseApp.Current.EventMan.Generate(206, Me.AutorizzazioneMinimaRichiesta, clUtente.CurrentUser.ToString) Then BaseApp.Current.EventMan.Display()
            Return enAutorizzazioneElevata.NonApplicato
        End Function

        ''' <summary>
        ''' Always True; there are no extra conditions in this form.
        ''' </summary>
        Public Overridable Function ControllaCondizioni() As Boolean Implements IUserSupportInterface.ControllaCondizioni
            Return True
        End Function

#End Region

#End Region

#Region " Form Data "

#Region " Relations "

        ''' <summary>
        ''' Identificativo univoco dell'oggetto.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Overridable Property GUID() As Guid
            Get
                Return Me.gGuid
            End Get
            Set(ByVal value As Guid)
                Me.gGuid = value
            End Set
        End Property
        ''' <summary>
        ''' Guid.Empty until set by the caller for an existing record, or by NewItem from
        ''' proGetNewGuid for a new one.
        ''' </summary>
        Private gGuid As Guid = System.Guid.Empty

        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Overridable Property GUIDParent() As Guid
            Get
                Return Me.gGuidParent
            End Get
            Set(ByVal value As Guid)
                Me.gGuidParent = value
            End Set
        End Property
        Private gGuidParent As Guid = System.Guid.Empty

        ''' <summary>Codice identificativo dell'oggetto</summary>
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Overridable Property CI() As String
            Get
                ' A cached code is returned as is; otherwise the code is read from this record's
                ' row in DataMemberTable, and an empty string results if it cannot be found.
                If String.IsNullOrEmpty(Me.sCI) = False Then
                    Return Me.sCI
                Else
                    Return Me.CI(Me.DataMemberTable)
                End If
            End Get
            Protected Set(ByVal value As String)
                Me.sCI = value
            End Set
        End Property
        Private sCI As String = String.Empty
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Protected Overridable ReadOnly Property CI(ByVal sTable As String) As String
            Get
                ' Looks the row up by GUID and copies a non-null CI column into the cache; when
                ' table, row or column is absent the previous cached value is returned.
                Try
                    If Me.ConsumerDataSource IsNot Nothing AndAlso Me.ConsumerDataSource.Tables.Contains(sTable) = True Then
                        Dim tbl As DataTable = Me.ConsumerDataSource.Tables(sTable)
                        Dim row As DataRow = tbl.Rows.Find(Me.GUID)
                        If row IsNot Nothing AndAlso tbl.Columns.Contains("CI") AndAlso Not row.IsNull("CI") Then
                            Me.sCI = CStr(row("CI"))
                        End If
                    End If
                Catch ex As Exception
                    ' A lookup failure, such as a table without a primary key for Rows.Find,
                    ' clears the cache and is logged rather than thrown.
                    Me.sCI = String.Empty
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try
                Return Me.sCI
            End Get
        End Property

        ''' <summary>Indica se abilitare i controlli alla modifica dei dati.</summary>
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Overridable Property EnableControls() As Boolean
            Get
                Return Me.boEnableControls
            End Get
            Set(ByVal value As Boolean)
                ' Only a real change walks the control tree, so setting the same value twice costs
                ' nothing.
                If value <> Me.boEnableControls Then
                    Me.boEnableControls = value
                    For Each c As Control In Me.Controls
                        Me.proLoopEnable(c)
                    Next
                End If
            End Set
        End Property
        Private boEnableControls As Boolean = True

#End Region

#Region " IFactoryConsumer Implementation "

        ''' <summary>
        ''' Form Padre, se esiste.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Overridable Property ParentConsumer() As IFactoryConsumer
            Get
                Return Me.cParentConsumer
            End Get
            Protected Friend Set(ByVal Value As IFactoryConsumer)
                Me.cParentConsumer = Value
            End Set
        End Property
        ''' <summary>
        ''' Set by the caller before Load; its ConsumerDataSource decides whether this form shares
        ''' data or loads its own.
        ''' </summary>
        Private cParentConsumer As IFactoryConsumer = Nothing

#End Region

#End Region

#Region " Dictionaries "

        ''' <summary>
        ''' Returns the binding registered for a column name, or Nothing when the field is not
        ''' bound.
        ''' </summary>
        Protected Overridable ReadOnly Property DataBindingItems(ByVal sKey As String) As Binding
            Get
                Dim ctrl As Binding = Nothing
                If dicDataBnd.TryGetValue(sKey, ctrl) = False Then
                    Return Nothing
                Else
                    Return ctrl
                End If
            End Get
        End Property
        ''' <summary>
        ''' One binding per column; proBindControl overwrites an existing entry, so the last control
        ''' bound to a field is the one validated.
        ''' </summary>
        Private dicDataBnd As Dictionary(Of String, Binding) = New Dictionary(Of String, Binding)

        ''' <summary>
        ''' Reading a key that is absent, or reading when no dictionary exists, returns Nothing.
        ''' </summary>
        Public Overridable Property ExtraParameters(ByVal sKey As String) As Object
            Get
                Dim obj As Object = Nothing
                If Me.dicExtraParameters IsNot Nothing AndAlso dicExtraParameters.Count > 0 Then
                    If Me.dicExtraParameters.TryGetValue(sKey, obj) = False Then Return Nothing
                End If
                Return obj
            End Get
            Set(ByVal value As Object)
                ' An empty or Nothing key with a Nothing value clears every entry and drops the
                ' dictionary; any other assignment adds or overwrites the key, so storing Nothing
                ' under a named key keeps the key.
                If String.IsNullOrEmpty(sKey) AndAlso value Is Nothing Then
                    If Me.dicExtraParameters IsNot Nothing Then
                        Me.dicExtraParameters.Clear()
                        Me.dicExtraParameters = Nothing
                    End If
                Else
                    If Me.dicExtraParameters Is Nothing Then
                        Me.dicExtraParameters = New Dictionary(Of String, Object) From {{sKey, value}}
                    Else
                        If Not Me.dicExtraParameters.ContainsKey(sKey) Then
                            Me.dicExtraParameters.Add(sKey, value)
                        Else
                            Me.dicExtraParameters(sKey) = value
                        End If
                    End If
                End If
            End Set
        End Property
        Private dicExtraParameters As Dictionary(Of String, Object) = Nothing

#End Region

#Region " Methods private "

        ''' <summary>
        ''' Draws a random GUID and, when boSafe is True, asks the server how many records already
        ''' use it, drawing again until the count is zero. For example, a count of 1 replaces the
        ''' GUID and loops; a count of 0 ends the loop.
        ''' </summary>
        Protected Overridable Function proGetNewGuid(ByVal boSafe As Boolean) As Guid

            Dim gReturn As Guid = System.Guid.NewGuid

            If boSafe = True Then

                Dim oggetto As IDataObject(Of DataSet) = Me.factory.Create(Of DataSet)("Statistiche")
                Dim intCicli As Integer = -1

                ' One command is reused for every attempt; only its key changes between calls.
                Using command As New DataObjectCommand("CountDuplicates", Nothing, New String() {"Statistiche"})

                    Do

                        ' The loop ends when the duplicate count comes back as a numeric zero. A
                        ' reply that is missing or not numeric ends the check and keeps the
                        ' current GUID.
                        command.KeyValue = gReturn
                        oggetto.Execute(Me.ConsumerDataSource, command)
                        If command.ReturnValue IsNot Nothing AndAlso IsNumeric(command.ReturnValue) Then intCicli = CInt(command.ReturnValue) Else Exit Do
                        If intCicli <> 0 Then gReturn = System.Guid.NewGuid

                    Loop Until intCicli = 0

                End Using

            End If

            Return gReturn

        End Function

        ''' <summary>
        ''' An existing record shows the lower-cased table name followed by its code, a new one just
        ''' the table name. The localized modified suffix is added when isModi is True or the record
        ''' is new; a modified Macchina record with code M01 reads Proprietà macchina M01 plus that
        ''' suffix.
        ''' </summary>
        Protected Overridable Sub proUpdateTitle()

            Dim sTitle As String = "Proprietà "

            If Me.isNew = True Then
                sTitle &= Me.DataMemberTable.ToLower
            Else
                sTitle &= String.Concat(Me.DataMemberTable.ToLower, " ", Me.CI)
            End If

            If Me.isModi = True Then
                sTitle &= BaseApp.GetString("(modificato)")
            Else
                If Me.isNew = True Then
                    sTitle &= BaseApp.GetString("(modificato)")
                End If
            End If

            Me.Text = sTitle

        End Sub

        ''' <summary>
        ''' Chooses the icon for this record's row in the form's own table. A negative index means
        ''' no icon, and the default resource image is shown; otherwise the index is kept in the Tag
        ''' for picIco_Paint.
        ''' </summary>
        Protected Overridable Function proUpdateIcon() As Integer

            Dim intIndex As Integer = Integer.MinValue
            Try
                ' The Paint handler is detached first so it is attached at most once, however
                ' often the icon is updated.
                RemoveHandler Me.picIco.Paint, AddressOf picIco_Paint
                Dim row As DataRow = Me.ConsumerDataSource.Tables(Me.DataMemberTable).Rows.Find(Me.GUID)
                If row IsNot Nothing Then
                    ' While isModi is True the icon is chosen as for a modified row even if the
                    ' DataRow is still unchanged.
                    intIndex = absIconManager.Current.GetIconIndexFromLibraryForRow(row, If(Me.isModi = True, DataRowState.Modified, row.RowState))
                End If
            Catch ex As Exception
                intIndex = Integer.MinValue
            Finally
                ' Runs after both success and failure, so a lookup error still leaves the default
                ' image in place.
                If intIndex < 0 Then
                    Me.picIco.BackgroundImage = Global.Jallavik.Macchine.Core.Resources.Resources.CEM4v4s32
                    Me.picIco.Tag = Nothing
                Else
                    Me.picIco.Tag = intIndex
                    AddHandler Me.picIco.Paint, AddressOf picIco_Paint
                    Me.picIco.BackgroundImage = Nothing
                    Me.picIco.Refresh()
                End If
            End Try

            Return intIndex

        End Function

        ''' <summary>
        ''' Same as the parameterless overload, but for a row supplied by the caller instead of one
        ''' found by GUID.
        ''' </summary>
        Protected Overridable Function proUpdateIcon(ByVal row As DataRow) As Integer

            Dim intIndex As Integer = Integer.MinValue
            Try
                RemoveHandler Me.picIco.Paint, AddressOf picIco_Paint
                If row IsNot Nothing Then
                    intIndex = absIconManager.Current.GetIconIndexFromLibraryForRow(row, If(Me.isModi = True, DataRowState.Modified, row.RowState))
                End If
            Catch ex As Exception
                intIndex = Integer.MinValue
            Finally
                If intIndex < 0 Then
                    Me.picIco.BackgroundImage = Global.Jallavik.Macchine.Core.Resources.Resources.CEM4v4s32
                    Me.picIco.Tag = Nothing
                Else
                    Me.picIco.Tag = intIndex
                    AddHandler Me.picIco.Paint, AddressOf picIco_Paint
                    Me.picIco.BackgroundImage = Nothing
                    Me.picIco.Refresh()
                End If
            End Try

            Return intIndex

        End Function

        ''' <summary>
        ''' Queues event 200 with table and code; FormClosing only asks the user when this reports
        ''' True.
        ''' </summary>
        Protected Overridable Function proERRUnsaved() As Boolean
            Return BaseApp.Current.EventMan.Generate(200, String.Concat(Me.DataMemberTable, " ", Me.CI))
        End Function

        Protected Overridable Function proERRValidation(ByVal sDettagli As String) As Boolean
            Return BaseApp.Current.EventMan.Generate(201, String.Concat(Me.DataMemberTable.ToLower, " ", Me.CI), sDettagli)
        End Function

        ''' <summary>
        ''' Nothing, a concurrency conflict and any other exception each queue a different event, so
        ''' the user sees which kind of failure stopped the save.
        ''' </summary>
        Protected Overridable Function proERRUpdateItem(ByVal ex As Exception) As Boolean
            If ex Is Nothing Then
                Return BaseApp.Current.EventMan.Generate(202, String.Concat(Me.DataMemberTable.ToLower, " ", Me.CI))
            ElseIf TypeOf (ex) Is DBConcurrencyException Then
                Return BaseApp.Current.EventMan.Generate(210, ex, String.Concat(Me.DataMemberTable.ToLower, " ", Me.CI))
            Else
                Return BaseApp.Current.EventMan.Generate(209, ex, String.Concat(Me.DataMemberTable.ToLower, " ", Me.CI))
            End If
        End Function

#Region " Ciclo - Metodi e Funzioni "

        ''' <summary>
        ''' Validates every registered binding, not only the changed ones, and joins the messages
        ''' with line breaks; two failing fields with messages A and B give A, a newline, then B.
        ''' </summary>
        Protected Overridable Function proLoopValidation() As Boolean

            Dim sTotError As String = String.Empty
            Dim sErrore As String = String.Empty
            Dim boReturn As Boolean = True

            For Each sCampo As String In Me.dicDataBnd.Keys

                sErrore = Me.proValidateField(sCampo)

                If String.IsNullOrEmpty(sErrore) = False Then
                    If String.IsNullOrEmpty(sTotError) = True Then
                        sTotError = sErrore
                    Else
                        sTotError &= Environment.NewLine & sErrore
                    End If
                End If

            Next

            If String.IsNullOrEmpty(sTotError) = False Then
                ' The result is the inverse of event generation, so the save is blocked exactly
                ' when the validation event is queued.
                boReturn = Not Me.proERRValidation(sTotError)
            End If

            Return boReturn

        End Function

        ''' <summary>
        ''' Reads the field's value from the BindingSource's current row, asks eValidateFieldValue
        ''' about it, and marks the control with a tooltip and an error icon or clears both. Only
        ''' bindings over a BindingSource whose Current is a DataRowView are checked; others yield
        ''' no message.
        ''' </summary>
        Protected Overridable Function proValidateField(ByVal sCampo As String) As String

            Dim sErrore As String = String.Empty
            Dim bnd As Binding = Me.DataBindingItems(sCampo)

            ' A field without a registered binding or control gets the null-value message from the
            ' event manager.
            If bnd IsNot Nothing AndAlso bnd.Control IsNot Nothing Then

                Try

                    Dim objValore As Object = Nothing

                    If bnd.DataSource IsNot Nothing Then

                        Dim objSource As Object = bnd.DataSource

                        'Gestione Strong Type DataSet
                        If TypeOf (objSource) Is BindingSource _
                            AndAlso CType(objSource, BindingSource).Current IsNot Nothing _
                            AndAlso TypeOf (CType(objSource, BindingSource).Current) Is DataRowView Then

                            ' The value comes from the row, not the control, so what is validated
                            ' is what the binding has already written.
                            objValore = CType(CType(objSource, BindingSource).Current, DataRowView)(sCampo)

                            'Validazione generica
                            sErrore = Me.OnValidateFieldValue(sCampo, objValore)

                            If String.IsNullOrEmpty(sErrore) = False Then

                                With Me.tipError
                                    .IsBalloon = False
                                    .ToolTipIcon = ToolTipIcon.Warning
                                    .ToolTipTitle = BaseApp.GetString("Valore errato")
                                    .ShowAlways = True
                                    .SetToolTip(bnd.Control, sErrore)
                                End With

                                With Me.errProv
                                    .BlinkStyle = ErrorBlinkStyle.NeverBlink
                                    .SetIconAlignment(bnd.Control, ErrorIconAlignment.MiddleLeft)
                                    .SetError(bnd.Control, sErrore)
                                End With

                            Else

                                ' Clearing both on success removes marks left by an earlier failed
                                ' check of the same control.
                                Me.tipError.SetToolTip(bnd.Control, String.Empty)
                                Me.errProv.SetError(bnd.Control, String.Empty)

                            End If

                        End If
                    End If

                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try

            Else
                'Errore di campo nullo
                sErrore = BaseApp.Current.EventMan.ValidateField(True, Me.DataMemberTable, sCampo, enFieldErrorType.NullValue)
            End If

            Return sErrore

        End Function

        ''' <summary>
        ''' Esegue una join su tutte le Aziende/Progetti/MacchineView, ecc... al fine di prelevare le informazioni corrette dalla tabella
        ''' superiore corretta.
        ''' </summary>
        Protected Overridable Sub proLoadRelazioni()

            ' Fills ExtraParameters with the company, project and parent keys from the relations
            ' view, once per form. A new record is looked up by the parent key stored under GUIDP,
            ' an existing one by its own GUID, and the table name chooses the query.
            Try

                If Me.boLoadRelazioni = False Then

                    If Me.isNew Then

                        ' The parent key must already be in ExtraParameters under GUIDP before a
                        ' new record's relations are loaded.
                        Dim gParent As Guid = CType(Me.ExtraParameters("GUIDP"), Guid)
                        Dim row As cemfuDataSet.FTRelazioniViewRow = Nothing

                        Using ta As FTRelazioniViewTableAdapter = New FTRelazioniViewTableAdapter()

                            Select Case Me.DataMemberTable.ToLower

                                Case "progetto"
                                    ' Only the first row of the result is used; an empty result
                                    ' throws, the exception is logged, and the flag stays False so
                                    ' a later call tries again.
                                    row = ta.GetDataByAziendaGUID(gParent)(0)
                                    Me.ExtraParameters("AZIENDA") = row.RagioneSociale

                                Case "macchina"
                                    row = ta.GetDataByProgettoGUID(gParent)(0)
                                    Me.ExtraParameters("PROGETTO") = row.CI
                                    Me.ExtraParameters("AZIENDA") = row.RagioneSociale
                                    Me.ExtraParameters("GUIDP_AZIENDA") = row.GUIDAzienda

                                Case "fascicolotecnico"
                                    row = ta.GetDataByMacchinaGUID(gParent)(0)
                                    Me.ExtraParameters("PROGETTO") = row.CI
                                    Me.ExtraParameters("AZIENDA") = row.RagioneSociale
                                    If row.IsGUIDProgettoNull = False Then Me.ExtraParameters("GUIDP_PROGETTO") = row.GUIDProgetto
                                    Me.ExtraParameters("GUIDP_AZIENDA") = row.GUIDAzienda

                                Case Else
                                    row = ta.GetDataByDocGUID(gParent)(0)
                                    Me.ExtraParameters("PROGETTO") = row.CI
                                    Me.ExtraParameters("AZIENDA") = row.RagioneSociale
                                    If row.IsGUIDProgettoNull = False Then Me.ExtraParameters("GUIDP_PROGETTO") = row.GUIDProgetto
                                    Me.ExtraParameters("GUIDP_AZIENDA") = row.GUIDAzienda

                            End Select

                        End Using

                    Else

                        ' For an existing record the parent key is derived from the view and
                        ' stored under GUIDP; tables other than the three listed load nothing but
                        ' still set the flag.
                        Dim row As cemfuDataSet.FTRelazioniViewRow = Nothing
                        Using ta As FTRelazioniViewTableAdapter = New FTRelazioniViewTableAdapter()

                            Select Case Me.DataMemberTable.ToLower

                                Case "progetto"
                                    row = ta.GetDataByProgettoGUID(Me.GUID)(0)
                                    Me.ExtraParameters("GUIDP") = row.GUIDAzienda
                                    Me.ExtraParameters("AZIENDA") = row.RagioneSociale

                                Case "macchina"
                                    row = ta.GetDataByMacchinaGUID(Me.GUID)(0)
                                    If row.IsGUIDProgettoNull = False Then
                                        Me.ExtraParameters("GUIDP") = row.GUIDProgetto
                                    End If
                                    Me.ExtraParameters("PROGETTO") = row.CI
                                    Me.ExtraParameters("AZIENDA") = row.RagioneSociale
                                    Me.ExtraParameters("GUIDP_AZIENDA") = row.GUIDAzienda

                                Case "fascicolotecnico"
                                    row = ta.GetDataByDocGUID(Me.GUID)(0)
                                    If row.IsGUIDMacchinaNull = False Then
                                        Me.ExtraParameters("GUIDP") = row.GUIDMacchina
                                    End If
                                    Me.ExtraParameters("PROGETTO") = row.CI
                                    Me.ExtraParameters("AZIENDA") = row.RagioneSociale
                                    If row.IsGUIDProgettoNull = False Then
                                        Me.ExtraParameters("GUIDP_PROGETTO") = row.GUIDProgetto
                                    End If
                                    Me.ExtraParameters("GUIDP_AZIENDA") = row.GUIDAzienda

                            End Select

                        End Using

                    End If

                    ' Set only after the queries succeeded, so a failed load is not remembered as
                    ' done.
                    Me.boLoadRelazioni = True

                End If

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

        End Sub
        Private boLoadRelazioni As Boolean = False

        ''' <summary>
        ''' Abilita o disabilità tutti i controlli che derivano da BaseControl e che hanno il Tag
        ''' valorizzato.
        ''' </summary>
        Protected Sub proLoopEnable(ByRef ctrlRef As Control)

            ' A control with a non-blank Tag is switched as a whole and its children are not
            ' visited; untagged containers are searched recursively, so a tagged panel decides for
            ' everything inside it.
            If ctrlRef IsNot Nothing Then
                If ctrlRef.Tag IsNot Nothing AndAlso String.IsNullOrEmpty(ctrlRef.Tag.ToString.Trim) = False Then
                    Me.proEnableControl(ctrlRef)
                Else
                    If ctrlRef.Controls IsNot Nothing AndAlso ctrlRef.Controls.Count > 0 Then
                        For Each ctrl As Control In ctrlRef.Controls
                            Me.proLoopEnable(ctrl)
                        Next
                    End If
                End If
            End If

        End Sub

        Protected Sub proEnableControl(ByVal ctrl As Control)

            ' Text boxes become read-only instead of disabled, so their content can still be
            ' selected; the authorization control uses its own read-only switch and other controls
            ' are enabled or disabled.
            If TypeOf (ctrl) Is TextBox Then
                CType(ctrl, TextBox).ReadOnly = Not Me.EnableControls

            ElseIf TypeOf (ctrl) Is Framework.UI.Users.ucAutorizzazioni Then
                CType(ctrl, Framework.UI.Users.ucAutorizzazioni).ReadOnlyTable = Not Me.EnableControls

            Else
                ctrl.Enabled = Me.EnableControls
            End If

        End Sub

        ''' <summary>Legge dalla tabella dei binding tutti i campi visibili e li collega al controllo.</summary>
        Protected Sub proLoopBind(ByRef ctrlRef As Control)

            Dim sCampo As String

            ' A tagged control is bound only when its Tag names a column of the form's table;
            ' otherwise it is left alone and, being tagged, its children are not searched.
            ' Requires proInit to have created the table and BindingSource.
            If ctrlRef IsNot Nothing Then
                If ctrlRef.Tag IsNot Nothing Then

                    sCampo = ctrlRef.Tag.ToString.Trim

                    ' IndexOf returns -1 for an unknown column, so a Tag used for another purpose
                    ' does not produce a binding.
                    If String.IsNullOrEmpty(sCampo) = False AndAlso Me.ConsumerDataSource.Tables(Me.DataMemberTable).Columns.IndexOf(sCampo) >= 0 Then
                        Me.proBindControl(ctrlRef, sCampo, Me.bsOggetto)
                    End If

                Else
                    If ctrlRef.Controls IsNot Nothing AndAlso ctrlRef.Controls.Count > 0 Then
                        For Each ctrl As Control In ctrlRef.Controls
                            Me.proLoopBind(ctrl)
                        Next
                    End If
                End If
            End If

        End Sub

#End Region

#End Region

#Region " Metodi - Binding "

        ''' <summary>Imposta il tipo di binding dei controlli automaticamente.</summary>
        ''' <param name="ctrl">Controllo da impostare.</param>
        ''' <param name="sCampo">Nome del campo sul dataSource.</param>
        ''' <param name="bs">Base sorgente dati da utilizzare.</param>
        Protected Overridable Sub proBindControl(ByVal ctrl As Control, ByVal sCampo As String, ByRef bs As BindingSource)

            ' The control type picks the bound property and when the row is written; the branches
            ' are tested in order and the first match wins. The last constructor argument is the
            ' value the control shows when the field is DBNull.
            Dim bndBase As System.Windows.Forms.Binding = Nothing

            If TypeOf (ctrl) Is TextBox Then
                bndBase = New Binding("Text", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, String.Empty)

            ElseIf TypeOf (ctrl) Is Label Then
                ' Labels only display the field, so their binding never writes back into the row.
                bndBase = New Binding("Text", bs, sCampo, False, DataSourceUpdateMode.Never, String.Empty, String.Empty)

            ElseIf TypeOf (ctrl) Is CheckBox Then
                bndBase = New Binding("Checked", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, False)

            ElseIf TypeOf (ctrl) Is ucLocalListComboBox Then
                Try
                    Dim lc As ucLocalListComboBox = CType(ctrl, ucLocalListComboBox)
                    ' The language binding only reads the field into the control, defaulting to
                    ' IT, while the second binding carries the selection back to the row through
                    ' the control's own format and parse handlers.
                    Dim bndLang As Binding = New Binding("SelectedLocaleCI", bs, sCampo, True, DataSourceUpdateMode.Never, "IT")
                    lc.DataBindings.Add(bndLang)
                    bndBase = New Binding("SelectedIndex", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, String.Empty)
                    AddHandler bndBase.BindingComplete, AddressOf lc.proBindingCompleteLocale
                    AddHandler bndBase.Format, AddressOf lc.proFormatLocale
                    AddHandler bndBase.Parse, AddressOf lc.proParseLocale
                Catch ex As Exception
                    ' If setting up the control fails no binding is returned, and the Binding
                    ' overload then binds nothing.
                    bndBase = Nothing
                End Try


            ElseIf TypeOf (ctrl) Is ucComboBox Then
                bndBase = New Binding("SelectedValue", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, Convert.DBNull)

            ElseIf TypeOf (ctrl) Is ComboBox Then
                bndBase = New Binding("SelectedValue", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, Convert.DBNull)

            ElseIf TypeOf (ctrl) Is ucGrid Then
                bndBase = New Binding("MyValue", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, Nothing)

            ElseIf TypeOf (ctrl) Is DateTimePicker Then
                bndBase = New Binding("Value", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, Nothing)

            ElseIf TypeOf (ctrl) Is ucBaseDataListView Then
                Dim dlv As ucBaseDataListView = CType(ctrl, ucBaseDataListView)
                bndBase = New Binding("SelectedIndex", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged)
                AddHandler bndBase.BindingComplete, AddressOf dlv.OnBindingCompletePrimaryKey
                AddHandler bndBase.Format, AddressOf dlv.OnFormatPrimaryKey
                AddHandler bndBase.Parse, AddressOf dlv.OnParsePrimaryKey

            Else
                ' Controls of any other type bind Text and write when the control validates rather
                ' than on each change.
                bndBase = New Binding("Text", bs, sCampo, False, DataSourceUpdateMode.OnValidation, String.Empty, String.Empty)
            End If

            ' Hands the binding to the overload that wires events, replaces older bindings and
            ' registers the field.
            Me.proBindControl(ctrl, sCampo, bndBase)

        End Sub

        Protected Overridable Sub proBindControl(ByVal ctrl As Control, ByVal sCampo As String, ByRef bnd As Binding)

            If bnd IsNot Nothing Then

                ' The enabled state is read once here; a control that was disabled when bound
                ' never gets the Parse or Validated handlers, so its edits do not mark the record
                ' modified.
                Dim boEnabled As Boolean = ctrl.Enabled

                ' The bindings that write on each change are made with formatting enabled, which raises
                ' BindingComplete for each write; Mono's Binding constructors drop that argument.
                If bnd.DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged Then bnd.FormattingEnabled = True

                'Aggiunta Eventi sempre
                AddHandler bnd.BindingComplete, AddressOf Me.OnControlBindingComplete
                ' Every binding reports to the form, so user edits flow through
                ' OnControlParseValue and OnControlBindingComplete into OnChangedFieldValue.
                AddHandler bnd.Format, AddressOf Me.OnControlFormatValue
                'Prima di aggiungere l'evento controlla se il controllo è abilitato.
                If boEnabled = True Then AddHandler bnd.Parse, AddressOf Me.OnControlParseValue

                'Cancella tutti i binding precedenti in modo che non ci siano doppie chiamate dovute da changed
                If ctrl.DataBindings.Count > 0 Then

                    ' Bindings on the same property are collected first and removed afterwards,
                    ' because the collection cannot change during its own For Each, and adding a
                    ' second binding for one property would be rejected.
                    Dim lstBND As List(Of Binding) = Nothing
                    For Each bindNow As Binding In ctrl.DataBindings
                        If bindNow.PropertyName = bnd.PropertyName Then
                            If lstBND Is Nothing Then
                                lstBND = New List(Of Binding) From {bindNow}
                            Else
                                lstBND.Add(bindNow)
                            End If
                        End If
                    Next

                    If lstBND IsNot Nothing Then

                        ' Dropping the Validated handler here avoids a duplicate when it is
                        ' attached again below.
                        RemoveHandler ctrl.Validated, AddressOf control_Validated

                        For Each bnd1 As Binding In lstBND
                            RemoveHandler bnd1.BindingComplete, AddressOf Me.OnControlBindingComplete
                            RemoveHandler bnd1.Format, AddressOf Me.OnControlFormatValue
                            RemoveHandler bnd1.Parse, AddressOf Me.OnControlParseValue
                            ctrl.DataBindings.Remove(bnd1)
                        Next
                    End If

                End If
                'Set del Binding sul controllo
                ctrl.DataBindings.Add(bnd)

                'Aggiornamento del Dictionary per l'indicizzazione dei controlli
                If Me.dicDataBnd.ContainsKey(sCampo) = False Then
                    ' Keeps the field's entry pointing at the newest binding, which
                    ' proLoopValidation and proValidateField use.
                    Me.dicDataBnd.Add(sCampo, bnd)
                Else
                    Me.dicDataBnd(sCampo) = bnd
                End If

                'Aggiorna il tag solo se il binding viene esposto...
                If ctrl.Tag Is Nothing Then
                    ' Writing the field into an empty Tag lets control_Validated and proLoopEnable
                    ' find the field from the control.
                    ctrl.Tag = sCampo
                Else
                    If String.IsNullOrEmpty(CStr(ctrl.Tag)) = True Then
                        ctrl.Tag = sCampo
                    End If
                End If

                ' Each control validates its field as soon as the user leaves it, not only when OK
                ' is pressed.
                If boEnabled = True Then AddHandler ctrl.Validated, AddressOf control_Validated

            End If

        End Sub

        Protected Overridable Sub proUnBindControl(ByVal ctrl As Control)

            ' Removes every binding of the control with the form's handlers. A field's registry
            ' entry is removed only when it still points at this binding, so a field since rebound
            ' to another control stays registered.
            If ctrl IsNot Nothing Then

                If ctrl.DataBindings.Count > 0 Then

                    'Raccolta dei binding associati
                    Dim lstBND As List(Of Binding) = Nothing
                    For Each bnd As Binding In ctrl.DataBindings
                        If lstBND Is Nothing Then
                            lstBND = New List(Of Binding) From {bnd}
                        Else
                            lstBND.Add(bnd)
                        End If
                    Next

                    If lstBND IsNot Nothing Then
                        'Rimozione degli eventi per il Validated.
                        RemoveHandler ctrl.Validated, AddressOf control_Validated
                        'Rimozione dati unbind
                        For Each bnd As Binding In lstBND

                            ' BindingField is the column the binding was created for, the same key
                            ' proBindControl used in the registry.
                            If Me.dicDataBnd.ContainsKey(bnd.BindingMemberInfo.BindingField) = True Then
                                If Me.dicDataBnd(bnd.BindingMemberInfo.BindingField) Is bnd Then Me.dicDataBnd.Remove(bnd.BindingMemberInfo.BindingField)
                            End If

                            RemoveHandler bnd.BindingComplete, AddressOf Me.OnControlBindingComplete
                            RemoveHandler bnd.Format, AddressOf Me.OnControlFormatValue
                            RemoveHandler bnd.Parse, AddressOf Me.OnControlParseValue
                            ctrl.DataBindings.Remove(bnd)
                        Next
                    End If

                End If

            End If

        End Sub

#End Region

#Region " Form events "

        Private Sub control_Validated(ByVal sender As Object, ByVal e As EventArgs)

            ' The Tag holds the field name set by proLoopBind or proBindControl, so leaving a
            ' control re-validates just that field and updates its marks.
            If sender IsNot Nothing AndAlso TypeOf (sender) Is Control Then
                With CType(sender, Control)
                    If .Tag IsNot Nothing Then
                        Dim sCampo As String = .Tag.ToString
                        Me.proValidateField(sCampo)
                    End If
                End With
            End If

        End Sub

        Private Sub frmPro_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

            ' Runs for every close, including OK and Cancel; the prompt appears only while the
            ' record is modified and the unsaved event was queued. Yes saves, No closes without
            ' saving, Cancel keeps the form open.
            If Me.isModi = True AndAlso Me.proERRUnsaved = True Then
                Dim ris As enMsgBoxResult = BaseApp.Current.EventMan.Display
                Select Case ris
                    Case enMsgBoxResult.Yes
                        Dim boRes As Boolean = False
                        Using New clWaitCursor()
                            boRes = Me.UpdateItem()
                        End Using
                        If boRes = True Then
                            ' A failed save shows its queued error and cancels the close, so the
                            ' user can correct the data.
                            e.Cancel = False
                        Else
                            BaseApp.Current.EventMan.Display()
                            e.Cancel = True
                        End If
                    Case enMsgBoxResult.No
                        e.Cancel = False
                    Case enMsgBoxResult.Cancel
                        e.Cancel = True
                End Select
            End If

        End Sub

        ''' <summary>
        ''' Inizializza i dati del form.
        ''' </summary>
        Private Sub frmPro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

            ' Skipped in the designer. With no table name or a failed initialisation, result stays
            ' False and all controls are disabled.
            Dim result As Boolean = False

            ' Impostazione dell'helpfile
            If Me.DesignMode = False Then
                Me.hlpProv.HelpNamespace = BaseApp.HelpFile

                ' The wait cursor covers proInit together with NewItem or Sync, which may query
                ' the server.
                If String.IsNullOrEmpty(Me.DataMemberTable) = False Then
                    Using New clWaitCursor()
                        If Me.proInit() Then
                            If Me.isNew Then
                                result = Me.NewItem()
                            Else
                                ' Aggiornamento delle relazioni
                                result = Me.Sync()
                            End If
                            ' Forces the controls to re-read the current row after Position moved,
                            ' so they show the new or synced record.
                            Me.bsOggetto.ResetCurrentItem()
                            Me.bsOggetto.ResetBindings(False)
                        End If
                    End Using
                End If

                If result = False Then
                    Me.EnableControls = False
                End If

            End If

        End Sub

        Private Sub frmPro_isModiChanged(ByVal sender As Object, ByVal e As EventArgs)

            ' OK is usable only while there is something to save; the title gains or loses the
            ' modified suffix at the same time.
            Me.buOk.Enabled = Me.isModi
            Me.proUpdateTitle()


        End Sub

        Private Sub buOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buOk.Click

            Me.OnOKClick(e)

        End Sub

        ''' <summary>
        ''' Annulla le modifiche effettuate sul form.
        ''' </summary>
        Private Sub buCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buCancel.Click

            Me.OnCancelClick(e)

        End Sub

        ''' <summary>
        ''' Visualizza l'help associato al form.
        ''' </summary>
        Private Sub buHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buHelp.Click

            ' Opens the help file set in Load at the keyword the help provider holds for this
            ' form.
            Help.ShowHelp(Me, Me.hlpProv.HelpNamespace, Me.hlpProv.GetHelpKeyword(Me))

        End Sub

        Private Sub picIco_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
            Try
                Dim pic As Control = CType(sender, Control)
                ' The Tag is set by proUpdateIcon only for a valid index; a missing or non-numeric
                ' Tag draws nothing.
                If pic.Tag IsNot Nothing AndAlso IsNumeric(pic.Tag) = True Then
                    Dim intIndex As Integer = CInt(pic.Tag)
                    If intIndex >= 0 Then
                        Dim list As ImageList = absIconManager.Current.Library(enIconSize.Size32x32)
                        ' This centres the image in the control's client area. For example, a 45-pixel
                        ' box and a 32-pixel image give 6.5, which VB rounds half to even, so 6.
                        Dim intX As Integer = (pic.ClientSize.Width - list.ImageSize.Width) / 2
                        Dim intY As Integer = (pic.ClientSize.Height - list.ImageSize.Height) / 2
                        list.Draw(e.Graphics, New Point(intX, intY), intIndex)
                    End If
                End If
            Catch ex As Exception
                ' After a drawing error the handler is detached, so later repaints do not fail
                ' again; proUpdateIcon attaches it anew with the next valid icon.
                RemoveHandler Me.picIco.Paint, AddressOf picIco_Paint
            End Try
        End Sub

#End Region

#Region " Constructor Dispose "

        Public Sub New()

            ' This call is required by the Windows Form Designer.
            InitializeComponent()

            ' Localized texts, theme and the statistics grid need the running application, so the
            ' designer skips them.
            If BaseApp.DesignMode = False Then

                Me.buCancel.Text = BaseApp.GetString("&Annulla")
                Me.buHelp.Text = BaseApp.GetString("&Guida")

                If BaseApp.Current.ThemeMan IsNot Nothing Then
                    BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
                End If
                If Me.grdStats Is Nothing Then
                    Me.grdStats = New ucStatistiche()
                End If
            End If

        End Sub

#End Region

        Public ReadOnly Property TitleControls As Control() Implements IAppWinStyle.TitleControls
            Get
                ' Returns only the title panel, the control the application style treats as this
                ' window's title area.
                Return New Control() {Me.panTitolo}
            End Get
        End Property

    End Class
End Namespace
