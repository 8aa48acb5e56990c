' Binds Windows Forms controls to columns of a DataTable reached through a BindingSource, picking
' each control's column from its Tag. The constructor first sets BindingSource, which resolves the
' table, and then walks the control tree, creating a Binding whose target property depends on the
' control type. Every binding routes Format, Parse and BindingComplete through this class. Parse
' remembers the last field and value. After a successful write to the data source from a focused
' control, eChangedFieldValue reports that pair, and a handler can cancel the write or return an
' error that is shown in a message box.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Data
Imports Jallavik.Framework.Utility
Imports Jallavik.Framework.Data.DB

Namespace Jallavik.Framework.Data
    Public Class clVerySimpleBinder

#Region " Membri "
        ''' <summary>
        ''' Set by OnControlParseValue and consumed and cleared by the parameterless
        ''' OnChangedFieldValue, so a parse and the BindingComplete that follows it are linked only
        ''' through these fields.
        ''' </summary>
        Private sLastParseField As String = String.Empty
        Private objLastParseValue As Object = Nothing
        ''' <summary>
        ''' Holds the Cancel flag copied from the last eChangedFieldValue handlers;
        ''' OnControlBindingComplete resets it before each check.
        ''' </summary>
        Private bLastChangeCancel As Boolean = False
        ''' <summary>
        ''' Stays Nothing when the source is neither a DataSet with a matching DataMember nor a
        ''' DataTable; proAssignLoop then binds nothing.
        ''' </summary>
        Private tableDataSource As DataTable
        Private bsBindingSource As BindingSource
        ''' <summary>
        ''' Keyed by column name; only the first binding created for a column is kept, so later
        ''' controls bound to the same column are not reachable through the default property.
        ''' </summary>
        Private dicDataBnd As New Dictionary(Of String, System.Windows.Forms.Binding)
        ''' <summary>
        ''' All custom events below store their delegates here under their own event name as the
        ''' key.
        ''' </summary>
        Public ReadOnly Events As New System.ComponentModel.EventHandlerList
#End Region

#Region " Eventi "
        Public Custom Event eControlBindingComplete As EventHandler(Of BindingCompleteEventArgs)
            AddHandler(ByVal value As EventHandler(Of BindingCompleteEventArgs))
                Dim evHandler As EventHandler(Of BindingCompleteEventArgs) = CType(Events("eControlBindingComplete"), EventHandler(Of BindingCompleteEventArgs))
                If evHandler Is Nothing Then
                    Events.AddHandler("eControlBindingComplete", value)
                Else
                    Events("eControlBindingComplete") = CType([Delegate].Combine(evHandler, value), EventHandler(Of BindingCompleteEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of BindingCompleteEventArgs))
                Dim evHandler As EventHandler(Of BindingCompleteEventArgs) = CType(Events("eControlBindingComplete"), EventHandler(Of BindingCompleteEventArgs))
                If evHandler Is Nothing Then
                    Events.RemoveHandler("eControlBindingComplete", value)
                Else
                    Events("eControlBindingComplete") = CType([Delegate].Remove(evHandler, value), EventHandler(Of BindingCompleteEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As BindingCompleteEventArgs)
                Dim evHandler As EventHandler(Of BindingCompleteEventArgs) = CType(Events("eControlBindingComplete"), EventHandler(Of BindingCompleteEventArgs))
                If evHandler IsNot Nothing Then evHandler.Invoke(sender, e)
            End RaiseEvent
        End Event
        ''' <summary>
        ''' Forwards the completion to subscribers first, then runs the change check, so subscribers
        ''' see the event before any cancellation is applied.
        ''' </summary>
        Protected Overridable Sub OnControlBindingComplete(ByVal sender As System.Object, ByVal e As System.Windows.Forms.BindingCompleteEventArgs)
            If Events("eControlBindingComplete") IsNot Nothing Then
                RaiseEvent eControlBindingComplete(sender, e)
            End If
            ' Only a successful push into the data source from the control that has focus counts
            ' as a user edit; updates on unfocused controls never raise eChangedFieldValue.
            If (e.BindingCompleteContext = BindingCompleteContext.DataSourceUpdate AndAlso e.BindingCompleteState = BindingCompleteState.Success) AndAlso e.Binding.Control.Focused Then
                ' Reset here so a cancel left over from an earlier edit cannot cancel this one
                ' when no eChangedFieldValue handler is attached.
                bLastChangeCancel = False
                Dim sError As String = OnChangedFieldValue()
                If bLastChangeCancel OrElse Not String.IsNullOrEmpty(sError) Then
                    ' Either a handler's Cancel or a non-empty error message cancels the
                    ' completion; the message box appears only when there is text to show.
                    e.Cancel = True
                    If Not String.IsNullOrEmpty(sError) Then MessageBox.Show(sError)
                End If
            End If
        End Sub

        Public Custom Event eControlFormatValue As EventHandler(Of ConvertEventArgs)
            AddHandler(ByVal value As EventHandler(Of ConvertEventArgs))
                Dim evHandler As EventHandler(Of ConvertEventArgs) = CType(Events("eControlFormatValue"), EventHandler(Of ConvertEventArgs))
                If evHandler Is Nothing Then
                    Events.AddHandler("eControlFormatValue", value)
                Else
                    Events("eControlFormatValue") = CType([Delegate].Combine(evHandler, value), EventHandler(Of ConvertEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of ConvertEventArgs))
                Dim evHandler As EventHandler(Of ConvertEventArgs) = CType(Events("eControlFormatValue"), EventHandler(Of ConvertEventArgs))
                If evHandler Is Nothing Then
                    Events.RemoveHandler("eControlFormatValue", value)
                Else
                    Events("eControlFormatValue") = CType([Delegate].Remove(evHandler, value), EventHandler(Of ConvertEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As ConvertEventArgs)
                Dim evHandler As EventHandler(Of ConvertEventArgs) = CType(Events("eControlFormatValue"), EventHandler(Of ConvertEventArgs))
                If evHandler IsNot Nothing Then evHandler.Invoke(sender, e)
            End RaiseEvent
        End Event
        Protected Overridable Sub OnControlFormatValue(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
            If Events("eControlFormatValue") IsNot Nothing Then
                RaiseEvent eControlFormatValue(sender, e)
            End If
        End Sub

        Public Custom Event eControlParseValue As EventHandler(Of ConvertEventArgs)
            AddHandler(ByVal value As EventHandler(Of ConvertEventArgs))
                Dim evHandler As EventHandler(Of ConvertEventArgs) = CType(Events("eControlParseValue"), EventHandler(Of ConvertEventArgs))
                If evHandler Is Nothing Then
                    Events.AddHandler("eControlParseValue", value)
                Else
                    Events("eControlParseValue") = CType([Delegate].Combine(evHandler, value), EventHandler(Of ConvertEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of ConvertEventArgs))
                Dim evHandler As EventHandler(Of ConvertEventArgs) = CType(Events("eControlParseValue"), EventHandler(Of ConvertEventArgs))
                If evHandler Is Nothing Then
                    Events.RemoveHandler("eControlParseValue", value)
                Else
                    Events("eControlParseValue") = CType([Delegate].Remove(evHandler, value), EventHandler(Of ConvertEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As ConvertEventArgs)
                Dim evHandler As EventHandler(Of ConvertEventArgs) = CType(Events("eControlParseValue"), EventHandler(Of ConvertEventArgs))
                If evHandler IsNot Nothing Then evHandler.Invoke(sender, e)
            End RaiseEvent
        End Event
        Protected Overridable Sub OnControlParseValue(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
            ' The field name comes from the binding's BindingMemberInfo. The value is taken before
            ' subscribers run, so a handler that replaces e.Value afterwards does not change the
            ' value later reported to eChangedFieldValue.
            If sender IsNot Nothing AndAlso TypeOf sender Is Binding Then
                sLastParseField = CType(sender, Binding).BindingMemberInfo.BindingField
                objLastParseValue = e.Value
            End If
            If Events("eControlParseValue") IsNot Nothing Then
                RaiseEvent eControlParseValue(sender, e)
            End If
        End Sub

        Public Custom Event eChangedFieldValue As EventHandler(Of FieldValueEventArgs)
            AddHandler(ByVal value As EventHandler(Of FieldValueEventArgs))
                Dim evHandler As EventHandler(Of FieldValueEventArgs) = CType(Events("eChangedFieldValue"), EventHandler(Of FieldValueEventArgs))
                If evHandler Is Nothing Then
                    Events.AddHandler("eChangedFieldValue", value)
                Else
                    Events("eChangedFieldValue") = CType([Delegate].Combine(evHandler, value), EventHandler(Of FieldValueEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of FieldValueEventArgs))
                Dim evHandler As EventHandler(Of FieldValueEventArgs) = CType(Events("eChangedFieldValue"), EventHandler(Of FieldValueEventArgs))
                If evHandler Is Nothing Then
                    Events.RemoveHandler("eChangedFieldValue", value)
                Else
                    Events("eChangedFieldValue") = CType([Delegate].Remove(evHandler, value), EventHandler(Of FieldValueEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As FieldValueEventArgs)
                Dim evHandler As EventHandler(Of FieldValueEventArgs) = CType(Events("eChangedFieldValue"), EventHandler(Of FieldValueEventArgs))
                If evHandler IsNot Nothing Then evHandler.Invoke(sender, e)
            End RaiseEvent
        End Event
        ''' <summary>
        ''' Builds the arguments, raises the event, copies the handlers' Cancel into
        ''' bLastChangeCancel and returns their ErrorMessage. With no subscribers it returns an
        ''' empty string and leaves bLastChangeCancel untouched.
        ''' </summary>
        Friend Overridable Function OnChangedFieldValue(ByVal sCampo As String, ByVal objValore As Object) As String
            If Events("eChangedFieldValue") IsNot Nothing Then
                Dim evArgs As New FieldValueEventArgs(sCampo, objValore)
                RaiseEvent eChangedFieldValue(Me, evArgs)
                bLastChangeCancel = evArgs.Cancel
                Return evArgs.ErrorMessage
            End If
            Return String.Empty
        End Function
        ''' <summary>
        ''' Reports the remembered parse and then clears it, so each parse is reported at most once.
        ''' If no parse was recorded, for example because the control was disabled when bound and
        ''' got no Parse handler, nothing is raised and an empty string is returned.
        ''' </summary>
        Friend Overridable Function OnChangedFieldValue() As String
            If Not String.IsNullOrEmpty(sLastParseField) Then
                Dim sResult As String = OnChangedFieldValue(sLastParseField, objLastParseValue)
                sLastParseField = String.Empty
                objLastParseValue = Nothing
                Return sResult
            End If
            Return String.Empty
        End Function
#End Region

#Region " Proprietà "
        Public ReadOnly Property DataSource() As DataTable
            Get
                Return tableDataSource
            End Get
        End Property
        ''' <summary>
        ''' Setting this property also resolves DataSource; assigning Nothing clears both.
        ''' </summary>
        Public Property BindingSource() As BindingSource
            Get
                Return bsBindingSource
            End Get
            Set(ByVal value As BindingSource)
                bsBindingSource = value
                tableDataSource = Nothing
                If bsBindingSource Is Nothing Then
                    tableDataSource = Nothing
                    Exit Property
                End If

                ' For example, a DataSet source with DataMember "Clienti" gives that table if the
                ' set contains it; a missing member or a source of any other type leaves
                ' DataSource as Nothing.
                If TypeOf bsBindingSource.DataSource Is DataSet Then
                    Dim ds As DataSet = CType(bsBindingSource.DataSource, DataSet)
                    If ds.Tables.Contains(bsBindingSource.DataMember) Then
                        tableDataSource = ds.Tables(bsBindingSource.DataMember)
                    End If
                ElseIf TypeOf bsBindingSource.DataSource Is DataTable Then
                    tableDataSource = bsBindingSource.DataSource
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns the binding registered for a column name, or Nothing when the name was never
        ''' bound.
        ''' </summary>
        Protected Overridable Default ReadOnly Property DataBindingItems(ByVal sKey As String) As System.Windows.Forms.Binding
            Get
                Dim dataBinding As System.Windows.Forms.Binding = Nothing
                If dicDataBnd.TryGetValue(sKey, dataBinding) = False Then Return Nothing
                Return dataBinding
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Depth-first walk over the control tree. A control whose non-empty Tag names a column of
        ''' DataSource is bound, and its children are skipped; any other control is descended into.
        ''' </summary>
        Protected Overridable Sub proAssignLoop(ByRef ctrlRef As Control)
            ' Without a resolved table there is nothing to match Tags against, so the whole walk
            ' is a no-op.
            If ctrlRef Is Nothing OrElse DataSource Is Nothing Then Exit Sub
            Dim bNextLevel As Boolean = True
            If ctrlRef.Tag IsNot Nothing Then
                Dim sTag As String = ctrlRef.Tag.ToString
                If Not String.IsNullOrEmpty(sTag) AndAlso DataSource.Columns.Contains(sTag) Then
                    AssignField(ctrlRef, sTag)
                    bNextLevel = False
                End If
            End If
            If bNextLevel Then
                If ctrlRef.Controls IsNot Nothing Then
                    For Each ctrlSub As Control In ctrlRef.Controls
                        proAssignLoop(ctrlSub)
                    Next
                End If
            End If
        End Sub

        ''' <summary>
        ''' Binds against the class's own BindingSource; use the three-argument overload for a
        ''' different source.
        ''' </summary>
        Public Overridable Sub AssignField(ByRef ctrlRef As Control, ByVal sField As String)
            AssignField(ctrlRef, sField, BindingSource)
        End Sub
        ''' <summary>
        ''' Chooses the bound property by control type. The tests run in order and the first match
        ''' wins, so a control type that passes more than one test gets the earlier branch. The
        ''' finished Binding is passed to the overload that wires events and registers it.
        ''' </summary>
        Public Overridable Sub AssignField(ByRef ctrlRef As Control, ByVal sField As String, ByRef bs As BindingSource)
            Dim dataBindMaster As System.Windows.Forms.Binding = Nothing

            If TypeOf ctrlRef Is System.Windows.Forms.TextBox Then
                ' Editable text writes back on every change, and a null value is shown as an empty
                ' string.
                dataBindMaster = New System.Windows.Forms.Binding("Text", bs, sField, True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, String.Empty)
            ElseIf TypeOf ctrlRef Is System.Windows.Forms.Label Then
                ' Labels display only: no formatting and DataSourceUpdateMode.Never, so they never
                ' write to the row.
                dataBindMaster = New System.Windows.Forms.Binding("Text", bs, sField, False, System.Windows.Forms.DataSourceUpdateMode.Never, String.Empty, String.Empty)
            ElseIf TypeOf ctrlRef Is System.Windows.Forms.CheckBox Then
                dataBindMaster = New System.Windows.Forms.Binding("Checked", bs, sField, True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, False)
            ElseIf TypeOf ctrlRef Is Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox Then
                Dim cmb As Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox = CType(ctrlRef, Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox)

                ' A second, read-only binding of the same column to SelectedLocaleCI, with "IT" as
                ' the null value. It is added directly, so it gets none of this class's handlers
                ' and is not stored in dicDataBnd.
                Dim dataBindLocale As New System.Windows.Forms.Binding("SelectedLocaleCI", bs, sField, True, System.Windows.Forms.DataSourceUpdateMode.Never, "IT")
                ctrlRef.DataBindings.Add(dataBindLocale)

                dataBindMaster = New System.Windows.Forms.Binding("SelectedIndex", bs, sField, True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, String.Empty)
                ' The combo's own handlers are attached before the three-argument overload adds
                ' this class's handlers. Multicast delegates run in subscription order, so the
                ' combo converts values before this class sees them.
                AddHandler dataBindMaster.BindingComplete, AddressOf cmb.proBindingCompleteLocale
                AddHandler dataBindMaster.Format, AddressOf cmb.proFormatLocale
                AddHandler dataBindMaster.Parse, AddressOf cmb.proParseLocale
            ElseIf TypeOf ctrlRef Is Jallavik.Framework.UI.ComboBoxes.ucComboBox Then
                dataBindMaster = New System.Windows.Forms.Binding("SelectedValue", bs, sField, True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, System.Convert.DBNull)
            ElseIf TypeOf ctrlRef Is System.Windows.Forms.ComboBox Then
                dataBindMaster = New System.Windows.Forms.Binding("SelectedValue", bs, sField, True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, System.Convert.DBNull)
            ElseIf TypeOf ctrlRef Is Jallavik.Framework.UI.Grid.ucGrid Then
                ' A null in the column is passed to MyValue as Nothing.
                dataBindMaster = New System.Windows.Forms.Binding("MyValue", bs, sField, True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, Nothing)
            ElseIf TypeOf ctrlRef Is System.Windows.Forms.DateTimePicker Then
                dataBindMaster = New System.Windows.Forms.Binding("Value", bs, sField, True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, Nothing)
            ElseIf TypeOf ctrlRef Is Jallavik.Framework.UI.ucDataListView Then
                Dim ucLstCtrl As Jallavik.Framework.UI.ucDataListView = CType(ctrlRef, Jallavik.Framework.UI.ucDataListView)
                ' As with the locale combo, the list view converts between SelectedIndex and the
                ' column through its own Format, Parse and BindingComplete handlers, which run
                ' before this class's handlers.
                dataBindMaster = New System.Windows.Forms.Binding("SelectedIndex", bs, sField, True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged)
                AddHandler dataBindMaster.BindingComplete, AddressOf ucLstCtrl.proBindingCompleteGUID
                AddHandler dataBindMaster.Format, AddressOf ucLstCtrl.proFormatGUID
                AddHandler dataBindMaster.Parse, AddressOf ucLstCtrl.proParseGUID
            Else
                ' Fallback for any other control: Text without formatting, written back only when
                ' the control validates, and null shown as an empty string.
                dataBindMaster = New System.Windows.Forms.Binding("Text", bs, sField, False, System.Windows.Forms.DataSourceUpdateMode.OnValidation, String.Empty, String.Empty)
            End If

            AssignField(ctrlRef, sField, dataBindMaster)
        End Sub
        ''' <summary>
        ''' Wires this class's handlers to the binding, attaches the binding to the control unless
        ''' that exact instance is already there, registers it by column and makes sure the Tag
        ''' carries the column name. A Nothing binding does nothing.
        ''' </summary>
        Public Overridable Sub AssignField(ByVal ctrlRef As Control, ByVal sField As String, ByRef bnd As System.Windows.Forms.Binding)
            If bnd IsNot Nothing Then
                Dim bEnabled As Boolean = ctrlRef.Enabled
                AddHandler bnd.BindingComplete, AddressOf OnControlBindingComplete
                AddHandler bnd.Format, AddressOf OnControlFormatValue
                ' Enabled is read only once, when the binding is created. A control disabled at
                ' that moment never records parses, so it can never trigger eChangedFieldValue
                ' even after it is enabled later.
                If bEnabled Then AddHandler bnd.Parse, AddressOf OnControlParseValue

                Dim bExists As Boolean = False
                ' Compares by reference, so a different Binding object for the same property is
                ' not detected here.
                For Each bndCtrl As System.Windows.Forms.Binding In ctrlRef.DataBindings
                    bExists = (bndCtrl Is bnd)
                    If bExists Then Exit For
                Next
                If Not bExists Then
                    ctrlRef.DataBindings.Add(bnd)
                End If

                If Not dicDataBnd.ContainsKey(sField) Then
                    dicDataBnd.Add(sField, bnd)
                End If

                ' Fills the Tag only when it is missing or empty, so Tags already set by the walk
                ' or by the caller are kept.
                If ctrlRef.Tag Is Nothing Then
                    ctrlRef.Tag = sField
                Else
                    If String.IsNullOrEmpty(ctrlRef.Tag) Then ctrlRef.Tag = sField
                End If
            End If
        End Sub

        ''' <summary>
        ''' BindingSource must be assigned before the walk, because proAssignLoop exits at once
        ''' while DataSource is still Nothing.
        ''' </summary>
        Public Sub New(ByVal ctrl As Control, ByVal bs As BindingSource)
            BindingSource = bs
            proAssignLoop(ctrl)
        End Sub

    End Class

    ''' <summary>
    ''' Carries the changed column name and its parsed value to eChangedFieldValue handlers.
    ''' Handlers can set Cancel, inherited from CancelEventArgs and False by default, or
    ''' ErrorMessage, and either one makes the binder cancel the completed update.
    ''' </summary>
    Public Class FieldValueEventArgs
        Inherits System.ComponentModel.CancelEventArgs

        Private sField As String
        Private objValue As Object
        Private sErrorMessage As String

        Public Property Field() As String
            Get
                Return sField
            End Get
            Set(ByVal value As String)
                sField = value
            End Set
        End Property
        Public Property Value() As Object
            Get
                Return objValue
            End Get
            Set(ByVal value As Object)
                objValue = value
            End Set
        End Property
        Public Property ErrorMessage() As String
            Get
                Return sErrorMessage
            End Get
            Set(ByVal value As String)
                sErrorMessage = value
            End Set
        End Property

        ''' <summary>
        ''' ErrorMessage starts empty, so a handler that sets nothing lets the change through.
        ''' </summary>
        Public Sub New(ByVal sCampo As String, ByVal objValore As Object)
            Field = sCampo
            Value = objValore
            ErrorMessage = String.Empty
        End Sub

    End Class
End Namespace
