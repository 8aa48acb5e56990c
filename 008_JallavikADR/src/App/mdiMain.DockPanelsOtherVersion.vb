Option Strict On
Imports System.ComponentModel
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data.Sql
Imports Jallavik.ADR.Core

Namespace App
Partial Public Class mdiMain
    Inherits Form
    Implements AutoUpdater.Core.IAutoUpdaterBaseListener
    Implements Nduja.Core.Interfaces.IAsyncNdujaCheckSupport

    Implements ISupportContextMenuClickAndOpening

    Implements IGlobalLoggerExtendedListener

#Region " Logging facility "

    ''' <summary>
    ''' Livello minimo di messaggi da registrare
    ''' </summary>
    Public ReadOnly Property MinimalSeverity As enGlobalLoggerSeverity Implements IGlobalLoggerExtendedListener.MinimalSeverity
        Get
            Return enGlobalLoggerSeverity.Info
        End Get
    End Property

    Public ReadOnly Property TargetArea As String Implements IGlobalLoggerExtendedListener.TargetArea
        Get
            ' Enum values interpolate as their member names. Renaming ArchiviMain or WinMain
            ' changes these semicolon-separated area strings.
            Return $"Indicate;Indicate.{enMenuIndex.ArchiviMain};Indicate.{enMenuIndex.WinMain}"
        End Get
    End Property

#Region " Initializer "

    ''' <summary>
    ''' Inizializzazione del logger per lo stream Indicate
    ''' </summary>
    Public Sub InitializeIndicate() Implements IGlobalLoggerExtendedListener.InitializeIndicate
        ' Definisco il LogClearedHandler
        Me.LogClearedDelegate = Sub(sender As Object, e As EventArgs(Of String))
                                    ' When the notice arrives off the UI thread, the same delegate
                                    ' is re-dispatched with the original arguments and this call
                                    ' returns. The label is changed only in the re-dispatched
                                    ' call.
                                    If clThreadSafeCalls.InvokeRequired Then
                                        clThreadSafeCalls.Invoke(Me.LogClearedDelegate, New Object() {sender, e})
                                        Exit Sub
                                    End If
                                    ' Any exception while clearing the label is dropped, so the
                                    ' clear notification never passes an error back to the logger.
                                    Try
                                        Me.labInfo.Text = String.Empty
                                        Me.labInfo.Image = Nothing
                                    Catch ex As Exception
                                    End Try
                                End Sub
        ' Definisco il LogEventTriggeredHandler
        Me.LogEventTriggeredDelegate = AddressOf Me.mdiMain_LogEventTriggered
        ' Sottoscrivo l'evento ...
        BaseApp.Current.GlobalLogger.Subscribe(Me)
    End Sub

#End Region

#Region " Log & Monitor "

    ''' <summary>
    ''' Evento previsto per intercettare l'avvenuta cancellazione del log
    ''' </summary>
    Public Property LogClearedDelegate As EventHandler(Of EventArgs(Of String)) Implements IGlobalLoggerListener.LogClearedDelegate
        Get
            Return Me.deleLogClearedDelegate
        End Get
        Protected Set(value As EventHandler(Of EventArgs(Of String)))
            Me.deleLogClearedDelegate = value
        End Set
    End Property

    ''' <summary>
    ''' Evento previsto per intercettare l'avvenuta registrazione di un messaggio sul Log
    ''' </summary>
    Public Property LogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) Implements IGlobalLoggerExtendedListener.LogEventTriggeredDelegate
        Get
            Return Me.deleLogEventTriggeredDelegate
        End Get
        Protected Set(value As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs))
            Me.deleLogEventTriggeredDelegate = value
        End Set
    End Property

#End Region

#End Region

#Region " UI related features "

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property PanelAnagrafica As frmPanelArchivio
        Get
            ' The panel is created on first read and its ExecuteUICommand handler is attached
            ' once. After the setter stores Nothing, the next read creates a new panel.
            If Me.frmPanelAnagrafica Is Nothing Then
                Me.frmPanelAnagrafica = New frmPanelArchivio(frmPanelArchivio.enArchiveType.Anagrafica)
                AddHandler Me.frmPanelAnagrafica.ExecuteUICommand, AddressOf Me.mdiMain_ExecuteUICommand
            End If
            Return Me.frmPanelAnagrafica
        End Get
        Protected Set(value As frmPanelArchivio)
            Me.frmPanelAnagrafica = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property PanelEventi As frmPanelArchivio
        Get
            If Me.frmPanelEventi Is Nothing Then
                Me.frmPanelEventi = New frmPanelArchivio(frmPanelArchivio.enArchiveType.Eventi)
                AddHandler Me.frmPanelEventi.ExecuteUICommand, AddressOf Me.mdiMain_ExecuteUICommand
            End If
            Return Me.frmPanelEventi
        End Get
        Protected Set(value As frmPanelArchivio)
            Me.frmPanelEventi = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property PanelDocumenti As frmPanelArchivio
        Get
            If Me.frmPanelDocumenti Is Nothing Then
                Me.frmPanelDocumenti = New frmPanelArchivio(frmPanelArchivio.enArchiveType.Documenti)
                AddHandler Me.frmPanelDocumenti.ExecuteUICommand, AddressOf Me.mdiMain_ExecuteUICommand
            End If
            Return Me.frmPanelDocumenti
        End Get
        Protected Set(value As frmPanelArchivio)
            Me.frmPanelDocumenti = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property PanelInfo As frmPanelIndicate
        Get
            ' Unlike the archive panels, the info panel gets no ExecuteUICommand handler.
            If Me.frmPanelInfo Is Nothing Then
                Me.frmPanelInfo = New frmPanelIndicate("Indicate.HTML")
            End If
            Return Me.frmPanelInfo
        End Get
        Protected Set(value As frmPanelIndicate)
            Me.frmPanelInfo = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
    Public ReadOnly Property UnsavedCRUDEventsConsumers As List(Of IDataCRUDEvents)
        Get
            If Me.lisUnsavedCRUDEventsConsumers Is Nothing Then
                ' 10 is only the starting capacity; the list grows as needed.
                Me.lisUnsavedCRUDEventsConsumers = New List(Of IDataCRUDEvents)(10)
            End If
            Return Me.lisUnsavedCRUDEventsConsumers
        End Get
    End Property


#Region " FormManager.Events processing "

    ''' <summary>
    ''' Questo handler viene invocato ogniqualvolta il FormManager richiede l'inizializzazione dell'ambiente DockPanel (cDockPanel) per finestre dock standard
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FormManager_eInitDockPanel_Manager(sender As Object, e As CancelEventArgs)
        ' Any sender that is not a DockPanel is refused by setting Cancel, and no panel is
        ' created.
        If sender IsNot Nothing AndAlso TypeOf sender Is DockPanel Then
            ' La OnInitDockPanel viene richiamata ogniqualvolta si avvia l'applicazione (in modalità di gestione degli archivi) o si utilizza il ResetDockPanel.
            ' Di norma viene utilizzata per caricare e posizionare tutte le componenti standard della applicazione.
            ' Per le RichClientAppl che gestiscono archivi DB la OnInitDockPanel apre il PanelArchivio relativo agli Archivi Anagrafici.
            Dim ocPanel As DockPanel = CType(sender, DockPanel)
            ' Values below 1 are a fraction of the panel width: 0.3 of a 1000 px window gives a
            ' 300 px left column.
            ocPanel.DockLeftPortion = 0.3
            ' La OnInitDockPanel viene richiamata ogniqualvolta si avvia l'applicazione o si utilizza il ResetDockPanel.
            ' Di norma viene utilizzata per caricare e posizionare tutte le componenti standard della applicazione.
            ' Inoltre non "cancello" mai gli elementi istanziati, ma li "nascondo" per renderli pronti per ulteriori 
            ' visualizzazioni senza che sia necessario "ricrearli" ogni volta.
            Me.PanelAnagrafica.Show(ocPanel, DockState.DockLeft)
            Me.PanelEventi.Show(ocPanel, DockState.DockLeft)
            Me.PanelDocumenti.Show(ocPanel, DockState.DockLeft)
            ' This must come after PanelAnagrafica is shown, because its Pane is the anchor.
            ' PanelInfo takes 0.33 of that pane's height, e.g. 200 of a 600 px column.
            Me.PanelInfo.Show(Me.PanelAnagrafica.Pane, DockAlignment.Bottom, 0.33)
            Me.PanelInfo.DockHandler.AllowEndUserDocking = False
            ' Documenti was shown last and would otherwise be the active tab, so Anagrafica is
            ' brought to the front explicitly.
            Me.PanelAnagrafica.Activate()
        Else
            ' Il parametro passatomi non è il DockPanel del FormManager: lo segnalo!
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Questo handler viene invocato ogniqualvolta il FormManager richiede l'inizializzazione dell'ambiente DockPanel (cDockPanel) per finestre dock standard
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FormManager_eInitDockPanel_Base(sender As Object, e As CancelEventArgs)
        If sender IsNot Nothing AndAlso TypeOf sender Is DockPanel Then
            ' La OnInitDockPanel viene richiamata ogniqualvolta si avvia l'applicazione o si utilizza il ResetDockPanel.
            ' Di norma viene utilizzata per caricare e posizionare tutte le componenti standard della applicazione.
            ' Inoltre non "cancello" mai gli elementi istanziati, ma li "nascondo" per renderli pronti per ulteriori 
            ' visualizzazioni senza che sia necessario "ricrearli" ogni volta.
            ' Di seguito è riportato un esempio di come potrebbe essere gestito il DockPanel per una Form "base".
            ' A tal proposito, inoltre la classe che implementa la "form base" espone almeno tutti gli eventi create - read - update - delete.
            ' Questo permetterà (p.e.) di chiedere all'utente se salvare o meno una scheda appena prima di effettuare un nuovo processo
            ' di inserimento, aggiornamento o cancellazione
            Dim ocPanel As DockPanel = CType(sender, DockPanel)
            ' Inserisco solo la Form dei Documenti e la Finestra Info
            Me.PanelDocumenti.Show(ocPanel, DockState.DockLeft)
            ' This must follow PanelDocumenti.Show, whose Pane is the anchor for the info panel.
            Me.PanelInfo.Show(Me.PanelDocumenti.Pane, DockAlignment.Bottom, 0.33)
            Me.PanelInfo.DockHandler.AllowEndUserDocking = False
            Me.PanelDocumenti.Activate()
        Else
            ' Il parametro passatomi non è il DockPanel del FormManager: lo segnalo!
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Questo handler viene utilizzato esclusivamente per "nascondere/chiudere" le finestre DockPanel se attive.
    ''' </summary>
    ''' <remarks>Deve sfruttare esclusivamente il metodp Hide() per nascondere il finestrino.</remarks>
    Private Sub FormManager_eResetDockPanel_Manager(sender As Object, e As EventArgs)
        ' La OnResetDockPanel viene richiamata ogniqualvolta si chiude una applicazione o si effettua un LogOut per la sua reinizializzazione.
        ' Il suo utilizzo è esclusivamente quello di richiudere le sole DockForm; le altre finestre vanno semplicemente "nascoste" (mai chiuse)
        ' perché verranno riaperte in occasione di un successivo OnInitDockPanel (che, ricordo, viene richiamato all'avvio dell'applicazione
        ' oppure a seguito di un ResetDockPanel della stessa.

        ' NON è comunque adatta per gestire qualunque operazione per il blocco della chiusura della applicazione.
        If Me.frmPanelAnagrafica IsNot Nothing Then
            ' The field, not the property, is tested above so that a panel never created is not
            ' built just to be closed.
            Me.PanelAnagrafica.DockPanel = Nothing
            ' BUG: Cerco di chiudere definitivamente la finestra senza nasconderla, scaricandola fisicamente dal WorkSpace.
            Dim winwrk As frmPanelArchivio = Me.PanelAnagrafica
            Me.PanelAnagrafica = Nothing
            ' With HideOnClose False, Close disposes the panel instead of hiding it. The next
            ' OnInitDockPanel then gets a fresh instance from the lazy getter.
            winwrk.HideOnClose = False
            winwrk.Close()
        End If
        If Me.frmPanelEventi IsNot Nothing Then
            Me.PanelEventi.DockPanel = Nothing
            ' BUG: Cerco di chiudere definitivamente la finestra senza nasconderla, scaricandola fisicamente dal WorkSpace.
            Dim winwrk As frmPanelArchivio = Me.PanelEventi
            Me.PanelEventi = Nothing
            winwrk.HideOnClose = False
            winwrk.Close()
        End If
        If Me.frmPanelDocumenti IsNot Nothing Then
            Me.PanelDocumenti.DockPanel = Nothing
            ' BUG: Cerco di chiudere definitivamente la finestra senza nasconderla, scaricandola fisicamente dal WorkSpace.
            Dim winwrk As frmPanelArchivio = Me.PanelDocumenti
            Me.PanelDocumenti = Nothing
            winwrk.HideOnClose = False
            winwrk.Close()
        End If
        If Me.frmPanelInfo IsNot Nothing Then
            Me.PanelInfo.DockPanel = Nothing
            ' BUG: Cerco di chiudere definitivamente la finestra senza nasconderla, scaricandola fisicamente dal WorkSpace.
            Dim winwrk As frmPanelIndicate = Me.PanelInfo
            Me.PanelInfo = Nothing
            winwrk.HideOnClose = False
            winwrk.Close()
        End If
    End Sub

    ''' <summary>
    ''' Questo handler viene utilizzato esclusivamente per "nascondere/chiudere" le finestre DockPanel se attive.
    ''' </summary>
    ''' <remarks>Deve sfruttare esclusivamente il metodp Hide() per nascondere il finestrino.</remarks>
    Private Sub FormManager_eResetDockPanel_Base(sender As Object, e As EventArgs)
        ' La OnResetDockPanel viene richiamata ogniqualvolta si chiude una applicazione o si effettua un LogOut per la sua reinizializzazione.
        ' Il suo utilizzo è esclusivamente quello di richiudere le sole DockForm; le altre finestre vanno semplicemente "nascoste" (mai chiuse)
        ' perché verranno riaperte in occasione di un successivo OnInitDockPanel (che, ricordo, viene richiamato all'avvio dell'applicazione
        ' oppure a seguito di un ResetDockPanel della stessa.

        ' NON è comunque adatta per gestire qualunque operazione per il blocco della chiusura della applicazione.
        If Me.frmPanelDocumenti IsNot Nothing Then
            Me.PanelDocumenti.DockPanel = Nothing
            ' BUG: Cerco di chiudere definitivamente la finestra senza nasconderla, scaricandola fisicamente dal WorkSpace.
            Dim winwrk As frmPanelArchivio = Me.PanelDocumenti
            Me.PanelDocumenti = Nothing
            winwrk.HideOnClose = False
            winwrk.Close()
        End If
        If Me.frmPanelInfo IsNot Nothing Then
            Me.PanelInfo.DockPanel = Nothing
            ' BUG: Cerco di chiudere definitivamente la finestra senza nasconderla, scaricandola fisicamente dal WorkSpace.
            Dim winwrk As frmPanelIndicate = Me.PanelInfo
            Me.PanelInfo = Nothing
            winwrk.HideOnClose = False
            winwrk.Close()
        End If
    End Sub

    ''' <summary>
    ''' Questo handler viene utilizzato esclusivamente per gestire eventuali operazioni durante il caricamento di una finestra DockForm
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FormManager_eLoadDockPanel(sender As Object, e As CancelEventArgs)
        ' La OnLoadDockPanel viene richiamata ogniqualvolta una singola finestra DockForm viene caricata dopo essere stata nascosta.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Questo handler viene utilizzato esclusivamente per gestire i cambiamenti dell'attributo attribModi di un oggetto che supporta l'interfaccia
    ''' </summary>
    Private Sub FormManager_eOpenedForm(sender As Object, e As OpenFormEventArgs)
        ' Sottoscrivo l'evento IsModiChanged del sender ...
        If sender IsNot Nothing AndAlso TypeOf sender Is IDataCRUDEvents AndAlso TypeOf sender Is IDataCRUDOperations Then
            ' The sender is both the source and the handler, so its own mgIsModiChanged runs
            ' whenever its eIsModiChanged fires. This is wired only when the sender implements
            ' both interfaces.
            With CType(sender, IDataCRUDEvents)
                AddHandler .eIsModiChanged, AddressOf CType(sender, IDataCRUDOperations).mgIsModiChanged
            End With
        End If
    End Sub

    ''' <summary>
    ''' Questo handler viene utilizzato esclusivamente per gestire i cambiamenti dell'attributo attribModi di un oggetto che supporta l'interfaccia
    ''' </summary>
    Private Sub FormManager_eClosedForm(sender As Object, e As OpenFormEventArgs)
        If sender IsNot Nothing AndAlso TypeOf sender Is IDataCRUDEvents Then
            With CType(sender, IDataCRUDEvents)
                Dim bHasUnsaved As Boolean = False, bHasChanged As Boolean = False
                ' List.Remove drops only the first matching entry.
                If Me.UnsavedCRUDEventsConsumers.Contains(CType(sender, IDataCRUDEvents)) Then
                    Me.UnsavedCRUDEventsConsumers.Remove(CType(sender, IDataCRUDEvents))
                    bHasChanged = True
                End If
                ' Save All stays enabled while any other form is still listed. The tooltip is
                ' rebuilt only when this form was actually removed.
                bHasUnsaved = (Me.UnsavedCRUDEventsConsumers.Count > 0)
                mnuFileSaveAll.Enabled = bHasUnsaved : buSaveAll.Enabled = bHasUnsaved
                If bHasChanged Then Me.priRefreshSaveAllToolTip()
            End With
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Genera il pannello per l'applicazione (chiamato una osola volta)
    ''' </summary>
    Protected Overridable Sub InitializeDockPanel()
        Try
            ' Clearing the fields makes each getter create new panels for the DockPanel built
            ' below, instead of reusing panels bound to an earlier one.
            Me.frmPanelAnagrafica = Nothing
            Me.frmPanelEventi = Nothing
            Me.frmPanelDocumenti = Nothing
            Me.frmPanelInfo = Nothing
            Me.cDockPanel = New DockPanel With {.Name = "cDockPanel", .Dock = DockStyle.Fill, .DockLeftPortion = 0.3}
            ' SetChildIndex 0 puts the dock panel at the front of the z-order. WinForms docks
            ' controls in reverse z-order, so this Fill panel is laid out last and takes only the
            ' space the menus, toolbars and status strip leave free.
            Me.Controls.Add(Me.cDockPanel) : Me.Controls.SetChildIndex(Me.cDockPanel, 0)
            ' Imposto la Theme standard
            Me.cDockPanel.Theme = New DockingSuite.ThemeVS2015.VS2015BlueTheme
        Catch ex As Exception
            ' The error is logged and not rethrown. cDockPanel can then be left unset or without a
            ' theme.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

#End Region

#Region " Loading of managers "

    ''' <summary>
    ''' Apertura della finestra base del NAVAJO browser
    ''' </summary>
    ''' <returns>True se il comando non è cancellato</returns>
    Public Function OpenNavajoBrowser(ByVal sURL As String) As Boolean
        Dim bRet As Boolean = False
        Try
            ' With an IE major version below 10 nothing opens and the result is False.
            If BaseApp.Current.EventMan.IEVersion.Major >= 10 Then
                ' Only one browser window is kept. If it already exists, it is activated and
                ' navigated to the new address.
                Dim oWin As frmNavajoBrowser = Me.priSearchForm(Of frmNavajoBrowser)()
                If oWin Is Nothing Then
                    oWin = New frmNavajoBrowser
                    oWin.Text = oWin.TabText
                    ' A null or malformed address throws here, and the exception is caught below
                    ' and logged.
                    oWin.URL = New Uri(sURL)
                    oWin.Show(Me.cDockPanel)
                Else
                    oWin.Activate()
                    oWin.URL = New Uri(sURL)
                End If
                bRet = True
            End If
        Catch ex As Exception
            bRet = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Apertura della scheda iniziale di visualizzazione
    ''' </summary>
    Public Sub GoHome()
        ' The result is discarded, so when the browser cannot open nothing is shown to the user.
        Me.OpenNavajoBrowser("http://navajo.fws/home/dashboard.html")
    End Sub

    Public Function AddNewItem() As Boolean
        Return Me.AddNewItem(String.Empty, String.Empty, Nothing)
    End Function

    ''' <summary>
    ''' Inseimento di un nuovo elemento
    ''' </summary>
    ''' <returns>True se il comando non è cancellato</returns>
    Public Function AddNewItem(ByVal sSelectedCategory As String) As Boolean
        Return Me.AddNewItem(sSelectedCategory, String.Empty, Nothing)
    End Function

    Public Function AddNewItem(ByVal sSelectedCategory As String, ByVal sSelectedEntity As String) As Boolean
        Return Me.AddNewItem(sSelectedCategory, sSelectedEntity, Nothing)
    End Function

    ''' <summary>
    ''' Apertura del wizard per inserimento nuovo elemento
    ''' </summary>
    ''' <returns>True se il comando non è cancellato</returns>
    Public Function AddNewItem(ByVal sSelectedCategory As String, ByVal sSelectedEntity As String, ByVal dicParameters As Dictionary(Of String, Object)) As Boolean
        ' Without the Manager feature the consultant table is not queried at all.
        Dim bAnaFilteringEnabled As Boolean = BaseApp(Of ADRApp).Current.EnabledFeatures.HasFlag(enAppAvailableFeatures.Manager)
        Dim bRet As Boolean = True
        ' Inizializzo le "fonti dati" del FormAddArchivio (predisposte per il FiltraggioItems)
        Dim iNumAziende As Integer = 0, iNumConsulenti As Integer = 0
        ' The counts are read fresh on every call, and the context is disposed before the dialog
        ' opens.
        Using maCONTEXT As adrman = CType(BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).DbContextFactory.Create, adrman)
            iNumAziende = maCONTEXT.Azienda.Count
            If bAnaFilteringEnabled Then ' Filtraggio definitio: leggo gli altri dati ...
                iNumConsulenti = maCONTEXT.Consulente.Count
            Else
                ' Forcing 1 here keeps the consultant-only and combined filters out of play when
                ' consultants are not read.
                iNumConsulenti = 1
            End If
        End Using
        Dim cForm As New FormManager.frmAddItem
        ' Predispongo un filtraggio delle dei tipi di wizard visualizzati
        ' seggondo una logica mutualmente esclusiva
        If iNumAziende = 0 AndAlso iNumConsulenti = 0 Then
            ' Filtro per Aziende & Consulenti
            cForm.FilterDelegate = Sub(sender As Object, e As CancelEventArgs(Of CALVIVANWindowDescription))
                                       ' The comparison is against the whole string, not a split
                                       ' list, so only a single entry whose Entity is exactly this
                                       ' combined value stays visible.
                                       e.Cancel = e.Value.Entity <> "Azienda.pro;Consulente.pro"
                                   End Sub
        ElseIf iNumAziende = 0 Then
            ' Filtro per Aziende (notare che si filtra anche Azienda.doc)
            cForm.FilterDelegate = Sub(sender As Object, e As CancelEventArgs(Of CALVIVANWindowDescription))
                                       ' This is reached only when at least one consultant exists,
                                       ' because the case where both counts are zero is tested
                                       ' first.
                                       e.Cancel = e.Value.Entity <> "Azienda.pro"
                                   End Sub
        ElseIf iNumConsulenti = 0 Then
            ' Filtro per Consulenti (notare che si filtra anche Consulente.doc)
            cForm.FilterDelegate = Sub(sender As Object, e As CancelEventArgs(Of CALVIVANWindowDescription))
                                       ' This is reached only when companies exist and, with the
                                       ' Manager feature on, no consultant exists. Without that
                                       ' feature the count is forced to 1, so this branch never
                                       ' runs.
                                       e.Cancel = e.Value.Entity <> "Consulente.pro"
                                   End Sub
        Else
            cForm.FilterDelegate = AddressOf Me.frmAddItem_FilterDelegate
        End If
        ' A seconda del contesto imposto la categoria o l'archivio prescelto ...
        cForm.SelectedCategory = sSelectedCategory
        cForm.SelectedEntity = sSelectedEntity
        If cForm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            ' The entity picked in the dialog replaces the one passed in. A ".doc" suffix opens a
            ' form, and any other value opens an archive.
            sSelectedEntity = cForm.SelectedEntity
            ' Ora posso elaborare l'informazione ricevuta ...
            If sSelectedEntity.EndsWith(".doc") Then
                ' Si tratta di una scheda
                If dicParameters IsNot Nothing AndAlso dicParameters.Count > 0 Then
                    ' An empty dictionary is treated like Nothing, and the overload without
                    ' parameters is used.
                    bRet = FormManager.FormManager.Current.OpenDOC(New OpenDocFormEventArgs(sSelectedEntity, dicParameters)).Item1
                Else
                    bRet = FormManager.FormManager.Current.OpenDOC(New OpenDocFormEventArgs(sSelectedEntity)).Item1
                End If
            Else
                ' Si tratta di un archivio
                If dicParameters IsNot Nothing AndAlso dicParameters.Count > 0 Then
                    bRet = FormManager.FormManager.Current.OpenPRO(Of Windows.Forms.Form)(New OpenProFormEventArgs(sSelectedEntity, dicParameters)).Item1
                Else
                    bRet = FormManager.FormManager.Current.OpenPRO(Of Windows.Forms.Form)(New OpenProFormEventArgs(sSelectedEntity)).Item1
                End If
            End If
        End If
        Return bRet
    End Function

    <Obsolete("Da eliminare!")>
    Public Function OpenManager(ByVal sSelectedEntity As String, ByRef cContext As Entities.Main.adrman) As Boolean
        Dim bRet As Boolean = True
        Dim oEvent As OpenProFormEventArgs(Of EntityBase, adrman) = Nothing
        Dim sDescr As String = String.Empty
        ' 20200621: Se e solo se la query ha generato dei risultati, procedo con l'apertura del DocManager
        Dim oRecordset As IEnumerable = Me.priGetQuery(sSelectedEntity, cContext, sDescr)
        ' The DocManager opens only when priGetQuery returns a recordset. Otherwise nothing opens
        ' and the result stays True.
        If oRecordset IsNot Nothing Then
            oEvent = New OpenProFormEventArgs(Of EntityBase, adrman)(cContext, "DocManager", sSelectedEntity, BaseApp.Current.GlobalGUID("DocManager")) With {.Description = sDescr}
            oEvent.Parameters.Add(enDefaultParameters.Recordset.ToString, oRecordset)
            bRet = FormManager.FormManager.Current.OpenDOC(oEvent).Item1
        End If
        Return bRet
    End Function

    Public Function OpenManager(ByVal sSelectedEntity As String) As Boolean
        Dim oEvent As OpenProFormEventArgs = New OpenProFormEventArgs("DocManager", sSelectedEntity, BaseApp.Current.GlobalGUID("DocManager"))
        Return FormManager.FormManager.Current.OpenDOC(oEvent).Item1
    End Function

    ''' <summary>
    ''' Apertura del wizard per backup database
    ''' </summary>
    ''' <returns>True se il comando non è cancellato</returns>
    Public Function BackupDBWizard() As Boolean
        Dim bRet As Boolean = False
        Try
            Dim cForm As New frmWizardBackupDB
            cForm.OpeningDelegate = AddressOf Me.wizardBackupDB_OpeningDelegate
            cForm.ClosingDelegate = Sub(sender As Object, e As EventArgs)
                                    End Sub
            cForm.HelpingDelegate = AddressOf Me.wizardBackupDB_HelpingDelegate
            ' Show is not modal, so True means only that the wizard window opened, not that the
            ' backup ran.
            cForm.Show(Me)
            bRet = True
        Catch ex As Exception
            BaseApp.Current.EventMan.Generate(ex) : bRet = False
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Apertura del wizard per restore database
    ''' </summary>
    ''' <returns>True se il comando non è cancellato</returns>
    Public Function RestoreDBWizard() As Boolean
        Dim bRet As Boolean = False
        Try
            Dim cForm As New frmWizardRestoreDB
            cForm.OpeningDelegate = AddressOf Me.wizardRestoreDB_OpeningDelegate
            cForm.ClosingDelegate = Sub(sender As Object, e As EventArgs)
                                    End Sub
            cForm.HelpingDelegate = AddressOf Me.wizardRestoreDB_HelpingDelegate
            ' Quando inizializzo l'operazione
            cForm.BeforeActionDelegate = Sub(sender As Object, e2 As CancelEventArgs)
                                             ' Starting at Yes makes the loop show the warning at
                                             ' least once whenever child windows are open.
                                             Dim answ As enMsgBoxResult = enMsgBoxResult.Yes
                                             ' Mi assicuro di poter chiudere tutte le finestre che espone servizi al database principale!!!
                                             While Me.MdiChildren.Length > 0 And answ = enMsgBoxResult.Yes
                                                 ' Genero il messaggio di warning ....
                                                 BaseApp.Current.EventMan.Generate(CInt(enEventINFWindowsRequest.DisposeAllWindows))
                                                 answ = BaseApp.Current.EventMan.Display
                                                 If answ = enMsgBoxResult.Yes Then
                                                     ' MdiChildren returns a new array, so closing forms
                                                     ' inside this loop does not disturb it. A child that
                                                     ' refuses to close stays open, and the While asks
                                                     ' the user again.
                                                     For Each ocForm As Form In Me.MdiChildren
                                                         ocForm.Close()
                                                     Next ocForm
                                                 End If
                                             End While
                                             ' The restore goes ahead only if every child window
                                             ' has actually closed. Any answer other than Yes
                                             ' leaves them open and cancels it.
                                             e2.Cancel = Me.MdiChildren.Length > 0
                                             If Not e2.Cancel Then
                                                 ' Inizializzo il file di log: l'operazione da questo momento in poi viene gestita USERONLY!
                                                 Dim cSaver As clGlobalLoggerSaver = CType(BaseApp.Current, ADRApp).GlobalLoggerSaver
                                                 ' Only the extended saver is switched to UserOnly;
                                                 ' any other saver type keeps its current mode.
                                                 If cSaver IsNot Nothing AndAlso TypeOf cSaver Is clGlobalLoggerSaverExtended Then
                                                     cSaver.SaverMode = enGlobalLoggerSaverMode.UserOnly
                                                 End If
                                                 ' Effettuo il reset dei pannelli: dovrebbe comportare la reinizializzazione degli oggetti DA CONSIDERARE OBSOLETI!
                                                 FormManager.FormManager.Current.OnResetDockPanel()
                                             End If
                                         End Sub
            ' Quando completo l'operazione ...
            cForm.AfterActionDelegate = Sub(sender As Object, e2 As EventArgs(Of enRANUActionStatus))
                                            ' Only the OK status triggers the update and reload.
                                            ' Every other status leaves the panels as the reset
                                            ' left them.
                                            Select Case e2.Value
                                                Case enRANUActionStatus.OK
                                                    Try
                                                        ' Effettuo l'aggiornamento della applicazione
                                                        Dim cApp As ADRApp = CType(BaseApp.Current, ADRApp)
                                                        cApp.ShowSplashScreen = False
                                                        If cApp.RunUpdates Then
                                                            ' The existing cDockPanel is reused. Init raises the
                                                            ' init handlers again, which rebuild the panels
                                                            ' closed by the reset before the restore.
                                                            FormManager.FormManager.Current.Init(Me.cDockPanel)
                                                            Me.GoHome()
                                                        End If
                                                    Catch ex As Exception
                                                        BaseApp.Current.GlobalLogger.Append(ex)
                                                        BaseApp.Current.EventMan.Generate(ex)
                                                    End Try
                                            End Select
                                        End Sub
            ' Eseguo il wizard
            cForm.Show(Me)
            bRet = True
        Catch ex As Exception
            BaseApp.Current.EventMan.Generate(ex) : bRet = False
        End Try
        Return bRet
    End Function

#End Region

#Region " Migration filters "

    Public Function ExportToSQLite() As Boolean
        Dim bRet As Boolean = False
        Dim ocWinmanager As WinManager.WinManager = FormManager.FormManager(Of WinManager.WinManager).Current
        ' ExecuteDelegate is set on the shared WinManager only for the duration of Migrate and
        ' cleared right after.
        ocWinmanager.ExecuteDelegate = New ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs)(AddressOf Me.frmEntityMigratorConfiguration_ExecuteUICommand)
        ' The current connection goes in the second slot here and in the third in
        ' ImportFromSQLite. The direction is given only by which slot is filled.
        bRet = ocWinmanager.Migrate(Me, BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey), Nothing)
        ocWinmanager.ExecuteDelegate = Nothing
        Return bRet
    End Function

    Public Function ImportFromSQLite() As Boolean
        Dim ocWinmanager As WinManager.WinManager = FormManager.FormManager(Of WinManager.WinManager).Current
        ocWinmanager.ExecuteDelegate = New ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs)(AddressOf Me.frmEntityMigratorConfiguration_ExecuteUICommand)
        Dim bRet As Boolean = ocWinmanager.Migrate(Me, Nothing, BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey))
        ocWinmanager.ExecuteDelegate = Nothing
        If bRet Then
            ' The reload runs only after a successful import. The export changes nothing in the
            ' current database and needs none.
            ocWinmanager.OnReload()
        End If
        Return bRet
    End Function

#End Region

End Class
End Namespace
