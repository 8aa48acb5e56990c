' Extends the base data list view so that the images, state texts and check boxes an
' ObjectListView shows can come from the DataRow behind each item, with custom events that let
' callers replace each value. The column factory overrides wrap every column in closures that call
' the protected trigger methods. Those triggers first derive a value from the row, the icon
' manager or a lookup table found by key (with DS and IconIndex columns), then raise the matching
' event, and a handler may overwrite the value. Adding or removing a check-state handler rebuilds
' the CheckStateGetter or CheckStatePutter delegate, so the list calls back only while someone
' listens. The binding properties, selection helpers and Find all act on BindingSourceInstance and
' on the key column named by PrimaryKeyName.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.List.Events

Namespace List
	''' <summary>
	''' ToolboxItem(True) lets the designer toolbox offer the control for dropping onto forms.
	''' </summary>
	<ToolboxItem(True)> _
	Public Class ucDataListView
			Inherits ucBaseDataListView

#Region "Private Variables"
        ''' <summary>
        ''' Kept apart from the binding source so the member can be reapplied: the
        ''' BindingSourceDataSource setter copies it back after assigning a new data source.
        ''' Clearing the source empties the binding source's member but leaves this field as it was.
        ''' </summary>
        Private sBindingSourceDataMember As String = String.Empty
        ''' <summary>
        ''' Defaults to GUID. SelectedGUID, SelectedID, Find and the primary key format and parse
        ''' handlers all read the key through this value, so changing it changes what each of them
        ''' looks up.
        ''' </summary>
        Private sPrimaryKeyName As String = "GUID"
#End Region

#Region "Public Events"
        ''' <summary>
        ''' Handlers live in the component's Events list under a string key. The trigger methods and
        ''' delegate factories test MyBase.Events(key) for Nothing to decide whether anyone is
        ''' listening.
        ''' </summary>
        Public Custom Event CheckStateGetting As EventHandler(Of DataListViewCheckStateCancelEventArgs)
            AddHandler(value As EventHandler(Of DataListViewCheckStateCancelEventArgs))
                ' The first handler is registered through Events.AddHandler. Later ones are merged
                ' with Delegate.Combine into one multicast delegate, which is stored back under
                ' the same key.
                Dim hnd = CType(MyBase.Events("CheckStateGetting"), EventHandler(Of DataListViewCheckStateCancelEventArgs))
                If hnd Is Nothing Then
                    MyBase.Events.AddHandler("CheckStateGetting", value)
                Else
                    MyBase.Events("CheckStateGetting") = CType([Delegate].Combine(hnd, value), EventHandler(Of DataListViewCheckStateCancelEventArgs))
                End If

                ' Outside design mode the getter delegate is rebuilt after each subscription, so
                ' the list starts routing check-state queries to OnCheckStateGetter as soon as a
                ' handler exists.
                If Not BaseApp.DesignMode Then
                    Me.CheckStateGetter = proGetCheckStateGetterDelegate()
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of DataListViewCheckStateCancelEventArgs))
                ' Delegate.Remove takes the handler out of the stored chain. When the last one
                ' goes, Remove yields Nothing, and the factory then sees no listener.
                Dim hnd = CType(MyBase.Events("CheckStateGetting"), EventHandler(Of DataListViewCheckStateCancelEventArgs))
                If hnd Is Nothing Then
                    MyBase.Events.RemoveHandler("CheckStateGetting", value)
                Else
                    MyBase.Events("CheckStateGetting") = CType([Delegate].Remove(hnd, value), EventHandler(Of DataListViewCheckStateCancelEventArgs))
                End If

                ' Rebuilding after a removal sets CheckStateGetter to Nothing once the chain is
                ' empty, so the list stops asking for check states.
                If Not BaseApp.DesignMode Then
                    Me.CheckStateGetter = proGetCheckStateGetterDelegate()
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As DataListViewCheckStateCancelEventArgs)
                ' Handlers run in subscription order on the calling thread. With none attached,
                ' raising the event does nothing.
                Dim hnd = CType(MyBase.Events("CheckStateGetting"), EventHandler(Of DataListViewCheckStateCancelEventArgs))
                If hnd IsNot Nothing Then
                    hnd.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Works like CheckStateGetting but drives the CheckStatePutter delegate, whose event
        ''' arguments carry the requested new check value.
        ''' </summary>
        Public Custom Event CheckStatePutting As EventHandler(Of DataListViewCheckStateCancelEventArgs)
            AddHandler(value As EventHandler(Of DataListViewCheckStateCancelEventArgs))
                Dim hnd = CType(MyBase.Events("CheckStatePutting"), EventHandler(Of DataListViewCheckStateCancelEventArgs))
                If hnd Is Nothing Then
                    MyBase.Events.AddHandler("CheckStatePutting", value)
                Else
                    MyBase.Events("CheckStatePutting") = CType([Delegate].Combine(hnd, value), EventHandler(Of DataListViewCheckStateCancelEventArgs))
                End If

                ' Rebuilt after every subscription, as for the getter, so OnCheckStatePutter is
                ' wired only while handlers exist.
                If Not BaseApp.DesignMode Then
                    Me.CheckStatePutter = proGetCheckStatePutterDelegate()
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of DataListViewCheckStateCancelEventArgs))
                Dim hnd = CType(MyBase.Events("CheckStatePutting"), EventHandler(Of DataListViewCheckStateCancelEventArgs))
                If hnd Is Nothing Then
                    MyBase.Events.RemoveHandler("CheckStatePutting", value)
                Else
                    MyBase.Events("CheckStatePutting") = CType([Delegate].Remove(hnd, value), EventHandler(Of DataListViewCheckStateCancelEventArgs))
                End If

                If Not BaseApp.DesignMode Then
                    Me.CheckStatePutter = proGetCheckStatePutterDelegate()
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As DataListViewCheckStateCancelEventArgs)
                Dim hnd = CType(MyBase.Events("CheckStatePutting"), EventHandler(Of DataListViewCheckStateCancelEventArgs))
                If hnd IsNot Nothing Then
                    hnd.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Unlike the check-state events, adding or removing an image handler rebuilds no delegate.
        ''' The image getter closures check for handlers on every call instead.
        ''' </summary>
        Public Custom Event ImageGetting As EventHandler(Of DataListViewValueCancelEventArgs)
            AddHandler(value As EventHandler(Of DataListViewValueCancelEventArgs))
                Dim hnd = CType(MyBase.Events("ImageGetting"), EventHandler(Of DataListViewValueCancelEventArgs))
                If hnd Is Nothing Then
                    MyBase.Events.AddHandler("ImageGetting", value)
                    Return
                End If
                MyBase.Events("ImageGetting") = CType([Delegate].Combine(hnd, value), EventHandler(Of DataListViewValueCancelEventArgs))
            End AddHandler
            RemoveHandler(value As EventHandler(Of DataListViewValueCancelEventArgs))
                Dim hnd = CType(MyBase.Events("ImageGetting"), EventHandler(Of DataListViewValueCancelEventArgs))
                If hnd Is Nothing Then
                    MyBase.Events.RemoveHandler("ImageGetting", value)
                    Return
                End If
                MyBase.Events("ImageGetting") = CType([Delegate].Remove(hnd, value), EventHandler(Of DataListViewValueCancelEventArgs))
            End RemoveHandler
            RaiseEvent(sender As Object, e As DataListViewValueCancelEventArgs)
                Dim hnd = CType(MyBase.Events("ImageGetting"), EventHandler(Of DataListViewValueCancelEventArgs))
                If hnd IsNot Nothing Then
                    hnd.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raised by OnStateAspectGetterTrigger after the lookup-table text has been computed, so a
        ''' handler receives that text and can replace it.
        ''' </summary>
        Public Custom Event StateAspectGetting As EventHandler(Of DataListViewValueCancelEventArgs)
            AddHandler(value As EventHandler(Of DataListViewValueCancelEventArgs))
                Dim hnd = CType(MyBase.Events("StateAspectGetting"), EventHandler(Of DataListViewValueCancelEventArgs))
                If hnd Is Nothing Then
                    MyBase.Events.AddHandler("StateAspectGetting", value)
                    Return
                End If
                MyBase.Events("StateAspectGetting") = CType([Delegate].Combine(hnd, value), EventHandler(Of DataListViewValueCancelEventArgs))
            End AddHandler
            RemoveHandler(value As EventHandler(Of DataListViewValueCancelEventArgs))
                Dim hnd = CType(MyBase.Events("StateAspectGetting"), EventHandler(Of DataListViewValueCancelEventArgs))
                If hnd Is Nothing Then
                    MyBase.Events.RemoveHandler("StateAspectGetting", value)
                    Return
                End If
                MyBase.Events("StateAspectGetting") = CType([Delegate].Remove(hnd, value), EventHandler(Of DataListViewValueCancelEventArgs))
            End RemoveHandler
            RaiseEvent(sender As Object, e As DataListViewValueCancelEventArgs)
                Dim hnd = CType(MyBase.Events("StateAspectGetting"), EventHandler(Of DataListViewValueCancelEventArgs))
                If hnd IsNot Nothing Then
                    hnd.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raised by OnAspectToStringConverterTrigger only when a state table is passed;
        ''' CustomAspectToStringConverting covers calls without one.
        ''' </summary>
        Public Custom Event StateAspectToStringConverting As EventHandler(Of DataListViewValueCancelEventArgs)
            AddHandler(value As EventHandler(Of DataListViewValueCancelEventArgs))
                Dim hnd = CType(MyBase.Events("StateAspectToStringConverting"), EventHandler(Of DataListViewValueCancelEventArgs))
                If hnd Is Nothing Then
                    MyBase.Events.AddHandler("StateAspectToStringConverting", value)
                    Return
                End If
                MyBase.Events("StateAspectToStringConverting") = CType([Delegate].Combine(hnd, value), EventHandler(Of DataListViewValueCancelEventArgs))
            End AddHandler
            RemoveHandler(value As EventHandler(Of DataListViewValueCancelEventArgs))
                Dim hnd = CType(MyBase.Events("StateAspectToStringConverting"), EventHandler(Of DataListViewValueCancelEventArgs))
                If hnd Is Nothing Then
                    MyBase.Events.RemoveHandler("StateAspectToStringConverting", value)
                    Return
                End If
                MyBase.Events("StateAspectToStringConverting") = CType([Delegate].Remove(hnd, value), EventHandler(Of DataListViewValueCancelEventArgs))
            End RemoveHandler
            RaiseEvent(sender As Object, e As DataListViewValueCancelEventArgs)
                Dim hnd = CType(MyBase.Events("StateAspectToStringConverting"), EventHandler(Of DataListViewValueCancelEventArgs))
                If hnd IsNot Nothing Then
                    hnd.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' The table-less counterpart of StateAspectToStringConverting, used by columns whose
        ''' converter passes no state table.
        ''' </summary>
        Public Custom Event CustomAspectToStringConverting As EventHandler(Of DataListViewValueCancelEventArgs)
            AddHandler(value As EventHandler(Of DataListViewValueCancelEventArgs))
                Dim hnd = CType(MyBase.Events("CustomAspectToStringConverting"), EventHandler(Of DataListViewValueCancelEventArgs))
                If hnd Is Nothing Then
                    MyBase.Events.AddHandler("CustomAspectToStringConverting", value)
                    Return
                End If
                MyBase.Events("CustomAspectToStringConverting") = CType([Delegate].Combine(hnd, value), EventHandler(Of DataListViewValueCancelEventArgs))
            End AddHandler
            RemoveHandler(value As EventHandler(Of DataListViewValueCancelEventArgs))
                Dim hnd = CType(MyBase.Events("CustomAspectToStringConverting"), EventHandler(Of DataListViewValueCancelEventArgs))
                If hnd Is Nothing Then
                    MyBase.Events.RemoveHandler("CustomAspectToStringConverting", value)
                    Return
                End If
                MyBase.Events("CustomAspectToStringConverting") = CType([Delegate].Remove(hnd, value), EventHandler(Of DataListViewValueCancelEventArgs))
            End RemoveHandler
            RaiseEvent(sender As Object, e As DataListViewValueCancelEventArgs)
                Dim hnd = CType(MyBase.Events("CustomAspectToStringConverting"), EventHandler(Of DataListViewValueCancelEventArgs))
                If hnd IsNot Nothing Then
                    hnd.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
#End Region

#Region "Protected Events Trigger"
#Region "ColumnCheckStateGetter"
        ''' <summary>
        ''' Returns Unchecked unless a CheckStateGetting handler exists. Handlers receive the row
        ''' object with CheckValue preset to Unchecked, and whatever they leave in CheckValue is
        ''' what the list gets back.
        ''' </summary>
        Protected Overridable Function OnCheckStateGetter(rowObject As Object) As CheckState
			Dim eCheckState = Windows.Forms.CheckState.Unchecked

			If MyBase.Events("CheckStateGetting") IsNot Nothing Then
				Dim oldValue = CheckState.Unchecked
				Dim e = New DataListViewCheckStateCancelEventArgs(rowObject) With {
                        .CheckValue = oldValue
                    }
				RaiseEvent CheckStateGetting(Me, e)
				eCheckState = e.CheckValue
			End If

			Return eCheckState
		End Function
#End Region

#Region "ColumnCheckStatePutter"
        ''' <summary>
        ''' Handlers receive the row and the requested new value, and the CheckValue they leave
        ''' behind is returned to the list. Without handlers the result is Unchecked, whatever
        ''' newValue was.
        ''' </summary>
        Protected Overridable Function OnCheckStatePutter(rowObject As Object, newValue As CheckState) As CheckState
			Dim eCheckState As CheckState = Windows.Forms.CheckState.Unchecked

			If MyBase.Events("CheckStatePutting") IsNot Nothing Then
				Dim e As DataListViewCheckStateCancelEventArgs = New DataListViewCheckStateCancelEventArgs(rowObject, newValue)
				RaiseEvent CheckStatePutting(Me, e)
				eCheckState = e.CheckValue
			End If

			Return eCheckState
		End Function
#End Region

#Region "ColumnImageGetter"
        ''' <summary>
        ''' Resolves an icon index in three stages and stops at the first non-negative result: the
        ''' ImageGetting handlers, then the current icon manager's library lookup for the row, then
        ''' the IconIndex of the tStateTable row whose key matches the row's sStateColumn value. For
        ''' example, with no handler and no library icon, a state column holding 3 and a lookup row
        ''' keyed 3 with IconIndex 12 give 12. A missing key, a null state value or a non-numeric
        ''' IconIndex gives -1.
        ''' </summary>
        Protected Overridable Function OnImageGetterTrigger(rowObject As Object, column As Object, sStateColumn As String, tStateTable As DataTable) As Object
			' -1 means no image. The handlers see it as the incoming value, which tells them no
			' earlier stage has chosen an icon.
			Dim oValue As Object = -1

			Try
                ' Handlers run before any lookup, so a non-negative index they set ends the
                ' search.
                oValue = OnImageGetterTrigger(rowObject, column, oValue)
                If oValue >= 0 Then
                    'Già definita dall'utente
                Else
                    ' Row objects that are neither DataRow nor DataRowView stop here with whatever
                    ' the handlers returned.
                    Dim r = ObjectToDataRow(rowObject)
                    If r Is Nothing Then
                        Return oValue
                    Else
                        ' The icon manager is optional. Without a current instance the library
                        ' stage is skipped and the state table decides.
                        If AbsIconManager.Current IsNot Nothing Then
                            oValue = AbsIconManager.Current.GetIconIndexFromLibraryForRow(r)
                        End If

                        If oValue >= 0 Then

                        ElseIf Not String.IsNullOrEmpty(sStateColumn) AndAlso tStateTable IsNot Nothing AndAlso r.Table.Columns.Contains(sStateColumn) Then
                            If r.IsNull(sStateColumn) Then
                                oValue = -1
                            Else
                                Dim sValore As String = r(sStateColumn).ToString

                                ' Rows.Find needs a primary key on tStateTable and throws without
                                ' one; the catch below then returns the value reached so far. The
                                ' row value is passed as a string, so the lookup key has to match
                                ' after conversion.
                                Dim lresult = tStateTable.Rows.Find(sValore)
                                If lresult Is Nothing OrElse Not tStateTable.Columns.Contains("IconIndex") Then
                                    oValue = -1
                                ElseIf lresult.IsNull("IconIndex") OrElse Not IsNumeric(lresult("IconIndex")) Then
                                    oValue = -1
                                Else
                                    ' CInt runs only after IsNumeric has accepted the stored
                                    ' value, so text such as "5" converts to 5.
                                    oValue = CInt(lresult("IconIndex"))
                                End If
                            End If
                        End If
                    End If
                End If
			Catch ex As Exception

			End Try

			' Every exception above is swallowed, so the result is whatever value had been reached
			' when the exception was thrown.
			Return oValue
		End Function

		''' <summary>
		''' Raises ImageGetting with the column as sender when one is given, otherwise the control
		''' itself. Returns the handlers' Value, or the incoming value unchanged when nobody
		''' listens.
		''' </summary>
		Private Function OnImageGetterTrigger(rowObject As Object, column As Object, value As Object) As Object
			If MyBase.Events("ImageGetting") IsNot Nothing Then
				Dim e As DataListViewValueCancelEventArgs = New DataListViewValueCancelEventArgs(rowObject, value)
				RaiseEvent ImageGetting(If(column Is Nothing, Me, column), e)
				Return e.Value
			End If
			Return value
		End Function
#End Region

#Region "ColumnStateAspectGetter"
        ''' <summary>
        ''' Produces the value shown in a state column. A row whose sColumnName value matches a
        ''' tStateTable key gives that lookup row's DS text. A value with no matching row is shown
        ''' as its own text. A null value or null DS gives an empty string, and the row object
        ''' itself is returned when the name, table, DataRow or column is missing. For example,
        ''' value A with lookup row A whose DS is Active shows Active, while value Z with no lookup
        ''' row shows Z.
        ''' </summary>
        Protected Friend Overridable Function OnStateAspectGetterTrigger(rowObject As Object, column As Object, sColumnName As String, tStateTable As DataTable) As Object
			' Starting from the row object means rows the lookup cannot handle still return a
			' non-null aspect.
			Dim oRet As Object = rowObject

			Try
                If Not String.IsNullOrEmpty(sColumnName) AndAlso tStateTable IsNot Nothing Then
                    Dim r = ObjectToDataRow(rowObject)

                    If Not r Is Nothing AndAlso r.Table.Columns.Contains(sColumnName) Then
                        If r.IsNull(sColumnName) Then
                            oRet = String.Empty
                        Else
                            Dim sValore As String = r(sColumnName).ToString

                            ' Like the image lookup, Rows.Find needs a keyed table. A keyless one
                            ' throws, and the catch leaves oRet at whatever it held before.
                            Dim lresult = tStateTable.Rows.Find(sValore)
                            If lresult Is Nothing Then
                                oRet = sValore
                            ElseIf Not lresult.IsNull("DS") Then
                                oRet = lresult("DS").ToString
                            Else
                                oRet = String.Empty
                            End If
                        End If
                    End If
                End If
			Catch ex As Exception

			End Try

			' Handlers receive the computed value plus a column name, and the Value they leave
			' replaces the result.
			If MyBase.Events("StateAspectGetting") IsNot Nothing Then
				Dim sOldValue = String.Empty
                Dim sColumnToUse = String.Empty
                ' column.name is a late-bound call on an Object. It names the column when no state
                ' column was given, so handlers can still tell columns apart.
                If String.IsNullOrEmpty(sColumnName) AndAlso Not column Is Nothing Then
                    sColumnToUse = column.name
                Else
                    sColumnToUse = sColumnName
                End If

				Dim e As DataListViewValueCancelEventArgs = New DataListViewValueCancelEventArgs(rowObject, oRet, sOldValue, sColumnToUse)
				RaiseEvent StateAspectGetting(If(column Is Nothing, Me, column), e)
				Return e.Value
			End If
			Return oRet
		End Function
#End Region

#Region "CalumnAspectToStringConverters"
        ''' <summary>
        ''' Overload without a state table, so only CustomAspectToStringConverting can shape the
        ''' text. With no handler the result is an empty string.
        ''' </summary>
        Protected Friend Overridable Function OnAspectToStringConverterTrigger(value As Object, column As Object, sColumnName As String) As String
			Return OnAspectToStringConverterTrigger(value, column, sColumnName, Nothing)
		End Function

        ''' <summary>
        ''' Converts a cell value to text by finding it by key in tStateTable and using the DS
        ''' column, or the value's own text when no row matches; a found row with a null DS gives an
        ''' empty string. This text is then passed as Format to a handler, chosen by whether a table
        ''' was supplied, and the handler's Format is returned. For example, value 2 with lookup row
        ''' 2 whose DS is Closed gives Closed before any handler runs.
        ''' </summary>
        Protected Friend Overridable Function OnAspectToStringConverterTrigger(value As Object, column As Object, sColumnName As String, tStateTable As DataTable) As String
            Dim sRet = String.Empty

            Try
                ' Checking the primary key first avoids the exception Rows.Find throws on a
                ' keyless table. A null value or a keyless table leaves the text empty before the
                ' handlers run.
                If Not value Is Nothing AndAlso Not tStateTable Is Nothing AndAlso Not tStateTable.PrimaryKey Is Nothing AndAlso tStateTable.PrimaryKey.Count > 0 Then
                    Dim lresult = tStateTable.Rows.Find(value)

                    If Not lresult Is Nothing Then
                        If Not lresult.IsNull("DS") Then
                            sRet = lresult("DS").ToString
                        End If
                    Else
                        sRet = value.ToString
                    End If
                End If
            Catch ex As Exception
            End Try

            ' Whether a table was passed, not how the lookup turned out, decides which event is
            ' raised.
            If tStateTable Is Nothing Then
                If MyBase.Events("CustomAspectToStringConverting") IsNot Nothing Then
                    Dim e = New DataListViewValueCancelEventArgs(Nothing, value, sRet, sColumnName)
                    RaiseEvent CustomAspectToStringConverting(If(column Is Nothing, Me, column), e)
                    sRet = e.Format
                End If
            Else
                If MyBase.Events("StateAspectToStringConverting") IsNot Nothing Then
                    Dim e = New DataListViewValueCancelEventArgs(Nothing, value, sRet, sColumnName)
                    RaiseEvent StateAspectToStringConverting(If(column Is Nothing, Me, column), e)
                    sRet = e.Format
                End If
            End If

            Return sRet
        End Function
#End Region
#End Region

#Region "Public Properties"
        ''' <summary>
        ''' Gets/Sets the data source to be used as binding source.
        ''' Just used in design mode, in runtime use BindingSource
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property BindingSourceDataSource As Object
            Get
                ' When the internal binding source field is unset, the getter returns an empty
                ' string rather than Nothing.
                If bsInternal Is Nothing Then
                    Return String.Empty
                End If

                Return BindingSourceInstance.DataSource
            End Get
            Set(value As Object)
                ' A non-null value is set on the binding source, the stored data member is
                ' reapplied, and only then does the binding source become the list's data source,
                ' so the list binds to a source that is already configured. Nothing unbinds the
                ' list first and then clears filter, sort, data source and member, so the next
                ' assignment carries no old filter or sort.
                Try
                    If Not value Is Nothing Then
                        BindingSourceInstance.DataSource = value
                        BindingSourceInstance.DataMember = sBindingSourceDataMember

                        Me.DataSource = BindingSourceInstance

                        If ColumnRadioVisible Then
                        End If
                    Else
                        Me.DataSource = Nothing
                        BindingSourceInstance.Filter = String.Empty
                        BindingSourceInstance.Sort = String.Empty

                        BindingSourceInstance.DataSource = Nothing
                        BindingSourceInstance.DataMember = String.Empty
                    End If
                Catch ex As Exception
                    ' Errors are logged through the application logger and then rethrown, so
                    ' callers still see the failure.
                    BaseApp.Current.GlobalLogger.Append(ex)
                    Throw
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Gets/Sets The name of the property, list, or table in the data source for which the data control will get a list of records.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string.</returns>
        ''' <remarks></remarks>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property BindingSourceDataMember As String
            Get
                Return sBindingSourceDataMember
            End Get
            Set(value As String)
                ' The field and the binding source are updated together. The field is what lets
                ' the data-source setter restore the member later.
                sBindingSourceDataMember = value
                BindingSourceInstance.DataMember = value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets an expression used to filter rows in the table.
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property BindingSourceFilter As String
            Get
                If bsInternal Is Nothing Then
                    Return String.Empty
                End If

                Return BindingSourceInstance.Filter
            End Get
            Set(value As String)
                ' Passed straight to the binding source. For a DataView underneath, the filter
                ' uses DataColumn expression syntax, for example Name LIKE 'A%'.
                BindingSourceInstance.Filter = value
            End Set
        End Property

        ''' <summary>
        ''' Indica il nome della colonna chiave da utilizzare, solitamente ID
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string.</returns>
        ''' <remarks></remarks>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property PrimaryKeyName As String
            Get
                Return sPrimaryKeyName
            End Get
            Set(value As String)
                sPrimaryKeyName = value
            End Set
        End Property

        ''' <summary>
        ''' Gets the Guid of the selected record
        ''' </summary>
        ''' <value>A Guid.</value>
        ''' <returns>A Guid.</returns>
        ''' <remarks></remarks>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SelectedGUID As Guid
            Get
                Dim guidRecord As Guid = System.Guid.Empty

                Try
                    ' Only a current item that is a DataRowView is read. A missing column, a null
                    ' key or a non-Guid value throws, and the catch turns that into Guid.Empty.
                    If Not String.IsNullOrEmpty(PrimaryKeyName) AndAlso Not BindingSourceInstance.Current Is Nothing AndAlso TypeOf BindingSourceInstance.Current Is DataRowView Then
                        guidRecord = CType(CType(BindingSourceInstance.Current, DataRowView).Item(PrimaryKeyName), Guid)
                    End If
                Catch ee As Exception
                    guidRecord = System.Guid.Empty
                End Try

                Return guidRecord
            End Get
        End Property

        ''' <summary>
        ''' Gets the ID of the selected object
        ''' </summary>
        ''' <value>An Integer.</value>
        ''' <returns>An Integer.</returns>
        ''' <remarks></remarks>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SelectedID As Integer
            Get
                ' -1 stands for no current row or an unreadable key, the same value Find returns
                ' when nothing is found.
                Dim iRecord As Integer = -1

                Try
                    If Not String.IsNullOrEmpty(PrimaryKeyName) AndAlso Not BindingSourceInstance.Current Is Nothing AndAlso TypeOf BindingSourceInstance.Current Is DataRowView Then
                        ' CType converts the key to Integer, so a key that cannot convert, such as
                        ' a Guid in the default GUID column, or a null key throws and gives -1.
                        iRecord = CType(CType(BindingSourceInstance.Current, DataRowView).Item(PrimaryKeyName), Integer)
                    End If
                Catch ee As Exception
                    iRecord = -1
                End Try

                Return iRecord
            End Get
        End Property

        ''' <summary>
        ''' Gets the CI of the selected record. If the CI column is not available, the RagioneSociale is returned.
        ''' </summary>
        ''' <value>CI or RagioneSociale.</value>
        ''' <returns>CI or RagioneSociale.</returns>
        ''' <remarks></remarks>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SelectedCI As String
            Get
                ' Delegates to the item overload with the selected list item, and returns an empty
                ' string when nothing is selected.
                If Not SelectedItem Is Nothing Then
                    Return Me.SelectedCI(SelectedItem)
                End If

                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Gets the CI of the selected record. If the CI column is not available, the RagioneSociale is returned.
        ''' </summary>
        ''' <param name="itm"></param>
        ''' <value>CI or RagioneSociale.</value>
        ''' <returns>CI or RagioneSociale.</returns>
        ''' <remarks></remarks>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SelectedCI(itm As BrightIdeasSoftware.OLVListItem) As String
            Get
                ' CI takes priority only when the table has a CI column; a CI column holding null
                ' gives an empty string and does not fall back to RagioneSociale. An item that
                ' maps to no DataRow throws inside the Try, which also ends in an empty string.
                Dim CIInternal As String = String.Empty

                Try
                    If Not itm Is Nothing Then
                        Dim r = ObjectToDataRow(itm)
                        If r.Table.Columns.Contains("CI") Then
							If Not r.IsNull("CI") Then
								CIInternal = r("CI").ToString
							End If
                        ElseIf r.Table.Columns.Contains("RagioneSociale") Then
							If Not r.IsNull("RagioneSociale") Then
								CIInternal = r("RagioneSociale").ToString
							End If
                        End If
					End If
                Catch ex As Exception
                End Try

                Return CIInternal
            End Get
        End Property

        ''' <summary>
        ''' Gets the SYS attribute of the selected record.
        ''' </summary>
        ''' <value>SYS.</value>
        ''' <returns>Boolean.</returns>
        ''' <remarks></remarks>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SelectedISSYS As Boolean
            Get
                ' Delegates to the item overload with the selected list item; no selection gives
                ' False.
                If Not SelectedItem Is Nothing Then
                    Return Me.SelectedISSYS(SelectedItem)
                End If

                Return False
            End Get
        End Property

        ''' <summary>
        ''' Gets the SYS attribute of the record.
        ''' </summary>
        ''' <value>SYS.</value>
        ''' <returns>Boolean.</returns>
        ''' <remarks></remarks>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SelectedISSYS(oitm As BrightIdeasSoftware.OLVListItem) As Boolean
            Get
                ' True only when the row has a non-null SYS column that CBool accepts as true.
                ' Anything else, including a failed conversion, gives False.
                Dim boInternal As Boolean = False

                Try
                    If Not oitm Is Nothing Then
                        Dim r = ObjectToDataRow(oitm)
                        If r.Table.Columns.Contains("SYS") AndAlso Not r.IsNull("SYS") Then
							boInternal = CBool(r("SYS"))
						End If
					End If
                Catch ex As Exception
                End Try

                Return boInternal
            End Get
        End Property

        ''' <summary>
        ''' Find the object in the list starting with key and positions the view on the founded value .
        ''' Default behaviour is to use FastUnSafe=True Then BindingSourceFind is used
        ''' </summary>
        ''' <param name="key"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function Find(key As Object) As Integer
            ' Uses the fast path, which searches the binding source.
            Return Find(key, True)
        End Function

        ''' <summary>
        ''' Find the object in the list starting with key and positions the view on the founded value .
        ''' </summary>
        ''' <param name="key"></param>
        ''' <param name="boFastUnSafe">True: binding source version is used.</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function Find(key As Object, boFastUnSafe As Boolean) As Integer
            ' Returns the matched index or -1, and the two paths return different kinds of index.
            ' The fast path asks the binding source for the key's position and moves Position
            ' there. The other path scans the list items comparing each row's key, then assigns
            ' SelectedIndex even when nothing matched, so -1 is assigned in that case.
            Dim I As Integer = -1

            Try
                If Not String.IsNullOrEmpty(PrimaryKeyName) Then
                    If boFastUnSafe Then
                        I = 0
                        I = BindingSourceInstance.Find(PrimaryKeyName, key)
                        If I >= 0 Then
                            BindingSourceInstance.Position = I
                        End If
                    Else
                        For Each itmX As Windows.Forms.ListViewItem In Items
                            ' Only OLVListItem carries a row object. Other items are skipped and
                            ' cannot match.
                            If TypeOf itmX Is BrightIdeasSoftware.OLVListItem Then
                                Dim itm = CType(itmX, BrightIdeasSoftware.OLVListItem)
                                Dim r = ObjectToDataRow(itm)

                                ' The = between the row's Object value and key is late-bound, so
                                ' key must be comparable with the stored key type, or the
                                ' exception ends the search with -1.
                                If r(PrimaryKeyName) = key Then
                                    I = itm.Index
                                    Exit For
                                End If
                            End If
                        Next itmX

                        SelectedIndex = I
                    End If
                End If
            Catch ex As Exception
                ' A failure on either path is logged and reported as not found.
                I = -1
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return I
        End Function

        ''' <summary>
        ''' Converts the list's currently selected object, and returns Nothing when nothing is
        ''' selected.
        ''' </summary>
        Public Function ObjectToDataRow() As DataRow
            Return ObjectToDataRow(SelectedObject)
        End Function

        ''' <summary>
        ''' Accepts a DataRowView, the form rows take through a binding source, or a plain DataRow.
        ''' Any other type gives Nothing, so callers check for Nothing rather than catching an
        ''' exception.
        ''' </summary>
        Public Function ObjectToDataRow(ByVal objObject As Object) As DataRow
            Dim rRow As DataRow = Nothing

            Try
                If Not objObject Is Nothing Then
                    If TypeOf objObject Is DataRowView Then
                        rRow = CType(objObject, DataRowView).Row
                    ElseIf TypeOf objObject Is DataRow Then
                        rRow = CType(objObject, DataRow)
                    End If
                End If
            Catch ex As Exception
                rRow = Nothing
            End Try

            Return rRow
        End Function

        ''' <summary>
        ''' VB overload resolution picks this version for OLVListItem arguments, as in SelectedCI,
        ''' SelectedISSYS and Find, because ListViewItem is more specific than Object. Plain
        ''' ListViewItems give Nothing.
        ''' </summary>
        Public Function ObjectToDataRow(lisObject As Windows.Forms.ListViewItem) As DataRow
            Dim rRow As DataRow = Nothing

            Try
                If Not lisObject Is Nothing AndAlso TypeOf lisObject Is BrightIdeasSoftware.OLVListItem Then
                    rRow = ObjectToDataRow(CType(lisObject, BrightIdeasSoftware.OLVListItem).RowObject)
                End If
            Catch ex As Exception
                rRow = Nothing
            End Try

            Return rRow
        End Function

#End Region

#Region "Underlying Methods Overridings"
        ''' <summary>
        ''' Returns Nothing when no CheckStateGetting handler exists. The AddHandler and
        ''' RemoveHandler blocks assign the result to CheckStateGetter, so check queries reach
        ''' OnCheckStateGetter only while handlers are attached.
        ''' </summary>
        Protected Overrides Function proGetCheckStateGetterDelegate() As BrightIdeasSoftware.CheckStateGetterDelegate
            Dim delFunc As BrightIdeasSoftware.CheckStateGetterDelegate = Nothing

            If MyBase.Events("CheckStateGetting") IsNot Nothing Then
                delFunc = New BrightIdeasSoftware.CheckStateGetterDelegate(AddressOf OnCheckStateGetter)
            End If
            Return delFunc
        End Function
        ''' <summary>
        ''' Same pattern as the getter factory: a putter delegate exists only while
        ''' CheckStatePutting has handlers.
        ''' </summary>
        Protected Overrides Function proGetCheckStatePutterDelegate() As BrightIdeasSoftware.CheckStatePutterDelegate
            Dim delFunc As BrightIdeasSoftware.CheckStatePutterDelegate = Nothing

            If MyBase.Events("CheckStatePutting") IsNot Nothing Then
                delFunc = New BrightIdeasSoftware.CheckStatePutterDelegate(AddressOf OnCheckStatePutter)
            End If
            Return delFunc
        End Function
        ''' <summary>
        ''' Builds the image getter for one column. For type code 7, the text in the column's own
        ''' field is turned into an index by SysImageListHelper, and ImageGetting handlers may then
        ''' adjust it. Every other type defers to the staged lookup in OnImageGetterTrigger, with
        ''' this column's state column and table captured in the closure.
        ''' </summary>
        Protected Overrides Function proGetColumnImageGetterDelegate(iTipo As Integer, col As BrightIdeasSoftware.OLVColumn, sStateColumn As String, tStateTable As DataTable) As BrightIdeasSoftware.ImageGetterDelegate
            Dim delFunc As BrightIdeasSoftware.ImageGetterDelegate

            If iTipo = 7 Then
                'Dato che è attivato il VIRTUAL MODE delle ObjectListView
                'Questo evento è chiamato dentro il metodo GetCurrentImage(Cache(i).GetImageSelector(), ItemIndex, SubItemIndex)
                'dove Cache è un oggetto specializzato che lavora in accordo con CacheVirtualItemsEventArgs in accordo con Cache(indexChanged); indexChanged/.StartIndex
                'Fortunatamente VirtualItem(position).SubItem(idx).ImageIndexValue sono impostate dopo la chiamata a questa procedura delegata
                delFunc = New BrightIdeasSoftware.ImageGetterDelegate(
                    Function(rowObject As Object) As Object
                        Dim oIcon As Integer = -1

                        ' col.Name is used as the data column to read, so the list column's name
                        ' must match a column of the row's table.
                        Dim sColumnName As String = col.Name
                        Dim r = ObjectToDataRow(rowObject)

                        ' Deleted and detached rows get no lookup and keep -1, but they still
                        ' reach the ImageGetting handlers below.
                        If Not r Is Nothing AndAlso r.RowState <> DataRowState.Deleted AndAlso r.RowState <> DataRowState.Detached Then
                            ' A null field becomes an empty string, which skips the image lookup.
                            Dim sCodice As String = If(r.IsNull(sColumnName), String.Empty, r(sColumnName))
                            If Not String.IsNullOrEmpty(sCodice) Then
                                oIcon = SysImageListHelper.GetImageIndex(sCodice)
                            End If
                        End If

                        oIcon = OnImageGetterTrigger(rowObject, col, oIcon)
                        Return oIcon
                    End Function)
            Else
                delFunc = New BrightIdeasSoftware.ImageGetterDelegate(
                    Function(rowObject As Object) As Object
                        Return OnImageGetterTrigger(rowObject, col, sStateColumn, tStateTable)
                    End Function)
            End If

            Return delFunc
        End Function
        ''' <summary>
        ''' Every column type gets the same getter. The closure captures col, sStateColumn and
        ''' tStateTable, so each column resolves against its own lookup table.
        ''' </summary>
        Protected Overrides Function proGetColumnAspectGetterDelegate(iTipo As Integer, col As BrightIdeasSoftware.OLVColumn, sStateColumn As String, tStateTable As DataTable) As BrightIdeasSoftware.AspectGetterDelegate
            Dim delFunc As BrightIdeasSoftware.AspectGetterDelegate = New BrightIdeasSoftware.AspectGetterDelegate(
                Function(rowObject As Object) As Object
                    Return OnStateAspectGetterTrigger(rowObject, col, sStateColumn, tStateTable)
                End Function)

            Return delFunc
        End Function
        ''' <summary>
        ''' Type code 999 converts through the overload without a state table and passes the
        ''' column's own name, so only CustomAspectToStringConverting can shape its text. Other
        ''' types look values up in their captured state table.
        ''' </summary>
        Protected Overrides Function proGetColumnAspectToStringConverterDelegate(iTipo As Integer, col As BrightIdeasSoftware.OLVColumn, sStateColumn As String, tStateTable As DataTable) As BrightIdeasSoftware.AspectToStringConverterDelegate
            Dim delFunc As BrightIdeasSoftware.AspectToStringConverterDelegate

            If iTipo = 999 Then
                delFunc = New BrightIdeasSoftware.AspectToStringConverterDelegate(
                    Function(value As Object) As String
                        Return OnAspectToStringConverterTrigger(value, col, col.Name)
                    End Function)
            Else
                delFunc = New BrightIdeasSoftware.AspectToStringConverterDelegate(
                    Function(value As Object) As String
                        Return OnAspectToStringConverterTrigger(value, col, sStateColumn, tStateTable)
                    End Function)
            End If

            Return delFunc
        End Function

        ''' <summary>
        ''' Turns a key value into its binding source position. For example, the third row's key
        ''' gives 2, a missing key gives -1 and Nothing or a row's null (DBNull) gives -1. An exception leaves
        ''' e.Value unchanged.
        ''' </summary>
        Public Overrides Sub OnFormatPrimaryKey(sender As Object, e As ConvertEventArgs)
            Try
                If Not e.Value Is Nothing AndAlso Not IsDBNull(e.Value) Then
                    ' Returns the binding source position of the first row whose PrimaryKeyName
                    ' value equals e.Value, or -1 when none does.
                    e.Value = BindingSourceInstance.Find(PrimaryKeyName, e.Value)
                Else
                    e.Value = -1
                End If
            Catch ex As Exception
            End Try

        End Sub

        ''' <summary>
        ''' Reverses OnFormatPrimaryKey: an Integer position becomes the Guid key of the row at that
        ''' position, and a negative position becomes DBNull. Non-Integer values, and any error
        ''' during conversion, leave e.Value as it was. For example, position 2 gives the key of the
        ''' third row.
        ''' </summary>
        Public Overrides Sub OnParsePrimaryKey(sender As Object, e As ConvertEventArgs)
            Try
                If TypeOf e.Value Is Integer Then
                    Dim iPos = CInt(e.Value)

                    If iPos >= 0 Then
                        Dim rRow As DataRowView = CType(BindingSourceInstance(iPos), DataRowView)
                        ' The key is cast to Guid, so a key column holding another type throws
                        ' here, and the catch leaves e.Value as the position.
                        e.Value = CType(rRow(PrimaryKeyName), Guid)
                    Else
                        e.Value = DBNull.Value
                    End If
                End If
            Catch ex As Exception
            End Try
        End Sub
#End Region

	End Class

End Namespace
