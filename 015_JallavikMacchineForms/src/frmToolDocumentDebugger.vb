' Docked tool window that lists a document's errors from a DataTable in a grid and follows one
' master document window. AddHandlerToMasterContent subscribes to the master's DockStateChanged
' event, its dock panel's ActiveDocumentChanged event and its FormClosed event. Through these, the
' tool shows itself while the master is the active document, hides otherwise, and closes itself
' when the master closes. When setup succeeded, a user close becomes a hide; a forced close or the
' master's closing swaps in the handler that releases everything. Selecting a row stores its
' "Where" value as Destination, and a double-click hands that value to the master's "SelectObject"
' command.
Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.List
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Datasets
Imports BrightIdeasSoftware

<CALVIVANWindowAttribute("DocumentDebugger.tool", False)> _
Public Class frmToolDocumentDebugger
    Implements IWinManagerToolWindow

    ''' <summary>
    ''' In design mode the constructor stops right after InitializeComponent, so the designer never
    ''' reaches BaseApp services, the context menu or the logger.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If BaseApp.DesignMode Then Return

        BaseApp.FixDefaultFont(MyBase.Controls)

        MyBase.TabText = MyBase.Text
        ' Hide-on-close is left to the FormClosing handlers instead, because they must tell a user
        ' close from a forced or master-driven close.
        MyBase.HideOnClose = False

        ' The FormClosing handler depends on whether setup succeeded. On success, a user close is
        ' cancelled and becomes a hide. On failure, every close goes straight to releasing the
        ' master's handlers.
        If InitializeMoreComponent() Then
            AddHandler Me.FormClosing, AddressOf frmToolDocumentDebugger_FormClosing_UserClosing
        Else
            AddHandler Me.FormClosing, AddressOf frmToolDocumentDebugger_FormClosing
        End If
    End Sub

    ''' <summary>
    ''' Holds the last table bound by ShowItem, so that passing the same instance again does not
    ''' rebind the grid.
    ''' </summary>
    Private tableResults As DataTable = Nothing
    ''' <summary>
    ''' Holds the "Where" value of the selected grid row, or Nothing when no row is selected, the
    ''' cell is null or the lookup failed.
    ''' </summary>
    Private objDestination As Object = Nothing

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property Destination() As Object
        Get
            Return Me.objDestination
        End Get
        Protected Set(ByVal value As Object)
            Me.objDestination = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True when there is no master, or the master has no "SelectObject" command, as well
    ''' as when the command runs; only an exception gives False. The command receives Destination,
    ''' which may be Nothing.
    ''' </summary>
    Public Overridable Function SelectDestination() As Boolean
        Dim boResult As Boolean = True
        Try
            'this handle select event from the current docked master...
            Dim ctl As IWinManagerReferenceWindow = Nothing
            ' The master only takes part if it implements IWinManagerReferenceWindow; any other
            ' DockContent leaves ctl at Nothing and nothing is sent.
            If Me.CurrentMasterContent IsNot Nothing Then
                If TypeOf Me.CurrentMasterContent Is IWinManagerReferenceWindow Then
                    ctl = DirectCast(Me.CurrentMasterContent, IWinManagerReferenceWindow)
                End If
            End If
            If ctl IsNot Nothing Then
                'check if it has a select command !
                Dim dlg As EventHandler(Of EventArgs) = ctl.CommandDelegate("SelectObject")
                If dlg IsNot Nothing Then
                    Dim args As New EventArgs(Of Object)(Me.Destination)
                    dlg(Me, args)
                    boResult = True
                End If
            End If
        Catch ex As Exception
            boResult = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boResult
    End Function

    ''' <summary>
    ''' The title includes the master's CI only when the master is a frmDoc; any other master shows
    ''' "&lt;null&gt;", and no master gives the plain title. The Finally block writes both TabText
    ''' and Text even when the lookup throws.
    ''' </summary>
    Protected Overridable Sub proRefreshFormTitle()
        Dim tabTitle As String = String.Empty

        Try
            If CurrentMasterContent IsNot Nothing Then
                'this handle select event from the current docked master...
                Dim sCI As String = If(TypeOf CurrentMasterContent Is frmDoc, DirectCast(CurrentMasterContent, frmDoc).CI, "<null>")
                tabTitle = BaseApp.GetStringFormat("Debugger documenti - Errori per '{0}'", sCI)
            Else
                tabTitle = BaseApp.GetString("Debugger documenti - Errori")
            End If
        Catch ex As Exception
            tabTitle = BaseApp.GetString("Debugger documenti - Errori")
        Finally
            MyBase.TabText = tabTitle
            MyBase.Text = tabTitle
        End Try
    End Sub

    ''' <summary>
    ''' The ActiveDocumentChanged subscription is kept only while the master is docked as a
    ''' document. The handler is always removed first, which is harmless when absent, so re-entering
    ''' Document state never adds it twice.
    ''' </summary>
    Private Sub frmCurrentMasterContent_DockStateChanged(sender As Object, e As EventArgs)
        If CurrentMasterContent IsNot Nothing AndAlso _
           CurrentMasterContent.DockPanel IsNot Nothing Then
            'remove handler....
            RemoveHandler CurrentMasterContent.DockPanel.ActiveDocumentChanged, AddressOf frmCurrentMasterContent_DockPanel_ActiveDocumentChanged
            If CurrentMasterContent.DockState = DockingSuite.Docking.DockState.Document Then
                'add handler.....
                AddHandler CurrentMasterContent.DockPanel.ActiveDocumentChanged, AddressOf frmCurrentMasterContent_DockPanel_ActiveDocumentChanged
            End If
        End If
    End Sub

    ''' <summary>
    ''' The sender check ignores events raised by any dock panel other than the master's current
    ''' one.
    ''' </summary>
    Private Sub frmCurrentMasterContent_DockPanel_ActiveDocumentChanged(sender As Object, e As EventArgs)
        Try
            If CurrentMasterContent IsNot Nothing AndAlso _
               sender Is CurrentMasterContent.DockPanel Then
                '----------------------------------------------------------------------------------------------------------
                'NOTA: BUSINESS LOGIC:
                'quando viene attivato un dentro del pannello di MDI contenitore del documento
                'corrente, mostra il tool associato al documento se e' visibile, altrimenti nascondilo
                '----------------------------------------------------------------------------------------------------------
                If (CurrentMasterContent.DockPanel.ActiveDocument Is CurrentMasterContent) Then
                    If Not Me.Visible Then
                        Me.Show()
                    End If
                Else
                    If Me.Visible Then
                        Me.Hide()
                        ' While hidden, the tool is reset to the right-hand dock position before
                        ' the master next becomes active.
                        Me.DockState = DockingSuite.Docking.DockState.DockRight
                    End If
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The handlers are swapped before closing so that this close is not turned into a hide by the
    ''' user-closing handler. The swap lets frmToolDocumentDebugger_FormClosing run instead, which
    ''' releases the master.
    ''' </summary>
    Private Sub frmCurrentMasterContent_FormClosed(sender As Object, e As FormClosedEventArgs)
        Try
            'forza chiusura con dispose...
            RemoveHandler Me.FormClosing, AddressOf frmToolDocumentDebugger_FormClosing_UserClosing
            AddHandler Me.FormClosing, AddressOf frmToolDocumentDebugger_FormClosing
            MyBase.Close()
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' For a user close, only the dock event subscriptions are dropped. The FormClosed subscription
    ''' and CurrentMasterContent stay, so the master's closing still closes and releases this tool.
    ''' Every other close reason goes through the full release.
    ''' </summary>
    Private Sub frmToolDocumentDebugger_FormClosing_UserClosing(sender As Object, e As FormClosingEventArgs)
        If e.CloseReason = CloseReason.UserClosing Then
            'nasconde, lo deve fare su comando del master...
            e.Cancel = True
            Me.Hide()
            'gestione eventi delegati : devo rimuoverli tutti se sono dichiarati e sono stati aggiunti forzatamente !
            If Me.CurrentMasterContent IsNot Nothing Then
                'l'utente di sicuro non lo ha chiuso !
                RemoveHandler CurrentMasterContent.DockStateChanged, AddressOf Me.frmCurrentMasterContent_DockStateChanged
                If CurrentMasterContent.DockPanel IsNot Nothing Then
                    RemoveHandler CurrentMasterContent.DockPanel.ActiveDocumentChanged, AddressOf frmCurrentMasterContent_DockPanel_ActiveDocumentChanged
                End If
            End If
        Else
            frmToolDocumentDebugger_FormClosing(sender, e)
        End If
    End Sub

    Private Sub frmToolDocumentDebugger_FormClosing(sender As Object, e As FormClosingEventArgs)
        'chiude e liabera il documento e il mastercontent..
        RemoveHandlerFromMasterContent()
    End Sub

    ''' <summary>
    ''' DockStateChanged is subscribed only while the tool is visible. Removing before adding keeps
    ''' a visibility toggle from stacking a second subscription.
    ''' </summary>
    Private Sub frmToolDocumentDebugger_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.CurrentMasterContent IsNot Nothing Then
            RemoveHandler CurrentMasterContent.DockStateChanged, AddressOf Me.frmCurrentMasterContent_DockStateChanged
            If Me.Visible Then AddHandler CurrentMasterContent.DockStateChanged, AddressOf Me.frmCurrentMasterContent_DockStateChanged
        End If
    End Sub

    ''' <summary>
    ''' The check, icon and radio columns are hidden whether or not a layout exists. The empty-list
    ''' text and the group title converter for the first column are set only when the
    ''' "DEBUGGER.TOOL" layout loads.
    ''' </summary>
    Private Sub frmToolDocumentDebugger_Load(sender As Object, e As EventArgs) Handles Me.Load
        'force draw solution...
        Me.grdResults.OwnerDraw = True
        'load settings...
        Me.grdResults.ColumnCheckVisible = False
        Me.grdResults.ColumnIconVisible = False
        Me.grdResults.ColumnRadioVisible = False
        If Me.grdResults.LoadLayout("DEBUGGER.TOOL") Then
            Me.grdResults.EmptyListMsg = BaseApp.GetString("Nessun errore presente nel documento")
            If Me.grdResults.AllColumns(0) IsNot Nothing Then
                Me.grdResults.AllColumns(0).GroupKeyToTitleConverter = AddressOf grdResults_GroupKeyToTitleConverter
            End If
        End If
    End Sub

    Private Sub grdResults_DoubleClick(sender As Object, e As EventArgs) Handles grdResults.DoubleClick
        'run editor...
        Me.SelectDestination()
    End Sub

    ''' <summary>
    ''' Destination is cleared before the lookup. A row without a "Where" value, or a failing
    ''' lookup, therefore leaves Nothing rather than the previous row's target.
    ''' </summary>
    Private Sub grdResults_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles grdResults.ItemSelectionChanged
        Me.Destination = Nothing
        Try
            Dim dtR As DataRow = Me.grdResults.ObjectToDataRow
            If dtR IsNot Nothing AndAlso Not dtR.IsNull("Where") Then
                Me.Destination = dtR("Where")
            End If
        Catch ex As Exception
            Me.Destination = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Group keys are expected to be severity values. A boxed number of the enum's type becomes its
    ''' severity text. A key that passes IsNumeric but cannot be cast, such as the string "2",
    ''' throws on the DirectCast and falls back to "&lt;sconosciuto&gt;", as does Nothing.
    ''' </summary>
    Private Function grdResults_GroupKeyToTitleConverter(groupKey As Object) As String
        Try
            If groupKey IsNot Nothing AndAlso _
               IsNumeric(groupKey) Then
                Return clGlobalLogger.SeverityString(DirectCast(groupKey, enGlobalLoggerSeverity))
            End If
            Return BaseApp.GetString("<sconosciuto>")
        Catch ex As Exception
            Return BaseApp.GetString("<sconosciuto>")
        End Try
    End Function

    ''' <summary>
    ''' Returns False if any step throws; the constructor uses this to choose the closing behaviour.
    ''' Layout is resumed in Finally whatever happens. The icon reflects the severity of the last
    ''' error recorded by the event manager.
    ''' </summary>
    Private Function InitializeMoreComponent() As Boolean
        Dim boResult As Boolean = False
        Me.SuspendLayout()
        Try
            'title...
            proRefreshFormTitle()
            'context menu...
            MyBase.TabPageContextMenuStrip = Framework.UI.Menu.clContextMenuManager.CreateStrip("MAIN.DOCK", Nothing, Me)
            Me.Icon = clGlobalLogger.SeverityIcon(BaseApp.Current.EventMan.LastError.Severity)
            boResult = True
        Catch ex As Exception
            boResult = False
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try
        Return boResult
    End Function

#Region " Master document locale "

    Private frmCurrentMasterContent As DockingSuite.Docking.DockContent = Nothing
    'MUTA IL DocContent corrente.....
    Public Function AddHandlerToMasterContent(ByVal frmNewMasterContent As Jallavik.Framework.UI.DockingSuite.Docking.DockContent) As Boolean Implements Jallavik.Macchine.Core.WinManager.Interfaces.IWinManagerToolWindow.AddHandlerToMasterContent
        Dim boResult As Boolean = False
        Try
            If frmNewMasterContent Is Nothing Then
                boResult = Me.RemoveHandlerFromMasterContent()
                Exit Try
            End If
            'remove the handler from the old...
            If Me.CurrentMasterContent IsNot Nothing Then
                ' If detaching throws, CurrentMasterContent stays set, the block below is skipped,
                ' and the call returns False without subscribing to the new master.
                Me.RemoveHandlerFromMasterContent()
            End If
            'setup handler into new...
            If Me.CurrentMasterContent Is Nothing Then
                'always setup handler to dock events changes, eg: tab activation
                AddHandler frmNewMasterContent.DockStateChanged, AddressOf Me.frmCurrentMasterContent_DockStateChanged
                'to track DockStateChanged and avoid cross references !
                If frmNewMasterContent.DockState = DockingSuite.Docking.DockState.Document AndAlso _
                   frmNewMasterContent.DockPanel IsNot Nothing Then
                    ' Subscribed only if the master is already docked as a document. Otherwise
                    ' frmCurrentMasterContent_DockStateChanged adds it once the master reaches
                    ' Document state.
                    AddHandler frmNewMasterContent.DockPanel.ActiveDocumentChanged, AddressOf frmCurrentMasterContent_DockPanel_ActiveDocumentChanged
                End If
                'to track the dispose of the MasterContent.....
                AddHandler frmNewMasterContent.FormClosed, AddressOf Me.frmCurrentMasterContent_FormClosed
                boResult = True
            End If
        Catch ex As Exception
            boResult = False
            BaseApp.Current.EventMan.Generate(ex)
        Finally
            ' A failed setup leaves the previous value, which is Nothing after a successful
            ' detach, so a half-subscribed master is never recorded.
            If boResult Then CurrentMasterContent = frmNewMasterContent
            'sistema il testo della finestra...
            proRefreshFormTitle()
        End Try
        Return boResult
    End Function

    Public Property CurrentMasterContent As Jallavik.Framework.UI.DockingSuite.Docking.DockContent Implements Jallavik.Macchine.Core.WinManager.Interfaces.IWinManagerToolWindow.CurrentMasterContent
        Get
            Return frmCurrentMasterContent
        End Get
        Protected Set(ByVal value As Jallavik.Framework.UI.DockingSuite.Docking.DockContent)
            frmCurrentMasterContent = value
        End Set
    End Property

    ''' <summary>
    ''' Returns False when no master is set. The master reference is cleared only when every
    ''' unsubscription succeeded, so a failure leaves it in place for another attempt.
    ''' </summary>
    Public Function RemoveHandlerFromMasterContent() As Boolean Implements Jallavik.Macchine.Core.WinManager.Interfaces.IWinManagerToolWindow.RemoveHandlerFromMasterContent
        Dim boResult As Boolean = False
        Try
            'remove the handler from the old...
            If CurrentMasterContent IsNot Nothing Then
                ' An empty key with a Nothing value is the setter's clear-all case: it drops every
                ' extra parameter along with the master.
                Me.ExtraParameters(String.Empty) = Nothing
                'always setup handler to dock events changes, eg: tab activation
                RemoveHandler CurrentMasterContent.DockStateChanged, AddressOf Me.frmCurrentMasterContent_DockStateChanged
                'to track DockStateChanged and avoid cross references !
                If CurrentMasterContent.DockPanel IsNot Nothing Then
                    RemoveHandler CurrentMasterContent.DockPanel.ActiveDocumentChanged, AddressOf frmCurrentMasterContent_DockPanel_ActiveDocumentChanged
                End If
                'to track the dispose of the MasterContent.....
                RemoveHandler CurrentMasterContent.FormClosed, AddressOf Me.frmCurrentMasterContent_FormClosed
                boResult = True
            End If
        Catch ex As Exception
            boResult = False
            BaseApp.Current.EventMan.Generate(ex)
        Finally
            If boResult Then CurrentMasterContent = Nothing
        End Try
        Return boResult
    End Function

#End Region

#Region " extraParameters locale "

    ''' <summary>
    ''' Created on the first write of a non-empty key with a non-null value, and set back to Nothing
    ''' when cleared. Reads while it is Nothing or empty return Nothing.
    ''' </summary>
    Private dicExtraParameters As Dictionary(Of String, Object) = Nothing
    'usato per settare contesti su strumenti o web browser !
    Public Overridable Property ExtraParameters(ByVal sKey As String) As Object Implements Jallavik.Macchine.Core.WinManager.Interfaces.IWinManagerToolWindow.ExtraParameters
        Get
            'cerca dictionary di settings......
            Dim objResult As Object = Nothing
            If dicExtraParameters IsNot Nothing AndAlso _
               dicExtraParameters.Count > 0 Then
                ' A missing key yields Nothing, so a read cannot tell an absent key from one never
                ' stored.
                If Not dicExtraParameters.TryGetValue(sKey, objResult) Then
                    objResult = Nothing
                End If
            End If
            Return objResult
        End Get
        Set(ByVal value As Object)
            'add o remove...
            If dicExtraParameters Is Nothing Then
                ' With no dictionary yet, a write with an empty key or a Nothing value is ignored,
                ' since there is nothing to remove.
                If Not String.IsNullOrEmpty(sKey) AndAlso _
                   value IsNot Nothing Then
                    'add.....
                    dicExtraParameters = New Dictionary(Of String, Object) From {
                        {sKey, value}
                    }
                End If
            Else
                'esiste uno storage dictionary....
                If String.IsNullOrEmpty(sKey) AndAlso _
                   value Is Nothing Then
                    'remove .....
                    dicExtraParameters.Clear()
                    dicExtraParameters = Nothing
                    ' Example: set "a" to 1, then "a" to Nothing. This removes the key but keeps
                    ' the empty dictionary. A following write of empty key with Nothing reaches
                    ' this branch and discards the dictionary.
                    Exit Property
                End If
                'remove o cambia....
                If value Is Nothing Then
                    If dicExtraParameters.ContainsKey(sKey) Then
                        dicExtraParameters.Remove(sKey)
                    End If
                Else
                    'cambia....
                    If Not dicExtraParameters.ContainsKey(sKey) Then
                        ' A non-null value adds a new key or replaces an existing one, so
                        ' duplicate keys overwrite rather than fail.
                        dicExtraParameters.Add(sKey, value)
                    Else
                        dicExtraParameters(sKey) = value
                    End If
                End If
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Binds only a DataTable that differs from the one already shown. Nothing, any other type, or
    ''' the same instance again returns False without touching the grid. The window icon is
    ''' refreshed on every call unless an exception occurs earlier.
    ''' </summary>
    Public Function ShowItem(ByVal objItem As Object) As Boolean Implements Jallavik.Macchine.Core.WinManager.Interfaces.IWinManagerToolWindow.ShowItem
        Dim boResult As Boolean = False
        Try
            'usa il table caricato ?(no, dipende!)
            If objItem IsNot Nothing AndAlso _
               TypeOf objItem Is DataTable AndAlso _
               objItem IsNot tableResults Then
                'lo aggancia come datasource....
                Me.grdResults.SetDataSource(objItem, String.Empty)
                'save handle...
                Me.tableResults = DirectCast(objItem, DataTable)
                boResult = True
            End If
            Me.Icon = clGlobalLogger.SeverityIcon(BaseApp.Current.EventMan.LastError.Severity)
        Catch ex As Exception
            boResult = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boResult
    End Function

    ''' <summary>
    ''' Shadows the base Close, so callers using this type or the interface get this overload. Under
    ''' Windows Forms a Close called from code still arrives as UserClosing, so without the swap a
    ''' forced close would only hide the tool. Without boForce, whichever FormClosing handler is
    ''' registered decides.
    ''' </summary>
    Public Shadows Sub Close(ByVal boForce As Boolean) Implements Jallavik.Macchine.Core.WinManager.Interfaces.IWinManagerToolWindow.Close
        'se deve chiudersi realmente, aggiunge un dispose diretto 
        If boForce Then
            RemoveHandler Me.FormClosing, AddressOf frmToolDocumentDebugger_FormClosing_UserClosing
            AddHandler Me.FormClosing, AddressOf frmToolDocumentDebugger_FormClosing
        End If
        MyBase.Close()
    End Sub

End Class
