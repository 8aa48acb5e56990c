' Ties the main window's multiuser handling, docked side panels and search box together.
' priInitializeMultiuser and InitializeDockPanel subscribe handlers, which FormClosing and the
' catch blocks remove again. The window manager's events show, reset or track the Archivio,
' Normativa and file-sharing panels; the panels are created lazily by their properties. Closed
' documents are dropped from UnsavedFactoryConsumers, which drives the Save All commands. The
' search button, its drop-down and mnuSearchInTable_Click change SearchScope, whose setter updates
' the button labels, and GoHomeSearch uses that scope to choose between an SQL and a DataSet
' search engine.
Imports Jallavik.Macchine.Core
#Region " Imports "

Imports System.ComponentModel
Imports System.Threading
Imports System.Xml
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.AutoUpdater.App
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.ComponentModel
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core.Parsing
Imports Jallavik.Framework.Core.Time.Scheduler
Imports Jallavik.Framework.Core.Time.Scheduler.Interfaces
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.LINQ
Imports Jallavik.Framework.Data.LINQ.Interfaces
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Nduja.App
Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.Framework.Nduja.Core.Interfaces
Imports Jallavik.Framework.Nduja.Events
Imports Jallavik.Framework.Nduja.Objects.Internal.Messages
Imports Jallavik.Framework.Nduja.Transport
Imports Jallavik.Framework.ProgressNotifier
Imports Jallavik.Framework.TaskScheduler
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.DockingSuite.ThemeVS2015
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Sharp
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.Users.Events
Imports Jallavik.Framework.Users.Objects
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Common.Documentation
Imports Jallavik.Macchine.Common.Errors.TaskErrors
Imports Jallavik.Macchine.Common.Printing
Imports Jallavik.Macchine.Common.Tasks
Imports Jallavik.Macchine.Common.Tasks.Schedule.ContextManager
Imports Jallavik.Macchine.Common.Tasks.Schedule.Settings
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Core.Users
Imports Jallavik.Macchine.Core.WinManager.Forms

#End Region

Namespace Global.Jallavik.Macchine.App

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Form principale dell'applicazione.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' ----------------------------------------------------------------------------
    Partial Public Class mdiMain
        Inherits Form

#Region " Multiuser Events "

        ''' <summary>
        ''' Rebuilds the closed-in-session submenu on every opening, so it lists what the display
        ''' session reports at that moment. Clearing first stops items from earlier openings from
        ''' piling up. A failure is only logged, and the submenu keeps whatever was added before it.
        ''' </summary>
        Private Sub mnuWindowClosedInSession_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs)

            Try

                If (sender IsNot Nothing) AndAlso (TypeOf sender Is ToolStripMenuItem) Then

                    Dim oSender As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

                    If (oSender.DropDownItems.Count <> 0) Then
                        oSender.DropDownItems.Clear()
                    End If

                    oSender.DropDownItems.AddRange(FormManager.Current.MainDisplaySession.GetClosedContentsMenu())

                End If

            Catch ex As Exception

                BaseApp.Current.GlobalLogger.Append(ex)

            End Try

        End Sub

        Private Sub mnuWindowCloseAll_Click(ByVal sender As Object, ByVal e As EventArgs)

            FormManager.Current.MainDisplaySession.CloseCurrentContents()

            'At present time, the Dock framework does not provide a specific method to close all dock contents in one shoot
            'thus a (let's say) naif method as been implemented into FormManager.CloseCurrentContents()
            'which actually closes a window after another, directly firing a little window close sequence

        End Sub

        ''' <summary>
        ''' Runs on Load, which priInitializeMultiuser wires up. It shows the stored user
        ''' description in the status panel and subscribes to the current user's authorization and
        ''' logout events; mdiMain_FormClosing_Multiuser removes these again. If any step throws,
        ''' the catch removes all four, so no partial subscription is left; in VB, removing a
        ''' handler that was never added does nothing.
        ''' </summary>
        Private Sub mdiMain_Load_Multiuser(ByVal sender As Object, ByVal e As EventArgs)

            Try

                panUtente.Text = My.Settings.UtenteDS
                AddHandler clUtente.CurrentUser.RequestCurrentUserAuthorization, AddressOf CurrentUser_RequestCurrentUserAuthorization
                AddHandler clUtente.CurrentUser.RequestAnotherUserAuthorization, AddressOf CurrentUser_RequestAnotherUserAuthorization
                AddHandler clUtente.CurrentUser.BeforeLogout, AddressOf CurrentUser_BeforeLogout_ChangeUser
                AddHandler clUtente.CurrentUser.AfterLogout, AddressOf CurrentUser_AfterLogout_ChangeUser

            Catch ex As Exception

                RemoveHandler clUtente.CurrentUser.RequestCurrentUserAuthorization, AddressOf CurrentUser_RequestCurrentUserAuthorization
                RemoveHandler clUtente.CurrentUser.RequestAnotherUserAuthorization, AddressOf CurrentUser_RequestAnotherUserAuthorization
                RemoveHandler clUtente.CurrentUser.BeforeLogout, AddressOf CurrentUser_BeforeLogout_ChangeUser
                RemoveHandler clUtente.CurrentUser.AfterLogout, AddressOf CurrentUser_AfterLogout_ChangeUser

                BaseApp.Current.GlobalLogger.Append(ex)

            End Try

        End Sub

        ''' <summary>
        ''' Runs on FormClosing. If an earlier handler has already set e.Cancel, the window stays
        ''' open, so nothing is unsubscribed and every handler keeps working.
        ''' </summary>
        Private Sub mdiMain_FormClosing_Multiuser(ByVal sender As Object, ByVal e As FormClosingEventArgs)

            Try

                If e.Cancel Then

                    'do nothing, closing have been interrupted

                Else

                    'Remove event handlers
                    RemoveHandler panUtente.TextChanged, AddressOf panUtente_TextChanged
                    RemoveHandler mnuUserRelogin.Click, AddressOf mnuUserRelogin_Click
                    RemoveHandler mnuUserProperties.Click, AddressOf mnuUserProperties_Click
                    RemoveHandler mnuWindow.DropDownOpening, AddressOf mnuWindow_DropDownOpening
                    RemoveHandler mnuWindowCloseAll.Click, AddressOf mnuWindowCloseAll_Click
                    RemoveHandler mnuWindowClosedInSession.DropDownOpening, AddressOf mnuWindowClosedInSession_DropDownOpening
                    RemoveHandler mnuWindowLastSession.Click, AddressOf mnuWindowLastSession_Click
                    RemoveHandler mnuWindowStoreCurrentSession.Click, AddressOf mnuWindowStoreCurrentSession_Click

                    ' CurrentUser may be Nothing here; in that case there is nothing to
                    ' unsubscribe and no logout is attempted.
                    If (clUtente.CurrentUser IsNot Nothing) Then

                        RemoveHandler clUtente.CurrentUser.RequestCurrentUserAuthorization, AddressOf CurrentUser_RequestCurrentUserAuthorization
                        RemoveHandler clUtente.CurrentUser.RequestAnotherUserAuthorization, AddressOf CurrentUser_RequestAnotherUserAuthorization
                        RemoveHandler clUtente.CurrentUser.BeforeLogout, AddressOf CurrentUser_BeforeLogout_ChangeUser
                        RemoveHandler clUtente.CurrentUser.AfterLogout, AddressOf CurrentUser_AfterLogout_ChangeUser

                        ' The change-user logout handlers were removed just above. So the Logout
                        ' below raises AfterLogout only to CurrentUser_AfterLogout, the closing
                        ' variant attached here, and not to the handler used when switching users.
                        If clUtente.CurrentUser.IsLogged Then
                            AddHandler clUtente.CurrentUser.AfterLogout, AddressOf CurrentUser_AfterLogout
                            clUtente.CurrentUser.Logout()

                            'Per il momento l'evento è sincrono quindi all'uscita della funzione logout
                            'questo oggetto sarà già sconnesso
                        End If

                    End If

                End If

            Catch ex As Exception

                BaseApp.Current.GlobalLogger.Append(ex)

            End Try

        End Sub

        ''' <summary>
        ''' Sets up multiuser support: it creates the UserMan instance, keeps the default exception
        ''' delegate, and hooks Load, FormClosing and the user and window menu items. It must run
        ''' before the form loads, because a Load handler added afterwards never runs and the user
        ''' events would then never be subscribed.
        ''' </summary>
        Private Sub priInitializeMultiuser()

            Try

                cUserMan = New UserMan

                deleDefaultExceptionThrown = New UserManExceptionThrownEventHandler(Of CancelEventArgs(Of Exception))(AddressOf UserMan_DefaultExceptionThrown)

                AddHandler Load, AddressOf mdiMain_Load_Multiuser
                AddHandler FormClosing, AddressOf mdiMain_FormClosing_Multiuser

                AddHandler panUtente.TextChanged, AddressOf panUtente_TextChanged
                AddHandler mnuUserRelogin.Click, AddressOf mnuUserRelogin_Click
                AddHandler mnuUserProperties.Click, AddressOf mnuUserProperties_Click

                AddHandler mnuWindowCloseAll.Click, AddressOf mnuWindowCloseAll_Click
                AddHandler mnuWindowClosedInSession.DropDownOpening, AddressOf mnuWindowClosedInSession_DropDownOpening

                ' The last-session and store-session commands, and the DropDownOpening handler of
                ' mnuWindow, are wired only when EventMan reports a database version of 45 or
                ' higher. Below that, both items are disabled and their Click handlers are never
                ' attached.
                If BaseApp.Current.EventMan.DBVersion >= 45 Then

                    AddHandler mnuWindow.DropDownOpening, AddressOf mnuWindow_DropDownOpening
                    AddHandler mnuWindowLastSession.Click, AddressOf mnuWindowLastSession_Click
                    AddHandler mnuWindowStoreCurrentSession.Click, AddressOf mnuWindowStoreCurrentSession_Click

                    mnuWindowLastSession.Enabled = True
                    mnuWindowStoreCurrentSession.Enabled = True

                Else

                    mnuWindowLastSession.Enabled = False
                    mnuWindowStoreCurrentSession.Enabled = False

                End If

            Catch ex As Exception

                ' Undoes every subscription this method may have made; removing the ones not yet
                ' reached does nothing.
                RemoveHandler Load, AddressOf mdiMain_Load_Multiuser
                RemoveHandler FormClosing, AddressOf mdiMain_FormClosing_Multiuser

                RemoveHandler panUtente.TextChanged, AddressOf panUtente_TextChanged
                RemoveHandler mnuUserRelogin.Click, AddressOf mnuUserRelogin_Click
                RemoveHandler mnuUserProperties.Click, AddressOf mnuUserProperties_Click

                RemoveHandler mnuWindow.DropDownOpening, AddressOf mnuWindow_DropDownOpening
                RemoveHandler mnuWindowCloseAll.Click, AddressOf mnuWindowCloseAll_Click
                RemoveHandler mnuWindowClosedInSession.DropDownOpening, AddressOf mnuWindowClosedInSession_DropDownOpening

                RemoveHandler mnuWindowLastSession.Click, AddressOf mnuWindowLastSession_Click
                RemoveHandler mnuWindowStoreCurrentSession.Click, AddressOf mnuWindowStoreCurrentSession_Click

                BaseApp.Current.GlobalLogger.Append(ex)

            End Try

        End Sub

#End Region

#Region "Archivio"

        ''' <summary>
        ''' Created on first read with the Archivio archive type; its ExecuteUICommand is routed to
        ''' mdiMain_ExecuteUICommand only at that moment. Assigning Nothing through the protected
        ''' setter makes the next read build a fresh instance with its own subscription, which
        ''' WinMan_eResetDockPanel relies on.
        ''' </summary>
        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property PanelArchivio As frmArchivio
            Get
                If (frmPanelArchivio Is Nothing) Then
                    frmPanelArchivio = New frmArchivio(frmArchivio.enArchiveType.Archivio)
                    AddHandler frmPanelArchivio.ExecuteUICommand, AddressOf mdiMain_ExecuteUICommand
                End If

                Return frmPanelArchivio
            End Get
            Protected Set(value As frmArchivio)
                frmPanelArchivio = value
            End Set
        End Property

        ''' <summary>
        ''' Follows the same lazy pattern as PanelArchivio, built with the Normativa archive type
        ''' and subscribed to mdiMain_ExecuteUICommand when created.
        ''' </summary>
        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property PanelNormativa As frmArchivio
            Get
                If (frmPanelNormativa Is Nothing) Then
                    frmPanelNormativa = New frmArchivio(frmArchivio.enArchiveType.Normativa)
                    AddHandler frmPanelNormativa.ExecuteUICommand, AddressOf mdiMain_ExecuteUICommand
                End If

                Return frmPanelNormativa
            End Get
            Protected Set(value As frmArchivio)
                frmPanelNormativa = value
            End Set
        End Property

        ''' <summary>
        ''' Lazily created like the archive panels, but no UI command handler is attached to it.
        ''' </summary>
        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property PanelFileSharing As frmFileSharing
            Get
                If (frmPanelFileSharing Is Nothing) Then
                    frmPanelFileSharing = New frmFileSharing()
                End If

                Return frmPanelFileSharing
            End Get
            Protected Set(value As frmFileSharing)
                frmPanelFileSharing = value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Lazily created list of open documents with unsaved changes; 10 is only the initial
        ''' capacity, not a limit. WinMan_eClosedForm removes closed documents from it and uses the
        ''' remaining count to enable Save All.
        ''' </summary>
        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property UnsavedFactoryConsumers As List(Of IFactoryConsumerState)
            Get
                If (lisUnsavedFactoryConsumers Is Nothing) Then
                    lisUnsavedFactoryConsumers = New List(Of IFactoryConsumerState)(10)
                End If

                Return lisUnsavedFactoryConsumers
            End Get
        End Property

#Region " FormManager Events "

        ''' <summary>
        ''' Fired when the window manager initializes a dock panel. The three side panels are shown
        ''' docked left in this order, so they share the left pane. File sharing is then hidden and
        ''' Archivio is activated so it is the visible one. Reading the properties here creates the
        ''' panels if needed. A sender that is not a DockPanel cancels the initialization.
        ''' </summary>
        Private Sub WinMan_eInitDockPanel(sender As Object, e As CancelEventArgs)

            If (sender IsNot Nothing) AndAlso (TypeOf sender Is DockPanel) Then

                Dim myPanel As DockPanel = CType(sender, DockPanel)

                PanelArchivio.Show(myPanel, DockState.DockLeft)
                PanelNormativa.Show(myPanel, DockState.DockLeft)
                PanelFileSharing.Show(myPanel, DockState.DockLeft)

                PanelFileSharing.Hide()
                PanelArchivio.Activate()

            Else
                e.Cancel = True
            End If

        End Sub

        ''' <summary>
        ''' Tears down the side panels when the dock panel is reset. For each panel that exists, it
        ''' detaches the panel from the dock panel and clears the backing field through the setter,
        ''' so the next property read creates a new panel; then it closes the old instance.
        ''' HideOnClose is turned off first because, while it is on, closing a dock content only
        ''' hides it.
        ''' </summary>
        Private Sub WinMan_eResetDockPanel(sender As Object, e As EventArgs)

            If (frmPanelArchivio IsNot Nothing) Then

                'Remove non gestiti dall'App.Dispose(), in quanto gestito in modo statico (non interessati dal GarbageCollector)
                RemoveHandler PanelArchivio.ExecuteUICommand, AddressOf mdiMain_ExecuteUICommand

                PanelArchivio.DockPanel = Nothing
                Dim oToClose As frmArchivio = PanelArchivio
                PanelArchivio = Nothing

                oToClose.HideOnClose = False
                oToClose.Close()

            End If

            If (frmPanelNormativa IsNot Nothing) Then

                PanelNormativa.DockPanel = Nothing
                Dim oToClose As frmArchivio = PanelNormativa
                PanelNormativa = Nothing

                oToClose.HideOnClose = False
                oToClose.Close()

            End If

            If (frmPanelFileSharing IsNot Nothing) Then

                PanelFileSharing.DockPanel = Nothing
                Dim oToClose As frmFileSharing = PanelFileSharing
                PanelFileSharing = Nothing

                oToClose.HideOnClose = False
                oToClose.Close()

            End If

        End Sub

        ''' <summary>
        ''' Always sets Cancel, so a load requested through this event never goes ahead.
        ''' </summary>
        Private Sub WinMan_eLoadDockPanel(sender As Object, e As CancelEventArgs)

            e.Cancel = True

        End Sub

        ''' <summary>
        ''' Only forms that are both frmDoc and IFactoryConsumerState are tracked; any other opened
        ''' form is ignored.
        ''' </summary>
        Private Sub WinMan_eOpenedForm(ByVal sender As Object, ByVal e As OpenFormEventArgs)

            If (sender IsNot Nothing) AndAlso
               (TypeOf sender Is frmDoc) AndAlso (TypeOf sender Is IFactoryConsumerState) Then

                'Monitor changes for unsaved forms
                Dim sCurrContent As IFactoryConsumerState = CType(sender, IFactoryConsumerState)
                ' Change notifications for this document now go to
                ' hdlUnsavedFactoryConsumer_EditingChanged.
                sCurrContent.IsModiChangedDelegate = AddressOf hdlUnsavedFactoryConsumer_EditingChanged

            End If

        End Sub

        ''' <summary>
        ''' When a tracked document closes, it is dropped from UnsavedFactoryConsumers, and the Save
        ''' All menu item and button stay enabled only while other unsaved documents remain.
        ''' Example: with two unsaved documents, closing one leaves a count of 1 and Save All stays
        ''' enabled; closing the second leaves 0 and disables both. The tooltip is refreshed only
        ''' when an entry was actually removed.
        ''' </summary>
        Private Sub WinMan_eClosedForm(ByVal sender As Object, ByVal e As OpenFormEventArgs)

            If (sender IsNot Nothing) AndAlso
               (TypeOf sender Is frmDoc) AndAlso (TypeOf sender Is IFactoryConsumerState) Then

                Dim sCurrContent As IFactoryConsumerState = CType(sender, IFactoryConsumerState)

                Dim bSaveNeeded As Boolean = False
                Dim bRemoved As Boolean = False

                If (UnsavedFactoryConsumers.Contains(sCurrContent)) Then
                    UnsavedFactoryConsumers.Remove(sCurrContent)
                    bRemoved = True
                End If

                bSaveNeeded = (UnsavedFactoryConsumers.Count > 0)

                mnuFileSaveAll.Enabled = bSaveNeeded
                buSaveAll.Enabled = bSaveNeeded

                If (bRemoved) Then
                    priRefreshSaveAllToolTip()
                End If

            End If

        End Sub

#End Region

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' Inizializzazione del DockPanel della maschere.
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' ----------------------------------------------------------------------------
        Protected Overridable Sub InitializeDockPanel()

            ' Builds the main dock panel so it fills the client area. A DockLeftPortion below 1 is
            ' read by the docking library as a fraction of the width, so the left pane starts at
            ' 27%. Errors are only logged.
            Try

                ' Clearing these fields makes PanelArchivio and PanelFileSharing build new
                ' instances on their next read.
                frmPanelArchivio = Nothing
                frmPanelFileSharing = Nothing

                'Init main controls
                cDockPanel = New DockPanel With {
                                .Name = "cDockPanel",
                                .ShowDocumentIcon = True,
                                .Dock = DockStyle.Fill,
                                .DockLeftPortion = 0.27
                                }

                Me.Controls.Add(cDockPanel)
                ' Index 0 puts the dock panel at the front of the z-order. WinForms lays out
                ' docked controls starting from the back, so this Fill control is placed last and
                ' gets only the space left after the other docked controls.
                Me.Controls.SetChildIndex(cDockPanel, 0)
                cDockPanel.Theme = New VS2015BlueTheme()
                ' A document's bars merge into the main bars while its pane shows it (ReMerge), also the first one opened
                ' into an empty document area, whose pane does not exist yet when the document becomes visible.
                AddHandler cDockPanel.ContentAdded, Sub(sender As Object, e As WeifenLuo.WinFormsUI.Docking.DockContentEventArgs) AddHandler CType(e.Content, Form).VisibleChanged, Sub(s As Object, ev As EventArgs) ReMerge()
                AddHandler cDockPanel.ActiveDocumentChanged, Sub(sender As Object, e As EventArgs) ReMerge()

                ' Floating windows open at the size of the primary screen's working area, which
                ' excludes the taskbar.
                Dim oScrSize As Size = Screen.PrimaryScreen.WorkingArea.Size
                cDockPanel.DefaultFloatWindowSize = oScrSize

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

        End Sub

        ''' <summary>
        ''' Stato dle filtro ricerca
        ''' </summary>
        Public Property SearchScope As CEMApp.enSearchScope
            Get
                ' The scope lives on the CEMApp instance reached through BaseApp, not on the form.
                Return BaseApp(Of CEMApp).Current.SearchScope
            End Get
            Protected Set(value As CEMApp.enSearchScope)

                ' A requested scope is stored only when its condition holds: All always,
                ' CurrentDocument only when a search consumer exists, and TableSelection only when
                ' at least one table is selected. Otherwise the three texts stay empty, and the
                ' stored scope, watermark and button labels are left as they were. Example: with
                ' scope CurrentDocument and no table selected, a request for TableSelection fails
                ' its check, and the scope stays CurrentDocument.
                With BaseApp(Of CEMApp).Current
                    Dim sWatermark As String = String.Empty
                    Dim sSearchText As String = String.Empty
                    Dim sToolTip As String = String.Empty

                    Select Case value
                        Case CEMApp.enSearchScope.All
                            .SearchScope = value

                            'Search in All database
                            sSearchText = BaseApp.GetStringFormat("Cerca: {0}", "database")
                            sToolTip = BaseApp.GetString("Esegue la ricerca del testo inserito all'interno di tutto il database")
                            sWatermark = BaseApp.GetString("Testo da cercare nel database")

                        Case CEMApp.enSearchScope.CurrentDocument
                            If (.SearchConsumer IsNot Nothing) Then
                                .SearchScope = value

                                'Search in current doc
                                sSearchText = BaseApp.GetStringFormat("Cerca: {0}", BaseApp.GetString("Finestra").ToLowerInvariant())
                                sToolTip = BaseApp.GetString("Esegue la ricerca del testo inserito all'interno della finestra selezionata")
                                sWatermark = BaseApp.GetString("Testo da cercare nella finestra")
                            End If

                        Case CEMApp.enSearchScope.TableSelection
                            If (.SearchTableList IsNot Nothing) AndAlso (.SearchTableList.Count > 0) Then
                                .SearchScope = value

                                'Search in selected tables
                                sSearchText = BaseApp.GetStringFormat("Cerca: {0}", BaseApp.GetString("Selezione").ToLowerInvariant())
                                sToolTip = BaseApp.GetString("Esegue la ricerca del testo inserito all'interno delle tabelle del database selezionate dall'utente")
                                sWatermark = BaseApp.GetString("Testo da cercare nella selezione")
                            End If
                    End Select

                    'Watermark
                    If Not String.IsNullOrEmpty(sWatermark) AndAlso Not cCueBannerEditControlWindowsVista.SetCueBanner(txtSearch.TextBox, sWatermark) Then
                        'fallisce per win XP..
                        custxtSearch = New ucCustomPaintTextBox(txtSearch.TextBox) With {.ShadowText = sWatermark}
                    End If

                    'SearchText
                    If Not String.IsNullOrEmpty(sSearchText) Then
                        ' Empty texts mean the request was refused, so the button keeps its
                        ' previous label and tooltip.
                        buSearch.Text = sSearchText
                    End If

                    If Not String.IsNullOrEmpty(sToolTip) Then
                        buSearch.ToolTipText = sToolTip
                    End If

                End With

            End Set
        End Property

#Region " GoHome Actions "

        ''' <summary>
        ''' Elabora i dati immessi nella build-in location bar
        ''' </summary>
        Public Sub GoHomeSearch(ByVal sSearchedText As String)

            ' Handles text typed in the search box. Special commands are tried first, then an
            ' identical search already open is reused, and only if neither handles the text does a
            ' new search start. bSearchExecuted records whether the text has been handled.
            Dim bSearchExecuted As Boolean = False

            If (sSearchedText = "about:config") Then

                ' GoAboutConfig returns False when the user is not an administrator or the event
                ' is not generated; "about:config" then falls through to an ordinary search for
                ' that text.
                bSearchExecuted = GoAboutConfig()

            ElseIf (sSearchedText = "about:pigs") Then

                bSearchExecuted = GoAboutPigs()

            ElseIf (sSearchedText.StartsWith("help:")) Then

                ' Everything after the first colon is the help topic, and ".htm" is appended when
                ' missing. Example: "help:index" gives iPos 5 and the topic "index.htm", while
                ' "help:index.htm" is used unchanged.
                Dim iPos As Integer = sSearchedText.IndexOf(":") + 1
                Dim sItem As String = sSearchedText.Substring(iPos)

                If Not sItem.EndsWith(".htm") Then
                    sItem &= ".htm"
                End If

                Help.ShowHelp(Me, BaseApp.HelpFile, sItem)

                bSearchExecuted = True

            Else

                'Check if the same search is already active
                'into an other document
                For Each frmCurr As Form In Me.MdiChildren

                    ' Uses an exact, case-sensitive text match. An open frmHomeSearch with the
                    ' same SearchedText is brought forward instead of opening a duplicate.
                    If (TypeOf (frmCurr) Is frmHomeSearch) Then

                        Dim frmSearch As frmHomeSearch = CType(frmCurr, frmHomeSearch)

                        If (frmSearch.SearchedText = sSearchedText) Then
                            bSearchExecuted = True
                            frmSearch.Activate()
                            Exit For
                        End If

                    End If

                Next

            End If

            If (Not bSearchExecuted) Then

                With BaseApp(Of CEMApp).Current

                    ' A summoner still held from "about:pigs" is disposed before a real search
                    ' starts.
                    If (cPigSummoner IsNot Nothing) Then
                        cPigSummoner.Dispose()
                        cPigSummoner = Nothing
                    End If

                    ' The query is recorded on the application object whichever path follows. If
                    ' OpenNavajoBrowser returns True, no local search window is opened and no
                    ' engine is built.
                    .SearchQuery = sSearchedText

                    If Not OpenNavajoBrowser("http://navajo.fws/home/search/manage.html?action=start") Then

                        ''Inizializzazione Search Engine SQL
                        Dim oSearchEngine As absSearchEngine

                        ' Any scope other than CurrentDocument queries the database over SQL,
                        ' using the connection named for clSQLSearchEngine. CurrentDocument runs
                        ' LINQ over the current search consumer's data source. The setter stores
                        ' CurrentDocument only while a search consumer exists.
                        If (SearchScope <> CEMApp.enSearchScope.CurrentDocument) Then
                            'Query via SQL nel database
                            oSearchEngine = New clSQLSearchEngine(BaseApp.Current.ConnectionMan.MyConnection("clSQLSearchEngine").ConnectionString)
                        Else
                            'Query LINQ su DataSet specifico
                            oSearchEngine = New clDataSetSearchEngine(.SearchConsumer.ConsumerDataSource)
                        End If

                        oSearchEngine.SearchedText = sSearchedText

                        ' With TableSelection, the engine is limited to the chosen table names;
                        ' for All, no criteria tables are added.
                        If (SearchScope = CEMApp.enSearchScope.TableSelection) AndAlso
                           (.SearchTableList IsNot Nothing) AndAlso (.SearchTableList.Count > 0) Then
                            For Each sTable As String In .SearchTableList
                                oSearchEngine.CriteriaTables.Add(sTable)
                            Next
                        End If

                        ' Results open as a new document in cDockPanel, with the window title
                        ' taken from its tab text.
                        Dim oSearchResult As New frmHomeSearch(oSearchEngine)
                        oSearchResult.Text = oSearchResult.TabText
                        oSearchResult.Show(cDockPanel)

                    End If

                End With

            End If

        End Sub

        ''' <summary>
        ''' Opens the user configuration document only for an administrator, only when
        ''' EventMan.Generate succeeds, and only when the displayed message is answered with OK. The
        ''' result tells GoHomeSearch whether the command was handled: True once the message was
        ''' shown, even if the user declined. It is False for non-administrators and on any
        ''' exception, which is logged.
        ''' </summary>
        Public Function GoAboutConfig() As Boolean

            Dim result As Boolean = False

            Try

                If (clUtente.CurrentUser.Ruolo = enRuoliUtente.Amministratore) AndAlso
                   BaseApp.Current.EventMan.Generate(9701) Then

                    If (BaseApp.Current.EventMan.Display() = enMsgBoxResult.OK) Then
                        FormManager.Current.Open(New OpenDocFormEventArgs("UtenteConfigurazione"))
                    End If

                    result = True

                End If

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
                result = False
            End Try

            Return result

        End Function

        ''' <summary>
        ''' Creates the summoner on first use and reuses it afterwards, then returns focus to the
        ''' search box. The method always returns True, so "about:pigs" is never treated as a
        ''' search; exceptions are swallowed without logging.
        ''' </summary>
        Public Function GoAboutPigs() As Boolean

            Try

                If (cPigSummoner Is Nothing) Then
                    cPigSummoner = New clPigSummoner()
                End If

                cPigSummoner.Summon()

                txtSearch.Focus()

            Catch ex As Exception
            End Try

            Return True

        End Function

#End Region

        ''' <summary>
        ''' Builds search-in menu items from the SearchTables table of the locale data set, sorted
        ''' by Ordine ascending. Each item shows TabellaDS, is named "mnuSearchIn" followed by the
        ''' Tabella value, and carries that value in Tag for mnuSearchInTable_Click, which handles
        ''' its clicks. Returns an empty array when the table is missing; on an exception, the items
        ''' built so far are returned.
        ''' </summary>
        Private Function priGetSearchInDropDownItemsArray() As ToolStripItem()

            Dim bldrItems As New List(Of ToolStripItem)(30)

            Try

                If (BaseApp.Current.LocaleDataSet.Tables.Contains("SearchTables")) Then

                    Dim oRows() As DataRow = BaseApp.Current.LocaleDataSet.Tables("SearchTables").Select(String.Empty, " Ordine ASC ")

                    If (oRows IsNot Nothing) AndAlso (oRows.Length > 0) Then
                        For Each row As DataRow In oRows

                            Dim sTableName As String = row("Tabella").ToString()
                            Dim sTableDesc As String = row("TabellaDS").ToString()

                            Dim sSearchByTableName As String = String.Format("mnuSearchIn{0}", sTableName)
                            Dim mnuSearchByTableName As New ToolStripMenuItem(sTableDesc, Nothing, AddressOf mnuSearchInTable_Click, sSearchByTableName)
                            mnuSearchByTableName.Tag = sTableName

                            bldrItems.Add(mnuSearchByTableName)

                        Next
                    End If

                End If

            Catch ex As Exception
            End Try

            Return bldrItems.ToArray()

        End Function

        ''' <summary>
        ''' With text in the box, runs the search and then clears the box and its Tag for the next
        ''' entry. With an empty box, the click opens the scope drop-down instead.
        ''' </summary>
        Private Sub buSearch_ButtonClick(sender As Object, e As EventArgs)

            'Perform search
            If Not String.IsNullOrEmpty(txtSearch.Text) Then

                GoHomeSearch(txtSearch.Text)

                'Reset search box
                txtSearch.Text = String.Empty
                txtSearch.Tag = String.Empty

            Else
                buSearch.ShowDropDown()
            End If

        End Sub

        Private Sub buSearch_DropDownOpening(sender As Object, e As EventArgs)

            If sender IsNot Nothing AndAlso TypeOf sender Is ToolStripDropDownItem Then

                Dim oParent As ToolStripDropDownItem = CType(sender, ToolStripDropDownItem)

                'Init items first time
                If oParent.DropDownItems.Count = 0 Then

                    ' Items are created only on the first opening; later openings reuse them and
                    ' only refresh their state below.
                    Dim asicExt() As ToolStripItem = clContextMenuManager.CreateItems("SearchTables", AddressOf mnuSearchInTable_Click)
                    If asicExt IsNot Nothing AndAlso asicExt.Length > 0 Then
                        oParent.DropDownItems.AddRange(asicExt)
                    End If

                End If

                'Check current
                For Each myChild As ToolStripItem In oParent.DropDownItems

                    ' mnuSearchAll and mnuSearchDoc mirror the current scope, and the document
                    ' entry is disabled when no search consumer exists. Every other menu item is
                    ' treated as a table entry: under TableSelection, its check shows the flag
                    ' CEMApp holds under its Tag; under any other scope, it is shown unchecked.
                    If (TypeOf myChild Is ToolStripMenuItem) Then

                        Dim myMnu As ToolStripMenuItem = CType(myChild, ToolStripMenuItem)

                        If (myMnu.Name = "mnuSearchAll") Then
                            myMnu.Checked = (SearchScope = CEMApp.enSearchScope.All)
                        ElseIf (myMnu.Name = "mnuSearchDoc") Then
                            myMnu.Checked = (SearchScope = CEMApp.enSearchScope.CurrentDocument)
                            myMnu.Enabled = (BaseApp(Of CEMApp).Current.SearchConsumer IsNot Nothing)
                        Else
                            'Table selection
                            If (SearchScope = CEMApp.enSearchScope.TableSelection) Then
                                'check dynamic table selection
                                If (myMnu.Tag IsNot Nothing) Then
                                    myMnu.Checked = BaseApp(Of CEMApp).Current(CStr(myMnu.Tag))
                                End If
                            Else
                                'not enabled..uncheck
                                myMnu.Checked = False
                            End If
                        End If

                    End If

                Next

                ' Makes the drop-down open below the button and toward its left.
                oParent.DropDownDirection = ToolStripDropDownDirection.BelowLeft

            End If

        End Sub

        ''' <summary>
        ''' Handles the scope drop-down items. The All entry switches between All and TableSelection
        ''' according to the scope's numeric value; the document entry toggles between
        ''' CurrentDocument and TableSelection. The setter refuses TableSelection when no table is
        ''' selected, so these toggles can leave the scope unchanged. Example: with CurrentDocument
        ''' and no tables selected, clicking the document entry requests TableSelection, which is
        ''' refused, and the scope stays CurrentDocument.
        ''' </summary>
        Private Sub mnuSearchInTable_Click(sender As Object, e As EventArgs)

            If Not sender Is Nothing AndAlso TypeOf sender Is ToolStripItem Then

                Dim oItem As ToolStripItem = CType(sender, ToolStripItem)

                If (oItem.Name = "mnuSearchAll") Then
                    SearchScope = If(CByte(SearchScope) = 0, CEMApp.enSearchScope.TableSelection, CEMApp.enSearchScope.All)
                ElseIf (oItem.Name = "mnuSearchDoc") Then
                    SearchScope = If(SearchScope = CEMApp.enSearchScope.CurrentDocument, CEMApp.enSearchScope.TableSelection, CEMApp.enSearchScope.CurrentDocument)
                Else

                    ' A table entry flips the selection flag that CEMApp stores under the table
                    ' name. The scope then follows the selection: TableSelection while
                    ' SearchTableList is not empty, otherwise CurrentDocument when a search
                    ' consumer exists, else All. Example: deselecting the last table with no
                    ' search consumer falls back to All.
                    If (oItem.Tag IsNot Nothing) Then
                        Dim sSelect As String = oItem.Tag.ToString()
                        Dim bSelectState As Boolean = BaseApp(Of CEMApp).Current(sSelect)

                        'Set search table
                        BaseApp(Of CEMApp).Current(sSelect) = Not bSelectState

                        If (BaseApp(Of CEMApp).Current.SearchTableList IsNot Nothing) AndAlso
                           (BaseApp(Of CEMApp).Current.SearchTableList.Count > 0) Then
                            SearchScope = CEMApp.enSearchScope.TableSelection
                        Else
                            SearchScope = If(BaseApp(Of CEMApp).Current.SearchConsumer Is Nothing, CEMApp.enSearchScope.All, CEMApp.enSearchScope.CurrentDocument)
                        End If

                    End If

                End If

            End If

        End Sub

    End Class

End Namespace
