' Lets the user set up a data migration between a source and a destination database, where each
' side is either the application's current connection or a local SQLite file picked through a file
' dialog. Setting either connection property updates the text boxes and calls proEnableButtons,
' which enables buttons and options and sets the captions from EntityMigrator.GetMigrationType.
' proEnableButtons does nothing until Load sets isLoaded, so setters called during construction
' leave control states alone. The preview grid is filled by SyncPreview. Its check-state events
' keep CurrentSelection, a map from each row's "GUID" column to its "Item" value. Context-menu
' commands reach callers through the ExecuteUICommand event, which is stored in the component's
' Events list.
Imports System.ComponentModel
Imports System.IO
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.Data.LINQ
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.UI.List.Events

Namespace Data.Entities
    ''' <summary>
    ''' Finestra di Winzoom: MigratorUI
    ''' </summary>
    Partial Public Class frmEntityMigratorConfiguration

        Implements Jallavik.Framework.UI.Menu.ISupportContextMenuClick
        Implements Jallavik.Framework.App.IAppWinStyle
        ''' <summary>
        ''' cliccato un comando del context Menu
        ''' </summary>
        ''' <param name="sender">Sender dell'evento</param>
        Public Custom Event ExecuteUICommand As Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventHandler(Of Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs) Implements Jallavik.Framework.UI.Menu.ISupportContextMenuClick.ExecuteUICommand
            AddHandler(ByVal value As Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventHandler(Of Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs))
                ' The current delegate is read from the Events list under the key
                ' "ExecuteUICommand". The first subscriber is added through Events.AddHandler, and
                ' each later one is combined into a multicast delegate that is stored back under
                ' the same key.
                Dim handler As Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventHandler(Of Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventHandler(Of Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.AddHandler("ExecuteUICommand", value)
                    Return
                End If
                Me.Events("ExecuteUICommand") = CType([Delegate].Combine(handler, value), Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventHandler(Of Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs))
            End AddHandler
            RemoveHandler(ByVal value As Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventHandler(Of Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs))
                ' When a delegate is stored, Delegate.Remove returns the remaining chain, or
                ' Nothing once the last handler is gone. Storing that Nothing makes
                ' OnExecuteUICommand treat the event as having no subscribers.
                Dim handler As Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventHandler(Of Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventHandler(Of Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler("ExecuteUICommand", value)
                    Return
                End If
                Me.Events("ExecuteUICommand") = CType([Delegate].Remove(handler, value), Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventHandler(Of Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs))
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs)
                ' All handlers in the chain receive the same args instance, so a Cancel set by one
                ' handler is still visible to the handlers after it and to the caller.
                Dim handler As Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventHandler(Of Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventHandler(Of Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs))
                If handler IsNot Nothing Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Returns False when nobody subscribed, so a command with no handler counts as not
        ''' accepted. Otherwise it returns the inverse of the final Cancel flag; for example, one
        ''' handler that sets Cancel = True gives False.
        ''' </summary>
        Protected Function OnExecuteUICommand(ByVal sender As Object, ByVal sName As String, ByVal objValue As Object) As Boolean Implements Jallavik.Framework.UI.Menu.ISupportContextMenuClick.OnExecuteUICommand
            Dim accept As Boolean = False
            If Me.Events("ExecuteUICommand") IsNot Nothing Then
                Dim args As New Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs(sName, objValue)
                RaiseEvent ExecuteUICommand(Me, args)
                accept = Not args.Cancel
            End If
            Return accept
        End Function
        ''' <summary>
        ''' definisce le barre personalizzate per la form
        ''' </summary>
        ''' <value>Nome Logico della barra da caricare</value>
        ''' <remarks>Non funzionante per le toolbar in Ribbon. Per le Ribbon utilizzare l'attributo RibbonElement sulle definizioni dei comandi per specificare a quale gruppo applicare</remarks>
        Public Overridable ReadOnly Property BarLayout() As String
            Get
                ' This is the layout key that InitializeCommands passes to
                ' clContextMenuManager.CreateItems. An override that returns an empty string skips
                ' building the toolbar items entirely.
                Return "MIGRATOR.BAR"
            End Get
        End Property
        ''' <summary>
        ''' Builds the barSelection items from BarLayout, with this form as the command target. The
        ''' image scaling size is set from the theme's preferred context-menu image size before the
        ''' items are added. Exceptions are only logged, so a failing layout leaves the bar empty
        ''' while the form still opens.
        ''' </summary>
        Private Sub InitializeCommands()
            If Not String.IsNullOrEmpty(BarLayout) Then
                Try
                    Dim itms() As ToolStripItem
                    itms = If(String.IsNullOrEmpty(BarLayout), Nothing, Jallavik.Framework.UI.Menu.clContextMenuManager.CreateItems(BarLayout, Nothing, Me))
                    If itms IsNot Nothing AndAlso itms.Length > 0 Then
                        barSelection.ImageScalingSize = Jallavik.Framework.UI.Menu.clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(ApplicationUIElement.ContextMenu))
                        barSelection.Items.AddRange(itms)
                    End If
                Catch ex As System.Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Set only by the Load handler. Before that, proEnableButtons returns at once, and Load
        ''' then calls it once so the controls match whatever was set beforehand.
        ''' </summary>
        Private isLoaded As Boolean = False

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
        Public Overridable Property SourceConnection() As clConnectionManager
            Get
                Return cnnSourceConnection
            End Get
            Set(ByVal value As clConnectionManager)
                ' Stores the connection and shows its connection string. The grid's empty-list
                ' message switches between asking for an element type (when a source exists) and
                ' asking for a source database (when it is Nothing).
                cnnSourceConnection = value
                If cnnSourceConnection IsNot Nothing Then
                    txtSource.Text = cnnSourceConnection.MyConnection.ConnectionString
                    grdSelection.EmptyListMsg = BaseApp.GetString("Seleziona una tipologia di elemento")
                Else
                    txtSource.Text = BaseApp.GetString("Seleziona il database da cui trasferire i dati")
                    grdSelection.EmptyListMsg = txtSource.Text
                End If
                proEnableButtons()
            End Set
        End Property
        ''' <summary>
        ''' Backing field, which proEnableButtons passes straight to
        ''' EntityMigrator.GetMigrationType.
        ''' </summary>
        Private cnnSourceConnection As clConnectionManager = Nothing

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
        Public Overridable Property SourceFileName() As String
            Get
                ' Assigned only by proGetSourceConnectionFromWindow, once a local file has been
                ' chosen.
                Return sSourceFileName
            End Get
            Protected Set(ByVal value As String)
                sSourceFileName = value
            End Set
        End Property
        Private sSourceFileName As String = String.Empty

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
        Public Overridable Property DestinationConnection() As clConnectionManager
            Get
                Return cnnDestinationConnection
            End Get
            Set(ByVal value As clConnectionManager)
                ' Mirrors the source setter, but leaves the grid message alone because the preview
                ' depends only on the source.
                cnnDestinationConnection = value
                If cnnDestinationConnection IsNot Nothing Then
                    txtDestination.Text = cnnDestinationConnection.MyConnection.ConnectionString
                Else
                    txtDestination.Text = BaseApp.GetString("Seleziona il database in cui inserire i dati")
                End If
                proEnableButtons()
            End Set
        End Property
        Private cnnDestinationConnection As clConnectionManager = Nothing

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
        Public Overridable Property DestinationFileName() As String
            Get
                ' Set by the save dialog path and reset to empty by buDestinationDB_Click when the
                ' application connection is chosen.
                Return sDestinationFileName
            End Get
            Protected Set(ByVal value As String)
                sDestinationFileName = value
            End Set
        End Property
        Private sDestinationFileName As String = String.Empty

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
        Public Overridable Property MigrateAllContext() As Boolean
            Get
                ' Backed by the radio pair opiSelectAll/opiSelectSome. Setting False checks
                ' opiSelectSome and relies on the radio group to uncheck the other. The value
                ' decides whether the selection grid and its toolbar are enabled.
                Return opiSelectAll.Checked
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    opiSelectAll.Checked = True
                Else
                    opiSelectSome.Checked = True
                End If
                proEnableButtons()
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
        Public Overridable Property OverwriteExistingDestinationFile() As Boolean
            Get
                ' Backed by the Overwrite/Merge radio pair. When the destination is a file, this
                ' value decides whether the item-level options can be used.
                Return opiDestinationOverwriteFileOverwrite.Checked
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    opiDestinationOverwriteFileOverwrite.Checked = True
                Else
                    opiDestinationOverwriteFileMerge.Checked = True
                End If
                proEnableButtons()
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
        Public Overridable Property OverwriteExistingDestinationEntities() As Boolean
            Get
                ' Chooses item-level overwrite or skip. It does not call proEnableButtons because
                ' no other control's state depends on it.
                Return opiDestinationOverwriteItemOverwrite.Checked
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    opiDestinationOverwriteItemOverwrite.Checked = True
                Else
                    opiDestinationOverwriteItemSkip.Checked = True
                End If
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
        Public Overridable Property CurrentTable As DataTable
            Get
                ' Holds the DataTable that SyncPreview built from the last query, or Nothing after
                ' ResetPreview.
                Return tableCurrentTable
            End Get
            Protected Set(value As DataTable)
                tableCurrentTable = value
            End Set
        End Property
        Private tableCurrentTable As DataTable = Nothing

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
        Public Overridable Property CurrentSelection As Dictionary(Of Guid, Object)
            Get
                ' Holds the rows checked by the user, keyed by their GUID. Nothing means nothing
                ' is selected yet. The dictionary is created on the first check and dropped by
                ' ResetPreview.
                Return dicCurrentSelection
            End Get
            Set(value As Dictionary(Of Guid, Object))
                dicCurrentSelection = value
            End Set
        End Property
        Private dicCurrentSelection As Dictionary(Of Guid, Object) = Nothing

        ''' <summary>
        ''' Copies the query into CurrentTable and binds it to the grid. The grid layout is cleaned
        ''' and reloaded only when the layout name differs from the loaded one, and the data source
        ''' is detached first in both branches. If LoadLayout fails, the grid stays unbound while
        ''' CurrentTable still holds the copy. The method returns False only on an exception, which
        ''' is queued with EventMan.Generate but not displayed.
        ''' </summary>
        Public Overridable Function SyncPreview(ByVal query As System.Collections.IEnumerable, ByVal sTableLayout As String) As Boolean
            Dim ok As Boolean = True
            Try
                Dim LayoutLoaded As Boolean = True
                If query IsNot Nothing Then
                    ' Each query element becomes a row. The check-state handlers recognize a row
                    ' only when this table has "GUID" and "Item" columns.
                    CurrentTable = DataSetLinqOperators.CopyToDataTable(Of Object)(query)
                Else
                    CurrentTable = Nothing
                End If
                ' Example: two calls with the same layout name only rebind the data, while a new
                ' name triggers CleanLayout and LoadLayout.
                If grdSelection.TableLayout <> sTableLayout Then
                    grdSelection.SetDataSource(Nothing)
                    grdSelection.CleanLayout()
                    LayoutLoaded = grdSelection.LoadLayout(sTableLayout, True)
                Else
                    grdSelection.SetDataSource(Nothing)
                End If
                If LayoutLoaded Then
                    grdSelection.SetDataSource(CurrentTable)
                End If
            Catch ex As System.Exception
                ok = False
                BaseApp.Current.EventMan.Generate(ex)
            End Try
            Return ok
        End Function
        ''' <summary>
        ''' Clearing TableLayout makes the next SyncPreview reload its layout. The selection is
        ''' dropped because the checked GUIDs belong to the previous source.
        ''' </summary>
        Public Overridable Sub ResetPreview()
            CurrentTable = Nothing
            grdSelection.SetDataSource(Nothing)
            grdSelection.TableLayout = String.Empty
            Me.CurrentSelection = Nothing
        End Sub
        ''' <summary>
        ''' cnn is the application's current connection, and comparisons use reference identity.
        ''' Example: if the destination is the application database, the file options are locked on
        ''' Merge and the item options stay enabled. If the destination is a file, the item options
        ''' are enabled only while Merge is chosen.
        ''' </summary>
        Protected Overridable Sub proEnableButtons()
            If isLoaded Then
                Dim cnn As clConnectionManager = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)
                Dim eMT As EntityMigrator.enMigrationType = EntityMigrator.GetMigrationType(cnnSourceConnection, cnnDestinationConnection)
                Dim text As String = String.Empty
                Dim desc As String = String.Empty
                ' Ok becomes available once both sides are set, whatever they are.
                buOk.Enabled = SourceConnection IsNot Nothing AndAlso DestinationConnection IsNot Nothing
                ' If either side already uses the application connection, both "use application
                ' DB" buttons are disabled. For example, with the application database as source,
                ' the destination can only come from a file.
                If (SourceConnection Is cnn Or DestinationConnection Is cnn) Then
                    buSourceDB.Enabled = False
                    buDestinationDB.Enabled = False
                Else
                    buSourceDB.Enabled = True
                    buDestinationDB.Enabled = True
                End If
                If DestinationConnection Is cnn Then
                    opiDestinationOverwriteFileOverwrite.Enabled = False
                    opiDestinationOverwriteFileMerge.Enabled = False
                    ' Replacing the file of the live application database is not offered, so Merge
                    ' is forced.
                    opiDestinationOverwriteFileMerge.Checked = True
                    opiDestinationOverwriteItemOverwrite.Enabled = True
                    opiDestinationOverwriteItemSkip.Enabled = True
                Else
                    opiDestinationOverwriteFileOverwrite.Enabled = True
                    opiDestinationOverwriteFileMerge.Enabled = True
                    ' Overwriting the whole file makes the per-item overwrite or skip choice
                    ' irrelevant, so those options are disabled.
                    opiDestinationOverwriteItemOverwrite.Enabled = Not Me.OverwriteExistingDestinationFile
                    opiDestinationOverwriteItemSkip.Enabled = Not Me.OverwriteExistingDestinationFile
                End If
                ' When everything is migrated, the per-item selection grid and its toolbar are
                ' disabled.
                barSelection.Enabled = Not MigrateAllContext
                grdSelection.Enabled = Not MigrateAllContext
                ' Export gets the export caption and Import gets the import caption. Any other
                ' migration type gets the generic transfer caption.
                If eMT = EntityMigrator.enMigrationType.Export Then
                    text = BaseApp.GetString("Opzioni esportazione dati")
                    desc = BaseApp.GetString("Configura le opzioni per l'esportazione dei dati")
                ElseIf eMT = EntityMigrator.enMigrationType.Import Then
                    text = BaseApp.GetString("Opzioni importazione dati")
                    desc = BaseApp.GetString("Configura le opzioni per l'importazione dei dati")
                Else
                    text = BaseApp.GetString("Opzioni trasferimento dati")
                    desc = BaseApp.GetString("Configura le opzioni per il trasferimento dei dati")
                End If
                ' This replaces the whole form title, including the window-title suffix added in
                ' proInitControls.
                Me.Text = text
                panTitolo.CaptionText = desc
            End If
        End Sub
        ''' <summary>
        ''' The chosen file's connection comes from ConnectionMan keyed by the file name and is set
        ''' up as SQLite version 3 with binaryguid False. It becomes SourceConnection only if
        ''' proRunUpdates succeeds; otherwise the queued events are shown and the old source stays.
        ''' The preview is reset whenever a local file is chosen, even when the updates fail.
        ''' </summary>
        Protected Overridable Sub proGetSourceConnectionFromWindow()
            Try
                diaOpen.Title = BaseApp.GetString("Seleziona il database da cui trasferire i dati")
                diaOpen.Filter = BaseApp.Current.GetDialogFilter("SQLITE")
                If diaOpen.ShowDialog = DialogResult.OK Then
                    ' Network paths are refused. Event 2710 is generated with the file name, and
                    ' Display runs only when Generate returns True.
                    If Not BaseApp.IsNetworkPath(diaOpen.FileName) Then
                        SourceFileName = diaOpen.FileName
                        Dim newCnn As clConnectionManager = BaseApp.Current.ConnectionMan(SourceFileName)
                        newCnn.DatabaseType = enDBMSTypes.Sqlite
                        newCnn.MyConnection.Add("Data Source", SourceFileName)
                        newCnn.MyConnection.Add("Version", 3)
                        newCnn.MyConnection.Add("binaryguid", False)
                        If proRunUpdates(newCnn) Then
                            SourceConnection = newCnn
                        Else
                            BaseApp.Current.EventMan.Display()
                        End If
                        ResetPreview()
                    Else
                        If BaseApp.Current.EventMan.Generate(2710, New String() {diaOpen.FileName}) Then
                            BaseApp.Current.EventMan.Display()
                        End If
                    End If
                End If
            Catch ex As System.Exception
                BaseApp.Current.EventMan.Generate(ex)
                BaseApp.Current.EventMan.Display()
            End Try
        End Sub
        Protected Overridable Sub proGetDestinationConnectionFromWindow()
            Try
                diaSave.Title = BaseApp.GetString("Seleziona il database in cui inserire i dati")
                diaSave.Filter = BaseApp.Current.GetDialogFilter("SQLITE")
                ' The suggested file name is built from the first three characters of
                ' ProductInternalCode; an exception here is caught below and displayed.
                diaSave.FileName = TempFiles.GetDefaultFileName(BaseApp.Current.ProductInternalCode.Substring(0, 3), "sqlite")
                ' The built-in overwrite prompt is turned off because an existing file is handled
                ' through event 2605 below.
                diaSave.OverwritePrompt = False
                If diaSave.ShowDialog = DialogResult.OK Then
                    If Not BaseApp.IsNetworkPath(diaSave.FileName) Then
                        DestinationFileName = diaSave.FileName
                        Dim newCnn As clConnectionManager = BaseApp.Current.ConnectionMan(DestinationFileName)
                        newCnn.DatabaseType = enDBMSTypes.Sqlite
                        newCnn.MyConnection.Add("Data Source", DestinationFileName)
                        newCnn.MyConnection.Add("Version", 3)
                        newCnn.MyConnection.Add("binaryguid", False)
                        ' For an existing file, a Yes answer selects whole-file overwrite and
                        ' skips the updates. Any other answer selects merge and accepts the file
                        ' only after proRunUpdates succeeds.
                        If File.Exists(DestinationFileName) Then
                            If BaseApp.Current.EventMan.Generate(2605, New String() {DestinationFileName}) Then
                                Dim mResult As Jallavik.Framework.Core.Log.enMsgBoxResult = BaseApp.Current.EventMan.Display
                                If mResult = Jallavik.Framework.Core.Log.enMsgBoxResult.Yes Then
                                    OverwriteExistingDestinationFile = True
                                    DestinationConnection = newCnn
                                Else
                                    OverwriteExistingDestinationFile = False
                                    If proRunUpdates(newCnn) Then
                                        DestinationConnection = newCnn
                                    Else
                                        BaseApp.Current.EventMan.Display()
                                    End If
                                End If
                            Else
                                ' When Generate returns False, no question is asked. The existing
                                ' file is accepted without running updates and with the overwrite
                                ' option unchanged.
                                DestinationConnection = newCnn
                            End If
                        Else
                            ' A new file is accepted directly, with no update step run here.
                            DestinationConnection = newCnn
                        End If
                    Else
                        ' The same network-path refusal as for the source, using event 2610.
                        If BaseApp.Current.EventMan.Generate(2610, New String() {diaSave.FileName}) Then
                            BaseApp.Current.EventMan.Display()
                        End If
                    End If
                End If
            Catch ex As System.Exception
                BaseApp.Current.EventMan.Generate(ex)
                BaseApp.Current.EventMan.Display()
            End Try
        End Sub
        ''' <summary>
        ''' Turns any exception from RunUpdates into False and queues an error event with a message,
        ''' leaving it to the caller to decide whether to display it.
        ''' </summary>
        Protected Overridable Function proRunUpdates(ByRef cnnConnection As clConnectionManager) As Boolean
            Dim ok As Boolean = True
            Try
                ok = BaseApp.Current.RunUpdates(cnnConnection)
            Catch ex As System.Exception
                ok = False
                BaseApp.Current.EventMan.Generate(BaseApp.GetString("Errore fatale in fase di aggiornamento del database"), ex)
            End Try
            Return ok
        End Function

        ''' <summary>
        ''' Enables proEnableButtons and applies every property value set before the form was shown.
        ''' </summary>
        Private Sub frmEntityMigratorConfiguration_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            isLoaded = True
            proEnableButtons()
        End Sub

        ''' <summary>
        ''' Derives each row's check box from CurrentSelection. A row counts only if it is a
        ''' DataRowView with "GUID" and "Item" columns and a non-null Item. Recognized rows are
        ''' Checked when their GUID is a key, and everything else is forced to Unchecked, including
        ''' every row when the selection is Nothing or empty. A recognized row that is absent from
        ''' the selection keeps the CheckValue it arrived with.
        ''' </summary>
        Private Sub grdSelection_CheckStateGetting(ByVal sender As Object, e As DataListViewCheckStateCancelEventArgs) Handles grdSelection.CheckStateGetting
            Dim keyItem As Guid = Guid.Empty
            Dim value As Object = Nothing
            If CurrentSelection IsNot Nothing AndAlso CurrentSelection.Count > 0 Then
                If e.RowObject IsNot Nothing AndAlso TypeOf e.RowObject Is DataRowView Then
                    Dim row As DataRow = DirectCast(e.RowObject, DataRowView).Row
                    If row.Table.Columns.Contains("Item") AndAlso row.Table.Columns.Contains("GUID") AndAlso Not row.IsNull("Item") Then
                        ' The Object is converted implicitly to Guid, so the column must hold Guid
                        ' values.
                        keyItem = row("GUID")
                        value = row("Item")
                    End If
                End If
                If value IsNot Nothing AndAlso CurrentSelection.ContainsKey(keyItem) Then
                    e.CheckValue = CheckState.Checked
                End If
            End If
            If value Is Nothing Then
                e.CheckValue = CheckState.Unchecked
            End If
        End Sub
        ''' <summary>
        ''' Records the user's change in CurrentSelection. Checked adds the GUID (creating the
        ''' dictionary on the first check) and ignores duplicates. Any other state, including
        ''' Indeterminate, removes it. Rows without an Item value are ignored.
        ''' </summary>
        Private Sub grdSelection_CheckStatePutting(ByVal sender As Object, e As DataListViewCheckStateCancelEventArgs) Handles grdSelection.CheckStatePutting
            Dim keyItem As Guid = Guid.Empty
            Dim value As Object = Nothing
            If e.RowObject IsNot Nothing AndAlso TypeOf e.RowObject Is DataRowView Then
                Dim row As DataRow = DirectCast(e.RowObject, DataRowView).Row
                If row.Table.Columns.Contains("Item") AndAlso row.Table.Columns.Contains("GUID") AndAlso Not row.IsNull("Item") Then
                    keyItem = row("GUID")
                    value = row("Item")
                End If
            End If
            If value IsNot Nothing Then
                Select Case e.CheckValue
                    Case CheckState.Checked
                        If CurrentSelection Is Nothing Then
                            CurrentSelection = New Dictionary(Of Guid, Object) From {{keyItem, value}}
                        ElseIf Not CurrentSelection.ContainsKey(keyItem) Then
                            CurrentSelection.Add(keyItem, value)
                        End If
                    Case Else
                        If CurrentSelection IsNot Nothing AndAlso CurrentSelection.ContainsKey(keyItem) Then
                            CurrentSelection.Remove(keyItem)
                        End If
                End Select
            End If
        End Sub

        ''' <summary>
        ''' The preview is reset only when the source actually changes, so clicking again keeps the
        ''' current preview and selection.
        ''' </summary>
        Private Sub buSourceDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buSourceDB.Click
            Dim cnn As clConnectionManager = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)
            If cnn IsNot SourceConnection Then
                SourceConnection = cnn
                ResetPreview()
            End If
        End Sub

        Private Sub buSourceBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buSourceBrowse.Click
            proGetSourceConnectionFromWindow()
        End Sub

        ''' <summary>
        ''' The destination is always reassigned and the file name cleared. The preview is not reset
        ''' because it depends only on the source.
        ''' </summary>
        Private Sub buDestinationDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buDestinationDB.Click
            DestinationConnection = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)
            DestinationFileName = String.Empty
        End Sub
        Private Sub buDestinationBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buDestinationBrowse.Click
            proGetDestinationConnectionFromWindow()
        End Sub

        ''' <summary>
        ''' One handler on the pair is enough, since toggling a radio button changes both buttons'
        ''' Checked values.
        ''' </summary>
        Private Sub opiSelectAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opiSelectAll.CheckedChanged
            proEnableButtons()
        End Sub

        ''' <summary>
        ''' Refreshes enabling after the destination file option changes.
        ''' </summary>
        Private Sub cheDestinationFileOverwrite_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            proEnableButtons()
        End Sub

        Public Sub New()

            ' Chiamata richiesta da Progettazione Windows Form.
            InitializeComponent()
            ' Must run after InitializeComponent because it configures controls created there.
            proInitControls()
            ' Aggiungere qualsiasi altra istruzione di inizializzazione dopo InitializeComponent().

        End Sub

        ''' <summary>
        ''' Skipped in design mode. Layout is suspended while the controls are set up, and Finally
        ''' resumes it even after Exit Sub or an exception. Exceptions are only logged.
        ''' </summary>
        Protected Overridable Sub proInitControls()
            MyBase.SuspendLayout()
            Try
                If Not BaseApp.DesignMode Then
                    'size standard panel titolo
                    panTitolo.Size = New Size(panTitolo.Width, 48)
                    panTitolo.CaptionHeight = 46
                    panTitolo.CaptionFont = New Font(panTitolo.Font.FontFamily, 20.0F, panTitolo.Font.Style)
                    panTitolo.BorderStyle = BorderStyles.None
                    panTitolo.CaptionText = BaseApp.GetString("Configura le opzioni per il trasferimento dei dati")
                    'cfg standard Griglia
                    grdSelection.ColumnCheckVisible = True
                    grdSelection.ColumnRadioVisible = False
                    grdSelection.ColumnIconVisible = True
                    grdSelection.SmallImageList = absIconManager.Current.Library(enIconSize.Size16x16)
                    grdSelection.LargeImageList = absIconManager.Current.Library(enIconSize.Size32x32)
                    grdSelection.EmptyListMsg = BaseApp.GetString("Seleziona il database da cui trasferire i dati")
                    Me.Text = BaseApp.GetString("Opzioni trasferimento dati")
                    BaseApp.FixDefaultFont(Me.Controls)
                    ' The application window title is appended after the default fonts are fixed.
                    Me.Text = Me.Text & " - " & BaseApp.Current.WindowsTitle

                    If Not BaseApp.Current.ThemeMan Is Nothing Then
                        Me.Icon = BaseApp.Current.ThemeMan.ApplicationIcon(ApplicationUIElement.Default)
                        BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
                    End If

                    ' The help page is looked up under "HelpPage." plus the form name. The help
                    ' provider is wired and the help button shown only when such an entry exists.
                    Dim sHelp As Object = BaseApp.Current.GlobalObject("HelpPage." & Me.Name)
                    If sHelp IsNot Nothing Then
                        hlpProv.HelpNamespace = BaseApp.HelpFile
                        hlpProv.SetHelpKeyword(Me, sHelp.ToString)
                        hlpProv.SetHelpNavigator(Me, HelpNavigator.Topic)
                        hlpProv.SetShowHelp(Me, True)
                        buHelp.Visible = True
                    Else
                        buHelp.Visible = False
                    End If
                    ' Runs after the theme is applied and uses the theme's preferred image size
                    ' for the bar items.
                    InitializeCommands()
                End If
                Exit Sub
            Catch ex As System.Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                MyBase.ResumeLayout(False)
                Me.PerformLayout()
            End Try
        End Sub

        ''' <summary>
        ''' Tells IAppWinStyle which controls form the title area; here it is panTitolo alone.
        ''' </summary>
        Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements Jallavik.Framework.App.IAppWinStyle.TitleControls
            Get
                Return New System.Windows.Forms.Control() {panTitolo}
            End Get
        End Property


    End Class
End Namespace
