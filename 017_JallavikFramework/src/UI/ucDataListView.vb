' Extends ObjectListView's DataListView with a control that binds rows through an internal
' BindingSource and builds its columns from the "TableLayout" table of the application's locale
' data set. LoadLayout reads the rows whose CI matches a layout name and, per ColumnType, attaches
' renderers, image getters and aspect-to-string converters. Those delegates call the On...Trigger
' methods, which look values up in a state table and then let subscribers of the custom events
' change the result. Selection properties read the key column of the BindingSource's current row,
' or the DataRow behind an OLVListItem through ObjectToDataRow. LoadLayout reads
' ColumnCheckVisible, ColumnRadioVisible, ColumnIconVisible and the image lists while it builds
' the columns, so set them before assigning TableLayout or calling LoadLayout.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users

Imports BrightIdeasSoftware
Imports System.ComponentModel

#Region "ucDataListView"
Namespace Jallavik.Framework.UI
    ''' <summary>
    ''' Shows the control in the designer toolbox. In design mode the constructor skips theme and
    ''' localisation work, and TableLayout only stores the name without building columns.
    ''' </summary>
    <ToolboxItem(True)> _
    Public Class ucDataListView
        Inherits DataListView

    #Region "Members"
        ''' <summary>
        ''' Sits between the caller's data and the list: the list's DataSource is set to this
        ''' BindingSource, so Find, SelectedGUID, SelectedID and the format and parse handlers all
        ''' work on its Current item and positions rather than on the raw source.
        ''' </summary>
        Private WithEvents bsInternal As New BindingSource

        ''' <summary>
        ''' Stored apart from bsInternal so the BindingSourceDataSource setter can reapply it
        ''' whenever a new source is assigned. SetDataSource passes its own member straight to
        ''' bsInternal and does not update this field.
        ''' </summary>
        Private sBindingSourceDataMember As String = String.Empty

        ''' <summary>
        ''' Key column read by Find, SelectedGUID, SelectedID, proFormatGUID and proParseGUID. It
        ''' defaults to "GUID" and must name a column of the bound rows for those members to return
        ''' anything but their fallback values.
        ''' </summary>
        Private sPrimaryKeyName As String = "GUID"
        ''' <summary>
        ''' Name of the layout whose columns are currently built. LoadLayout compares against it to
        ''' skip reloading the same name, sets it in its Finally block on success and clears it on
        ''' failure.
        ''' </summary>
        Private sTableLayout As String = String.Empty

        ''' <summary>
        ''' Extra image list that HasValidImageList inspects last, after the list view's own image
        ''' lists.
        ''' </summary>
        Private ilCustomImageList As ImageList

        ''' <summary>
        ''' Gate for the per-column WordWrap setting read from layout rows; while False, LoadLayout
        ''' ignores the WordWrap value stored in the layout.
        ''' </summary>
        Private boAllowWordWrap As Boolean = False

        ''' <summary>
        ''' Created lazily by the SysImageListHelper property and used by ColumnType 7 columns to
        ''' turn a cell value into an image index.
        ''' </summary>
        Private cSysImageListHelper As Jallavik.Framework.UI.Icons.System.clSysImageListHelper
#End Region

#Region "DLV Virtual list trigger"
        '''<summary>
        '''Il valore di ritorno è Unchecked.
        '''Sollevare l'evento  CheckStateGetting per modificare il valore di ritorno.
        '''</summary>
        Protected Friend Overridable Function OnCheckStateGetter(ByVal rowObject As Object) As System.Windows.Forms.CheckState
            ' With no subscribers no event args are allocated. The default Unchecked is placed in
            ' CheckValue before raising, so handlers that leave it alone still produce Unchecked.
            If Me.Events("CheckStateGetting") IsNot Nothing Then
                Dim e = New DataListViewCheckStateEventArgs(rowObject)
                e.CheckValue = CheckState.Unchecked
                RaiseEvent CheckStateGetting(Me, e)

                Return e.CheckValue
            Else
                Return CheckState.Unchecked
            End If
        End Function
        ''' <summary>
        ''' Handlers are kept in the component's EventHandlerList under the string key
        ''' "CheckStateGetting". LoadLayout and OnCheckStateGetter test that same key to decide
        ''' whether anyone is listening, so the key text must match in all places.
        ''' </summary>
        Public Custom Event CheckStateGetting As System.EventHandler(Of DataListViewCheckStateEventArgs)
            AddHandler(ByVal value As System.EventHandler(Of DataListViewCheckStateEventArgs))
                Dim handlers As System.EventHandler(Of DataListViewCheckStateEventArgs) = DirectCast(Me.Events("CheckStateGetting"), System.EventHandler(Of DataListViewCheckStateEventArgs))
                If handlers Is Nothing Then
                    Me.Events.AddHandler("CheckStateGetting", value)
                Else
                    ' A second subscriber is merged into the stored multicast delegate, and the
                    ' combined delegate replaces the entry under the same key.
                    Me.Events("CheckStateGetting") = DirectCast([Delegate].Combine(handlers, value), System.EventHandler(Of DataListViewCheckStateEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As System.EventHandler(Of DataListViewCheckStateEventArgs))
                Dim handlers As System.EventHandler(Of DataListViewCheckStateEventArgs) = DirectCast(Me.Events("CheckStateGetting"), System.EventHandler(Of DataListViewCheckStateEventArgs))
                If handlers Is Nothing Then
                    Me.Events.RemoveHandler("CheckStateGetting", value)
                Else
                    ' Removing a handler stores the reduced delegate back under the key;
                    ' Delegate.Remove yields Nothing once the last handler is gone, which makes
                    ' the Is Nothing tests elsewhere see no subscribers.
                    Me.Events("CheckStateGetting") = DirectCast([Delegate].Remove(handlers, value), System.EventHandler(Of DataListViewCheckStateEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As DataListViewCheckStateEventArgs)
                Dim handlers As System.EventHandler(Of DataListViewCheckStateEventArgs) = DirectCast(Me.Events("CheckStateGetting"), System.EventHandler(Of DataListViewCheckStateEventArgs))
                If handlers IsNot Nothing Then
                    ' Handlers run in subscription order on the same args object, so a later
                    ' handler sees and may overwrite the CheckValue an earlier one set.
                    handlers.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        '''<summary>
        '''Il valore di ritorno è Unchecked.
        ''' Sollevare l'evento  CheckStatePutting per modificare il valore di ritorno.
        '''</summary>
        Protected Friend Overridable Function OnCheckStatePutter(ByVal rowObject As Object, ByVal newValue As CheckState) As System.Windows.Forms.CheckState
            ' The args carry the row and the new check state asked for by the list. The state
            ' returned to the list is the args' CheckValue after the handlers run.
            If Me.Events("CheckStatePutting") IsNot Nothing Then
                Dim e = New DataListViewCheckStateEventArgs(rowObject, newValue)
                RaiseEvent CheckStatePutting(Me, e)

                Return e.CheckValue
            Else
                ' LoadLayout installs this putter only when CheckStatePutting has subscribers, so
                ' this branch is reached only if every handler is removed after the layout was
                ' loaded.
                Return CheckState.Unchecked
            End If
        End Function
        ''' <summary>
        ''' Same EventHandlerList pattern as CheckStateGetting, keyed by "CheckStatePutting";
        ''' LoadLayout tests that key before wiring CheckStatePutter.
        ''' </summary>
        Public Custom Event CheckStatePutting As System.EventHandler(Of DataListViewCheckStateEventArgs)
            AddHandler(ByVal value As System.EventHandler(Of DataListViewCheckStateEventArgs))
                Dim handlers As System.EventHandler(Of DataListViewCheckStateEventArgs) = DirectCast(Me.Events("CheckStatePutting"), System.EventHandler(Of DataListViewCheckStateEventArgs))
                If handlers Is Nothing Then
                    Me.Events.AddHandler("CheckStatePutting", value)
                Else
                    Me.Events("CheckStatePutting") = DirectCast([Delegate].Combine(handlers, value), System.EventHandler(Of DataListViewCheckStateEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As System.EventHandler(Of DataListViewCheckStateEventArgs))
                Dim handlers As System.EventHandler(Of DataListViewCheckStateEventArgs) = DirectCast(Me.Events("CheckStatePutting"), System.EventHandler(Of DataListViewCheckStateEventArgs))
                If handlers Is Nothing Then
                    Me.Events.RemoveHandler("CheckStatePutting", value)
                Else
                    Me.Events("CheckStatePutting") = DirectCast([Delegate].Remove(handlers, value), System.EventHandler(Of DataListViewCheckStateEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As DataListViewCheckStateEventArgs)
                Dim handlers As System.EventHandler(Of DataListViewCheckStateEventArgs) = DirectCast(Me.Events("CheckStatePutting"), System.EventHandler(Of DataListViewCheckStateEventArgs))
                If handlers IsNot Nothing Then
                    handlers.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        '''<summary>
        '''Il valore di ritorno è un -1
        '''Sollevare l'evento  ImageGetting per modificare il valore di ritorno.
        '''</summary>
        Protected Friend Overridable Function OnImageGetterTrigger(ByVal rowObject As Object, ByVal column As Object, ByVal sColumnName As String, ByVal tStateTable As DataTable) As Object
            ' -1 stands for no image. The private overload first offers -1 to ImageGetting
            ' subscribers, and the icon manager and state table are consulted only when they leave
            ' it at -1.
            Dim uchRet As Object = -1

            uchRet = OnImageGetterTrigger(rowObject, column, uchRet)
            If uchRet = -1 Then
                Try
                    ' Lookup order: the current icon manager's per-row library icon first, then
                    ' the state table row found by the value of sColumnName, reading its
                    ' IconIndex. Example: column value "A" finds a state row whose IconIndex is 3,
                    ' so 3 is returned; a null or non-numeric IconIndex gives -1.
                    If (Not String.IsNullOrEmpty(sColumnName)) AndAlso (tStateTable IsNot Nothing) Then
                        Dim rowItem = Me.ObjectToDataRow(rowObject)
                        If rowItem IsNot Nothing Then
                            If Jallavik.Framework.UI.Icons.absIconManager.Current IsNot Nothing Then
                                uchRet = Jallavik.Framework.UI.Icons.absIconManager.Current.GetIconIndexFromLibraryForRow(rowItem)
                            End If

                            If uchRet = -1 Then
                                If rowItem.Table.Columns.Contains(sColumnName) = True Then
                                    If rowItem.IsNull(sColumnName) Then
                                        uchRet = -1
                                    Else
                                        Dim sPKD As String = rowItem(sColumnName).ToString
                                        ' Rows.Find needs the state table to have a primary key
                                        ' and searches by the column value's string form. Without
                                        ' a key it throws, and the empty Catch leaves the result
                                        ' at -1.
                                        Dim rowState = tStateTable.Rows.Find(sPKD)
                                        If (rowState IsNot Nothing) AndAlso (tStateTable.Columns.Contains("IconIndex") = True) Then
                                            If rowState.IsNull("IconIndex") = False AndAlso IsNumeric(rowState("IconIndex")) Then
                                                uchRet = CInt(rowState("IconIndex"))
                                            Else
                                                uchRet = -1
                                            End If
                                        Else
                                            uchRet = -1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If

            Return uchRet
        End Function
        ''' <summary>
        ''' The sender passed to ImageGetting is the column when one is given, otherwise the
        ''' control. Without subscribers the offered value is returned unchanged.
        ''' </summary>
        Private Function OnImageGetterTrigger(ByVal rowObject As Object, ByVal column As Object, ByVal value As Object) As Object
            If Me.Events("ImageGetting") IsNot Nothing Then
                Dim e = New DataListViewValueEventArgs(rowObject, value)
                ' Handlers replace the image by setting Value on the args; whatever they leave
                ' there is returned to the caller.
                RaiseEvent ImageGetting(If(column Is Nothing, Me, column), e)
                Return e.Value
            Else
                Return value
            End If
        End Function
        ''' <summary>
        ''' EventHandlerList-backed event under the key "ImageGetting"; both OnImageGetterTrigger
        ''' overloads and the ColumnType 7 getter raise it through the private overload.
        ''' </summary>
        Public Custom Event ImageGetting As System.EventHandler(Of DataListViewValueEventArgs)
            AddHandler(ByVal value As System.EventHandler(Of DataListViewValueEventArgs))
                Dim handlers As System.EventHandler(Of DataListViewValueEventArgs) = DirectCast(Me.Events("ImageGetting"), System.EventHandler(Of DataListViewValueEventArgs))
                If handlers Is Nothing Then
                    Me.Events.AddHandler("ImageGetting", value)
                Else
                    Me.Events("ImageGetting") = DirectCast([Delegate].Combine(handlers, value), System.EventHandler(Of DataListViewValueEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As System.EventHandler(Of DataListViewValueEventArgs))
                Dim handlers As System.EventHandler(Of DataListViewValueEventArgs) = DirectCast(Me.Events("ImageGetting"), System.EventHandler(Of DataListViewValueEventArgs))
                If handlers Is Nothing Then
                    Me.Events.RemoveHandler("ImageGetting", value)
                Else
                    Me.Events("ImageGetting") = DirectCast([Delegate].Remove(handlers, value), System.EventHandler(Of DataListViewValueEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As DataListViewValueEventArgs)
                Dim handlers As System.EventHandler(Of DataListViewValueEventArgs) = DirectCast(Me.Events("ImageGetting"), System.EventHandler(Of DataListViewValueEventArgs))
                If handlers IsNot Nothing Then
                    handlers.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        '''<summary>
        '''Il valore di ritorno è il valore contenuto nella riga associata
        '''Sollevare l'evento  StateAspectGetting per modificare il valore di ritorno.
        '''</summary>
        Protected Friend Overridable Function OnStateAspectGetterTrigger(ByVal rowObject As Object, ByVal column As Object, ByVal sColumnName As String, ByVal tStateTable As DataTable) As Object
            ' The result starts as the row object itself and is replaced only when a column name
            ' and state table are given. Then a null cell gives "", a found state row gives its DS
            ' text (or "" when DS is null), and an unmatched key gives the key's own string.
            ' Example: cell value 5 with no state row for "5" returns "5".
            Dim uchRet = rowObject

            Try
                If (Not String.IsNullOrEmpty(sColumnName)) AndAlso (tStateTable IsNot Nothing) Then
                    Dim rowItem = Me.ObjectToDataRow(rowObject)
                    If (rowItem IsNot Nothing) AndAlso (rowItem.Table.Columns.Contains(sColumnName) = True) Then
                        If rowItem.IsNull(sColumnName) Then
                            uchRet = String.Empty
                        Else
                            Dim sPKD As String = rowItem(sColumnName).ToString
                            ' As in OnImageGetterTrigger, the state row is looked up by the cell
                            ' value's string form through the state table's primary key.
                            Dim rowState = tStateTable.Rows.Find(sPKD)
                            If rowState IsNot Nothing Then
                                If rowState.IsNull("DS") = False Then
                                    uchRet = rowState("DS").ToString
                                Else
                                    uchRet = String.Empty
                                End If
                            Else
                                uchRet = sPKD
                            End If
                        End If

                    End If
                End If
            Catch ex As Exception

            End Try
            ' StateAspectGetting handlers see the value computed above together with the column
            ' name and can replace it through Value.
            If Me.Events("StateAspectGetting") IsNot Nothing Then
                Dim e = New DataListViewValueEventArgs(rowObject, uchRet, String.Empty, sColumnName)
                RaiseEvent StateAspectGetting(If(column Is Nothing, Me, column), e)
                Return e.Value
            Else
                Return uchRet
            End If
        End Function
        ''' <summary>
        ''' EventHandlerList-backed event under the key "StateAspectGetting", raised only from
        ''' OnStateAspectGetterTrigger.
        ''' </summary>
        Public Custom Event StateAspectGetting As System.EventHandler(Of DataListViewValueEventArgs)
            AddHandler(ByVal value As System.EventHandler(Of DataListViewValueEventArgs))
                Dim handlers As System.EventHandler(Of DataListViewValueEventArgs) = DirectCast(Me.Events("StateAspectGetting"), System.EventHandler(Of DataListViewValueEventArgs))
                If handlers Is Nothing Then
                    Me.Events.AddHandler("StateAspectGetting", value)
                Else
                    Me.Events("StateAspectGetting") = DirectCast([Delegate].Combine(handlers, value), System.EventHandler(Of DataListViewValueEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As System.EventHandler(Of DataListViewValueEventArgs))
                Dim handlers As System.EventHandler(Of DataListViewValueEventArgs) = DirectCast(Me.Events("StateAspectGetting"), System.EventHandler(Of DataListViewValueEventArgs))
                If handlers Is Nothing Then
                    Me.Events.RemoveHandler("StateAspectGetting", value)
                Else
                    Me.Events("StateAspectGetting") = DirectCast([Delegate].Remove(handlers, value), System.EventHandler(Of DataListViewValueEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As DataListViewValueEventArgs)
                Dim handlers As System.EventHandler(Of DataListViewValueEventArgs) = DirectCast(Me.Events("StateAspectGetting"), System.EventHandler(Of DataListViewValueEventArgs))
                If handlers IsNot Nothing Then
                    handlers.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        '''<summary>
        '''Il valore di ritorno è il stringa originale.
        '''Sollevare l'evento  StateAspectToStringConverting per modificare il valore di ritorno.
        '''</summary>
        Protected Friend Overridable Function OnAspectToStringConverterTrigger(ByVal value As Object, ByVal column As Object, ByVal sColumnName As String) As String
            ' Passing no state table sends the conversion down the CustomAspectToStringConverting
            ' branch; ColumnType 999 columns are wired through this overload.
            Return OnAspectToStringConverterTrigger(value, column, sColumnName, Nothing)
        End Function
        '''<summary>
        '''Il valore di ritorno è il campo DS , se valorizzato, della riga associata.
        '''Se il campo DS è null il valore Stringa originale.
        '''Sollevare l'evento  StateAspectToStringConverting per modificare il valore di ritorno.
        '''</summary>
        Protected Friend Overridable Function OnAspectToStringConverterTrigger(ByVal value As Object, ByVal column As Object, ByVal sColumnName As String, ByVal tStateTable As DataTable) As String
            ' The text starts empty, so with no state table (the 999 case) or a Nothing value the
            ' cell shows empty text unless a handler supplies Format.
            Dim uchRet = String.Empty
            Try
                ' The state table must have a primary key; the lookup uses the raw value, not its
                ' string. Example: value 2 with a state row keyed 2 whose DS is "Open" gives
                ' "Open"; value 9 with no matching row gives "9"; a matching row whose DS is null
                ' gives "".
                If (value IsNot Nothing) AndAlso (tStateTable IsNot Nothing) AndAlso (tStateTable.PrimaryKey IsNot Nothing) AndAlso (tStateTable.PrimaryKey.Count > 0) Then
                    Dim rowState = tStateTable.Rows.Find(value)
                    If rowState IsNot Nothing Then
                        If rowState.IsNull("DS") = False Then
                            uchRet = rowState("DS").ToString
                        End If
                    Else
                        uchRet = value.ToString
                    End If
                End If
            Catch ex As Exception

            End Try

            ' Which event is raised depends on whether a state table was passed. Either way the
            ' handlers get the value, the text computed so far and the column name, and the
            ' returned text is the args' Format after they run.
            If tStateTable IsNot Nothing Then
                If Me.Events("StateAspectToStringConverting") IsNot Nothing Then
                    Dim e = New DataListViewValueEventArgs(Nothing, value, uchRet, sColumnName)
                    RaiseEvent StateAspectToStringConverting(If(column Is Nothing, Me, column), e)
                    uchRet = e.Format
                End If
            Else
                If Me.Events("CustomAspectToStringConverting") IsNot Nothing Then
                    Dim e = New DataListViewValueEventArgs(Nothing, value, uchRet, sColumnName)
                    RaiseEvent CustomAspectToStringConverting(If(column Is Nothing, Me, column), e)
                    uchRet = e.Format
                End If

            End If
           
            Return uchRet
        End Function
        ''' <summary>
        ''' EventHandlerList-backed event under the key "StateAspectToStringConverting", raised for
        ''' ColumnType 1 columns that have a state table with a DS column.
        ''' </summary>
        Public Custom Event StateAspectToStringConverting As System.EventHandler(Of DataListViewValueEventArgs)
            AddHandler(ByVal value As System.EventHandler(Of DataListViewValueEventArgs))
                Dim handlers As System.EventHandler(Of DataListViewValueEventArgs) = DirectCast(Me.Events("StateAspectToStringConverting"), System.EventHandler(Of DataListViewValueEventArgs))
                If handlers Is Nothing Then
                    Me.Events.AddHandler("StateAspectToStringConverting", value)
                Else
                    Me.Events("StateAspectToStringConverting") = DirectCast([Delegate].Combine(handlers, value), System.EventHandler(Of DataListViewValueEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As System.EventHandler(Of DataListViewValueEventArgs))
                Dim handlers As System.EventHandler(Of DataListViewValueEventArgs) = DirectCast(Me.Events("StateAspectToStringConverting"), System.EventHandler(Of DataListViewValueEventArgs))
                If handlers Is Nothing Then
                    Me.Events.RemoveHandler("StateAspectToStringConverting", value)
                Else
                    Me.Events("StateAspectToStringConverting") = DirectCast([Delegate].Remove(handlers, value), System.EventHandler(Of DataListViewValueEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As DataListViewValueEventArgs)
                Dim handlers As System.EventHandler(Of DataListViewValueEventArgs) = DirectCast(Me.Events("StateAspectToStringConverting"), System.EventHandler(Of DataListViewValueEventArgs))
                If handlers IsNot Nothing Then
                    handlers.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        ''' <summary>
        ''' EventHandlerList-backed event under the key "CustomAspectToStringConverting", raised for
        ''' ColumnType 999 columns, which get no state table.
        ''' </summary>
        Public Custom Event CustomAspectToStringConverting As System.EventHandler(Of DataListViewValueEventArgs)
            AddHandler(ByVal value As System.EventHandler(Of DataListViewValueEventArgs))
                Dim handlers As System.EventHandler(Of DataListViewValueEventArgs) = DirectCast(Me.Events("CustomAspectToStringConverting"), System.EventHandler(Of DataListViewValueEventArgs))
                If handlers Is Nothing Then
                    Me.Events.AddHandler("CustomAspectToStringConverting", value)
                Else
                    Me.Events("CustomAspectToStringConverting") = DirectCast([Delegate].Combine(handlers, value), System.EventHandler(Of DataListViewValueEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As System.EventHandler(Of DataListViewValueEventArgs))
                Dim handlers As System.EventHandler(Of DataListViewValueEventArgs) = DirectCast(Me.Events("CustomAspectToStringConverting"), System.EventHandler(Of DataListViewValueEventArgs))
                If handlers Is Nothing Then
                    Me.Events.RemoveHandler("CustomAspectToStringConverting", value)
                Else
                    Me.Events("CustomAspectToStringConverting") = DirectCast([Delegate].Remove(handlers, value), System.EventHandler(Of DataListViewValueEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As DataListViewValueEventArgs)
                Dim handlers As System.EventHandler(Of DataListViewValueEventArgs) = DirectCast(Me.Events("CustomAspectToStringConverting"), System.EventHandler(Of DataListViewValueEventArgs))
                If handlers IsNot Nothing Then
                    handlers.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region " Constructor "

        ''' <summary>
        ''' Defaults: whole-row selection, grid lines, selection kept visible when focus leaves, a
        ''' single selected row, and a tinted sort column drawn with custom selection colours.
        ''' </summary>
        Public Sub New()
            Me.FullRowSelect = True
            Me.GridLines = True
            Me.HideSelection = False
            Me.MultiSelect = False

            Me.TintSortColumn = True
            Me.UseCustomSelectionColors = True
            Me.SelectedColumnTint = SystemColors.ControlLight

            ' BaseApp.Current, its theme manager and localisation are touched only outside design
            ' mode, so the designer can create the control without a running application.
            If BaseApp.DesignMode = False Then
                If BaseApp.Current.ThemeMan IsNot Nothing Then
                    ' The highlight colour comes from the theme's Selected colour when a theme
                    ' manager exists; otherwise the library default stays.
                    Me.HighlightBackgroundColor = BaseApp.Current.ThemeMan.ApplicationColor(EasyRender.ApplicationUIElement.Selected)
                End If

                Me.HighlightForegroundColor = SystemColors.ControlText


                ' Italian menu labels are used when Localisation is empty or "it". The
                ' FilterMenuBuilder labels are shared fields of that class, so setting them here
                ' changes filter menus for every list in the process, not just this one.
                If String.IsNullOrEmpty(BaseApp.Localisation) Or (BaseApp.Localisation = "it") Then
                    Me.MenuLabelColumns = "Colonne"
                    Me.MenuLabelGroupBy = "Raggruppa per '{0}'"
                    Me.MenuLabelLockGroupingOn = "Blocca il raggruppamento per '{0}'"
                    Me.MenuLabelSelectColumns = "Seleziona colonne..."
                    Me.MenuLabelSortAscending = "Ordine crescente per '{0}'"
                    Me.MenuLabelSortDescending = "Ordine decrescente per '{0}'"
                    Me.MenuLabelTurnOffGroups = "Disattiva i gruppi"
                    Me.MenuLabelUnlockGroupingOn = "Sblocca il raggruppamento per '{0}'"
                    Me.MenuLabelUnsort = "Nessun ordinamento"
                    FilterMenuBuilder.APPLY_LABEL = "Applica filtro"
                    FilterMenuBuilder.CLEAR_ALL_FILTERS_LABEL = "Rimuovi tutti i filtri"
                    FilterMenuBuilder.FILTERING_LABEL = "Filtro"
                    FilterMenuBuilder.SELECT_ALL_LABEL = "Seleziona tutto"
                End If
            End If


            ' Right-click opens the command menu with column selection as a submenu, and filtering
            ' is on so the FilterMenuBuilder labels above appear.
            Me.ShowCommandMenuOnRightClick = True
            Me.SelectColumnsOnRightClickBehaviour = ColumnSelectBehaviour.Submenu
            Me.UseFiltering = True
        End Sub

    #End Region

#Region "Proprietà pubbliche"
        ''' <summary>
        ''' Read by LoadLayout: when True a fixed 24-pixel radio column is placed before the
        ''' layout's columns.
        ''' </summary>
        Private boColumnRadioVisible As Boolean = False
        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property ColumnRadioVisible() As Boolean
            Get
                Return boColumnRadioVisible
            End Get
            Set(ByVal value As Boolean)
                boColumnRadioVisible = value
            End Set
        End Property

        ''' <summary>
        ''' Read by LoadLayout: when True check boxes are turned on and the check state getter and
        ''' putter are wired to the CheckStateGetting and CheckStatePutting events; when False both
        ''' delegates are cleared.
        ''' </summary>
        Private boColumnCheckVisible As Boolean = False
        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property ColumnCheckVisible() As Boolean
            Get
                Return boColumnCheckVisible
            End Get
            Set(ByVal value As Boolean)
                boColumnCheckVisible = value
            End Set
        End Property

        ''' <summary>
        ''' Read by LoadLayout: when True, and an image list with images exists, the first column of
        ''' type 0 or 1 gets an image getter.
        ''' </summary>
        Private boColumnIconVisible As Boolean = False
        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property ColumnIconVisible() As Boolean
            Get
                Return boColumnIconVisible
            End Get
            Set(ByVal value As Boolean)
                boColumnIconVisible = value
            End Set
        End Property

        ''' <summary>
        ''' Exposes the internal BindingSource so callers can bind to its position, filter or
        ''' current item, or subscribe to its events.
        ''' </summary>
        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property BindingSourceInstance() As BindingSource
            Get
                Return bsInternal
            End Get
        End Property

        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property BindingSourceDataSource() As Object
            Get
                Return bsInternal.DataSource
            End Get
            Set(ByVal value As Object)
                Try
                    ' A non-null source is assigned before DataMember so the member is resolved
                    ' against the new source, and the list is pointed at bsInternal last. On
                    ' Nothing the list is detached first, then filter and sort are cleared before
                    ' the source is dropped.
                    If Not value Is Nothing Then
                        bsInternal.DataSource = value
                        bsInternal.DataMember = sBindingSourceDataMember

                        Me.DataSource = bsInternal

                        If ColumnRadioVisible Then

                        End If
                    Else
                        Me.DataSource = Nothing
                        bsInternal.Filter = String.Empty
                        bsInternal.Sort = String.Empty

                        bsInternal.DataSource = Nothing
                        bsInternal.DataMember = String.Empty
                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            End Set
        End Property
        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property BindingSourceDataMember() As String
            Get
                Return sBindingSourceDataMember
            End Get
            Set(ByVal value As String)
                ' The member is stored for the next BindingSourceDataSource assignment and also
                ' applied to bsInternal at once.
                sBindingSourceDataMember = value


                If bsInternal IsNot Nothing Then

                    bsInternal.DataMember = value


                End If
            End Set
        End Property

        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property BindingSourceFilter() As String
            Get
                Return bsInternal.Filter
            End Get
            Set(ByVal value As String)
                ' BindingSource passes the filter to the underlying list, which applies it when it
                ' implements IBindingListView, as DataView does; the expression then uses
                ' DataColumn expression syntax.
                bsInternal.Filter = value
            End Set
        End Property

        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property PrimaryKeyName() As String
            Get
                Return sPrimaryKeyName
            End Get
            Set(ByVal value As String)
                sPrimaryKeyName = value
            End Set
        End Property

        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property TableLayout() As String
            Get
                Return sTableLayout
            End Get
            Set(ByVal value As String)
                ' At run time an unchanged name is ignored, an empty name clears the columns and
                ' rebuilds the list, and other names go to LoadLayout with the current ShowGroups.
                ' In design mode the name is only stored.
                If Not BaseApp.DesignMode Then
                    If value <> sTableLayout Then
                        If String.IsNullOrEmpty(value) Then
                            CleanLayout()
                            sTableLayout = String.Empty
                        Else
                            ' The name is kept only when loading succeeds; LoadLayout also records
                            ' it itself on success and clears it on failure.
                            If LoadLayout(value, Me.ShowGroups) Then
                                sTableLayout = value
                            End If
                        End If
                    End If
                Else
                    sTableLayout = value
                End If
            End Set
        End Property

        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overridable Property Overlay() As Image
            Get
                ' The overlay set by this property is an ImageOverlay, which is why the cast is
                ' made; the getter returns Nothing when no overlay exists.
                If Me.OverlayImage IsNot Nothing Then
                    Return CType(Me.OverlayImage, ImageOverlay).Image
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Image)
                ' Setting Nothing clears the image of the existing overlay but keeps the overlay
                ' object. Setting an image builds a new overlay in the bottom-right corner, inset
                ' 20 pixels on both axes, with transparency 128.
                If value Is Nothing Then
                    If Me.OverlayImage IsNot Nothing Then
                        CType(Me.OverlayImage, ImageOverlay).Image = Nothing
                    End If
                Else
                    Dim imageDraw As ImageOverlay = New ImageOverlay()
                    CType(imageDraw, ImageOverlay).Image = value
                    imageDraw.Alignment = ContentAlignment.BottomRight
                    imageDraw.InsetX = 20
                    imageDraw.InsetY = 20
                    imageDraw.Transparency = 128
                    Me.OverlayImage = imageDraw
                End If
            End Set
        End Property

        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overridable Property CustomRendererImageList() As ImageList
            Get
                Return ilCustomImageList
            End Get
            Set(ByVal value As ImageList)
                ilCustomImageList = value
            End Set
        End Property


        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overridable ReadOnly Property HasValidImageList() As Boolean
            Get
                ' The first image list that is not Nothing decides, checked in the order written.
                ' Example: an empty SmallImageList with a LargeImageList of five images gives
                ' False, because SmallImageList is checked first and has no images.
                Dim boRet As Boolean = False

                If Me.SmallImageList IsNot Nothing Then
                    boRet = Me.SmallImageList.Images.Count > 0
                ElseIf Me.LargeImageList IsNot Nothing Then
                    boRet = Me.LargeImageList.Images.Count > 0
                ElseIf Me.BaseSmallImageList IsNot Nothing Then
                    boRet = Me.BaseSmallImageList.Images.Count > 0
                ElseIf Me.StateImageList IsNot Nothing Then
                    boRet = Me.StateImageList.Images.Count > 0
                ElseIf Me.GroupImageList IsNot Nothing Then
                    boRet = Me.GroupImageList.Images.Count > 0
                ElseIf Me.CustomRendererImageList IsNot Nothing Then
                    boRet = Me.CustomRendererImageList.Images.Count > 0
                End If


                Return boRet
            End Get
        End Property


        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overridable Property AllowWordWrap() As Boolean
            Get
                Return boAllowWordWrap
            End Get
            Set(ByVal value As Boolean)
                boAllowWordWrap = value
            End Set
        End Property

        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SelectedGUID() As Guid
            Get
                ' Reads the key column of the BindingSource's current row, not of the list's
                ' selected item. It returns Guid.Empty when there is no current DataRowView or
                ' when the value cannot be cast to Guid, since the cast throws and the Catch
                ' resets the result.
                Dim uchRet As Guid = Guid.Empty

                Try
                    If PrimaryKeyName <> String.Empty AndAlso bsInternal.Current IsNot Nothing AndAlso TypeOf bsInternal.Current Is DataRowView Then
                        Dim dvCurrentRow As DataRowView = bsInternal.Current
                        uchRet = CType(dvCurrentRow.Item(PrimaryKeyName), Guid)
                    End If
                Catch ex As Exception
                    uchRet = Guid.Empty
                End Try

                Return uchRet
            End Get
        End Property

        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SelectedID() As Integer
            Get
                ' Same lookup as SelectedGUID but converted with CInt; no current row, a DBNull or
                ' a non-numeric key such as a Guid gives -1.
                Dim uchRet As Integer = -1

                Try
                    If PrimaryKeyName <> String.Empty AndAlso bsInternal.Current IsNot Nothing AndAlso TypeOf bsInternal.Current Is DataRowView Then
                        Dim dvCurrentRow As DataRowView = bsInternal.Current
                        uchRet = CInt(dvCurrentRow.Item(PrimaryKeyName))
                    End If
                Catch ex As Exception
                    uchRet = -1
                End Try

                Return uchRet
            End Get
        End Property

        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SelectedCI() As String
            Get
                ' Unlike SelectedGUID, this uses the list's selected item, so it follows the
                ' visible selection rather than the BindingSource position.
                If Me.SelectedItem IsNot Nothing Then
                    Return Me.SelectedCI(Me.SelectedItem)
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SelectedCI(ByVal itm As OLVListItem) As String
            Get
                ' Prefers the "CI" column and falls back to "RagioneSociale" only when the table
                ' has no "CI" column. A null cell gives "". When the item's row object is not a
                ' DataRowView, rowItem is Nothing, the exception is caught and "" is returned.
                Dim uchRet As String = String.Empty

                Try
                    If itm IsNot Nothing Then
                        Dim rowItem = Me.ObjectToDataRow(itm)
                        If rowItem.Table.Columns.Contains("CI") Then
                            If rowItem.IsNull("CI") = False Then
                                uchRet = rowItem("CI").ToString
                            End If
                        ElseIf rowItem.Table.Columns.Contains("RagioneSociale") Then
                            If rowItem.IsNull("RagioneSociale") = False Then
                                uchRet = rowItem("RagioneSociale").ToString
                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try

                Return uchRet
            End Get
        End Property

        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SelectedISSYS() As Boolean
            Get
                If Me.SelectedItem IsNot Nothing Then
                    Return Me.SelectedISSYS(Me.SelectedItem)
                Else
                    Return False
                End If
            End Get
        End Property

        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SelectedISSYS(ByVal itm As OLVListItem) As Boolean
            Get
                ' Returns CBool of the "SYS" cell. A missing column, a null cell or an item not
                ' backed by a DataRowView gives False.
                Dim uchRet As Boolean = False

                Try
                    If itm IsNot Nothing Then
                        Dim rowItem = Me.ObjectToDataRow(itm)
                        If (rowItem.Table.Columns.Contains("SYS") = True) AndAlso (rowItem.IsNull("SYS") = False) Then
                            uchRet = CBool(rowItem("SYS"))
                        End If
                    End If
                Catch ex As Exception

                End Try


                Return uchRet
            End Get
        End Property
#End Region

#Region "Metodi pubblici"
        ''' <summary>
        ''' Moves the binding source to the row whose PrimaryKeyName equals key and returns that
        ''' position. BindingSource.Find gives -1 when no row matches, and the position is then kept.
        ''' </summary>
        Public Function Find(ByVal key As Object) As Integer
            Dim iRet As Integer = 0

            iRet = bsInternal.Find(PrimaryKeyName, key)
            If iRet >= 0 Then bsInternal.Position = iRet

            Return iRet
        End Function

        ''' <summary>
        ''' Does the same work as the BindingSourceDataSource setter but uses the given data member
        ''' without storing it, and reports failure by returning False instead of throwing.
        ''' </summary>
        Public Function SetDataSource(ByVal objDataSource As Object, ByVal sDataMember As String) As Boolean
            Dim boRet As Boolean = False
            Try
                If Not objDataSource Is Nothing Then
                    bsInternal.DataSource = objDataSource
                    bsInternal.DataMember = sDataMember

                    Me.DataSource = bsInternal
                Else
                    Me.DataSource = Nothing
                    bsInternal.Filter = String.Empty
                    bsInternal.Sort = String.Empty

                    bsInternal.DataSource = Nothing
                    bsInternal.DataMember = String.Empty
                End If
                boRet = True
            Catch ex As Exception
                boRet = False
            End Try

            Return boRet
        End Function

        Public Function LoadLayout(ByVal sLayoutName As String) As Boolean
            ' Convenience overload that loads the layout with grouping turned off.
            Return LoadLayout(sLayoutName, False)
        End Function
        Public Function LoadLayout(ByVal sLayoutName As String, ByVal boUseGroups As Boolean) As Boolean
            Dim boRet As Boolean = False
            Try
                ' Asking for the layout already built rebuilds nothing and returns True. A
                ' different name first drops the current columns without rebuilding, so the list
                ' is rebuilt once at the end.
                If TableLayout <> sLayoutName Then
                    CleanLayout(False)

                    Dim colList = New List(Of OLVColumn)()
                    ' The getter and putter are installed only when their events have subscribers
                    ' at this moment. Handlers added later take effect after the columns are
                    ' rebuilt through a different layout name or CleanLayout followed by
                    ' LoadLayout.
                    If ColumnCheckVisible Then
                        Me.CheckBoxes = True
                        If Me.Events("CheckStateGetting") IsNot Nothing Then
                            Dim checkGetter As CheckStateGetterDelegate = AddressOf OnCheckStateGetter
                            Me.CheckStateGetter = checkGetter
                        End If
                        If Me.Events("CheckStatePutting") IsNot Nothing Then
                            Dim checkPutter As CheckStatePutterDelegate = AddressOf OnCheckStatePutter
                            Me.CheckStatePutter = checkPutter
                        End If
                    Else
                        Me.CheckBoxes = False
                        Me.CheckStateGetter = Nothing
                        Me.CheckStatePutter = Nothing
                    End If

                    If ColumnRadioVisible Then


                        ' The radio column is 24 pixels wide with minimum and maximum pinned to
                        ' 24, and cannot be edited, sorted, grouped, filtered or hidden. It is
                        ' added to the list first, so it appears before the layout's columns, and
                        ' owner drawing is turned on so its renderer runs.
                        Dim columRadio As BrightIdeasSoftware.OLVColumn = New BrightIdeasSoftware.OLVColumn(String.Empty, String.Empty)
                        columRadio.AutoResize(ColumnHeaderAutoResizeStyle.None)
                        columRadio.FillsFreeSpace = False
                        columRadio.IsEditable = False
                        columRadio.Width = 24
                        columRadio.MaximumWidth = 24
                        columRadio.MinimumWidth = 24
                        Dim clRadioButton As New clRadioButtonCellRenderer
                        columRadio.Renderer = clRadioButton
                        columRadio.Text = BaseApp.GetString("Selezione elemento")

                        columRadio.Groupable = False
                        columRadio.Sortable = False
                        columRadio.UseFiltering = False
                        columRadio.ShowTextInHeader = False
                        columRadio.Hideable = False

                        colList.Add(columRadio)
                        Me.OwnerDraw = True
                    End If

                    ' An empty TableLayout table raises an exception, which the Catch below turns
                    ' into a False result, a cleared layout name and a log entry.
                    Dim tLayoutColumn As DataTable = BaseApp.Current.LocaleDataSet.Tables("TableLayout")


                    If tLayoutColumn.Rows.Count = 0 Then
                        Throw New Exception("La tabella TableLayout non contiene righe.")
                    End If


                    Dim colID As DataColumn = tLayoutColumn.Columns("ID")
                    Dim colCI As DataColumn = tLayoutColumn.Columns("CI")

                    ' Single quotes are doubled, as DataColumn expression syntax requires inside a
                    ' quoted literal. Example: a layout named O'Neil becomes the filter  CI =
                    ' 'O''Neil' ; a Nothing name filters on an empty CI.
                    Dim sFilter As String = String.Format(" CI = '{0}' ", If(sLayoutName, String.Empty).Replace("'", "''"))

                    ' These settings are reapplied on every load. IDs need to be unique only within a
                    ' layout; setting the ID+CI primary key throws if the stored rows break it. That
                    ' failure aborts the load.
                    colID.AllowDBNull = False
                    colID.ReadOnly = False
                    colID.Unique = False

                    colCI.AllowDBNull = False
                    colCI.ReadOnly = False
                    colCI.Unique = False

                    tLayoutColumn.PrimaryKey = New DataColumn() {colID, colCI}

                    ' Rows are sorted by ID ascending, and that order becomes the column order of
                    ' the list.
                    Dim aFoundRows As DataRow() = tLayoutColumn.Select(sFilter, " ID ASC ")

                    ' When no row matches, nothing is added and the radio column built above is
                    ' dropped. The list is rebuilt empty, and the call still returns True and
                    ' records the layout name.
                    If (aFoundRows IsNot Nothing) AndAlso (aFoundRows.Length > 0) Then
                        ' Shared across the loop: once one column receives an image getter, later
                        ' type 0 and type 1 columns are skipped for icons.
                        Dim ImageGetter As ImageGetterDelegate = Nothing
                        Dim PrimColumnToSort As OLVColumn = Nothing
                        Dim SortingPrimOrder As SortOrder = SortOrder.None
                        Dim SecColumnToSort As OLVColumn = Nothing
                        Dim SortingSecOrder As SortOrder = SortOrder.None

                        ' Computed once before the loop so the image-list test is not repeated per
                        ' column.
                        Dim boHasValidImageList As Boolean = Me.HasValidImageList

                        For Each rowColumn In aFoundRows
                            Dim sColumnName As String = rowColumn("ColumnName").ToString

                            Dim itmCOL As New OLVColumn(rowColumn("ColumnText").ToString, sColumnName)

                            ' Rows named "check" in any letter case are left out of the column
                            ' list; check boxes come from ColumnCheckVisible instead.
                            If sColumnName.ToLowerInvariant <> "check" Then
                                ' The type is parsed from text; a value that is not an integer
                                ' throws, and the whole load fails and returns False.
                                Dim uchType As Integer = CInt(rowColumn("ColumnType").ToString)
                                Dim sStateTable As String = If(rowColumn.IsNull("StateTable"), String.Empty, rowColumn("StateTable").ToString.Trim)
                                Dim sStateColumn As String = If(rowColumn.IsNull("StateColumn"), String.Empty, rowColumn("StateColumn").ToString.Trim)

                                Dim tState As DataTable = Nothing
                                ' The state table is looked up by name in the same locale data
                                ' set; an unknown name leaves tState as Nothing, which turns off
                                ' the state lookups for this column.
                                If (String.IsNullOrEmpty(sStateTable) = False) AndAlso (BaseApp.Current.LocaleDataSet.Tables.Contains(sStateTable) = True) Then
                                    tState = BaseApp.Current.LocaleDataSet.Tables(sStateTable)
                                End If

                                ' When a state table exists but no state column is named, the
                                ' column's own data column supplies the lookup key.
                                If String.IsNullOrEmpty(sStateColumn) AndAlso (tState IsNot Nothing) Then
                                    sStateColumn = sColumnName
                                End If

                                ' Column types: 0 optional icon; 1 state-table text plus optional
                                ' icon; 2 boolean check images; 3 no special handling; 4 image
                                ' renderer; 5 progress bar; 6 images mapped from
                                ' enValoreAutorizzazione values; 7 system image list; 999 custom
                                ' text through CustomAspectToStringConverting. Other values give a
                                ' plain text column.
                                Select Case uchType
                                Case 0
                                    If (ColumnIconVisible And (ImageGetter Is Nothing) And boHasValidImageList) Then
                                        ' itmCOL, sStateColumn and tState are declared inside the
                                        ' loop, so each lambda captures the values of its own
                                        ' layout row, not those of the last one.
                                        ImageGetter = New ImageGetterDelegate(Function(rowobject As Object) OnImageGetterTrigger(rowobject, itmCOL, sStateColumn, tState))
                                        itmCOL.ImageGetter = ImageGetter
                                    End If
                                Case 1
                                    ' The converter is attached only when the state table has a DS
                                    ' column, since it reads DS to produce the cell text.
                                    If (tState IsNot Nothing) AndAlso (tState.Columns.Contains("DS")) Then
                                        'Riesco ad inizializzare il tStateTable. Qualsiasi tabella dello stato della coppia campo-valore. 
                                        Dim StateAspectToStringConverter As AspectToStringConverterDelegate = New AspectToStringConverterDelegate(Function(value As Object) OnAspectToStringConverterTrigger(value, itmCOL, sStateColumn, tState))
                                        itmCOL.AspectToStringConverter = StateAspectToStringConverter
                                    End If

                                    If (ColumnIconVisible And (ImageGetter Is Nothing) And boHasValidImageList) Then
                                        ImageGetter = New ImageGetterDelegate(Function(rowObject As Object) OnImageGetterTrigger(rowObject, itmCOL, sStateColumn, tState))
                                        itmCOL.ImageGetter = ImageGetter
                                    End If
                                Case 2
                                    ' True, False and DBNull map to the themed disabled check
                                    ' images. Without a theme manager True uses the checked and
                                    ' the others the unchecked resource image.
                                    itmCOL.Renderer = New BrightIdeasSoftware.MappedImageRenderer(New Object() {True, If(BaseApp.Current.ThemeMan Is Nothing, My.Resources.chkTDs16, BaseApp.Current.ThemeMan.ApplicationImage(EasyRender.ApplicationUIElement.CheckedDisabled)), _
                                                                                                                False, If(BaseApp.Current.ThemeMan Is Nothing, My.Resources.chkFDs16, BaseApp.Current.ThemeMan.ApplicationImage(EasyRender.ApplicationUIElement.UncheckedDisabled)), _
                                                                                                                DBNull.Value, If(BaseApp.Current.ThemeMan Is Nothing, My.Resources.chkFDs16, BaseApp.Current.ThemeMan.ApplicationImage(EasyRender.ApplicationUIElement.UncheckedDisabled))})
                                    ' MappedImageRenderer draws the images itself, which needs
                                    ' owner drawing on the list.
                                    Me.OwnerDraw = True
                                Case 3

                                Case 4
                                    ' Image cells are left out of sorting and grouping, as their
                                    ' values are images or image keys, not ordered data.
                                    itmCOL.Renderer = New ImageRenderer()
                                    itmCOL.Sortable = False
                                    itmCOL.Groupable = False

                                Case 5
                                    ' The bar covers values from 0 to 100. Its fill uses the
                                    ' theme's Bar colour when a theme manager exists, otherwise
                                    ' the control's ForeColor, with a grey frame.
                                    Dim barRenderer = New BarRenderer(0, 100) With {
                                        .UseStandardBar = False, _
                                        .FrameColor = Color.Gray
                                    }
                                    If BaseApp.Current.ThemeMan IsNot Nothing Then
                                        barRenderer.FillColor = BaseApp.Current.ThemeMan.ApplicationColor(EasyRender.ApplicationUIElement.Bar)
                                    Else
                                        barRenderer.FillColor = Me.ForeColor
                                    End If
                                    barRenderer.GradientStartColor = Color.Empty
                                    itmCOL.Renderer = barRenderer
                                Case 6
                                    ' Each enValoreAutorizzazione value is paired with its own
                                    ' resource image; values outside the map get no image.
                                    itmCOL.Renderer = New BrightIdeasSoftware.MappedImageRenderer(New Object() {enValoreAutorizzazione.NonApplicato, My.Resources.aut000s16, _
                                                                                                                enValoreAutorizzazione.Nega, My.Resources.aut001s16, _
                                                                                                                enValoreAutorizzazione.Consenti, My.Resources.aut255s16})
                                    Me.OwnerDraw = True
                                Case 7
                                    ' Type 7 columns pass the cell text to the system image list
                                    ' helper to get an index. Deleted and detached rows are
                                    ' skipped, and a null or empty cell keeps -1.
                                    Dim ImageStateGetter As ImageGetterDelegate = New ImageGetterDelegate(Function(x As Object)
                                                                                                              Dim iRet As Integer = -1
                                                                                                              Dim rowItem = Me.ObjectToDataRow(x)
                                                                                                              If (rowItem IsNot Nothing AndAlso Not rowItem.RowState = DataRowState.Deleted) AndAlso Not rowItem.RowState = DataRowState.Detached Then
                                                                                                                  Dim sValue As String = CStr(If(rowItem.IsNull(sColumnName), String.Empty, rowItem(sColumnName)))
                                                                                                                  If Not String.IsNullOrEmpty(sValue) Then
                                                                                                                      iRet = Me.SysImageListHelper.GetImageIndex(sValue)
                                                                                                                  End If
                                                                                                              End If
                                                                                                              ' ImageGetting handlers get the last word on the
                                                                                                              ' index, as for the other image getters.
                                                                                                              iRet = CInt(Me.OnImageGetterTrigger(x, itmCOL, iRet))
                                                                                                              Return iRet
                                                                                                          End Function)
                                    itmCOL.ImageGetter = ImageStateGetter
                                Case 999
                                    ' No state table is passed, so the text comes from
                                    ' CustomAspectToStringConverting handlers, and is empty
                                    ' without them.
                                    Dim CustomAspectToStringConverter As AspectToStringConverterDelegate = New AspectToStringConverterDelegate(Function(value As Object) OnAspectToStringConverterTrigger(value, itmCOL, sColumnName))
                                    itmCOL.AspectToStringConverter = CustomAspectToStringConverter


                                End Select

                                ' AspectName ties the cell to the data column with the same name
                                ' as the layout row's ColumnName, and Name lets the column be
                                ' found by that name.
                                itmCOL.Text = rowColumn("ColumnText").ToString
                                itmCOL.Name = sColumnName
                                itmCOL.AspectName = sColumnName

                                ' FillWeight becomes the column's share of free space; empty or
                                ' null values keep the library default, as for the widths below.
                                If (rowColumn.IsNull("FillWeight") = False) AndAlso (String.IsNullOrEmpty(rowColumn("FillWeight").ToString) = False) Then
                                    itmCOL.FreeSpaceProportion = CInt(rowColumn("FillWeight"))
                                End If

                                If (rowColumn.IsNull("MinimumWidth") = False) AndAlso (String.IsNullOrEmpty(rowColumn("MinimumWidth").ToString) = False) Then
                                    itmCOL.MinimumWidth = CInt(rowColumn("MinimumWidth"))
                                End If
                                If (rowColumn.IsNull("Width") = False) AndAlso (String.IsNullOrEmpty(rowColumn("Width").ToString) = False) Then
                                    itmCOL.Width = CInt(rowColumn("Width"))
                                End If

                                ' The optional settings below are read only when the layout table
                                ' has at least 27 columns; with fewer, these columns are not
                                ' looked up and the library defaults stay.
                                If tLayoutColumn.Columns.Count >= 27 Then
                                    If rowColumn.IsNull("Groupable") = False Then itmCOL.Groupable = CBool(rowColumn("Groupable"))

                                    ' GroupFormats holds two formats separated by "§": the first
                                    ' is used for groups with several items, the second for a
                                    ' single item. Example: "A§B" sets A and B; text without "§"
                                    ' is ignored.
                                    If (rowColumn.IsNull("GroupFormats") = False) AndAlso (String.IsNullOrEmpty(rowColumn("GroupFormats").ToString) = False) Then
                                        Dim sGroupFormat = rowColumn("GroupFormats").ToString
                                        If sGroupFormat.Contains("§") Then
                                            Dim aFormats = sGroupFormat.Split(New Char() {"§"c}, StringSplitOptions.None)
                                            If aFormats.Length >= 1 Then
                                                itmCOL.GroupWithItemCountFormat = aFormats(0)
                                            End If
                                            If aFormats.Length >= 2 Then
                                                itmCOL.GroupWithItemCountSingularFormat = aFormats(1)
                                            End If
                                        End If
                                    End If

                                    If rowColumn.IsNull("Hideable") = False Then itmCOL.Hideable = CBool(rowColumn("Hideable"))
                                    If rowColumn.IsNull("IsTileViewColumn") = False Then itmCOL.IsTileViewColumn = CBool(rowColumn("IsTileViewColumn"))

                                    ' Unlike the other flags, a null IsVisible hides the column
                                    ' instead of keeping the default, so layout rows must set it
                                    ' to show a column.
                                    itmCOL.IsVisible = rowColumn.IsNull("IsVisible") = False AndAlso CBool(rowColumn("IsVisible"))
                                    If rowColumn.IsNull("Searchable") = False Then itmCOL.Searchable = CBool(rowColumn("Searchable"))
                                    If rowColumn.IsNull("ShowTextInHeader") = False Then itmCOL.ShowTextInHeader = CBool(rowColumn("ShowTextInHeader"))
                                    If rowColumn.IsNull("Sortable") = False Then itmCOL.Sortable = CBool(rowColumn("Sortable"))

                                    If (rowColumn.IsNull("TooltipText") = False) AndAlso (String.IsNullOrEmpty(rowColumn("TooltipText").ToString) = False) Then itmCOL.ToolTipText = rowColumn("TooltipText").ToString
                                    If rowColumn.IsNull("UseFiltering") = False Then itmCOL.UseFiltering = CBool(rowColumn("UseFiltering"))
                                    If rowColumn.IsNull("UseInitialLetterForGroup") = False Then itmCOL.UseInitialLetterForGroup = CBool(rowColumn("UseInitialLetterForGroup"))

                                    If rowColumn.IsNull("WordWrap") = False Then
                                        ' The layout's WordWrap value is applied only when
                                        ' AllowWordWrap is True.
                                        If Me.AllowWordWrap Then itmCOL.WordWrap = CBool(rowColumn("WordWrap"))
                                    End If

                                    ' Values like ASC1, DESC1, ASC2 and DESC2 pick the sort
                                    ' columns. The first value not ending in "2" becomes the
                                    ' primary; later values go to the secondary when none is set
                                    ' yet or when they do not end in "1". Example: rows ASC1 then
                                    ' DESC2 give primary ascending and secondary descending.
                                    If (rowColumn.IsNull("DefaultOrder") = False) AndAlso (String.IsNullOrEmpty(rowColumn("DefaultOrder").ToString) = False) Then
                                        'Ordinamenti: ASC1, DESC1, ASC2, DESC2
                                        Dim sSort = rowColumn("DefaultOrder").ToString.ToUpperInvariant
                                        If (PrimColumnToSort Is Nothing) And (sSort.EndsWith("2") = False) Then
                                            PrimColumnToSort = itmCOL
                                            If sSort.StartsWith("ASC") Then
                                                SortingPrimOrder = SortOrder.Ascending
                                            ElseIf sSort.StartsWith("DESC") Then
                                                SortingPrimOrder = SortOrder.Descending
                                            End If
                                        ElseIf (SecColumnToSort Is Nothing) Or (sSort.EndsWith("1") = False) Then
                                            SecColumnToSort = itmCOL
                                            If sSort.StartsWith("ASC") Then
                                                SortingSecOrder = SortOrder.Ascending
                                            ElseIf sSort.StartsWith("DESC") Then
                                                SortingSecOrder = SortOrder.Descending
                                            End If
                                        End If
                                    End If
                                End If

                                colList.Add(itmCOL)
                            End If
                        Next

                        ' Columns go into AllColumns, and RebuildColumns shows the visible ones;
                        ' hidden columns stay there and can be chosen from the column menu.
                        Me.AllColumns.AddRange(colList)


                        If PrimColumnToSort IsNot Nothing Then
                            Me.PrimarySortColumn = PrimColumnToSort
                            Me.PrimarySortOrder = SortingPrimOrder
                        End If
                        If SecColumnToSort IsNot Nothing Then
                            Me.SecondarySortColumn = SecColumnToSort
                            Me.SecondarySortOrder = SortingSecOrder
                        End If

                        ' The TableLayout setter passes the current ShowGroups, so assigning a
                        ' layout keeps the grouping state, while the one-argument overload turns
                        ' grouping off.
                        If boUseGroups Then
                            Me.ShowGroups = True
                        Else
                            Me.ShowGroups = False
                        End If

                        Me.RebuildColumns()

                    Else
                        ' With no matching rows the list is rebuilt with an empty column set,
                        ' dropping even the radio column.
                        Me.RebuildColumns()
                    End If
                End If
                boRet = True
            Catch ex As Exception
                boRet = False
                ' On failure the layout name is cleared and the exception logged, so the next
                ' request for the same name retries the load.
                sTableLayout = String.Empty
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                If boRet Then
                    ' Recording the name in Finally means the current-name test at the top skips
                    ' later calls with the same name.
                    sTableLayout = sLayoutName
                End If
            End Try

            Return boRet
        End Function

        ''' <summary>
        ''' Sort columns are cleared before the column list so they do not keep referring to removed
        ''' columns. Passing False leaves the rebuild to the caller. Errors are logged, not thrown.
        ''' </summary>
        Public Sub CleanLayout(ByVal boForceRebuild As Boolean)
            Try
                Me.PrimarySortColumn = Nothing
                Me.SecondarySortColumn = Nothing

                If Me.AllColumns.Count > 0 Then
                    Me.AllColumns.Clear()
                End If

                If boForceRebuild Then
                    Me.RebuildColumns()
                End If
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub
        ''' <summary>
        ''' Clears the columns and rebuilds the list at once, which empties the visible columns.
        ''' </summary>
        Public Sub CleanLayout()
            CleanLayout(True)
        End Sub

        Public Sub ClearChecked()
            Dim lvi As OLVListItem

            ' Returns early when nothing is checked, so the item walk runs only when there is
            ' something to uncheck.
            If Me.CheckedObjects Is Nothing OrElse Me.CheckedObjects.Count <= 0 Then Return
            Dim iObjectCount = Me.CheckedObjects.Count

            If iObjectCount > 0 Then
                For Each lvi In Me.Items
                    If lvi.Checked Then
                        lvi.CheckState = CheckState.Unchecked
                        iObjectCount -= 1

                    End If

                    ' The walk stops once as many items have been unchecked as CheckedObjects
                    ' reported. Example: with 3 checked items among 100 and the last checked one
                    ' at index 10, the loop ends after index 10.
                    If iObjectCount = 0 Then
                        Exit For
                    End If
                Next
            End If
        End Sub
        ''' <summary>
        ''' Sets every unchecked item in Items to Checked; items already checked are left alone.
        ''' </summary>
        Public Sub CheckedAll()
            Dim lvi As OLVListItem = Nothing

            If Me.Items.Count > 0 Then
                For Each lvi In Me.Items
                    If lvi.Checked = False Then
                        lvi.CheckState = CheckState.Checked
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Only DataRowView objects yield a row; other objects and Nothing give Nothing. The
        ''' triggers, image getters and selection properties rely on this to skip rows not backed by
        ''' a DataTable.
        ''' </summary>
        Public Function ObjectToDataRow(ByVal rowObject As Object) As DataRow
            Dim boRet As DataRow = Nothing

            Try
                If (rowObject IsNot Nothing) AndAlso (TypeOf rowObject Is DataRowView) Then
                    boRet = CType(rowObject, DataRowView).Row
                End If
            Catch ex As Exception
                boRet = Nothing
            End Try

            Return boRet
        End Function
        ''' <summary>
        ''' Calls with an OLVListItem resolve to this overload, which unwraps RowObject and hands it
        ''' to the Object overload; other ListViewItem types give Nothing.
        ''' </summary>
        Public Function ObjectToDataRow(ByVal rowObject As System.Windows.Forms.ListViewItem) As DataRow
            Dim boRet As DataRow = Nothing

            Try
                If (rowObject IsNot Nothing) AndAlso (TypeOf rowObject Is OLVListItem) Then
                    boRet = Me.ObjectToDataRow(CType(rowObject, OLVListItem).RowObject)
                End If
            Catch ex As Exception
                boRet = Nothing
            End Try

            Return boRet
        End Function

        ''' <summary>
        ''' Created on first use and bound to this control, so lists with no type 7 column never
        ''' create one.
        ''' </summary>
        Protected ReadOnly Property SysImageListHelper() As UI.Icons.System.clSysImageListHelper
            Get
                If cSysImageListHelper Is Nothing Then
                    cSysImageListHelper = New UI.Icons.System.clSysImageListHelper(Me)
                End If

                Return cSysImageListHelper
            End Get
        End Property
#End Region

#Region "Metodi Binding System"
        ''' <summary>
        ''' Its signature matches Binding.BindingComplete; when the binding reports an exception the
        ''' list selection is cleared.
        ''' </summary>
        Public Overridable Sub proBindingCompleteGUID(sender As Object, e As BindingCompleteEventArgs)
            If e.BindingCompleteState = BindingCompleteState.Exception Then
                Me.SelectedIndex = -1
            End If
        End Sub

        ''' <summary>
        ''' A Format handler for a Binding: it turns a key value into its position in bsInternal, or
        ''' -1 when the value is Nothing or not found. Example: a key stored in the row at position
        ''' 4 formats to 4. proParseGUID reverses this.
        ''' </summary>
        Public Overridable Sub proFormatGUID(sender As Object, e As ConvertEventArgs)
            Try
                If e.Value IsNot Nothing Then
                    e.Value = bsInternal.Find(PrimaryKeyName, e.Value)
                Else
                    e.Value = -1
                End If
            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Only Integer values are converted back. A position of 0 or more gives the Guid key of
        ''' the row at that position, a negative position gives DBNull, and other types pass through
        ''' unchanged.
        ''' </summary>
        Public Overridable Sub proParseGUID(sender As Object, e As ConvertEventArgs)
            Try
                If TypeOf e.Value Is Integer Then
                    Dim PK As Integer = CInt(e.Value)
                    If PK >= 0 Then
                        Dim rowUser As DataRowView = bsInternal(PK)
                        e.Value = CType(rowUser(PrimaryKeyName), Guid)
                    Else
                        e.Value = DBNull.Value
                    End If
                End If
            Catch ex As Exception

            End Try
        End Sub
#End Region

#Region "Renderer Icone di Stato"

        ''' <summary>
        ''' Renders the radio column added by LoadLayout: the radio is checked when the row is
        ''' selected, and its disabled states follow ListView.Enabled. The constructor sets
        ''' MultiSelect to False, so at most one radio is checked by default.
        ''' </summary>
        Protected Friend Class clRadioButtonCellRenderer

            Inherits BaseRenderer

            Public Sub New()
            End Sub

            Public Overrides Sub Render(ByVal g As Graphics, ByVal r As Rectangle)
                ' The cell background is drawn first so the radio appears on top of the row's
                ' selection colours.
                Me.DrawBackground(g, r)

                Dim state As System.Windows.Forms.VisualStyles.RadioButtonState

                Dim isHot As Boolean = False
                Dim isEnabled As Boolean = Me.ListView.Enabled

                If Me.IsItemSelected Then
                    If isEnabled Then
                        If isHot Then
                            state = System.Windows.Forms.VisualStyles.RadioButtonState.CheckedHot
                        Else
                            state = System.Windows.Forms.VisualStyles.RadioButtonState.CheckedNormal
                        End If
                    Else
                        state = System.Windows.Forms.VisualStyles.RadioButtonState.CheckedDisabled
                    End If
                Else
                    If isEnabled Then
                        If isHot Then
                            state = System.Windows.Forms.VisualStyles.RadioButtonState.UncheckedHot
                        Else
                            state = System.Windows.Forms.VisualStyles.RadioButtonState.UncheckedNormal
                        End If
                    Else
                        state = System.Windows.Forms.VisualStyles.RadioButtonState.UncheckedDisabled
                    End If
                End If

                ' The radio is drawn at the cell's top-left corner, not centred in the cell.
                System.Windows.Forms.RadioButtonRenderer.DrawRadioButton(g, r.Location, state)
            End Sub


        End Class

#End Region


    End Class
End Namespace
#End Region
