Imports BrightIdeasSoftware
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.List.Renderer
Imports Jallavik.Framework.Users
Imports System.ComponentModel

Namespace Jallavik.Framework.UI.List

    ''' <summary>
    ''' Personalizza il controllo ObjectListView di BrightIdeasSoftware
    ''' </summary>
    <ToolboxItem(True)> _
    Public Class ucDataListView
        Inherits DataListView

#Region "Member Variables"

        ' Visualizza un colonna con un RadioButton.
        ' L'ultimo elemento cha assume il valore SELECTED e' abilitato.
        Private boColumnRadioVisible As Boolean = False

        ' Visualizza un colonna con una checkbox
        ' Abilitta la gestione della Checkbox della lista
        Private boColumnCheckVisible As Boolean = False

        ' Visualizza la prima colonna della destra come icona rappresentativa del tipo di oggetto.
        Private boColumnIconVisible As Boolean = False

        ' Istanzia il BindingSource interno
        Private bsInternal As System.Windows.Forms.BindingSource = Nothing

        Private sBindingSourceDataMember As String = String.Empty
        Private sPrimaryKeyName As String = "GUID"

        ' Nome del layout
        Private sTableLayout As String = String.Empty

        ' Override dell'ImageList usata per il Custom Drawing
        Private ilCustomImageList As ImageList = Nothing

        ' Permette di visualizzare il testo che va + a capo
        Private boAllowWordWrap As Boolean = False

        ' Gestione del ToolTip
        Private tipCustom As ToolTip = Nothing

        ' Helper della ImageList di sistema
        Private cSysImageListHelper As Jallavik.Framework.UI.Icons.System.clSysImageListHelper = Nothing

#End Region

#Region "Reference Events"

        ''' <summary>
        ''' Trigger del reference event
        ''' </summary>
        Protected Friend Overridable Function OnCheckStateGetter(ByVal rowObject As Object) _
            As System.Windows.Forms.CheckState

            ' Handlers live in the base control's EventHandlerList under string keys. That list
            ' matches keys by reference, so this works only because every use of the same literal
            ' is interned to one instance; a key built at run time would never be found. The check
            ' also skips building event args when nobody listens.
            If MyBase.Events.Item("CheckStateGetting") IsNot Nothing Then
                Dim e As New Events.DataListViewCheckStateEventArgs(rowObject)
                ' Handlers start from Unchecked, so a handler that sets nothing leaves the box
                ' unchecked.
                e.CheckValue = Windows.Forms.CheckState.Unchecked
                RaiseEvent CheckStateGetting(Me, e)
                Return e.CheckValue
            Else
                Return Windows.Forms.CheckState.Unchecked
            End If

        End Function
        Public Custom Event CheckStateGetting As Global.System.EventHandler(Of Jallavik.Framework.UI.List.Events.DataListViewCheckStateEventArgs)
            AddHandler(ByVal value As EventHandler(Of Events.DataListViewCheckStateEventArgs))
                Dim evt As EventHandler(Of Events.DataListViewCheckStateEventArgs) = _
                    CType(MyBase.Events.Item("CheckStateGetting"), EventHandler(Of Events.DataListViewCheckStateEventArgs))
                If evt Is Nothing Then
                    MyBase.Events.AddHandler("CheckStateGetting", value)
                Else
                    MyBase.Events.Item("CheckStateGetting") = _
                        CType(Global.System.Delegate.Combine(evt, value), EventHandler(Of Events.DataListViewCheckStateEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of Events.DataListViewCheckStateEventArgs))
                Dim evt As EventHandler(Of Events.DataListViewCheckStateEventArgs) = _
                    CType(MyBase.Events.Item("CheckStateGetting"), EventHandler(Of Events.DataListViewCheckStateEventArgs))
                ' Removing a handler that was never added leaves the list unchanged.
                If evt Is Nothing Then
                    MyBase.Events.RemoveHandler("CheckStateGetting", value)
                Else
                    MyBase.Events.Item("CheckStateGetting") = _
                        CType(Global.System.Delegate.Remove(evt, value), EventHandler(Of Events.DataListViewCheckStateEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As Events.DataListViewCheckStateEventArgs)
                Dim evt As EventHandler(Of Events.DataListViewCheckStateEventArgs) = _
                    CType(MyBase.Events.Item("CheckStateGetting"), EventHandler(Of Events.DataListViewCheckStateEventArgs))
                If evt IsNot Nothing Then
                    evt.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        ''' <summary>
        ''' Trigger del reference event
        ''' </summary>
        Protected Friend Overridable Function OnCheckStatePutter(ByVal rowObject As Object, _
            ByVal newValue As System.Windows.Forms.CheckState) As System.Windows.Forms.CheckState

            If MyBase.Events.Item("CheckStatePutting") IsNot Nothing Then
                Dim e As New Events.DataListViewCheckStateEventArgs(rowObject, newValue)
                RaiseEvent CheckStatePutting(Me, e)
                ' The returned value is the state stored in the list. Without a handler the result
                ' is always Unchecked, whatever newValue was.
                Return e.CheckValue
            Else
                Return Windows.Forms.CheckState.Unchecked
            End If

        End Function
        Public Custom Event CheckStatePutting As Global.System.EventHandler(Of Jallavik.Framework.UI.List.Events.DataListViewCheckStateEventArgs)
            AddHandler(ByVal value As EventHandler(Of Events.DataListViewCheckStateEventArgs))
                Dim evt As EventHandler(Of Events.DataListViewCheckStateEventArgs) = _
                    CType(MyBase.Events.Item("CheckStatePutting"), EventHandler(Of Events.DataListViewCheckStateEventArgs))
                If evt Is Nothing Then
                    MyBase.Events.AddHandler("CheckStatePutting", value)
                Else
                    MyBase.Events.Item("CheckStatePutting") = _
                        CType(Global.System.Delegate.Combine(evt, value), EventHandler(Of Events.DataListViewCheckStateEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of Events.DataListViewCheckStateEventArgs))
                Dim evt As EventHandler(Of Events.DataListViewCheckStateEventArgs) = _
                    CType(MyBase.Events.Item("CheckStatePutting"), EventHandler(Of Events.DataListViewCheckStateEventArgs))
                If evt Is Nothing Then
                    MyBase.Events.RemoveHandler("CheckStatePutting", value)
                Else
                    MyBase.Events.Item("CheckStatePutting") = _
                        CType(Global.System.Delegate.Remove(evt, value), EventHandler(Of Events.DataListViewCheckStateEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As Events.DataListViewCheckStateEventArgs)
                Dim evt As EventHandler(Of Events.DataListViewCheckStateEventArgs) = _
                    CType(MyBase.Events.Item("CheckStatePutting"), EventHandler(Of Events.DataListViewCheckStateEventArgs))
                If evt IsNot Nothing Then
                    evt.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Trigger del reference event
        ''' </summary>
        Protected Friend Overridable Function OnImageGetterTrigger(ByVal rowObject As Object, _
            ByVal column As Object, ByVal sColumnName As String, ByVal tStateTable As DataTable) As Object

            ' Imposto un icona vuota di default
            Dim oReturnedValue As Object = -1

            ' The ImageGetting event goes first. Any value a handler returns other than -1 skips
            ' both the icon library and the state table. A handler that leaves -1 lets the
            ' built-in lookup run.
            oReturnedValue = OnImageGetterTrigger(rowObject, column, oReturnedValue)

            ' Se l'icona di ritorno e' vuota, tento con il metodo standard
            If oReturnedValue = -1 Then
                ' -1 means "no image". The fallback order is: the company icon library for the
                ' row, then the IconIndex column of the state row matching the value. Any
                ' exception is swallowed and leaves -1.
                Try
                    ' Recupero il DataRowView
                    If Not String.IsNullOrEmpty(sColumnName) AndAlso tStateTable IsNot Nothing Then
                        Dim drwCurrent As DataRow = ObjectToDataRow(rowObject)

                        ' Se e' presente il permessi aziendali prendo l'icona da li
                        ' altrimenti passo alla state table
                        If drwCurrent IsNot Nothing Then
                            If absIconManager.Current IsNot Nothing Then
                                oReturnedValue = absIconManager.Current.GetIconIndexFromLibraryForRow(drwCurrent)
                            End If

                            ' Se le Icone Aziendali non sono state riconosciute provo con lo stato
                            If oReturnedValue = -1 Then

                                ' Se e' presente la colonna dello stato
                                If drwCurrent.Table.Columns.Contains(sColumnName) Then

                                    ' Verifico se il campo e' null
                                    If drwCurrent.IsNull(sColumnName) Then

                                        ' Blanca l'icona se nessuna stata e' impostata
                                        oReturnedValue = -1

                                    Else

                                        ' Recupero il valore dello stato
                                        Dim sState As String = drwCurrent.Item(sColumnName).ToString

                                        ' Cerco lo stato
                                        Dim drwFound As DataRow = tStateTable.Rows.Find(sState)

                                        ' A state row is a match only if the table has an
                                        ' IconIndex column. A null or non-numeric IconIndex also
                                        ' gives no image, rather than an error.
                                        If (drwFound IsNot Nothing) AndAlso _
                                        (tStateTable.Columns.Contains("IconIndex")) Then

                                            If Not drwFound.IsNull("IconIndex") AndAlso _
                                            IsNumeric(drwFound.Item("IconIndex")) Then

                                                oReturnedValue = CInt(drwFound.Item("IconIndex"))
                                            Else
                                                oReturnedValue = -1
                                            End If

                                        Else
                                            oReturnedValue = -1
                                        End If

                                    End If

                                End If

                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try


            End If

            Return oReturnedValue

        End Function
        Private Function OnImageGetterTrigger(ByVal rowObject As Object, ByVal column As Object, ByVal value As Object) As Object

            If MyBase.Events.Item("ImageGetting") IsNot Nothing Then
                Dim e As New Events.DataListViewValueEventArgs(rowObject, value)
                ' The sender is the column when one is given, so a handler can tell columns apart;
                ' otherwise the sender is the list.
                RaiseEvent ImageGetting(If(column Is Nothing, Me, column), e)
                Return e.Value
            Else
                Return value
            End If

        End Function
        Public Custom Event ImageGetting As Global.System.EventHandler(Of Jallavik.Framework.UI.List.Events.DataListViewValueEventArgs)
            AddHandler(ByVal value As EventHandler(Of Events.DataListViewValueEventArgs))
                Dim evt As EventHandler(Of Events.DataListViewValueEventArgs) = _
                    CType(MyBase.Events.Item("ImageGetting"), EventHandler(Of Events.DataListViewValueEventArgs))
                If evt Is Nothing Then
                    MyBase.Events.AddHandler("ImageGetting", value)
                Else
                    MyBase.Events.Item("ImageGetting") = _
                        CType(Global.System.Delegate.Combine(evt, value), EventHandler(Of Events.DataListViewValueEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of Events.DataListViewValueEventArgs))
                Dim evt As EventHandler(Of Events.DataListViewValueEventArgs) = _
                    CType(MyBase.Events.Item("ImageGetting"), EventHandler(Of Events.DataListViewValueEventArgs))
                If evt Is Nothing Then
                    MyBase.Events.RemoveHandler("ImageGetting", value)
                Else
                    MyBase.Events.Item("ImageGetting") = _
                        CType(Global.System.Delegate.Remove(evt, value), EventHandler(Of Events.DataListViewValueEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As Events.DataListViewValueEventArgs)
                Dim evt As EventHandler(Of Events.DataListViewValueEventArgs) = _
                    CType(MyBase.Events.Item("ImageGetting"), EventHandler(Of Events.DataListViewValueEventArgs))
                If evt IsNot Nothing Then
                    evt.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Trigger del reference event
        ''' </summary>
        Protected Friend Overridable Function OnStateAspectGetterTrigger(ByVal rowObject As Object, _
            ByVal column As Object, ByVal sColumnName As String, ByVal tStateTable As DataTable) As Object

            ' Valore standard estratto dal DataStore
            Dim oReturnedValue As Object = rowObject

            ' Verifica diretta non passa dal codice messo a disposizione dal programmatore
            ' riduce la mole di lavoro sicuro e semplicita' la gestione delle traduzioni
            Try
                ' Recupero il DataRowView
                If Not String.IsNullOrEmpty(sColumnName) AndAlso tStateTable IsNot Nothing Then
                    ' If the row has no such column, or is not a DataRowView, the row object
                    ' itself is returned unchanged.
                    Dim drwCurrent As DataRow = ObjectToDataRow(rowObject)

                    ' Se e' presente la colonna dello stato
                    If drwCurrent IsNot Nothing AndAlso _
                    drwCurrent.Table.Columns.Contains(sColumnName) Then

                        ' Verifico se il campo e' null
                        If drwCurrent.IsNull(sColumnName) Then

                            ' Ritorno una stringa vuota se nessunno stato e' impostato
                            oReturnedValue = String.Empty

                        Else

                            ' Recupero il valore dello stato
                            Dim sState As String = drwCurrent.Item(sColumnName).ToString

                            ' Cerco lo stato
                            Dim drwFound As DataRow = tStateTable.Rows.Find(sState)

                            ' Unknown codes are returned as the raw code text, while a known code
                            ' with a null DS gives an empty string.
                            If drwFound IsNot Nothing Then
                                ' Ritorno la descrizione dello stato come valore visualizzato
                                If Not drwFound.IsNull("DS") Then
                                    oReturnedValue = drwFound.Item("DS").ToString
                                Else
                                    oReturnedValue = String.Empty
                                End If

                            Else

                                ' Se il valore non viene trovato 
                                ' rgitorno lo stato stesso codificato

                                oReturnedValue = sState

                            End If

                        End If

                    End If

                End If
            Catch ex As Exception

            End Try

            ' The StateAspectGetting handler receives the translated text as Value. Whatever it
            ' leaves there is returned, so it can override the state table.
            If MyBase.Events.Item("StateAspectGetting") IsNot Nothing Then
                Dim e As New Events.DataListViewValueEventArgs(rowObject, oReturnedValue, _
                                                                String.Empty, sColumnName)
                RaiseEvent StateAspectGetting(If(column Is Nothing, Me, column), e)
                Return e.Value
            Else
                Return oReturnedValue
            End If

        End Function
        Public Custom Event StateAspectGetting As Global.System.EventHandler(Of Jallavik.Framework.UI.List.Events.DataListViewValueEventArgs)
            AddHandler(ByVal value As EventHandler(Of Events.DataListViewValueEventArgs))
                Dim evt As EventHandler(Of Events.DataListViewValueEventArgs) = _
                    CType(MyBase.Events.Item("StateAspectGetting"), EventHandler(Of Events.DataListViewValueEventArgs))
                If evt Is Nothing Then
                    MyBase.Events.AddHandler("StateAspectGetting", value)
                Else
                    MyBase.Events.Item("StateAspectGetting") = _
                        CType(Global.System.Delegate.Combine(evt, value), EventHandler(Of Events.DataListViewValueEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of Events.DataListViewValueEventArgs))
                Dim evt As EventHandler(Of Events.DataListViewValueEventArgs) = _
                    CType(MyBase.Events.Item("StateAspectGetting"), EventHandler(Of Events.DataListViewValueEventArgs))
                If evt Is Nothing Then
                    MyBase.Events.RemoveHandler("StateAspectGetting", value)
                Else
                    MyBase.Events.Item("StateAspectGetting") = _
                        CType(Global.System.Delegate.Remove(evt, value), EventHandler(Of Events.DataListViewValueEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As Events.DataListViewValueEventArgs)
                Dim evt As EventHandler(Of Events.DataListViewValueEventArgs) = _
                    CType(MyBase.Events.Item("StateAspectGetting"), EventHandler(Of Events.DataListViewValueEventArgs))
                If evt IsNot Nothing Then
                    evt.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Trigger del reference event
        ''' </summary>
        Protected Friend Overridable Function OnAspectToStringConverterTrigger( _
            ByVal value As Object, ByVal column As Object, _
                ByVal sColumnName As String) As String
            Return OnAspectToStringConverterTrigger(value, column, sColumnName, Nothing)

        End Function
        ''' <summary>
        ''' Trigger del reference event
        ''' </summary>
        Protected Friend Overridable Function OnAspectToStringConverterTrigger( _
                ByVal value As Object, ByVal column As Object, _
                    ByVal sColumnName As String, ByVal tStateTable As DataTable) As String

            Dim sReturnValue As String = String.Empty

            Try
                ' A state table without a primary key cannot be searched with Rows.Find, so that
                ' case, and a Nothing value, both leave the text empty. An exception is swallowed
                ' and also leaves it empty.
                If (value IsNot Nothing) AndAlso _
                    (tStateTable IsNot Nothing) AndAlso _
                    (tStateTable.PrimaryKey IsNot Nothing) AndAlso tStateTable.PrimaryKey.Count > 0 Then
                    Dim row As DataRow = tStateTable.Rows.Find(value)
                    ' A matching state row with a null DS gives an empty string, while a value
                    ' with no matching row falls back to its own text.
                    If row IsNot Nothing Then
                        If Not row.IsNull("DS") Then
                            sReturnValue = row.Item("DS").ToString
                        End If
                    Else
                        sReturnValue = value.ToString
                    End If
                End If
            Catch ex As Exception

            End Try

            Dim e As Events.DataListViewValueEventArgs
            ' State columns raise StateAspectToStringConverting and all other columns raise
            ' CustomAspectToStringConverting. The handler gets the computed text in Format, and
            ' its Format is what is shown.
            If tStateTable IsNot Nothing Then
                If MyBase.Events.Item("StateAspectToStringConverting") IsNot Nothing Then
                    e = New Events.DataListViewValueEventArgs(Nothing, value, sReturnValue, sColumnName)
                    RaiseEvent StateAspectToStringConverting(If(column Is Nothing, Me, column), e)
                    sReturnValue = e.Format
                End If
            Else
                If MyBase.Events.Item("CustomAspectToStringConverting") IsNot Nothing Then
                    e = New Events.DataListViewValueEventArgs(Nothing, value, sReturnValue, sColumnName)
                    RaiseEvent CustomAspectToStringConverting(If(column Is Nothing, Me, column), e)
                    sReturnValue = e.Format
                End If
            End If

            Return sReturnValue

        End Function
        Public Custom Event StateAspectToStringConverting As Global.System.EventHandler(Of Jallavik.Framework.UI.List.Events.DataListViewValueEventArgs)
            AddHandler(ByVal value As EventHandler(Of Events.DataListViewValueEventArgs))
                Dim evt As EventHandler(Of Events.DataListViewValueEventArgs) = _
                    CType(MyBase.Events.Item("StateAspectToStringConverting"), EventHandler(Of Events.DataListViewValueEventArgs))
                If evt Is Nothing Then
                    MyBase.Events.AddHandler("StateAspectToStringConverting", value)
                Else
                    MyBase.Events.Item("StateAspectToStringConverting") = _
                        CType(Global.System.Delegate.Combine(evt, value), EventHandler(Of Events.DataListViewValueEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of Events.DataListViewValueEventArgs))
                Dim evt As EventHandler(Of Events.DataListViewValueEventArgs) = _
                    CType(MyBase.Events.Item("StateAspectToStringConverting"), EventHandler(Of Events.DataListViewValueEventArgs))
                If evt Is Nothing Then
                    MyBase.Events.RemoveHandler("StateAspectToStringConverting", value)
                Else
                    MyBase.Events.Item("StateAspectToStringConverting") = _
                        CType(Global.System.Delegate.Remove(evt, value), EventHandler(Of Events.DataListViewValueEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As Events.DataListViewValueEventArgs)
                Dim evt As EventHandler(Of Events.DataListViewValueEventArgs) = _
                    CType(MyBase.Events.Item("StateAspectToStringConverting"), EventHandler(Of Events.DataListViewValueEventArgs))
                If evt IsNot Nothing Then
                    evt.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Trigger del reference event
        ''' </summary>
        Public Custom Event CustomAspectToStringConverting As Global.System.EventHandler(Of Jallavik.Framework.UI.List.Events.DataListViewValueEventArgs)
            AddHandler(ByVal value As EventHandler(Of Events.DataListViewValueEventArgs))
                Dim evt As EventHandler(Of Events.DataListViewValueEventArgs) = _
                    CType(MyBase.Events.Item("CustomAspectToStringConverting"), EventHandler(Of Events.DataListViewValueEventArgs))
                If evt Is Nothing Then
                    MyBase.Events.AddHandler("CustomAspectToStringConverting", value)
                Else
                    MyBase.Events.Item("CustomAspectToStringConverting") = _
                        CType(Global.System.Delegate.Combine(evt, value), EventHandler(Of Events.DataListViewValueEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of Events.DataListViewValueEventArgs))
                Dim evt As EventHandler(Of Events.DataListViewValueEventArgs) = _
                    CType(MyBase.Events.Item("CustomAspectToStringConverting"), EventHandler(Of Events.DataListViewValueEventArgs))
                If evt Is Nothing Then
                    MyBase.Events.RemoveHandler("CustomAspectToStringConverting", value)
                Else
                    MyBase.Events.Item("CustomAspectToStringConverting") = _
                        CType(Global.System.Delegate.Remove(evt, value), EventHandler(Of Events.DataListViewValueEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As Events.DataListViewValueEventArgs)
                Dim evt As EventHandler(Of Events.DataListViewValueEventArgs) = _
                    CType(MyBase.Events.Item("CustomAspectToStringConverting"), EventHandler(Of Events.DataListViewValueEventArgs))
                If evt IsNot Nothing Then
                    evt.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region "Custom ToolTip"

        Protected Overrides Sub OnCellToolTip(ByVal args As ToolTipShowingEventArgs)
            ' Once CustomToolTip is set, the base cell tooltip is never shown, and the tip appears
            ' only if a CellCustomToolTipShowing handler supplies text.
            If CustomToolTip IsNot Nothing Then
                OnCellCustomToolTip(args)
            Else
                MyBase.OnCellToolTip(args)
            End If
        End Sub

        Protected Overridable Sub OnCellCustomToolTip(ByVal args As ToolTipShowingEventArgs)

            ' Try and get the event handler from our list of event handlers
            Dim evt As EventHandler(Of ToolTipShowingEventArgs) = _
                CType(MyBase.Events.Item("CellCustomToolTipShowing"), EventHandler(Of ToolTipShowingEventArgs))

            ' Call the event handler if build
            If evt IsNot Nothing AndAlso args IsNot Nothing Then
                RaiseEvent CellCustomToolTipShowing(Me, args)

                ' Handle complex object by Text Representation
                If Not String.IsNullOrEmpty(args.Text) Then
                    ' The text is attached to the parent control, not to the list, so a parent of
                    ' any other type makes the cast fail.
                    tipCustom.SetToolTip(CType(Me.Parent, Control), args.Text)
                End If

            End If
        End Sub

        Public Custom Event CellCustomToolTipShowing As EventHandler(Of ToolTipShowingEventArgs)
            AddHandler(ByVal value As EventHandler(Of ToolTipShowingEventArgs))
                Dim evt As EventHandler(Of ToolTipShowingEventArgs) = _
                    CType(MyBase.Events.Item("CellCustomToolTipShowing"), EventHandler(Of ToolTipShowingEventArgs))
                If evt Is Nothing Then
                    MyBase.Events.AddHandler("CellCustomToolTipShowing", value)
                Else
                    MyBase.Events.Item("CellCustomToolTipShowing") = _
                        CType(Global.System.Delegate.Combine(evt, value), EventHandler(Of ToolTipShowingEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of ToolTipShowingEventArgs))
                Dim evt As EventHandler(Of ToolTipShowingEventArgs) = _
                    CType(MyBase.Events.Item("CellCustomToolTipShowing"), EventHandler(Of ToolTipShowingEventArgs))
                If evt Is Nothing Then
                    MyBase.Events.RemoveHandler("CellCustomToolTipShowing", value)
                Else
                    MyBase.Events.Item("CellCustomToolTipShowing") = _
                        CType(Global.System.Delegate.Remove(evt, value), EventHandler(Of ToolTipShowingEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As ToolTipShowingEventArgs)
                Dim evt As EventHandler(Of ToolTipShowingEventArgs) = _
                    CType(MyBase.Events.Item("CellCustomToolTipShowing"), EventHandler(Of ToolTipShowingEventArgs))
                If evt IsNot Nothing Then
                    evt.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Visualizza una colonna con gli elementi di un RadioButton.
        ''' L'ultimo elemento cha assume il valore SELECTED e' abilitato.
        ''' </summary>
        <Browsable(False)> _
        <Localizable(False)> _
        <DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property ColumnRadioVisible() As Boolean
            Get
                Return boColumnRadioVisible
            End Get
            Set(ByVal value As Boolean)
                boColumnRadioVisible = value
            End Set
        End Property

        ''' <summary>
        ''' Visualizza una colonna con una Checkbox.
        ''' </summary>
        <Browsable(False)> _
       <Localizable(False)> _
       <DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property ColumnCheckVisible() As Boolean
            Get
                Return boColumnCheckVisible
            End Get
            Set(ByVal value As Boolean)
                boColumnCheckVisible = value
            End Set
        End Property

        ''' <summary>
        ''' Visualizza l'icona
        ''' </summary>
        <Browsable(False)> _
       <Localizable(False)> _
       <DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property ColumnIconVisible() As Boolean
            Get
                Return boColumnIconVisible
            End Get
            Set(ByVal value As Boolean)
                boColumnIconVisible = value
            End Set
        End Property

        ''' <summary>
        ''' Restituisce la proprieta' 'BindingSourceInstance'
        ''' </summary>
        <Browsable(False)> _
       <Localizable(False)> _
       <DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property BindingSourceInstance() As System.Windows.Forms.BindingSource
            Get

                ' Istanzio il BindingSource solo quando richiesto
                If bsInternal Is Nothing Then
                    bsInternal = New BindingSource
                End If

                Return bsInternal

            End Get
        End Property

        ''' <summary>
        ''' Imposta o restituisce il DataSource del BindingSource associato
        ''' </summary>
        <Browsable(False)> _
       <Localizable(False)> _
       <DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property BindingSourceDataSource() As Object
            Get

                ' Istanzio il BindingSource solo quando richiesto
                If bsInternal Is Nothing Then
                    ' Before the BindingSource exists this returns String.Empty, not Nothing.
                    ' Callers testing for Nothing will see a non-null value.
                    Return String.Empty
                Else
                    Return BindingSourceInstance.DataSource
                End If

            End Get
            Set(ByVal value As Object)

                Try

                    ' Esamina il tipo di contenuto del valore
                    If value IsNot Nothing Then

                        ' Se il valore non e' nullo ne imposto il contenuto
                        ' Assegnando il DataSource al BindingSource
                        BindingSourceInstance.DataSource = value

                        ' Nome della tabella che contiene i dati 
                        BindingSourceInstance.DataMember = sBindingSourceDataMember

                        ' Assegno il BindingSource come sorgente dei dati
                        ' della lista visualizzata
                        MyBase.DataSource = BindingSourceInstance

                        ' Se c'è il RadioButton
                        If ColumnRadioVisible Then

                            ' Se richiamo un set del DataSource, il DataSource del
                            ' BindingSource viene rilasciato
                            ' Rifaccio quindi il collegamento

                        End If

                    Else

                        ' Se il valore e' nullo, svuoto la sorgente dei dati
                        MyBase.DataSource = Nothing

                        ' Rimuovo tutto quello che contiene il BindingSource
                        BindingSourceInstance.Filter = String.Empty
                        BindingSourceInstance.Sort = String.Empty
                        BindingSourceInstance.DataSource = Nothing
                        BindingSourceInstance.DataMember = String.Empty

                    End If

                Catch ex As Exception

                    ' Rilancia l'eccezione
                    Throw ex

                End Try

            End Set
        End Property

        ''' <summary>
        ''' Imposta o restituisce il DataMember del BindingSource associato
        ''' </summary>
        <Browsable(False)> _
       <Localizable(False)> _
       <DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property BindingSourceDataMember() As String
            Get
                Return sBindingSourceDataMember
            End Get
            Set(ByVal value As String)
                sBindingSourceDataMember = value
                ' Setting the member creates the BindingSource if needed, and applies immediately
                ' to whatever source it already has.
                BindingSourceInstance.DataMember = value
            End Set
        End Property

        ''' <summary>
        ''' Imposta o restituisce il Filter del BindingSource associato
        ''' </summary>
        <Browsable(False)> _
       <Localizable(False)> _
       <DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property BindingSourceFilter() As String
            Get

                ' Istanzio il BindingSource solo quando richiesto
                If bsInternal Is Nothing Then
                    ' Reading the filter does not create the BindingSource; setting it does.
                    Return String.Empty
                End If

                Return BindingSourceInstance.Filter

            End Get
            Set(ByVal value As String)
                BindingSourceInstance.Filter = value
            End Set
        End Property

        ''' <summary>
        ''' Imposta o restituisce il nome della Primary Key
        ''' </summary>
        <Browsable(False)> _
       <Localizable(False)> _
       <DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property PrimaryKeyName() As String
            Get
                Return sPrimaryKeyName
            End Get
            Set(ByVal value As String)
                sPrimaryKeyName = value
            End Set
        End Property

        ''' <summary>
        ''' Imposta o restituisce il nome del layout della tabella
        ''' </summary>
        <Browsable(False)> _
       <Localizable(False)> _
       <DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property TableLayout() As String
            Get
                Return sTableLayout
            End Get
            Set(ByVal value As String)

                ' Evita il caricamento se non necessario
                If App.BaseApp.DesignMode Then
                    ' At design time only the name is stored, so no layout table is read in the
                    ' designer.
                    sTableLayout = value
                Else

                    ' Se il Nome risulta gia' caricato non eseguo nessuna operazione
                    If value <> sTableLayout Then

                        ' An empty name clears and rebuilds the columns. Any other new name goes
                        ' through LoadLayout, which records the name only when it succeeds and
                        ' clears it on failure.
                        If String.IsNullOrEmpty(value) Then
                            CleanLayout()
                            sTableLayout = String.Empty
                        Else
                            ' Carica il layout 
                            If LoadLayout(value, ShowGroups) Then
                                sTableLayout = value
                            End If
                        End If

                    End If

                End If

            End Set
        End Property

        ''' <summary>
        ''' Imposta o restituisce IL logo nell'angolo destro basso del controllo
        ''' </summary>
        <Browsable(False)> _
       <Localizable(False)> _
       <DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Overridable Property Overlay() As Image
            Get
                If MyBase.OverlayImage IsNot Nothing Then
                    ' The overlay is assumed to be the ImageAdornment set below. Setting Nothing
                    ' blanks its image but keeps the overlay object.
                    Return DirectCast(MyBase.OverlayImage, Global.BrightIdeasSoftware.ImageAdornment).Image
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Image)
                If value Is Nothing Then
                    ' Rimuove il logo se gia impostato
                    If MyBase.OverlayImage IsNot Nothing Then
                        DirectCast(MyBase.OverlayImage, Global.BrightIdeasSoftware.ImageAdornment).Image = Nothing
                    End If
                Else

                    ' Crea il logo
                    Dim imgOverlay As ImageOverlay = New ImageOverlay()

                    ' Imposta l'icona
                    imgOverlay.Image = value

                    ' Posiziona il logo nell'angolo destro basso
                    imgOverlay.Alignment = ContentAlignment.BottomRight
                    ' The logo sits 20 px in from the bottom-right corner. Transparency 128 on the
                    ' 0-255 scale draws it about half see-through.
                    imgOverlay.InsetX = 20
                    imgOverlay.InsetY = 20

                    ' Rende il logo + trasparente
                    imgOverlay.Transparency = 128

                    ' lo Imposta
                    MyBase.OverlayImage = imgOverlay

                End If
            End Set
        End Property

        ''' <summary>
        ''' Imposta o restituisce l'ImageList del Custom Drawing
        ''' </summary>
        <Browsable(False)> _
       <Localizable(False)> _
       <DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Overridable Property CustomRendererImageList() As ImageList
            Get
                Return ilCustomImageList
            End Get
            Set(ByVal value As ImageList)
                ilCustomImageList = value
            End Set
        End Property

        ''' <summary>
        ''' Restituisce TRUE se l'oggetto contiene una ImageList Valida
        ''' </summary>
        <Browsable(False)> _
       <Localizable(False)> _
       <DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Overridable ReadOnly Property HasValidImageList() As Boolean
            Get
                Dim boReturnedValue As Boolean = False

                ' Only the first image list that is set gets checked. For example, if
                ' SmallImageList is set but has no images, the result is False even when
                ' CustomRendererImageList holds images.
                If MyBase.SmallImageList IsNot Nothing Then
                    Return MyBase.SmallImageList.Images.Count > 0
                ElseIf MyBase.LargeImageList IsNot Nothing Then
                    Return MyBase.LargeImageList.Images.Count > 0
                ElseIf MyBase.BaseSmallImageList IsNot Nothing Then
                    Return MyBase.BaseSmallImageList.Images.Count > 0
                ElseIf MyBase.StateImageList IsNot Nothing Then
                    Return MyBase.StateImageList.Images.Count > 0
                ElseIf MyBase.GroupImageList IsNot Nothing Then
                    Return MyBase.GroupImageList.Images.Count > 0
                ElseIf Me.CustomRendererImageList IsNot Nothing Then
                    Return Me.CustomRendererImageList.Images.Count > 0
                End If

                Return boReturnedValue
            End Get
        End Property

        ''' <summary>
        ''' Permette di visualizzare i campi con la funzionalita' di WordWrap
        ''' </summary>
        <Browsable(False)> _
       <Localizable(False)> _
       <DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Overridable Property AllowWordWrap() As Boolean
            Get
                Return boAllowWordWrap
            End Get
            Set(ByVal value As Boolean)
                boAllowWordWrap = value
            End Set
        End Property

        ''' <summary>
        ''' Restituisce il Guid selezionato
        ''' </summary>
        <Browsable(False)> _
       <Localizable(False)> _
       <DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SelectedGUID() As Guid
            Get

                ' Il Guid ANCORA non e' stato letto
                Dim guGUID As Guid = Guid.Empty

                ' The key is read from the BindingSource's Current row, not from the list
                ' selection. A non-DataRowView current item, an empty key name, or a value that
                ' does not convert to Guid all give Guid.Empty.
                Try

                    ' Vengo l'Indice del Primary Key
                    ' della tabella del dati collegata
                    If Not (String.IsNullOrEmpty(PrimaryKeyName) OrElse _
                                BindingSourceInstance.Current Is Nothing OrElse _
                                    Not (TypeOf BindingSourceInstance.Current Is DataRowView)) Then

                        ' Recupera il Guid
                        guGUID = CType(CType(BindingSourceInstance.Current, DataRowView).Item(PrimaryKeyName), Guid)

                    End If

                Catch ex As Exception

                    ' Rende nullo il Guid
                    guGUID = Guid.Empty

                End Try

                Return guGUID

            End Get
        End Property

        ''' <summary>
        ''' Restituisce l'ID selezionato
        ''' </summary>
        <Browsable(False)> _
       <Localizable(False)> _
       <DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SelectedID() As Integer
            Get

                ' L'ID ANCORA non e' stato letto
                Dim nID As Integer = -1

                ' Same rules as SelectedGUID. -1 stands for "none", so a real key of -1 cannot be
                ' told apart from no selection.
                Try

                    ' Vengo l'Indice del Primary Key
                    ' della tabella del dati collegata
                    If Not (String.IsNullOrEmpty(PrimaryKeyName) OrElse _
                                BindingSourceInstance.Current Is Nothing OrElse _
                                    Not (TypeOf BindingSourceInstance.Current Is DataRowView)) Then

                        ' Recupera l'ID
                        nID = CType(CType(BindingSourceInstance.Current, DataRowView).Item(PrimaryKeyName), Integer)

                    End If

                Catch ex As Exception

                    ' Rende nullo l'ID
                    nID = -1

                End Try

                Return nID

            End Get
        End Property

        ''' <summary>
        ''' Restituisce il Codice CI dell'elemento selezionato
        ''' </summary>
        <Browsable(False)> _
       <Localizable(False)> _
       <DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SelectedCI() As String
            Get
                If SelectedItem IsNot Nothing Then
                    Return Me.SelectedCI(SelectedItem)
                End If

                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Restituisce il Codice CI dell'elemento indicato
        ''' </summary>
        <Browsable(False)> _
       <Localizable(False)> _
       <DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SelectedCI(ByVal itm As OLVListItem) As String
            Get
                Dim sReturnedValue As String = String.Empty

                Try
                    If itm IsNot Nothing Then
                        Dim drwCurrent As DataRow = ObjectToDataRow(CType(itm, ListViewItem))
                        ' CI is preferred; RagioneSociale is used only when the row has no CI
                        ' column. An item that is not bound to a DataRowView gives Nothing here,
                        ' the exception is swallowed, and the result is empty.
                        If drwCurrent.Table.Columns.Contains("CI") Then
                            If Not drwCurrent.IsNull("CI") Then
                                sReturnedValue = drwCurrent.Item("CI").ToString
                            End If
                        ElseIf drwCurrent.Table.Columns.Contains("RagioneSociale") Then
                            If Not drwCurrent.IsNull("RagioneSociale") Then
                                sReturnedValue = drwCurrent.Item("RagioneSociale").ToString
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try

                Return sReturnedValue

            End Get
        End Property

        ''' <summary>
        ''' Restituisce lo stato del flag Sys dell'elemento selezionato
        ''' </summary>
        <Browsable(False)> _
       <Localizable(False)> _
       <DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SelectedISSYS() As Boolean
            Get
                If SelectedItem IsNot Nothing Then
                    Return Me.SelectedISSYS(Me.SelectedItem)
                End If

                Return False
            End Get
        End Property

        Public ReadOnly Property SelectedISSYS(ByVal oitm As OLVListItem) As Boolean
            Get
                Dim boReturnedValue As Boolean = False

                Try
                    If oitm IsNot Nothing Then
                        Dim drwCurrent As DataRow = ObjectToDataRow(CType(oitm, ListViewItem))
                        If drwCurrent.Table.Columns.Contains("SYS") Then
                            If Not drwCurrent.IsNull("SYS") Then
                                ' SYS must convert with CBool. A missing column, a null value, or
                                ' a failed conversion all give False.
                                boReturnedValue = CBool(drwCurrent.Item("SYS"))
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try

                Return boReturnedValue

            End Get
        End Property

        Public Property CustomToolTip() As System.Windows.Forms.ToolTip
            Get
                Return tipCustom
            End Get
            Set(ByVal value As System.Windows.Forms.ToolTip)
                tipCustom = value
                ' Tag is written on the new ToolTip at once, so the value assigned must not be
                ' Nothing.
                tipCustom.Tag = String.Empty
            End Set
        End Property

#End Region

#Region "Public Methods"


        ''' <summary>
        ''' Cerca una riga nella lista in base al primario Key
        ''' </summary>
        ''' <param name="key">Primary Key</param>
        ''' <returns>Posizione dell'item</returns>
        Public Function Find(ByVal key As Object) As Integer
            Return Me.Find(key, True)
        End Function

        ''' <summary>
        ''' Cerca una riga nella lista in base al primario Key
        ''' </summary>
        ''' <param name="key">Primary Key</param>
        ''' <param name="boFastUnSafe">TRUE, verra' usata una ricerca veloce ma potenzialmente instabile, 
        ''' se viene passato FALSE verra' aperto un ciclo all'interno del ListView per la ricerca che potra'
        ''' essere lenta</param>
        ''' <returns>Posizione dell'item</returns>
        Public Function Find(ByVal key As Object, ByVal boFastUnSafe As Boolean) As Integer

            ' Variabile di appoggio
            Dim nReturnedValue As Integer = -1

            ' If PrimaryKeyName is empty, -1 is returned and the selection is left unchanged. Any
            ' exception is logged and also gives -1.
            Try
                ' Se e' presente un BindingSource assegnato tenta la selezione
                ' altrimenti passa al metodo standard
                If Not String.IsNullOrEmpty(PrimaryKeyName) Then

                    ' The fast path returns a BindingSource position, which is not a ListView item
                    ' index. BindingSource.Find returns -1 when the key is absent, and Position is
                    ' then left where it was.
                    If boFastUnSafe = True Then

                        ' Inizializza il valore di ritorno
                        nReturnedValue = 0

                        ' Cerca l'elemento
                        nReturnedValue = BindingSourceInstance.Find(PrimaryKeyName, key)

                        ' Seleziona l'elemento 
                        If nReturnedValue >= 0 Then BindingSourceInstance.Position = nReturnedValue

                    Else

                        ' Ciclo in tutti gli elementi del ListView 
                        ' Alla ricerca dell'elemento cercato
                        For Each itmMember As ListViewItem In Items
                            ' The slow path compares each row's key with = under late binding, so
                            ' the key and the column value must be comparable types. If nothing
                            ' matches, SelectedIndex is set to -1, which clears the selection.
                            If TypeOf itmMember Is OLVListItem Then

                                ' Conversione dell'oggetto
                                Dim itm As OLVListItem = CType(itmMember, OLVListItem)

                                ' Verifica il PK del DataBase
                                If ObjectToDataRow(itm).Item(PrimaryKeyName) = key Then

                                    ' Imposta l'index del PK
                                    nReturnedValue = itm.Index

                                    ' Usce del ciclo
                                    Exit For

                                End If

                            End If
                        Next

                        ' Seleziona l'elemento 
                        Me.SelectedIndex = nReturnedValue

                    End If

                End If

            Catch ex As Exception

                ' Rilascia l'indice per un errore
                nReturnedValue = -1

                App.BaseApp.Current.GlobalLogger.Append(ex)

            End Try

            Return nReturnedValue

        End Function

        ''' <summary>
        ''' Imposta il DataSource del BindingSource associato
        ''' </summary>
        ''' <param name="objDataSource">Sorgente Dati</param>
        ''' <param name="sDataMember">Membro Tabella Dati del Sorgente Dati</param>
        ''' <returns>TRUE : Se l'operazione va a buon fine 
        ''' FALSE : Per errori</returns>
        Public Function SetDataSource(ByVal objDataSource As Object, ByVal sDataMember As String) As Boolean
            Dim boReturnedValue As Boolean = False

            Try
                ' Esamina il tipo di contenuto del valore
                If objDataSource IsNot Nothing Then

                    ' Se il valore non e' nullo ne imposto il contenuto
                    ' Assegnando il DataSource al BindingSource
                    BindingSourceInstance.DataSource = objDataSource

                    ' Nome della tabella che contiene i dati 
                    BindingSourceInstance.DataMember = sDataMember

                    ' Assegno il BindingSource come sorgente dei dati
                    ' della lista visualizzata
                    MyBase.DataSource = BindingSourceInstance

                Else

                    ' Se il valore e' nullo, svuoto la sorgente dei dati
                    MyBase.DataSource = Nothing

                    ' Rimuovo tutto quello che contiene il BindingSource
                    BindingSourceInstance.Filter = String.Empty
                    BindingSourceInstance.Sort = String.Empty
                    BindingSourceInstance.DataSource = Nothing
                    BindingSourceInstance.DataMember = String.Empty

                End If

                ' Returns False only when an exception occurred, which is logged. A Nothing source
                ' clears the binding and still counts as success.
                boReturnedValue = True

            Catch ex As Exception

                App.BaseApp.Current.GlobalLogger.Append(ex)

                boReturnedValue = False

            End Try

            Return boReturnedValue

        End Function

        ''' <summary>
        ''' Carica il layout della tabella
        ''' </summary>
        ''' <param name="sLayoutName"></param>
        Public Function LoadLayout(ByVal sLayoutName As String) As Boolean
            Return LoadLayout(sLayoutName, False)
        End Function

        ''' <summary>
        ''' Carica il layout della tabella
        ''' </summary>
        ''' <param name="sLayoutName"></param>
        Public Function LoadLayout(ByVal sLayoutName As String, ByVal boUseGroups As Boolean) As Boolean

            Dim boReturnedValue As Boolean = False

            Try
                ' Loading the layout that is already current does nothing and still returns True.
                ' CleanLayout(False) skips the rebuild because RebuildColumns runs once at the
                ' end.
                If Me.TableLayout <> sLayoutName Then

                    ' Pulisce il layout se gia' caricato
                    CleanLayout(False)

                    'Creo la collezzione che conterra' tutte le colonne
                    Dim olcColumns As New List(Of OLVColumn)()

                    ' Gestione della Checkbox
                    If ColumnCheckVisible Then
                        ' Abilta la visualizzazione della Checkbox
                        MyBase.CheckBoxes = True

                        ' Verifica se uno degli eventi necessita l'inserimento della checkbox
                        If MyBase.Events.Item("CheckStateGetting") IsNot Nothing Then
                            ' The check-state delegates are wired only if a handler is already
                            ' attached when the layout loads. Handlers added to CheckStateGetting
                            ' or CheckStatePutting after LoadLayout are never called until a
                            ' different layout is loaded.
                            Dim cb As Global.BrightIdeasSoftware.CheckStateGetterDelegate
                            cb = AddressOf OnCheckStateGetter
                            MyBase.CheckStateGetter = cb
                        End If

                        If MyBase.Events.Item("CheckStatePutting") IsNot Nothing Then
                            Dim cb As Global.BrightIdeasSoftware.CheckStatePutterDelegate
                            cb = AddressOf OnCheckStatePutter
                            MyBase.CheckStatePutter = cb
                        End If

                    Else
                        ' Disabilita la visualizzazione della Checkbox
                        MyBase.CheckBoxes = False

                        'Annulla le delegate di gestione
                        MyBase.CheckStateGetter = Nothing
                        MyBase.CheckStatePutter = Nothing

                    End If

                    ' Se c'è il RadioButton
                    If ColumnRadioVisible Then

                        ' crea la colonna del RadioButton
                        Dim olcRadio As New OLVColumn(String.Empty, String.Empty)
                        ' The radio column is fixed at 24 px and cannot be sorted, grouped,
                        ' filtered or hidden. It is added before the layout columns, so it is
                        ' always first. OwnerDraw is needed for its renderer to draw.
                        olcRadio.AutoResize(ColumnHeaderAutoResizeStyle.None)
                        olcRadio.FillsFreeSpace = False
                        olcRadio.IsEditable = False
                        olcRadio.Width = 24
                        olcRadio.MaximumWidth = 24
                        olcRadio.MinimumWidth = 24
                        olcRadio.Renderer = New RadioButtonCellRenderer()
                        olcRadio.Text = BaseApp.GetString("Selezione elemento")
                        olcRadio.Groupable = False
                        olcRadio.Sortable = False
                        olcRadio.UseFiltering = False

                        olcRadio.ShowTextInHeader = False
                        olcRadio.Hideable = False

                        ' aggiunge la colonna per il radiobutton
                        olcColumns.Add(olcRadio)

                        ' Imposta il disegno personalizzato dell'intestazione
                        MyBase.OwnerDraw = True

                    End If

                    ' Carica la tabella relativa al Layout 
                    ' che contiene i parametri delle colonne
                    Dim tTableLayout As DataTable = BaseApp.Current.LocaleDataSet.Tables("TableLayout")

                    ' Verifica che la tabella contenga righe
                    If tTableLayout.Rows.Count = 0 Then
                        ' An empty TableLayout table raises an exception. That exception is caught
                        ' below, so LoadLayout returns False, logs the error, and TableLayout
                        ' reads empty afterwards.
                        Throw New Exception("La tabella TableLayout non contiene righe.")
                    End If

                    ' The primary key (ID, CI) is set again on every load. IDs need to be unique
                    ' only within a layout. Duplicate ID and CI pairs or null values make this
                    ' throw, and the load fails.
                    Dim pkID As DataColumn = tTableLayout.Columns.Item("ID")
                    Dim pkCI As DataColumn = tTableLayout.Columns.Item("CI")

                    ' Impostazione della colonna PRIMARY KEY
                    pkID.AllowDBNull = False
                    pkID.ReadOnly = False
                    pkID.Unique = False

                    pkCI.AllowDBNull = False
                    pkCI.ReadOnly = False
                    pkCI.Unique = False

                    ' Impostazione la PRIMARY KEY
                    tTableLayout.PrimaryKey = New DataColumn() {pkID, pkCI}

                    ' Seleziona le righe relative al layout
                    Dim sSelect As String = String.Format(" CI = '{0}' ", sLayoutName)

                    ' orderBy
                    Dim drwLayout() As DataRow = tTableLayout.Select(sSelect, " ID ASC ")

                    ' Verifica se ci sono righe del layout
                    If Not (drwLayout Is Nothing OrElse drwLayout.Length = 0) Then

                        ' Caricamento delle colonne
                        Dim cb As BrightIdeasSoftware.ImageGetterDelegate = Nothing
                        Dim Col1 As BrightIdeasSoftware.OLVColumn = Nothing
                        Dim ColSort1 As SortOrder = SortOrder.None
                        Dim Col2 As BrightIdeasSoftware.OLVColumn = Nothing
                        Dim ColSort2 As SortOrder = SortOrder.None

                        ' Determina se la lista e' forzata a mostrare i groups
                        Dim boShowGroups As Boolean = Me.HasValidImageList

                        ' Ciclo per ogni riga
                        For Each drwColumn As DataRow In drwLayout

                            ' Calcolo del Nome della colonna
                            Dim sColumnName As String = drwColumn.Item("ColumnName").ToString

                            ' Creo la colonna
                            Dim col As New BrightIdeasSoftware.OLVColumn(drwColumn.Item("ColumnText").ToString, sColumnName)

                            ' Escludo la colonna del check
                            If sColumnName.ToLowerInvariant <> "check" Then

                                ' Tipo della colonna
                                Dim nColumnType As Integer = CInt(drwColumn.Item("ColumnType").ToString())

                                ' Recupero le informazione relative alla tabella del lookup
                                Dim sStateTable As String = String.Empty
                                Dim sStateColumn As String = String.Empty

                                sStateTable = If(drwColumn.IsNull("StateTable"), String.Empty, _
                                                 drwColumn.Item("StateTable").ToString.Trim)

                                sStateColumn = If(drwColumn.IsNull("StateColumn"), String.Empty, _
                                                  drwColumn.Item("StateColumn").ToString.Trim)

                                ' Verifico la State Table corretta e' presente nella quadro
                                ' altrimenti la annullo, la colonna verra' usata come colonna
                                ' normale
                                Dim tState As DataTable = Nothing
                                ' A StateTable name not found in LocaleDataSet is ignored, and the
                                ' column is treated as a normal one.
                                If Not String.IsNullOrEmpty(sStateTable) Then
                                    If BaseApp.Current.LocaleDataSet.Tables.Contains(sStateTable) Then
                                        tState = BaseApp.Current.LocaleDataSet.Tables.Item(sStateTable)
                                    End If
                                End If

                                ' Se alla colonna non viene passato un valore e' necessario
                                ' ipotizzare che esso corrisponda alla colonna stessa
                                If String.IsNullOrEmpty(sStateColumn) AndAlso tState IsNot Nothing Then
                                    ' When a state table exists but StateColumn is empty, the
                                    ' lookup reads the column's own value. For example, a column
                                    ' Stato with StateTable set and no StateColumn looks up the
                                    ' value of Stato.
                                    sStateColumn = sColumnName
                                End If

                                'Imposta la colonna con le informazioni necessarie
                                'e la aggiunge alla collezzione delle colonne
                                Select Case nColumnType
                                    Case 0
                                        ' cb is shared across the whole loop, so only the first
                                        ' type 0 or type 1 column gets the image getter. It also
                                        ' needs ColumnIconVisible and a non-empty image list
                                        ' (boShowGroups holds HasValidImageList, not the grouping
                                        ' setting).
                                        If ColumnIconVisible And cb Is Nothing And boShowGroups Then
                                            cb = Function(rowObject) OnImageGetterTrigger(rowObject, col, sStateColumn, tState)
                                            col.ImageGetter = cb
                                        End If
                                    Case 1
                                        ' Type 1 translates stored codes through the state table's
                                        ' DS column. Without a DS column the raw value is shown,
                                        ' but the column can still provide the image.
                                        If Not tState Is Nothing Then
                                            If tState.Columns.Contains("DS") Then
                                                'Aggancia la funzione do traduzione dalla tabella degli stati
                                                Dim cbConverter As BrightIdeasSoftware.AspectToStringConverterDelegate = New BrightIdeasSoftware.AspectToStringConverterDelegate(Function(value) OnAspectToStringConverterTrigger(value, col, sStateColumn, tState))
                                                col.AspectToStringConverter = cbConverter
                                            End If
                                        End If

                                        If ColumnIconVisible And cb Is Nothing And boShowGroups Then
                                            cb = Function(rowObject) OnImageGetterTrigger(rowObject, col, sStateColumn, tState)
                                            col.ImageGetter = cb
                                        End If

                                    ' Type 2 draws True, False and DBNull as images. Without a
                                    ' theme manager True maps to the checked resource image and
                                    ' the others to the unchecked one.
                                    ' OwnerDraw must be on, or the renderer does not draw.
                                    Case 2
                                        col.Renderer = New BrightIdeasSoftware.MappedImageRenderer(True, _
                                            If(App.BaseApp.Current.ThemeMan Is Nothing, My.Resources.chkTDs16, App.BaseApp.Current.ThemeMan.ApplicationImage(ApplicationUIElement.CheckedDisabled)), _
                                            False, _
                                            If(App.BaseApp.Current.ThemeMan Is Nothing, My.Resources.chkFDs16, App.BaseApp.Current.ThemeMan.ApplicationImage(ApplicationUIElement.UncheckedDisabled)), _
                                            DBNull.Value, _
                                            If(App.BaseApp.Current.ThemeMan Is Nothing, My.Resources.chkFDs16, App.BaseApp.Current.ThemeMan.ApplicationImage(ApplicationUIElement.UncheckedDisabled)))
                                        MyBase.OwnerDraw = True
                                    Case 4
                                        ' Colonna immagine
                                        col.Renderer = New BrightIdeasSoftware.ImageRenderer()
                                        col.Sortable = False
                                        col.Groupable = False
                                    Case 5 ' Barra di progresso
                                        ' The bar spans 0 to 100, so a value of 50 fills half the
                                        ' cell. GradientStartColor is set to Empty so the bar uses
                                        ' the single FillColor.
                                        Dim rowStrategy As New BrightIdeasSoftware.BarRenderer(0, 100)
                                        rowStrategy.UseStandardBar = False
                                        rowStrategy.FrameColor = Drawing.Color.Gray
                                        If App.BaseApp.Current.ThemeMan IsNot Nothing Then
                                            rowStrategy.FillColor = App.BaseApp.Current.ThemeMan.ApplicationColor(ApplicationUIElement.Bar)
                                        Else
                                            rowStrategy.FillColor = ForeColor
                                        End If
                                        rowStrategy.GradientStartColor = Drawing.Color.Empty
                                        col.Renderer = rowStrategy
                                    Case 6
                                        ' Type 6 maps the three enValoreAutorizzazione values to
                                        ' their images. Other values get no mapped image.
                                        col.Renderer = New BrightIdeasSoftware.MappedImageRenderer(enValoreAutorizzazione.NonApplicato, My.Resources.aut000s16, enValoreAutorizzazione.Nega, My.Resources.aut001s16, enValoreAutorizzazione.Consenti, My.Resources.aut255s16)
                                        MyBase.OwnerDraw = True
                                    Case 7
                                        ' Icona di sistema associata al valore della colonna
                                        Dim cbImage As BrightIdeasSoftware.ImageGetterDelegate = Function(rowObject As Object)
                                                                                                     Dim nIconIndex As Integer = -1
                                                                                                     Dim drwRow As DataRow = ObjectToDataRow(rowObject)
                                                                                                     ' Deleted or detached rows are not read, because
                                                                                                     ' reading a deleted row's current value throws. Null
                                                                                                     ' or empty values skip the system icon lookup and
                                                                                                     ' keep -1, and ImageGetting can still replace the
                                                                                                     ' index.
                                                                                                     If drwRow IsNot Nothing AndAlso Not drwRow.RowState = DataRowState.Deleted And Not drwRow.RowState = DataRowState.Detached Then
                                                                                                         Dim sValue As String = CStr(If(drwRow.IsNull(sColumnName), String.Empty, drwRow.Item(sColumnName)))
                                                                                                         If Not String.IsNullOrEmpty(sValue) Then
                                                                                                             nIconIndex = SysImageListHelper.GetImageIndex(sValue)
                                                                                                         End If
                                                                                                     End If
                                                                                                     nIconIndex = CInt(OnImageGetterTrigger(rowObject, col, nIconIndex))
                                                                                                     Return nIconIndex
                                                                                                 End Function
                                        col.ImageGetter = cbImage
                                    Case 8
                                        col.Renderer = New SeverityImageCellRenderer()
                                        MyBase.OwnerDraw = True
                                    Case 999
                                        ' Gestione Customizzata
                                        Dim cbCustom As BrightIdeasSoftware.AspectToStringConverterDelegate = New BrightIdeasSoftware.AspectToStringConverterDelegate(Function(value) OnAspectToStringConverterTrigger(value, col, sColumnName))
                                        col.AspectToStringConverter = cbCustom
                                    Case 3
                                    Case Else
                                        ' Valore standard
                                End Select

                                col.Text = drwColumn.Item("ColumnText").ToString
                                col.Name = sColumnName
                                col.AspectName = sColumnName

                                ' Limitazioni riscontrate sul SqlServer COMPACT
                                If Not drwColumn.IsNull("FillWeight") AndAlso Not String.IsNullOrEmpty(drwColumn.Item("FillWeight").ToString) Then col.FreeSpaceProportion = CInt(drwColumn.Item("FillWeight"))

                                If Not drwColumn.IsNull("MinimumWidth") AndAlso Not String.IsNullOrEmpty(drwColumn.Item("MinimumWidth").ToString) Then col.MinimumWidth = CInt(drwColumn.Item("MinimumWidth"))

                                If Not drwColumn.IsNull("Width") AndAlso Not String.IsNullOrEmpty(drwColumn.Item("Width").ToString) Then col.Width = CInt(drwColumn.Item("Width"))

                                ' The extended column attributes are read only when the layout
                                ' table has at least 27 columns. With fewer, those attributes keep
                                ' the ObjectListView defaults, and IsVisible stays at its default
                                ' too.
                                If tTableLayout.Columns.Count >= 27 Then

                                    If Not drwColumn.IsNull("Groupable") Then col.Groupable = CBool(drwColumn.Item("Groupable"))

                                    If Not drwColumn.IsNull("GroupFormats") AndAlso Not String.IsNullOrEmpty(drwColumn.Item("GroupFormats").ToString) Then

                                        ' The format is split on "§". For example, "A§B" sets A as
                                        ' the plural group format and B as the singular one. Text
                                        ' after a second "§" is ignored, and a string without "§"
                                        ' is ignored entirely.
                                        Dim sGroupFormats As String = drwColumn.Item("GroupFormats").ToString

                                        ' Se non trova nessun separatore ritorna
                                        If sGroupFormats.Contains("§") Then

                                            ' Effettua il split della stringa 
                                            ' formattata nei due valori
                                            Dim sGroupFormat As String() = _
                                                sGroupFormats.Split(New Char() {"§"c}, _
                                                    StringSplitOptions.None)

                                            ' Gestisce fino a due elementi per risparmiare
                                            ' spazio e creare una stringa univoca tra le
                                            ' colonne 
                                            If sGroupFormat.Length >= 1 Then col.GroupWithItemCountFormat = sGroupFormat(0)
                                            If sGroupFormat.Length >= 2 Then col.GroupWithItemCountSingularFormat = sGroupFormat(1)

                                        End If

                                    End If

                                    If Not drwColumn.IsNull("Hideable") Then col.Hideable = CBool(drwColumn.Item("Hideable"))

                                    If Not drwColumn.IsNull("IsTileViewColumn") Then col.IsTileViewColumn = CBool(drwColumn.Item("IsTileViewColumn"))

                                    ' A null IsVisible hides the column, unlike the other flags,
                                    ' where null keeps the library default.
                                    col.IsVisible = _
                                        Not drwColumn.IsNull("IsVisible") AndAlso CBool(drwColumn.Item("IsVisible"))

                                    If Not drwColumn.IsNull("Searchable") Then col.Searchable = CBool(drwColumn.Item("Searchable"))

                                    If Not drwColumn.IsNull("ShowTextInHeader") Then col.ShowTextInHeader = CBool(drwColumn.Item("ShowTextInHeader"))

                                    If Not drwColumn.IsNull("Sortable") Then col.Sortable = CBool(drwColumn.Item("Sortable"))

                                    If Not drwColumn.IsNull("TooltipText") AndAlso Not String.IsNullOrEmpty(drwColumn.Item("TooltipText").ToString) Then col.ToolTipText = drwColumn.Item("TooltipText").ToString

                                    If Not drwColumn.IsNull("UseFiltering") Then col.UseFiltering = CBool(drwColumn.Item("UseFiltering"))

                                    If Not drwColumn.IsNull("UseInitialLetterForGroup") Then col.UseInitialLetterForGroup = CBool(drwColumn.Item("UseInitialLetterForGroup"))

                                    ' WordWrap from the layout applies only if AllowWordWrap was
                                    ' set before loading.
                                    If Not drwColumn.IsNull("WordWrap") AndAlso AllowWordWrap Then col.WordWrap = CBool(drwColumn.Item("WordWrap"))

                                    ' Gestisce l'ordinamento di default della colonna
                                    If Not drwColumn.IsNull("DefaultOrder") AndAlso Not String.IsNullOrEmpty(drwColumn.Item("DefaultOrder").ToString) Then

                                        'Recupero il criterio di ordinamento
                                        Dim sOrder As String = drwColumn.Item("DefaultOrder").ToString.ToUpperInvariant

                                        ' Verifica se la colonna e' stata preventivamente assegnata
                                        ' La colonna puo' essere assegnata per un solo criterio
                                        If (Col1 Is Nothing And Not sOrder.EndsWith("2")) Then

                                            ' Inserisce la prima colonna
                                            Col1 = col

                                            ' Imposta la colonna a seconda dell'ordinamento
                                            If sOrder.StartsWith("ASC") Then
                                                ' DefaultOrder must start with ASC or DESC to set a
                                                ' direction; any other text selects the column but
                                                ' leaves SortOrder.None. A value ending in 2 never
                                                ' takes the primary slot. Once the secondary slot is
                                                ' filled, a later row ending in 1 is ignored and any
                                                ' other later row replaces it.
                                                ColSort1 = SortOrder.Ascending
                                            ElseIf sOrder.StartsWith("DESC") Then
                                                ColSort1 = SortOrder.Descending
                                            End If

                                        ElseIf (Col2 Is Nothing Or Not sOrder.EndsWith("1")) Then

                                            ' Inserisce la seconda colonna
                                            Col2 = col

                                            ' Imposta la colonna a seconda dell'ordinamento
                                            If sOrder.StartsWith("ASC") Then
                                                ColSort2 = SortOrder.Ascending
                                            ElseIf sOrder.StartsWith("DESC") Then
                                                ColSort2 = SortOrder.Descending
                                            End If

                                        End If

                                    End If

                                End If

                                olcColumns.Add(col)

                            End If


                        Next

                        ' Aggiunge le colonne alla lista delle colonne dell'Object List View
                        MyBase.AllColumns.AddRange(olcColumns)

                        ' Imposta le colonne di ordinamento
                        If Not Col1 Is Nothing Then
                            ' The sort columns are assigned after the columns are added, and
                            ' before RebuildColumns, which applies them.
                            MyBase.PrimarySortColumn = Col1
                            MyBase.PrimarySortOrder = ColSort1
                        End If
                        If Not Col2 Is Nothing Then
                            MyBase.SecondarySortColumn = Col2
                            MyBase.SecondarySortOrder = ColSort2
                        End If

                        ' Grouping follows the argument. The TableLayout property passes the
                        ' current ShowGroups, so a layout change keeps the grouping state.
                        If boUseGroups Then
                            ' Imposta la gestione dei Gruppi
                            Me.ShowGroups = True
                        Else
                            ' Imposta la gestione dei Gruppi
                            Me.ShowGroups = False
                        End If

                        ' Ricostruisce le colonne
                        MyBase.RebuildColumns()

                    Else
                        MyBase.RebuildColumns()
                    End If

                End If

                boReturnedValue = True

            Catch ex As Exception

                ' Rilascia FALSE se qualcosa e' andato storto
                boReturnedValue = False

                ' Svuota la TableLayout
                sTableLayout = String.Empty

                ' Scrive il log
                App.BaseApp.Current.GlobalLogger.Append(ex)

            Finally

                ' The name is recorded only on success, so a later attempt with the same name is
                ' not skipped as "already loaded".
                If boReturnedValue Then
                    sTableLayout = sLayoutName
                End If

            End Try

            Return boReturnedValue

        End Function

        ''' <summary>
        ''' Pulisce la configurazione delle colonne
        ''' </summary>
        Public Sub CleanLayout(ByVal boForceRebuild As Boolean)
            Try
                ' Svuotamento della collezzione delle colonne di ordinamento
                MyBase.PrimarySortColumn = Nothing
                ' Sort columns are cleared before the columns they refer to are removed.
                MyBase.SecondarySortColumn = Nothing

                ' Svuota le colonne
                If MyBase.AllColumns.Count > 0 Then MyBase.AllColumns.Clear()

                ' Ricostruisce le colonne se richiesto
                If boForceRebuild Then MyBase.RebuildColumns()

            Catch ex As Exception

                ' Scrive il log
                App.BaseApp.Current.GlobalLogger.Append(ex)

            End Try
        End Sub

        ''' <summary>
        ''' Clears and rebuilds at once, so the list shows no columns afterwards.
        ''' </summary>
        Public Sub CleanLayout()
            Me.CleanLayout(True)

        End Sub

        Public Sub CheckUnCheckAll(ByVal boCheck As Boolean)
            ' nCheck is the most items that can still change. Checking starts from the item count;
            ' unchecking starts from the number currently checked. For example, with 10 items and
            ' 3 checked, unchecking stops after the third change.
            Dim nCheck As Integer = If(boCheck, Me.Items.Count, If(Me.CheckedObjects IsNot Nothing, Me.CheckedObjects.Count, 0))
            Dim stCheck As CheckState = If(boCheck, CheckState.Checked, CheckState.Unchecked)

            If nCheck > 0 Then
                ' Ciclo in tutti gli elementi della lista
                For Each itmMember As ListViewItem In Items
                    If TypeOf itmMember Is OLVListItem Then

                        ' Conversione dell'oggetto
                        Dim itm As OLVListItem = CType(itmMember, OLVListItem)

                        ' Only items whose state differs are counted, so the early exit fires once
                        ' every item that could change has changed.
                        If itm.CheckState <> stCheck Then

                            ' aggiorna lo stato della lista
                            itm.CheckState = stCheck

                            ' Modifica lo stato dell'item
                            nCheck = nCheck - 1

                        End If

                    End If

                    ' Usce se tutti gli CheckBox sono stati trattati
                    If nCheck <= 0 Then
                        Exit For
                    End If

                Next

            End If

        End Sub

        ''' <summary>
        ''' Restituisce una DataRow assoccia al RowObject
        ''' </summary>
        ''' <param name="rowObject">Oggetto associato all'elemento</param>
        Public Function ObjectToDataRow(ByVal rowObject As Object) As DataRow

            ' Valore di ritorno
            Dim drwReturnedValue As DataRow = Nothing

            ' Only DataRowView items map to a row; any other row object type gives Nothing rather
            ' than an error.
            Try
                ' Prende l'elemento corrente
                If rowObject IsNot Nothing Then

                    ' Verifica se esiste un DataRowView
                    If TypeOf rowObject Is DataRowView Then

                        ' Utilizza il Row Object
                        drwReturnedValue = CType(rowObject, DataRowView).Row

                    End If
                End If
            Catch ex As Exception

                drwReturnedValue = Nothing

            End Try


            Return drwReturnedValue

        End Function
        Public Function ObjectToDataRow(ByVal rowObject As System.Windows.Forms.ListViewItem) As DataRow

            ' Valore di ritorno
            Dim drwReturnedValue As DataRow = Nothing

            Try
                ' Prende l'elemento corrente
                If rowObject IsNot Nothing Then

                    ' Verifica se esiste un DataRowView
                    If TypeOf rowObject Is OLVListItem Then
                        ' Only OLVListItem carries a row object; any other ListViewItem gives
                        ' Nothing.
                        drwReturnedValue = ObjectToDataRow(CType(rowObject, OLVListItem).RowObject)
                    End If
                End If
            Catch ex As Exception

                ' Rilascia Nothing
                drwReturnedValue = Nothing

            End Try


            Return drwReturnedValue

        End Function

#End Region

#Region "Protected Properties"

        Protected ReadOnly Property SysImageListHelper As Jallavik.Framework.UI.Icons.System.clSysImageListHelper
            Get
                ' Created on first use with this list as owner, so type 7 columns create it only
                ' when their icons are first requested.
                If cSysImageListHelper Is Nothing Then
                    cSysImageListHelper = New Jallavik.Framework.UI.Icons.System.clSysImageListHelper(Me)
                End If

                Return Me.cSysImageListHelper

            End Get
        End Property

#End Region

#Region "Events"

#Region "GUID"

        Public Overridable Sub proBindingCompleteGUID(ByVal sender As Object, ByVal e As System.Windows.Forms.BindingCompleteEventArgs)
            ' Previene un doppio inserimento dopo una modifica
            If e.BindingCompleteState = BindingCompleteState.Exception Then
                ' Only bindings that finished with an exception clear the selection.
                MyBase.SelectedIndex = -1
            End If
        End Sub
        ''' <summary>
        ''' Format handler for a binding: it turns a key into its BindingSource position. Nothing
        ''' becomes -1, and a key that is not found also gives -1 from Find.
        ''' </summary>
        Public Overridable Sub proFormatGUID(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
            Try
                ' Gestione del campo GUID
                ' Esamina il tipo dell'evento
                ' Se e' vuoto, inserisce l'ID dell'elemento selezionato
                ' Se esite, ottente il GUID associato all'elemento ID
                If Not e.Value Is Nothing Then

                    ' Cerca la prima riga che corrisponde al GUID
                    e.Value = _
                        BindingSourceInstance.Find(PrimaryKeyName, e.Value)

                Else

                    ' Non esiste un record corrispondente
                    e.Value = -1

                End If
            Catch ex As Exception
            End Try
        End Sub
        ''' <summary>
        ''' Parse handler paired with proFormatGUID: it turns a position back into the row's Guid
        ''' key. A negative position writes DBNull. Values that are not Integer pass through
        ''' unchanged, and errors are swallowed.
        ''' </summary>
        Public Overridable Sub proParseGUID(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
            Try
                ' Gestione del campo GUID
                ' Esamina il tipo dell'evento
                ' Se e' vuoto, inserisce l'ID dell'elemento selezionato
                ' Se esite, ottente il GUID associato all'elemento ID
                If TypeOf e.Value Is Integer Then

                    ' Prende l'indice dell'elemento selezionato
                    Dim nID As Integer = CInt(e.Value)

                    ' Controlla se una selezione e' avvenuta
                    If nID >= 0 Then

                        ' Recupera il DataRowView
                        Dim drwSelected As DataRowView = CType(BindingSourceInstance.Item(nID), DataRowView)

                        ' Imposta il valore
                        e.Value = CType(drwSelected.Item(PrimaryKeyName), Guid)


                    Else

                        ' Non esiste un record corrispondente
                        e.Value = System.DBNull.Value

                    End If

                End If
            Catch ex As Exception
            End Try
        End Sub

#End Region

#End Region

#Region "New"

        Public Sub New()
            MyBase.New()

            ' Comportamento delle righe
            MyBase.FullRowSelect = True
            MyBase.GridLines = True
            MyBase.HideSelection = False
            MyBase.MultiSelect = False

            MyBase.TintSortColumn = True
            MyBase.UseCustomSelectionColors = True
            MyBase.SelectedColumnTint = System.Drawing.SystemColors.ControlLight

            ' Imposta i colori della lista in caso di Themed Environment
            If Not BaseApp.DesignMode Then

                ' Imposta il colore di selezione su background e foreground
                ' cosi' da rilevare l'elemento corrente meglio
                If App.BaseApp.Current.ThemeMan IsNot Nothing Then
                    MyBase.HighlightBackgroundColor = BaseApp.Current.ThemeMan.ApplicationColor(ApplicationUIElement.Selected)
                End If
                MyBase.HighlightForegroundColor = System.Drawing.SystemColors.ControlText

                ' Menu localizzato
                If String.IsNullOrEmpty(BaseApp.Localisation) _
                OrElse BaseApp.Localisation.ToLowerInvariant = "it" Then

                    MyBase.MenuLabelColumns = "Colonne"
                    MyBase.MenuLabelGroupBy = "Raggruppa per '{0}'"
                    MyBase.MenuLabelLockGroupingOn = "Blocca il raggruppamento per '{0}'"
                    MyBase.MenuLabelSelectColumns = "Seleziona colonne..."
                    MyBase.MenuLabelSortAscending = "Ordine crescente per '{0}'"
                    MyBase.MenuLabelSortDescending = "Ordine decrescente per '{0}'"
                    MyBase.MenuLabelTurnOffGroups = "Disattiva i gruppi"
                    MyBase.MenuLabelUnlockGroupingOn = "Sblocca il raggruppamento per '{0}'"
                    MyBase.MenuLabelUnsort = "Nessun ordinamento"

                    ' Label di gestione del filtro
                    FilterMenuBuilder.APPLY_LABEL = "Applica filtro"
                    FilterMenuBuilder.CLEAR_ALL_FILTERS_LABEL = "Rimuovi tutti i filtri"
                    FilterMenuBuilder.FILTERING_LABEL = "Filtro"
                    FilterMenuBuilder.SELECT_ALL_LABEL = "Seleziona tutto"

                End If

            End If

            ' Imposta le funzionalita' del ObjectListView
            ShowCommandMenuOnRightClick = True
            ' Right-click shows the command menu with column selection as a submenu, and filtering
            ' is turned on for all columns that allow it.
            SelectColumnsOnRightClickBehaviour = ObjectListView.ColumnSelectBehaviour.Submenu
            UseFiltering = True

        End Sub

#End Region


    End Class

End Namespace
