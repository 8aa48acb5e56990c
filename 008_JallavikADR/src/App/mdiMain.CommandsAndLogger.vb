Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.ADR.UserInterface.Dialogs
Imports Jallavik.ADR.UserInterface.DataGridView
Imports Jallavik.ADR.UserInterface.ObjectListView
Imports Jallavik.ADR.UserInterface
Imports Jallavik.Framework.Data
Imports Jallavik.Framework
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI.Controls.ObjectListView
Imports Jallavik.ADR.Datasets

Namespace App
Partial Public Class mdiMain
    Implements IAutoUpdaterBaseListener, ISupportContextMenuClickAndOpening, IGlobalLoggerExtendedListener

#Region " UI Commands management "

    ''' <summary>
    ''' Initializes the commands.
    ''' </summary>
    Public Sub InitializeCommands()

        Try
            AddHandler DropDownOpeningUICommand, AddressOf mdiMain_DropDownOpeningUICommand
            AddHandler ExecuteUICommand, AddressOf mdiMain_ExecuteUICommand
            AddHandler FormClosed, AddressOf mdiMain_FormClosed_Commands

            ' The layout rows are changed before any menu is built from them, so the hidden
            ' entries are never created. Moving this after the CreateItems calls would leave them
            ' in place.
            If Not BaseApp(Of ADRApp).Current.EnabledFeatures.HasFlag(enAppAvailableFeatures.Manager) Then

                ' The separator is hidden together with the entries.
                Dim arrMenuNames() As String =
                    {"mnuFileOpenAnagrafica", "mnuFileOpenEventi", "mnuFileOpenDocumentiDocRelazione",
                     "mnuFileOpenDocumentiDocRelazioneIncidente", "mnuFileOpenDocumentiProcedura", "sep1023"}
                Dim tblMenu As DataTable = BaseApp.Current.LocaleDataSet.Tables("MenuLayout")
                Dim strWhere As String
                Dim rowsMenu() As DataRow

                For Each strMenuName In arrMenuNames
                    'Retrieve menu row (if exists)
                    strWhere = $" Name = '{strMenuName}' "
                    rowsMenu = tblMenu.Select(strWhere)

                    ' A name missing from the layout selects no rows and is skipped.
                    If rowsMenu IsNot Nothing AndAlso rowsMenu.Length > 0 Then

                        For Each rowMenu In rowsMenu
                            ' This edits the shared locale table, so every later menu built from
                            ' MenuLayout in this session also sees these entries hidden and
                            ' disabled.
                            rowMenu("Visible") = False
                            rowMenu("Enabled") = False
                        Next
                    End If
                Next
            End If

            'NOTE: Buttons on main toolbar bar
            Dim arr() As ToolStripItem
            arr = clContextMenuManager.CreateItems("MAIN.BAR", Nothing, Me)

            ' If no items come back, the toolbar keeps only its designer button.
            If arr IsNot Nothing AndAlso arr.Length > 0 Then
                ' The toolbar uses the standard picture size and the menu uses the small one. Each
                ' is set before its items are added.
                barMain.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(ApplicationUIElement.StandardPictureSize))
                barMain.Items.AddRange(arr)

                ' Collega i controlli specifici alle procedure e titoli al buffer
                priAssignControls(arr)
            End If

            'NOTE: Main menu bar
            arr = clContextMenuManager.CreateItems("MAIN", Nothing, Me)

            If arr IsNot Nothing AndAlso arr.Length > 0 Then
                barMenu.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(ApplicationUIElement.SmallPictureSize))
                barMenu.Items.AddRange(arr)

                ' Collega i controlli specifici alle procedure e titoli al buffer
                priAssignControls(arr)
            End If

            'NOTE: Status bar
            barStatus.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(ApplicationUIElement.XSPictureSize))


        Catch ex As Exception

            ' remove this form from the list of forms to check for UI commands
            RemoveHandler DropDownOpeningUICommand, AddressOf mdiMain_DropDownOpeningUICommand
            RemoveHandler ExecuteUICommand, AddressOf mdiMain_ExecuteUICommand
            RemoveHandler FormClosed, AddressOf mdiMain_FormClosed_Commands

            Global.Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

        End Try

    End Sub

#End Region


#Region " Logger interface "

    Private deleLogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs)
    Private deleLogClearedDelegate As EventHandler(Of EventArgs(Of String))

    ''' <summary>
    ''' Specifies the severity and category of messages that will be written to
    ''' an external collector listener, which can be activated using the
    ''' enable/disable buttons, or using any other logic (configuration file, Registry, manual).
    ''' Ad esempio impostare a Application.Severity per vedere soltanto gli errori gestiti dall'utente e non quelli che rappresentano eventi inaspettati
    ''' </summary>
    Public ReadOnly Property MinimalSeverity As enGlobalLoggerSeverity Implements IGlobalLoggerExtendedListener.MinimalSeverity
        Get
            ' Only messages at User severity or above reach this window.
            Return enGlobalLoggerSeverity.User
        End Get
    End Property

    ''' <summary>
    ''' When implemented by a derived class, it returns a string with the indication of the target logger area.
    ''' As default return nothing/null that means every area.
    ''' </summary>
    Public ReadOnly Property TargetArea As String Implements IGlobalLoggerExtendedListener.TargetArea
        Get
            ' A semicolon-separated list of areas, for example
            ' "Indicate;Indicate.Tools;Indicate.FileNew".
            Return "Indicate;Indicate." & enMenuIndex.Tools.ToString() & ";Indicate." & enMenuIndex.FileNew.ToString()
        End Get
    End Property

    ''' <summary>
    ''' When implemented by a derived class, it indicates if all the string that are going to be inserted into the log, will be managed with a format mask.
    ''' </summary>
    Public ReadOnly Property ApplyFormatMask As Boolean
        Get
            ' Log strings are passed through as they are, without a format mask.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Delegate invoked when a log will be added.
    ''' </summary>
    Public Property LogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) Implements IGlobalLoggerExtendedListener.LogEventTriggeredDelegate
        Get
            Return deleLogEventTriggeredDelegate
        End Get
        Protected Set(value As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs))
            ' The setter is protected, so only this class or a derived one can replace the
            ' delegate.
            deleLogEventTriggeredDelegate = value
        End Set
    End Property

    ''' <summary>
    ''' Delegate invoked when the whole log will be cleared.
    ''' </summary>
    Public Property LogClearedDelegate As EventHandler(Of EventArgs(Of String)) Implements IGlobalLoggerExtendedListener.LogClearedDelegate
        Get
            Return deleLogClearedDelegate
        End Get
        Protected Set(value As EventHandler(Of EventArgs(Of String)))
            deleLogClearedDelegate = value
        End Set
    End Property

#End Region

End Class
End Namespace
