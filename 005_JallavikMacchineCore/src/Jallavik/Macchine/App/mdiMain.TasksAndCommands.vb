' Wires the main window's search box, the periodic autosave of modified document windows, the home
' and browser pages, the database backup and restore wizards, the machine and norm import and
' export dialogs, and toolbar merging for the active document. The autosave task is defined by
' InitializeTask, and the scheduler then calls the Init, Execute and Terminate delegates this
' class exposes. Execute keeps TaskTerminateDelegate empty until a save pass ends without
' cancellation. The home methods try the browser form first and fall back to native forms.
' priSearchForm lets every page method reuse a window that is already open instead of opening a
' second one.
Imports Jallavik.Macchine.Core
#Region " Imports "

Imports System.ComponentModel
Imports System.Data

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.AutoUpdater.Actions
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core.Time.Scheduler.Interfaces
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Nduja.Actions
Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.Framework.Nduja.Core.Interfaces
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data.Sql
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.Core.Time.Scheduler
Imports Jallavik.Framework.Utils
Imports Jallavik.Framework.Core.Time.Scheduler.Attributes
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.DataObjects.Library.Interfaces

Imports System.Windows.Forms

#End Region

Namespace Global.Jallavik.Macchine.App

Partial Public Class mdiMain
    Inherits System.Windows.Forms.Form

	Implements IAutoUpdaterBaseListener
	Implements IAsyncNdujaCheckSupport
    Implements IGlobalLoggerExtendedListener
    Implements ITaskTarget

    ''' <summary>
    ''' Runs only for Enter with non-empty text, so Enter on an empty box does nothing. After the
    ''' search, both the text and Tag are cleared so the next search starts blank.
    ''' </summary>
    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs)

        If Not String.IsNullOrEmpty(txtSearch.Text) Then
            If e.KeyCode = Keys.Enter Then
                GoHomeSearch(txtSearch.Text)
                txtSearch.Text = String.Empty
                txtSearch.Tag = String.Empty
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the search split button and wires its handlers, so it must run once. A second call
    ''' would insert another button and attach KeyDown to txtSearch a second time.
    ''' </summary>
    Public Sub InitializeSearch()

        ' Reset here so the search source is chosen again after the button is rebuilt.
        cPigSummoner = Nothing
        buSearch = New ToolStripSplitButton

        buSearch.Alignment = ToolStripItemAlignment.Right
        buSearch.Image = Jallavik.Macchine.Core.Resources.Resources.mnuSearchs16
        buSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        buSearch.Name = "buSearch"
        buSearch.Size = New System.Drawing.Size(120, 46)
        buSearch.Text = BaseApp.GetStringFormat("Cerca: {0}", "database")
        buSearch.TextImageRelation = TextImageRelation.ImageBeforeText
        buSearch.AutoSize = True

        ' Mono measures a text box on a tool strip 0 pixels wide: the layout's width is its least.
        txtSearch.TextBox.MinimumSize = CType(New System.ComponentModel.ComponentResourceManager(GetType(mdiMain)).GetObject("txtSearch.Size"), System.Drawing.Size)

        ' Inserting at txtSearch's current index places the button directly in front of the text
        ' box and shifts the box one slot along.
        barMenu.Items.Insert(barMenu.Items.IndexOf(txtSearch), buSearch)

        AddHandler buSearch.DropDownOpening, AddressOf buSearch_DropDownOpening
        AddHandler buSearch.ButtonClick, AddressOf buSearch_ButtonClick

        AddHandler txtSearch.KeyDown, AddressOf txtSearch_KeyDown

        ' The help keyword, navigator and ShowHelp flag together make F1 in the search box open
        ' that topic from hlpProv's help file.
        hlpProv.SetHelpKeyword(txtSearch.TextBox, "cem4_Rapida_Finestre_Ricerca.htm")
        hlpProv.SetHelpNavigator(txtSearch.TextBox, HelpNavigator.Topic)
        hlpProv.SetShowHelp(txtSearch.TextBox, True)

    End Sub

    ''' <summary>
    ''' Each read returns a new delegate bound to target_TaskInit. The scheduler calls it to decide
    ''' whether the autosave should fire.
    ''' </summary>
    Public ReadOnly Property TaskInitDelegate As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)) Implements ITaskTarget.TaskInitDelegate
        Get
            Return New TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper))(AddressOf target_TaskInit)
        End Get
    End Property

    ''' <summary>
    ''' Each read returns a new delegate bound to target_TaskExecute, which performs the save pass.
    ''' </summary>
    Public ReadOnly Property TaskExecuteDelegate As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)) Implements ITaskTarget.TaskExecuteDelegate
        Get
            Return New TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper))(AddressOf target_TaskExecute)
        End Get
    End Property

    ''' <summary>
    ''' Backed by deleTaskTerminateDelegate. target_TaskExecute sets it to Nothing at the start of a
    ''' pass and restores it only when the pass is not cancelled, so the scheduler finds a terminate
    ''' handler only after a successful run.
    ''' </summary>
    Public Property TaskTerminateDelegate As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)) Implements ITaskTarget.TaskTerminateDelegate
        Get
            Return deleTaskTerminateDelegate
        End Get
        Protected Set(value As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
            deleTaskTerminateDelegate = value
        End Set
    End Property

    ''' <summary>
    ''' Cancels the autosave trigger when no document window has pending changes. For example, two
    ''' modified frmDoc children give a count of 2, so Cancel is False and Execute runs. With none,
    ''' Cancel becomes True. cAutoSaveTaskAttribute must already be set by InitializeTask, because
    ''' its Name is read here outside any Try.
    ''' </summary>
    Private Sub target_TaskInit(sender As clTaskScheduler, e As CancelEventArgs(Of clTaskWrapper))

        If sender IsNot Nothing Then

            If e.Value IsNot Nothing Then

                If e.Value.Name = cAutoSaveTaskAttribute.Name Then

                    Dim iCount As Integer = 0

                    'Operazioni sulle finestre di documento...
                    For Each frm As Form In Me.MdiChildren
                        ' Only frmDoc children carry the isModi flag; other MDI children are
                        ' skipped.
                        If TypeOf (frm) Is Jallavik.Macchine.Core.WinManager.Forms.frmDoc Then
                            Dim frmDoc As Jallavik.Macchine.Core.WinManager.Forms.frmDoc = CType(frm, Jallavik.Macchine.Core.WinManager.Forms.frmDoc)
                            If frmDoc.isModi Then
                                iCount += 1
                            End If
                        End If
                    Next

                    ' Assigns the comparison itself, so Cancel is True exactly when the count is
                    ' zero.
                    e.Cancel = iCount = 0

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Saves every modified frmDoc child through UpdateItem and counts only the saves that return
    ''' True. That count is published in T_VisibleDoc even when an exception stops the loop partway.
    ''' </summary>
    Private Sub target_TaskExecute(sender As clTaskScheduler, e As CancelEventArgs(Of clTaskWrapper))

        Dim iCount As Integer = 0

        'Questo trucchetto serve per evitare che il Terminate Delegate (cioè la chiusura dell'Autosave)
        'venga invocato immediatamente. Ci pensa questo codice ad assegnarglielo al termine (se non
        'ci sono eccezioni)
        TaskTerminateDelegate = Nothing

        Try

            If sender IsNot Nothing Then

                If e.Value IsNot Nothing Then

                    If e.Value.Name = cAutoSaveTaskAttribute.Name Then

                        'Operazioni sulle finestre di documento...
                        For Each frm As Form In Me.MdiChildren
                            If TypeOf (frm) Is Jallavik.Macchine.Core.WinManager.Forms.frmDoc Then
                                Dim frmDoc As Jallavik.Macchine.Core.WinManager.Forms.frmDoc = CType(frm, Jallavik.Macchine.Core.WinManager.Forms.frmDoc)
                                If frmDoc.isModi Then
                                    If frmDoc.UpdateItem() Then
                                        iCount += 1
                                    End If
                                End If
                            End If
                        Next

                    End If

                End If

            End If

        Catch ex As Exception

            ' The exception and a localized status text are stored on the task wrapper so the
            ' scheduler can report why this trigger failed.
            e.Value.LastTriggerException = ex
            e.Value.LastTriggerStatusMessage = BaseApp.GetString("Eccezione in fase di salvataggio automatico")

            ' Cancelling here also keeps the Finally block from installing the terminate handler.
            e.Cancel = True

        Finally

            T_VisibleDoc = iCount

            If e.Cancel = False Then
                ' hdlOnDocumentsBackupRegistered becomes the terminate handler only for a pass
                ' that ended without cancellation.
                TaskTerminateDelegate = New TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper))(AddressOf hdlOnDocumentsBackupRegistered)
            End If

        End Try

    End Sub

	''' <summary>
	''' Must run before the scheduler triggers the task, because Init and Execute match e.Value.Name
	''' against cAutoSaveTaskAttribute.Name.
	''' </summary>
	Public Sub InitializeTask()

        ' The defaults describe a temporary, foreground task that first fires at application
        ' launch, then every five minutes, reporting at status verbosity.
        cAutoSaveTaskConfigurationDefaultValuesAttribute =
            New TaskTargetConfigurationDefaultValuesAttribute("Autosave", _
                                                         BaseApp.Localisation, _
                                                         New Dictionary(Of String, Object) From { _
                                                             {"Scope", enTaskScope.Temporary}, _
                                                            {"FirstTrigger", enTaskFirstTrigger.ApplicationLaunch}, _
                                                            {"Interval", New TimeSpan(0, 5, 0)}, _
                                                            {"InBackground", False}, _
                                                            {"Verbosity", enTaskVerbosity.Status} _
                                                         })
        ' The attribute is created with FirstTrigger None; the launch trigger comes from the
        ' default values attached just below.
        cAutoSaveTaskAttribute = New TaskTargetAttribute("Autosave", _
                                           BaseApp.GetString("Salvataggio automatico finestre di documento"), _
                                                             BaseApp.Localisation, _
                                           enTaskFirstTrigger.None, _
                                           enTaskScope.Temporary)

        cAutoSaveTaskAttribute.ConfigurationDefaultValues = cAutoSaveTaskConfigurationDefaultValuesAttribute

    End Sub

    ''' <summary>
    ''' Returns False when no handler is attached. Otherwise it returns True unless a handler set
    ''' Cancel. With several handlers, the Cancel value seen is the one left by the last handler to
    ''' run.
    ''' </summary>
    Protected Function OnExecuteUICommand(sender As Object, sName As String, objValue As Object) As Boolean

        Dim bResult As Boolean = False

        If Me.Events("ExecuteUICommand") IsNot Nothing Then
            Dim e As New ExecuteUICommandCancelEventArgs(sName, objValue)
            RaiseEvent ExecuteUICommand(sender, e)
            bResult = Not e.Cancel
        End If

        Return bResult

    End Function

    ''' <summary>
    ''' Handlers live in the form's Events list under the string key "ExecuteUICommand", and every
    ''' accessor must use that same key. Adding combines the new delegate with any existing one, and
    ''' removing takes it back out of the combined chain.
    ''' </summary>
    Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs)

        AddHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim deleHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If deleHandler Is Nothing Then
                Me.Events.AddHandler("ExecuteUICommand", value)
            Else
                ' Writing the combined delegate back over the entry keeps a single multicast
                ' delegate under the key.
                Me.Events("ExecuteUICommand") = CType([Delegate].Combine(deleHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End AddHandler

        RemoveHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim deleHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If deleHandler Is Nothing Then
                Me.Events.RemoveHandler("ExecuteUICommand", value)
            Else
                Me.Events("ExecuteUICommand") = CType([Delegate].Remove(deleHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End RemoveHandler

        RaiseEvent(sender As Object, e As ExecuteUICommandCancelEventArgs)
            Dim deleHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            ' Raising with no handlers attached is a no-op.
            If deleHandler IsNot Nothing Then
                deleHandler.Invoke(sender, e)
            End If
        End RaiseEvent

    End Event

    ''' <summary>
    ''' Returns True when the browser form was shown, and also after an exception, which is only
    ''' logged. False means the browser is not used, so callers open their native form instead.
    ''' </summary>
    Public Function OpenNavajoBrowser(sURL As String) As Boolean

        Dim bResult As Boolean = False

        Try

            Dim bNavajo As Boolean = False

            ' Any of the three debug flags overrides the version check, and only HOME3 selects the
            ' browser. For example, flags holding HOME2 alone give False even on a version 10
            ' engine.
            If sDebugFeatures.Contains("HOME3") Or sDebugFeatures.Contains("HOME2") Or sDebugFeatures.Contains("HOME1") Then
                bNavajo = sDebugFeatures.Contains("HOME3")
            Else
                ' Without debug flags, the browser is used when the reported IE major version is
                ' 10 or higher.
                bNavajo = BaseApp.Current.EventMan.IEVersion.Major >= 10
            End If

            If bNavajo Then
                ' An existing browser window is reused: it is activated and pointed at the new
                ' address rather than opened again.
                Dim frm As Jallavik.Macchine.Core.frmNavajoBrowser = priSearchForm(Of Jallavik.Macchine.Core.frmNavajoBrowser)()
                If frm Is Nothing Then
                    frm = New Jallavik.Macchine.Core.frmNavajoBrowser
                    ' A new form takes its caption from TabText, and its URL is set before it is
                    ' shown in the dock panel.
                    frm.Text = frm.TabText
                    frm.URL = New Uri(sURL)
                    frm.Show(cDockPanel)
                Else
                    frm.Activate()
                    frm.URL = New Uri(sURL)
                End If
                bResult = True
            End If

        Catch ex As Exception

            bResult = True
            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return bResult

    End Function

    ''' <summary>
    ''' Opens the dashboard in the browser form, or falls back to the native frmHome when
    ''' OpenNavajoBrowser returns False.
    ''' </summary>
    Public Sub GoHome()

        If Not OpenNavajoBrowser("http://navajo.fws/home/dashboard.html") Then
            Dim frm As Jallavik.Macchine.Core.frmHome = priSearchForm(Of Jallavik.Macchine.Core.frmHome)()
            If frm Is Nothing Then
                frm = New Jallavik.Macchine.Core.frmHome
                frm.Text = frm.TabText
                frm.Show(cDockPanel)
            Else
                frm.Activate()
            End If
        End If

    End Sub

    Public Sub GoHomeMacchina(gGUID As Guid, iPagina As Integer)

        ' Page 1 selects the first address and any other page number the second. The machine GUID
        ' is then formatted into the {0} slot.
        Dim sURL As String = If(iPagina = 1, "http://navajo.fws/home/mac/rules.html?GUID={0}", "http://navajo.fws/home/mac/details.html?GUID={0}")

        If Not OpenNavajoBrowser(String.Format(sURL, gGUID.ToString())) Then
            ' In the fallback, a reused form receives the new GUID and page, and its caption is
            ' refreshed because TabText can depend on the machine shown.
            Dim frm As Jallavik.Macchine.Core.frmHomeMacchina = priSearchForm(Of Jallavik.Macchine.Core.frmHomeMacchina)()
            If frm Is Nothing Then
                frm = New Jallavik.Macchine.Core.frmHomeMacchina
                frm.GUID = gGUID
                frm.Text = frm.TabText
                frm.StartupPage = CType(iPagina, Jallavik.Macchine.Core.absHomeGenerator.enHomeMacchina)
                frm.Show(cDockPanel)
            Else
                frm.GUID = gGUID
                frm.GoToPage(CType(iPagina, Jallavik.Macchine.Core.absHomeGenerator.enHomeMacchina))
                frm.Text = frm.TabText
                frm.Activate()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the wizard modelessly and returns True once it is displayed, not when the backup
    ''' finishes. False means the wizard could not be created or shown.
    ''' </summary>
    Public Function BackupDBWizard() As Boolean

        Dim bResult As Boolean = False

        Try

            Dim frmWizard As New frmWizardBackupDB

            ' While either wizard is open, both the backup and the restore menu items stay
            ' disabled, so only one of the two can be started at a time.
            Dim deleOpening As EventHandler(Of EventArgs) = Sub(sender As Object, e As EventArgs)
                                                                mnuFileBackupDB.Enabled = False
                                                                mnuFileRestoreDB.Enabled = False
                                                            End Sub
            Dim deleClosing As EventHandler(Of EventArgs) = Sub(sender As Object, e As EventArgs)
                                                                mnuFileBackupDB.Enabled = True
                                                                mnuFileRestoreDB.Enabled = True
                                                            End Sub
            ' Wizard help requests open the requested topic from the same help file hlpProv uses.
            Dim deleHelping As EventHandler(Of Jallavik.Framework.EventArgs(Of String)) = Sub(sender As Object, e As Jallavik.Framework.EventArgs(Of String))
                                                                                               System.Windows.Forms.Help.ShowHelp(frmWizard, hlpProv.HelpNamespace, HelpNavigator.Topic, e.Value)
                                                                                           End Sub

            frmWizard.OpeningDelegate = deleOpening
            frmWizard.ClosingDelegate = deleClosing
            frmWizard.HelpingDelegate = deleHelping
            frmWizard.Show(Me)

            bResult = True

        Catch ex As Exception

            BaseApp.Current.EventMan.Generate(ex)
            bResult = False

        End Try

        Return bResult

    End Function

    ''' <summary>
    ''' Same modeless pattern as BackupDBWizard. It adds one hook before the restore, which needs
    ''' every child window closed, and one after it, which logs in again and rebuilds the workspace.
    ''' </summary>
    Public Function RestoreDBWizard() As Boolean

        Dim bResult As Boolean = False

        Try

            Dim frmWizard As New frmWizardRestoreDB

            Dim deleOpening As EventHandler(Of EventArgs) = Sub(sender As Object, e As EventArgs)
                                                                mnuFileBackupDB.Enabled = False
                                                                mnuFileRestoreDB.Enabled = False
                                                            End Sub
            Dim deleClosing As EventHandler(Of EventArgs) = Sub(sender As Object, e As EventArgs)
                                                                mnuFileBackupDB.Enabled = True
                                                                mnuFileRestoreDB.Enabled = True
                                                            End Sub
            Dim deleHelping As EventHandler(Of Jallavik.Framework.EventArgs(Of String)) = Sub(sender As Object, e As Jallavik.Framework.EventArgs(Of String))
                                                                                               System.Windows.Forms.Help.ShowHelp(frmWizard, hlpProv.HelpNamespace, HelpNavigator.Topic, e.Value)
                                                                                           End Sub
            ' Keeps asking while children remain and the user answers Yes, because a child can
            ' refuse to close and the question must then be asked again. Answering anything else
            ' leaves children open and cancels the restore.
            Dim deleBeforeAction As EventHandler(Of System.ComponentModel.CancelEventArgs) =
                Sub(sender As Object, e As System.ComponentModel.CancelEventArgs)
                    Dim enResult As enMsgBoxResult = enMsgBoxResult.Yes
                    While MdiChildren.Length > 0 And enResult = enMsgBoxResult.Yes
                        BaseApp.Current.EventMan.Generate(139)
                        enResult = BaseApp.Current.EventMan.Display()
                        If enResult = enMsgBoxResult.Yes Then
                            For Each frm As Form In MdiChildren
                                frm.Close()
                            Next
                        End If
                    End While
                    ' The restore is cancelled whenever any MDI child is still open at this point.
                    e.Cancel = MdiChildren.Length > 0
                    If Not e.Cancel Then
                        ' Before the restore, an extended logger saver is switched to mode None
                        ' and the dock panel is reset.
                        Dim objSaver As clGlobalLoggerSaver = CType(BaseApp.Current, CEMApp).GlobalLoggerSaver
                        If objSaver IsNot Nothing AndAlso TypeOf objSaver Is clGlobalLoggerSaverExtended Then
                            objSaver.SaverMode = enGlobalLoggerSaverMode.None
                        End If
                        Jallavik.Framework.UI.FormManager.FormManager.Current.OnResetDockPanel()
                    End If
                End Sub
            ' Runs only when the restore reports OK. The splash screen is turned off, stats are
            ' generated and updates are run. Login is then retried until it succeeds, the form
            ' manager is rebuilt on the dock panel, the user label is refreshed and the home page
            ' opens.
            Dim deleAfterAction As EventHandler(Of Jallavik.Framework.EventArgs(Of enRANUActionStatus)) =
                Sub(sender As Object, e As Jallavik.Framework.EventArgs(Of enRANUActionStatus))
                    If e.Value = enRANUActionStatus.OK Then
                        Try
                            Dim objApp As CEMApp = CType(BaseApp.Current, CEMApp)
                            Dim bLogin As Boolean = False
                            objApp.ShowSplashScreen = False
                            objApp.GenerateStats()
                            If objApp.RunUpdates() Then
                                Do
                                    bLogin = objApp.Login()
                                Loop Until bLogin
                            End If
                            ' If RunUpdates returned False, no login happened and the workspace is
                            ' not rebuilt.
                            If bLogin Then
                                Jallavik.Framework.UI.FormManager.FormManager.Current.Init(cDockPanel)
                                panUtente.Text = My.Settings.UtenteDS
                                GoHome()
                            End If
                        Catch exAfter As Exception
                            BaseApp.Current.GlobalLogger.Append(exAfter)
                        End Try
                    End If
                End Sub

            frmWizard.OpeningDelegate = deleOpening
            frmWizard.ClosingDelegate = deleClosing
            frmWizard.HelpingDelegate = deleHelping
            frmWizard.BeforeActionDelegate = deleBeforeAction
            frmWizard.AfterActionDelegate = deleAfterAction
            frmWizard.Show(Me)

            bResult = True

        Catch ex As Exception

            BaseApp.Current.EventMan.Generate(ex)
            bResult = False

        End Try

        Return bResult

    End Function

    ''' <summary>
    ''' Returns True when there were no documents, or when all of them closed. It returns False when
    ''' any document is still open afterwards, for example one that refused to close, or when an
    ''' exception occurred.
    ''' </summary>
    Public Function CloseDocuments() As Boolean

        Dim bResult As Boolean = False

        Try

            ' Works on a snapshot, since closing documents changes the panel's live collection.
            Dim arrDocuments As IDockContent() = cDockPanel.DocumentsToArray()

            If arrDocuments IsNot Nothing AndAlso arrDocuments.Length > 0 Then

                Dim arrRemaining As IDockContent()

                For i As Integer = 0 To arrDocuments.Length - 1
                    If arrDocuments(i) IsNot Nothing AndAlso TypeOf arrDocuments(i) Is DockContent Then
                        CType(arrDocuments(i), DockContent).Close()
                    End If
                Next

                ' The panel is queried again because a Close call may leave the document open.
                arrRemaining = cDockPanel.DocumentsToArray()

                If arrRemaining IsNot Nothing AndAlso arrRemaining.Length > 0 Then
                    bResult = False
                Else
                    bResult = True
                End If

            Else
                bResult = True
            End If

        Catch ex As Exception

            bResult = False
            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return bResult

    End Function

    ''' <summary>
    ''' Makes the bars of the current document take part in the main window's merge. The search
    ''' consumer is cleared first, so it stays Nothing unless the active form is an
    ''' IFactoryConsumer.
    ''' </summary>
    Public Sub ReMerge()

        Try

            BaseApp(Of CEMApp).Current.SearchConsumer = Nothing

            ' The previous child's items are reverted before merging, so merges from earlier
            ' children do not pile up on the main bars. Mono's RevertMerge throws on a bar that holds no
            ' merge (.NET returns False): such a bar is left as it is.
            For Each bar As ToolStrip In {barMain, barStatus}
                Try : ToolStripManager.RevertMerge(bar) : Catch exNone As ArgumentNullException : End Try
            Next

            ' Under the dock panel a document is a dock content, not an MDI child: the one its pane shows merges the same way.
            Dim panDocument As DockPane = cDockPanel.ActiveDocumentPane
            ' The MDI child is preferred. Otherwise the form shown in the active document pane is
            ' used, and Nothing when there is no pane or its content is not a Form.
            Dim frmActive As Form = If(ActiveMdiChild, If(panDocument Is Nothing, Nothing, TryCast(panDocument.ActiveContent, Form)))
            If frmActive IsNot Nothing Then

                If TypeOf frmActive Is IFactoryConsumer Then
                    BaseApp(Of CEMApp).Current.SearchConsumer = CType(frmActive, IFactoryConsumer)
                End If

                ' The child's bars are found by the same control names as the main bars.
                ' IndexOfKey returns -1 when the child has no such bar, and that bar is then
                ' skipped.
                Dim iMain As Integer = frmActive.Controls.IndexOfKey(barMain.Name)
                Dim iStatus As Integer = frmActive.Controls.IndexOfKey(barStatus.Name)

                If iMain >= 0 Then
                    ToolStripManager.Merge(CType(frmActive.Controls(iMain), ToolStrip), barMain)
                End If

                If iStatus >= 0 Then
                    ToolStripManager.Merge(CType(frmActive.Controls(iStatus), ToolStrip), barStatus)
                End If

            End If

        Catch ex As Exception

        Finally

            ' The "Indicate" log entries are cleared after every merge attempt, whether it
            ' succeeded or not.
            BaseApp.Current.GlobalLogger.Clear("Indicate")

        End Try

    End Sub

    ''' <summary>
    ''' Requires the user's authorization first. If child windows are open, the user must confirm
    ''' with OK, and every document must then close, before the import dialog opens.
    ''' </summary>
    Public Function ImportMacchina() As Boolean

        Dim bResult As Boolean = False

        If priCheckUserAuthorization(2755) Then

            Dim bContinue As Boolean = MdiChildren.Length = 0

            ' With no child windows the prompt is skipped. When the event is not generated, or the
            ' answer is not OK, bContinue stays False and nothing is imported.
            If Not bContinue AndAlso BaseApp.Current.EventMan.Generate(2703) AndAlso BaseApp.Current.EventMan.Display() = enMsgBoxResult.OK Then
                bContinue = CloseDocuments()
            End If

            If bContinue Then

                ' The LEGACY.IMP debug flag selects the legacy dialog, which counts as success on
                ' OK alone. Otherwise the dialog's table and parameters open the import view, with
                ' the dialog as parent consumer.
                Dim bLegacy As Boolean = sDebugFeatures.Contains("LEGACY.IMP")
                Dim frm As New Jallavik.Macchine.Core.Import.frmImportMacchina(bLegacy)

                If frm.ShowDialog(Me) = DialogResult.OK Then
                    If Not bLegacy Then
                        Dim args As New Jallavik.Macchine.Core.WinManager.Events.OpenProFormConsumerEventArgs(frm.DataMemberTable, Guid.Empty, frm.Parameters)
                        args.ParentConsumer = frm
                        bResult = Jallavik.Framework.UI.FormManager.FormManager(Of Jallavik.Macchine.Core.WinManager.WinManager).Current.OpenPerfImport(args)
                    Else
                        bResult = True
                    End If
                End If

                ' Collects generations 0 and 1 after the dialog closes, whatever its result.
                GC.Collect(1)

            End If

        End If

        Return bResult

    End Function

    ''' <summary>
    ''' Opens the export with no filter.
    ''' </summary>
    Public Function ExportMacchina() As Boolean

        Return ExportMacchina(String.Empty)

    End Function

    ''' <summary>
    ''' Requires authorization. The filter is passed to the dialog. LEGACY.EXP chooses between the
    ''' legacy result (True on OK) and the export view opened from the dialog's table and
    ''' parameters.
    ''' </summary>
    Public Function ExportMacchina(sFilter As String) As Boolean

        Dim bResult As Boolean = False

        If priCheckUserAuthorization(2655) Then

            Dim bLegacy As Boolean = sDebugFeatures.Contains("LEGACY.EXP")
            Dim frm As New Jallavik.Macchine.Core.Export.frmExportMacchina(bLegacy)
            frm.Filter = sFilter

            If frm.ShowDialog(Me) = DialogResult.OK Then
                If Not bLegacy Then
                    Dim args As New Jallavik.Macchine.Core.WinManager.Events.OpenProFormConsumerEventArgs(frm.DataMemberTable, Guid.Empty, frm.Parameters)
                    args.ParentConsumer = frm
                    bResult = Jallavik.Framework.UI.FormManager.FormManager(Of Jallavik.Macchine.Core.WinManager.WinManager).Current.OpenPerfExport(args)
                Else
                    bResult = True
                End If
            End If

        End If

        Return bResult

    End Function

    ''' <summary>
    ''' Opens the norm export with no filter.
    ''' </summary>
    Public Function ExportNorma() As Boolean

        Return ExportNorma(String.Empty)

    End Function

    ''' <summary>
    ''' Returns True only for an authorized user who confirms the dialog with OK.
    ''' </summary>
    Public Function ExportNorma(sFilter As String) As Boolean

        Dim bResult As Boolean = False

        If priCheckUserAuthorization(2665) Then
            If (New Jallavik.Macchine.Core.Export.frmExportNorma With {.Filter = sFilter}).ShowDialog(Me) = DialogResult.OK Then
                bResult = True
            End If
        End If

        Return bResult

    End Function

    ''' <summary>
    ''' Lists each unsaved consumer that is a Form, one per line prefixed by " - ". For windows A
    ''' and B the tip reads header, colon, a blank line from the first separator, " - A" and " - B".
    ''' When nothing is listed, or an error occurs, the tip becomes the no-pending-changes text.
    ''' </summary>
    Private Sub priRefreshSaveAllToolTip()

        Dim sToolTip As String = String.Empty

        Try

            If UnsavedFactoryConsumers.Count > 0 Then
                For Each objConsumer As IFactoryConsumerState In UnsavedFactoryConsumers
                    If TypeOf objConsumer Is Form Then
                        Dim frm As Form = CType(objConsumer, Form)
                        sToolTip = sToolTip & Environment.NewLine & " - " & frm.Text
                    End If
                Next
            End If

            If Not String.IsNullOrEmpty(sToolTip) Then
                sToolTip = BaseApp.GetString("Salva tutte le finestre con modifiche in sospeso") & ":" & Environment.NewLine & sToolTip
            End If

        Catch ex As Exception

            sToolTip = String.Empty
            BaseApp.Current.GlobalLogger.Append(ex)

        Finally

            If String.IsNullOrEmpty(sToolTip) Then
                sToolTip = BaseApp.GetString("Nessuna finestra con modifiche in sospeso da salvare")
            End If

            buSaveAll.ToolTipText = sToolTip

        End Try

    End Sub

    ''' <summary>
    ''' Returns the first open form of type T, or Nothing. MDI children are searched first, then
    ''' every open form of the application, which also finds dock contents that are not MDI
    ''' children.
    ''' </summary>
    Private Function priSearchForm(Of T As Form)() As T

        Dim frmFound As T = Nothing

        For Each frm As Form In MdiChildren
            If TypeOf frm Is T Then
                frmFound = CType(frm, T)
                Exit For
            End If
        Next

        If frmFound Is Nothing Then
            For Each frm As Form In Application.OpenForms
                If TypeOf frm Is T Then
                    frmFound = CType(frm, T)
                    Exit For
                End If
            Next
        End If

        Return frmFound

    End Function

End Class

End Namespace
