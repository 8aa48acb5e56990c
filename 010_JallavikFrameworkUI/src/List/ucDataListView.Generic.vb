' Binds a list of Entity Framework entities of one type to a BrightIdeasSoftware list control and
' exposes typed events through which the host decides check states, images, cell values and
' display text. The base class requests column delegates through the pro* overrides. Each returned
' lambda turns the raw row object into a TEntityBase and calls an On* trigger, which raises the
' matching event only when a handler is stored in Me.Events and otherwise returns a default. The
' Find overloads map a GUID or an entity instance to a position, either in the binding source or
' among the visible items. OnFormatPrimaryKey and OnParsePrimaryKey use them to convert between
' key GUIDs and list indexes during data binding, while ConnectionKey and Context are copied into
' every event argument built here.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.List.Events
Imports System.ComponentModel
Imports System.Data.Entity
Imports BrightIdeasSoftware

Namespace List

    ''' <summary>
    ''' TEntityBase must derive from EntityBase, which supplies the GUID compared by Find and the
    ''' GetIconIndex fallback for images; TContext is the DbContext handed to the base class through
    ''' SetDataSource whenever Context changes.
    ''' </summary>
    Public Class ucDataListView(Of TEntityBase As Global.Jallavik.Framework.Data.Entities.EntityBase, TContext As DbContext)
        Inherits List.ucBaseDataListView
        Implements Global.Jallavik.Framework.Data.Entities.IDataCRUDProperties(Of TEntityBase, TContext)

#Region "Properties"

        ''' <summary>
        ''' Copied into every event argument this class creates; it holds an empty string until a
        ''' caller assigns one.
        ''' </summary>
        Private sConnectionKey As String = String.Empty
        ''' <summary>
        ''' Hidden from the designer property grid and excluded from designer code serialization,
        ''' like Context and Current below.
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property ConnectionKey As String Implements Global.Jallavik.Framework.Data.Entities.IDataCRUDProperties(Of TEntityBase, TContext).ConnectionKey
            Get
                Return Me.sConnectionKey
            End Get
            Set(ByVal Value As String)
                Me.sConnectionKey = Value
            End Set
        End Property

        ''' <summary>
        ''' Held by reference; the getter returns this field as is, and only assigning a different
        ''' instance through Context triggers a reload.
        ''' </summary>
        Private cContext As TContext = Nothing
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property Context As TContext Implements Global.Jallavik.Framework.Data.Entities.IDataCRUDProperties(Of TEntityBase, TContext).Context
            Get
                Return Me.cContext
            End Get
            Set(ByVal iValue As TContext)
                'Only allows changes if the value is different...
                If Me.cContext IsNot iValue Then
                    ' The field is stored before SetDataSource runs, so anything reading Context
                    ' during the reload already sees the new instance. Reassigning the same
                    ' instance skips the reload, while assigning Nothing still reaches
                    ' SetDataSource with Nothing.
                    Me.cContext = iValue
                    'Sets the new data source...
                    Me.SetDataSource(Me.cContext)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Written only from the Current setter in this class, so it keeps the last assigned entity
        ''' even if the user later selects another row.
        ''' </summary>
        Private cCurrent As TEntityBase = Nothing
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Overloads Property Current As TEntityBase Implements Global.Jallavik.Framework.Data.Entities.IDataCRUDProperties(Of TEntityBase, TContext).Current
            Get
                Return Me.cCurrent
            End Get
            Set(ByVal iValue As TEntityBase)
                'Only allows changes if the value is different... then finds and selects the entity in the list...
                If Me.cCurrent IsNot iValue Then
                    Me.cCurrent = iValue
                    ' The slow path of Find compares by reference and sets SelectedIndex, so
                    ' assigning Nothing or an entity not in the list clears the selection (index
                    ' -1).
                    Me.Find(Me.cCurrent, False)
                End If
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Handlers are stored in the component's Events list under a string key rather than in a
        ''' delegate field; the On* methods and pro*Delegate overrides test that same key for
        ''' Nothing to decide whether to raise at all.
        ''' </summary>
        Public Custom Event CheckStateGetting As EventHandler(Of DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext))
            AddHandler(ByVal value As EventHandler(Of DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext)))
                Dim evHandlers As EventHandler(Of DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext)) = CType(Me.Events.Item("CheckStateGetting"), EventHandler(Of DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext)))
                ' The first subscription creates the key's entry; later subscriptions combine the
                ' new handler into the existing multicast delegate.
                If evHandlers Is Nothing Then
                    Me.Events.AddHandler("CheckStateGetting", value)
                Else
                    Me.Events.Item("CheckStateGetting") = [Delegate].Combine(evHandlers, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext)))
                Dim evHandlers As EventHandler(Of DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext)) = CType(Me.Events.Item("CheckStateGetting"), EventHandler(Of DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext)))
                ' When the key has no entry there is nothing to remove, and the call to
                ' Events.RemoveHandler leaves the list unchanged.
                If evHandlers Is Nothing Then
                    Me.Events.RemoveHandler("CheckStateGetting", value)
                Else
                    ' Delegate.Remove returns Nothing when the last handler goes, leaving the key
                    ' mapped to Nothing, which the On* checks treat as having no subscribers.
                    Me.Events.Item("CheckStateGetting") = [Delegate].Remove(evHandlers, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext))
                Dim evHandlers As EventHandler(Of DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext)) = CType(Me.Events.Item("CheckStateGetting"), EventHandler(Of DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext)))
                ' The chain is read into a local before invoking, so removing a handler during the
                ' call does not alter the invocation in progress.
                If evHandlers IsNot Nothing Then evHandlers.Invoke(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Same storage scheme as CheckStateGetting under its own key; OnCheckStatePutter raises it
        ''' with the requested new state.
        ''' </summary>
        Public Custom Event CheckStatePutting As EventHandler(Of DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext))
            AddHandler(ByVal value As EventHandler(Of DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext)))
                Dim evHandlers As EventHandler(Of DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext)) = CType(Me.Events.Item("CheckStatePutting"), EventHandler(Of DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext)))
                If evHandlers Is Nothing Then
                    Me.Events.AddHandler("CheckStatePutting", value)
                Else
                    Me.Events.Item("CheckStatePutting") = [Delegate].Combine(evHandlers, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext)))
                Dim evHandlers As EventHandler(Of DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext)) = CType(Me.Events.Item("CheckStatePutting"), EventHandler(Of DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext)))
                If evHandlers Is Nothing Then
                    Me.Events.RemoveHandler("CheckStatePutting", value)
                Else
                    Me.Events.Item("CheckStatePutting") = [Delegate].Remove(evHandlers, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext))
                Dim evHandlers As EventHandler(Of DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext)) = CType(Me.Events.Item("CheckStatePutting"), EventHandler(Of DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext)))
                If evHandlers IsNot Nothing Then evHandlers.Invoke(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raised with the OLVColumn as sender when one is available, otherwise with the control
        ''' itself; the same sender rule holds for the other value events.
        ''' </summary>
        Public Custom Event ImageGetting As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext))
            AddHandler(ByVal value As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                Dim evHandlers As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)) = CType(Me.Events.Item("ImageGetting"), EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                If evHandlers Is Nothing Then
                    Me.Events.AddHandler("ImageGetting", value)
                Else
                    Me.Events.Item("ImageGetting") = [Delegate].Combine(evHandlers, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                Dim evHandlers As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)) = CType(Me.Events.Item("ImageGetting"), EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                If evHandlers Is Nothing Then
                    Me.Events.RemoveHandler("ImageGetting", value)
                Else
                    Me.Events.Item("ImageGetting") = [Delegate].Remove(evHandlers, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As DataListViewValueCancelEventArgs(Of TEntityBase, TContext))
                Dim evHandlers As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)) = CType(Me.Events.Item("ImageGetting"), EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                If evHandlers IsNot Nothing Then evHandlers.Invoke(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Carries the entity, the default aspect value and the state column name to the handler,
        ''' whose Value becomes the cell's aspect.
        ''' </summary>
        Public Custom Event StateAspectGetting As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext))
            AddHandler(ByVal value As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                Dim evHandlers As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)) = CType(Me.Events.Item("StateAspectGetting"), EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                If evHandlers Is Nothing Then
                    Me.Events.AddHandler("StateAspectGetting", value)
                Else
                    Me.Events.Item("StateAspectGetting") = [Delegate].Combine(evHandlers, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                Dim evHandlers As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)) = CType(Me.Events.Item("StateAspectGetting"), EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                If evHandlers Is Nothing Then
                    Me.Events.RemoveHandler("StateAspectGetting", value)
                Else
                    Me.Events.Item("StateAspectGetting") = [Delegate].Remove(evHandlers, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As DataListViewValueCancelEventArgs(Of TEntityBase, TContext))
                Dim evHandlers As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)) = CType(Me.Events.Item("StateAspectGetting"), EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                If evHandlers IsNot Nothing Then evHandlers.Invoke(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raised only when a state lookup table is present; the handler receives the looked-up
        ''' text in Format, and its Format is what gets displayed.
        ''' </summary>
        Public Custom Event StateAspectToStringConverting As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext))
            AddHandler(ByVal value As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                Dim evHandlers As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)) = CType(Me.Events.Item("StateAspectToStringConverting"), EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                If evHandlers Is Nothing Then
                    Me.Events.AddHandler("StateAspectToStringConverting", value)
                Else
                    Me.Events.Item("StateAspectToStringConverting") = [Delegate].Combine(evHandlers, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                Dim evHandlers As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)) = CType(Me.Events.Item("StateAspectToStringConverting"), EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                If evHandlers Is Nothing Then
                    Me.Events.RemoveHandler("StateAspectToStringConverting", value)
                Else
                    Me.Events.Item("StateAspectToStringConverting") = [Delegate].Remove(evHandlers, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As DataListViewValueCancelEventArgs(Of TEntityBase, TContext))
                Dim evHandlers As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)) = CType(Me.Events.Item("StateAspectToStringConverting"), EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                If evHandlers IsNot Nothing Then evHandlers.Invoke(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raised instead of StateAspectToStringConverting whenever no lookup table is passed,
        ''' including every call through the three-argument converter overload.
        ''' </summary>
        Public Custom Event CustomAspectToStringConverting As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext))
            AddHandler(ByVal value As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                Dim evHandlers As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)) = CType(Me.Events.Item("CustomAspectToStringConverting"), EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                If evHandlers Is Nothing Then
                    Me.Events.AddHandler("CustomAspectToStringConverting", value)
                Else
                    Me.Events.Item("CustomAspectToStringConverting") = [Delegate].Combine(evHandlers, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                Dim evHandlers As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)) = CType(Me.Events.Item("CustomAspectToStringConverting"), EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                If evHandlers Is Nothing Then
                    Me.Events.RemoveHandler("CustomAspectToStringConverting", value)
                Else
                    Me.Events.Item("CustomAspectToStringConverting") = [Delegate].Remove(evHandlers, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As DataListViewValueCancelEventArgs(Of TEntityBase, TContext))
                Dim evHandlers As EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)) = CType(Me.Events.Item("CustomAspectToStringConverting"), EventHandler(Of DataListViewValueCancelEventArgs(Of TEntityBase, TContext)))
                If evHandlers IsNot Nothing Then evHandlers.Invoke(sender, e)
            End RaiseEvent
        End Event

#Region "Capture and re-trigger events functions"

        ''' <summary>
        ''' The event argument starts at Unchecked, so a handler that leaves CheckValue alone yields
        ''' Unchecked, the same result as having no handler at all.
        ''' </summary>
        Protected Overridable Overloads Function OnCheckStateGetter(ByRef objEntity As TEntityBase) As CheckState
            If Not Me.Events.Item("CheckStateGetting") Is Nothing Then
                Dim eCancel As New DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext)(objEntity, Me.Context, Me.ConnectionKey, CheckState.Unchecked)
                RaiseEvent CheckStateGetting(Me, eCancel)
                Return eCancel.CheckValue
            End If
            Return CheckState.Unchecked
        End Function

        ''' <summary>
        ''' The argument starts at the requested new value, so a handler that does not touch
        ''' CheckValue accepts the change; with no handler, Unchecked is returned whatever iNewValue
        ''' was.
        ''' </summary>
        Protected Overridable Overloads Function OnCheckStatePutter(ByRef objEntity As TEntityBase, ByVal iNewValue As CheckState) As CheckState
            If Not Me.Events.Item("CheckStatePutting") Is Nothing Then
                Dim eCancel As New DataListViewCheckStateCancelEventArgs(Of TEntityBase, TContext)(objEntity, Me.Context, Me.ConnectionKey, iNewValue)
                RaiseEvent CheckStatePutting(Me, eCancel)
                Return eCancel.CheckValue
            End If
            Return CheckState.Unchecked
        End Function

        ''' <summary>
        ''' Image index with fallback: the ImageGetting handler may set an index, and if the result
        ''' is still negative the entity's own GetIconIndex is used. Example: with no handler and
        ''' GetIconIndex returning 3, the method returns 3; a handler that sets 5 wins and
        ''' GetIconIndex is never called.
        ''' </summary>
        Protected Overridable Overloads Function OnImageGetterTrigger(ByRef objEntity As TEntityBase, ByRef col As OLVColumn, ByVal sStateColumn As String, ByRef tStateTable As DataTable) As Object
            ' -1 marks no image chosen yet, and it is the starting Value the ImageGetting handler
            ' sees.
            Dim value As Object = -1
            ' Any exception, including one from comparing a non-numeric handler result with 0 or
            ' one from GetIconIndex, is swallowed, and the value reached so far is returned.
            Try
                'Triggers the main image event...
                value = OnImageGetterTrigger(objEntity, col, value)

                'Verifies if should try to get the value from the original row field...
                If value < 0 AndAlso Not objEntity Is Nothing Then
                    'Verifies if has sub-types in order to ease the icons... and returns the subtype if it is bigger than 0...
                    value = objEntity.GetIconIndex()
                    If value < 0 AndAlso value < 0 AndAlso Not String.IsNullOrEmpty(sStateColumn) Then
                    End If
                End If
            Catch ex As Exception
            End Try
            Return value
        End Function

        ''' <summary>
        ''' Raises ImageGetting with value as the starting Value and returns whatever the handler
        ''' leaves there; without a handler the input passes through unchanged.
        ''' </summary>
        Protected Overridable Overloads Function OnImageGetterTrigger(ByRef objEntity As TEntityBase, ByRef col As OLVColumn, ByRef value As Object) As Object
            If Not Me.Events.Item("ImageGetting") Is Nothing Then
                Dim eCancel As New DataListViewValueCancelEventArgs(Of TEntityBase, TContext)(objEntity, Me.Context, Me.ConnectionKey, value)
                RaiseEvent ImageGetting(If(col Is Nothing, Me, col), eCancel)
                Return eCancel.Value
            End If
            Return value
        End Function

        ''' <summary>
        ''' The default aspect is the entity object itself, so without a StateAspectGetting handler
        ''' the cell value is the whole TEntityBase, or Nothing when the row object was not one.
        ''' </summary>
        Protected Overridable Overloads Function OnStateAspectGetterTrigger(ByRef objEntity As TEntityBase, ByRef col As OLVColumn, ByVal sStateColumn As String, ByRef tStateTable As DataTable) As Object
            Dim objValue As Object = objEntity

            Try
                If Not String.IsNullOrEmpty(sStateColumn) Then
                End If
            Catch ex As Exception
            End Try

            'Triggers the value getter event if exists...
            If Not Me.Events.Item("StateAspectGetting") Is Nothing Then
                ' Format starts empty and the state column name travels as the last argument, so
                ' one handler can serve several columns by checking it.
                Dim eCancel As New DataListViewValueCancelEventArgs(Of TEntityBase, TContext)(objEntity, Me.Context, Me.ConnectionKey, objValue, String.Empty, sStateColumn)
                RaiseEvent StateAspectGetting(If(col Is Nothing, Me, col), eCancel)
                Return eCancel.Value
            End If
            Return objValue
        End Function

        ''' <summary>
        ''' Passes no lookup table, so the table lookup is skipped and only
        ''' CustomAspectToStringConverting can supply text; without that handler the result is an
        ''' empty string.
        ''' </summary>
        Protected Overridable Overloads Function OnAspectToStringConverterTrigger(ByRef objValue As Object, ByRef col As OLVColumn, ByVal sStateColumn As String) As String
            Return OnAspectToStringConverterTrigger(objValue, col, sStateColumn, Nothing)
        End Function

        ''' <summary>
        ''' Resolves display text for a key value by finding its row in tStateTable and reading the
        ''' DS column, then lets the state or custom event replace that text.
        ''' </summary>
        Protected Overridable Overloads Function OnAspectToStringConverterTrigger(ByRef objValue As Object, ByRef col As OLVColumn, ByVal sStateColumn As String, ByRef tStateTable As DataTable) As String
            Dim sValue As String = String.Empty
            Dim rFoundRow As DataRow
            Try

                ' The lookup needs a non-null value and a table with a primary key; otherwise
                ' sValue stays empty. Example: a row with key 5 and DS "Active" turns 5 into
                ' "Active", a value of 9 with no matching row gives "9", and a matching row whose
                ' DS is null gives an empty string. Rows.Find with one object throws on a
                ' multi-column key, and the catch then leaves the text empty.
                If Not objValue Is Nothing AndAlso Not tStateTable Is Nothing AndAlso Not tStateTable.PrimaryKey Is Nothing AndAlso tStateTable.PrimaryKey.Count > 0 Then
                    'Tries to find the row given the LUT Primary key...
                    rFoundRow = tStateTable.Rows.Find(objValue)
                    'Assigns or try to resolve the name with the DS column of the row...
                    If Not rFoundRow Is Nothing Then
                        If Not rFoundRow.IsNull("DS") Then sValue = rFoundRow("DS").ToString
                    Else : sValue = objValue.ToString
                    End If
                End If
            Catch ex As Exception
            End Try

            ' Triggers the string formater event if found...
            If tStateTable IsNot Nothing Then
                'Verifies the StateAspectToStringConverting action Event...
                If Me.Events.Item("StateAspectToStringConverting") IsNot Nothing Then
                    ' No entity is available here, so Nothing is passed; Format starts as the
                    ' looked-up text, so a handler that leaves it alone keeps that text.
                    Dim eCancel As New DataListViewValueCancelEventArgs(Of TEntityBase, TContext)(Nothing, Me.Context, Me.ConnectionKey, objValue, sValue, sStateColumn)
                    RaiseEvent StateAspectToStringConverting(If(col Is Nothing, Me, col), eCancel)
                    ' The handler's Format replaces the looked-up text entirely, even when the
                    ' handler sets it to an empty string.
                    sValue = eCancel.Format
                End If
            Else
                'Verifies the CustomAspectToStringConverting action Event...
                If Me.Events.Item("CustomAspectToStringConverting") IsNot Nothing Then
                    Dim eCancel As New DataListViewValueCancelEventArgs(Of TEntityBase, TContext)(Nothing, Me.Context, Me.ConnectionKey, objValue, sValue, sStateColumn)
                    RaiseEvent CustomAspectToStringConverting(If(col Is Nothing, Me, col), eCancel)
                    sValue = eCancel.Format
                End If
            End If
            Return sValue
        End Function

#End Region

        ''' <summary>
        ''' Uses the fast path, which moves the binding source position and leaves SelectedIndex
        ''' untouched.
        ''' </summary>
        Public Overloads Function Find(ByRef gGuid As Guid) As Integer
            Return Me.Find(gGuid, True)
        End Function
        ''' <summary>
        ''' Returns the position of the entity whose GUID equals gGuid, or -1. With boFastUnSafe
        ''' True it scans BindingSourceInstance.List and sets Position on a hit. With False it scans
        ''' the control's items, returns the matching item's Index and assigns SelectedIndex in
        ''' Finally. Example: if the GUID belongs to the third entity in the binding list, iIndex is
        ''' 2 and Position becomes 2.
        ''' </summary>
        Public Overloads Function Find(ByRef gGuid As Guid, ByVal boFastUnSafe As Boolean) As Integer
            Dim iIndex As Integer = -1

            Try
                If boFastUnSafe Then
                    iIndex = 0
                    Dim boFound As Boolean = False
                    ' The counter advances only past entries that convert to TEntityBase.
                    For Each objCurrentRow As Object In Me.BindingSourceInstance.List
                        Dim objEntity As TEntityBase = Me.ObjectToEntityBase(objCurrentRow)
                        If Not objEntity Is Nothing Then
                            ' Exit For runs before the increment, so iIndex stays at the
                            ' zero-based position of the match.
                            If objEntity.GUID = gGuid Then boFound = True : Exit For
                            iIndex += 1
                        End If
                    Next
                    'Then assigns the position...
                    If boFound Then Me.BindingSourceInstance.Position = iIndex Else iIndex = -1
                Else
                    For Each rowCurrentItem As ListViewItem In MyBase.Items
                        Dim objEntity As TEntityBase = Me.ObjectToEntityBase(rowCurrentItem)
                        If Not objEntity Is Nothing AndAlso objEntity.GUID = gGuid Then
                            ' Uses the item's own Index rather than a counter, so items without an
                            ' entity do not shift the result.
                            iIndex = rowCurrentItem.Index
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
                ' Errors are logged and reported to the caller as not found.
                iIndex = -1
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                ' Runs in Finally, so on the slow path a miss or an error also clears the
                ' selection by assigning -1.
                If Not boFastUnSafe Then Me.SelectedIndex = iIndex
            End Try

            Return iIndex
        End Function

        Public Overloads Function Find(ByRef objEntityDestination As TEntityBase) As Integer
            Return Me.Find(objEntityDestination, True)
        End Function
        ''' <summary>
        ''' Matches by reference identity, not by GUID, so a different instance carrying the same
        ''' GUID is not found; the Guid overload covers that case. Apart from the comparison, both
        ''' paths behave as in the Guid overload.
        ''' </summary>
        Public Overloads Function Find(ByRef objEntityDestination As TEntityBase, ByVal boFastUnSafe As Boolean) As Integer
            'Tries to find the source data object for maybe a selected data in the current dataset...
            Dim iIndex As Integer = -1

            Try
                If boFastUnSafe Then
                    iIndex = 0
                    Dim boFound As Boolean = False
                    For Each objCurrentRow As Object In Me.BindingSourceInstance.List
                        Dim objEntity As TEntityBase = Me.ObjectToEntityBase(objCurrentRow)
                        If Not objEntity Is Nothing Then
                            'Verifies if the current instance is equals...
                            If objEntity Is objEntityDestination Then boFound = True : Exit For
                            iIndex += 1
                        End If
                    Next
                    'Then assigns the position...
                    If boFound Then Me.BindingSourceInstance.Position = iIndex Else iIndex = -1
                Else
                    For Each rowCurrentItem As ListViewItem In MyBase.Items
                        Dim objEntity As TEntityBase = Me.ObjectToEntityBase(rowCurrentItem)
                        If Not objEntity Is Nothing AndAlso objEntity Is objEntityDestination Then
                            iIndex = rowCurrentItem.Index
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
                iIndex = -1
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                If Not boFastUnSafe Then Me.SelectedIndex = iIndex
            End Try

            Return iIndex
        End Function

        ''' <summary>
        ''' Maps an item index in the control to its entity; any index outside 0 to Items.Count - 1
        ''' returns Nothing, so OnParsePrimaryKey can pass an out-of-range index and simply get
        ''' Nothing back.
        ''' </summary>
        Public Overloads Function ObjectToEntityBase(ByVal iPosition As Integer) As TEntityBase
            ObjectToEntityBase = Nothing
            'Verifies the object instance...
            ' The item goes through a local: passed ByRef straight from Items, it would be written back into the list.
            Dim rowItem As ListViewItem = If(iPosition >= 0 AndAlso iPosition < Me.Items.Count, Me.Items.Item(iPosition), Nothing)
            If rowItem IsNot Nothing Then Return Me.ObjectToEntityBase(rowItem)
        End Function
        ''' <summary>
        ''' Returns the object cast to TEntityBase only when it is one; any other type or Nothing
        ''' gives Nothing rather than an exception.
        ''' </summary>
        Public Overloads Function ObjectToEntityBase(ByRef objOriginal As Object) As TEntityBase
            ObjectToEntityBase = Nothing
            Try
                'Assigns to the object...
                If Not objOriginal Is Nothing AndAlso TypeOf objOriginal Is TEntityBase Then Return CType(objOriginal, TEntityBase)
            Catch ex As Exception
                ObjectToEntityBase = Nothing
            End Try
        End Function
        ''' <summary>
        ''' Only an OLVListItem carries a RowObject, so a plain ListViewItem yields Nothing; the row
        ''' object is then type-checked by the Object overload.
        ''' </summary>
        Public Overloads Function ObjectToEntityBase(ByRef rowOriginal As ListViewItem) As TEntityBase
            ObjectToEntityBase = Nothing
            Try
                'Assigns to the object...
                If Not rowOriginal Is Nothing AndAlso TypeOf rowOriginal Is OLVListItem Then
                    With CType(rowOriginal, OLVListItem)
                        Return Me.ObjectToEntityBase(.RowObject)
                    End With
                End If
            Catch ex As Exception
                ObjectToEntityBase = Nothing
            End Try
        End Function

#Region "Overrides (Item Check, Group Formating, Checked et al)"

        ''' <summary>
        ''' Handler presence is tested only when this method runs; without a CheckStateGetting
        ''' handler it returns Nothing, and a handler attached afterwards does not change that
        ''' returned result.
        ''' </summary>
        Protected Overrides Function proGetCheckStateGetterDelegate() As CheckStateGetterDelegate
            If Not Me.Events.Item("CheckStateGetting") Is Nothing Then
                Return Function(objOriginal As Object)
                           Return Me.OnCheckStateGetter(Me.ObjectToEntityBase(objOriginal))
                       End Function
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' The lambda converts the row object and returns the state chosen by OnCheckStatePutter,
        ''' which starts from the requested value.
        ''' </summary>
        Protected Overrides Function proGetCheckStatePutterDelegate() As CheckStatePutterDelegate
            If Not Me.Events.Item("CheckStatePutting") Is Nothing Then
                Return Function(objOriginal As Object, ByVal iNewValue As CheckState)
                           Return Me.OnCheckStatePutter(Me.ObjectToEntityBase(objOriginal), iNewValue)
                       End Function
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' For iTipo 7 the lambda goes straight to the event with -1 and casts the result to
        ''' Integer, skipping the GetIconIndex fallback; every other iTipo uses the fallback
        ''' overload with the column's state settings.
        ''' </summary>
        Protected Overrides Function proGetColumnImageGetterDelegate(ByVal iTipo As Integer, ByVal col As OLVColumn, ByVal sStateColumn As String, ByVal tStateTable As DataTable) As ImageGetterDelegate
            'Uses the column text for better debugging and at the index of the imagetring passes as a value to the image getter event...
            If iTipo = 7 Then
                Return Function(objOriginal As Object)
                           Dim value As Integer = -1
                           Dim sName As String = col.Name
                           Return CType(Me.OnImageGetterTrigger(Me.ObjectToEntityBase(objOriginal), col, value), Integer)
                       End Function
            Else
                Return Function(objOriginal As Object)
                           Return Me.OnImageGetterTrigger(Me.ObjectToEntityBase(objOriginal), col, sStateColumn, tStateTable)
                       End Function
            End If
        End Function

        ''' <summary>
        ''' iTipo is not consulted, so every column gets a lambda that routes through
        ''' OnStateAspectGetterTrigger.
        ''' </summary>
        Protected Overrides Function proGetColumnAspectGetterDelegate(ByVal iTipo As Integer, ByVal col As OLVColumn, ByVal sStateColumn As String, ByVal tStateTable As DataTable) As AspectGetterDelegate
            Return Function(objOriginal As Object) OnStateAspectGetterTrigger(Me.ObjectToEntityBase(objOriginal), col, sStateColumn, tStateTable)
        End Function

        Protected Overrides Function proGetColumnAspectToStringConverterDelegate(ByVal iTipo As Integer, ByVal col As OLVColumn, ByVal sStateColumn As String, ByVal tStateTable As DataTable) As AspectToStringConverterDelegate
            ' For iTipo 999 the column's own Name is sent as the state column and no table is
            ' passed, so text comes only from CustomAspectToStringConverting; other types may use
            ' the table lookup and StateAspectToStringConverting.
            If iTipo = 999 Then
                Return Function(value As Object) OnAspectToStringConverterTrigger(value, col, col.Name)
            Else
                Return Function(value As Object) OnAspectToStringConverterTrigger(value, col, sStateColumn, tStateTable)
            End If
        End Function

#End Region

#Region "Format Primary Key Foreign Keys"

        ''' <summary>
        ''' Enables the Primary and Foreign key Binaries to be converted by IDs...
        ''' </summary>
        ''' <param name="sender">A format instance</param>
        ''' <param name="e">The convert events</param>
        Public Overrides Sub OnFormatPrimaryKey(ByVal sender As Object, ByVal e As ConvertEventArgs)
            ' Turns a bound key into the index of the matching list item. Guid values and entities
            ' go through the slow path of Find, which also sets SelectedIndex as a side effect,
            ' and Nothing, an empty nullable or any other type becomes -1. Example: a GUID held by
            ' the entity at item index 4 formats to 4 and selects that row.
            Try
                If Not e.Value Is Nothing Then
                    If TypeOf e.Value Is Guid? Then
                        If DirectCast(e.Value, Guid?).HasValue Then
                            e.Value = Me.Find(DirectCast(e.Value, Guid?).Value, False)
                        Else
                            e.Value = -1
                        End If
                    ElseIf TypeOf e.Value Is Guid Then
                        e.Value = Me.Find(DirectCast(e.Value, Guid), False)
                    ElseIf TypeOf e.Value Is TEntityBase Then
                        e.Value = Me.Find(DirectCast(e.Value, TEntityBase), False)
                    Else : e.Value = -1
                    End If
                Else : e.Value = -1
                End If
            Catch ex As Exception
                ' On error e.Value keeps whatever it held at that point, and the exception is only
                ' logged.
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Enables the Primary and Foreign key Binaries to be converted by IDs...
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Public Overrides Sub OnParsePrimaryKey(ByVal sender As Object, ByVal e As ConvertEventArgs)
            ' The reverse of OnFormatPrimaryKey: an Integer index becomes the GUID of the entity
            ' at that item, so formatting a GUID to 4 and parsing 4 gives back the same GUID. A
            ' negative index, or an item without an entity, becomes Nothing, and values that are
            ' not Integer are left as they are.
            Try
                If TypeOf e.Value Is Integer Then
                    Dim iIndex As Integer = CType(e.Value, Integer)
                    If iIndex >= 0 Then
                        Dim objInstance As TEntityBase = Me.ObjectToEntityBase(iIndex)
                        If Not objInstance Is Nothing Then
                            e.Value = objInstance.GUID
                        Else
                            e.Value = Nothing
                        End If
                    Else
                        e.Value = Nothing
                    End If
                End If
            Catch ex As Exception
                ' Errors are logged, and e.Value keeps whatever it held when the exception
                ' occurred.
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

#End Region

    End Class
End Namespace
