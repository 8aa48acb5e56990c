' Routes named menu and toolbar commands for the main MDI window to handlers grouped by name
' prefix (File, View, Tools, Window, Help) and keeps menus in step with the current state before
' they open. mdiMain_ExecuteUICommand chooses a handler from the prefix of e.Name. Each handler
' sets e.Managed back to False for names it does not know, and returns False after logging any
' exception. priAssignControls has to run over the built menu first so that the fields it binds
' exist. mdiMain_FormClosed_Commands releases the edit menu manager and detaches the event
' handlers when the window closes.
Imports System.IO.Ports
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Reports
Imports Jallavik.ADR.Shared
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.App
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.Data.Entities
Imports Jallavik.Framework.UI.Data.EntityMigration.Core
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.UI.Data.Sql
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.Views
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.Core.Async
Imports Jallavik.ADR.Entities.Migration.Main
Imports Jallavik.Framework.UI.Object
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Events

Namespace App
Partial Class mdiMain
    Inherits Form
    Implements IAutoUpdaterBaseListener
    Implements ISupportContextMenuClickAndOpening
    Implements IGlobalLoggerExtendedListener
#Region "Private Members"
    ''' <summary>
    ''' Returns True unless an exception is caught. Where a document is opened, the result is Item1
    ''' of the tuple from OpenDOC, so a failed open also returns False and makes the router display
    ''' pending events.
    ''' </summary>
    Protected Overridable Function OnExecuteViewCommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean

        OnExecuteViewCommand = True
        Try

            Select Case e.Name
                Case "mnuViewBarMain"
                    ' The clicked menu item's Checked state decides whether the bar is shown.
                    ' Settings are saved at once, so the choice survives a crash before the
                    ' application exits.
                    barMain.Visible = CType(sender, ToolStripMenuItem).Checked
                    My.Settings.MostraBarMain = barMain.Visible
                    My.Settings.Save()
                Case "mnuViewBarStatus"
                    barStatus.Visible = CType(sender, ToolStripMenuItem).Checked
                    My.Settings.MostraBarStatus = barStatus.Visible
                    My.Settings.Save()
                Case "mnuViewRefresh"

                    FormManager.Current.OnReload()
                Case "mnuViewHome"
                    GoHome()

                Case "mnuViewEtichette"
                    ' The GUID is made from a fixed key. This presumably lets OpenDOC find the
                    ' same label document again rather than open a second one.
                    OnExecuteViewCommand = FormManager.Current.OpenDOC(New OpenDocFormEventArgs("Etichetta", StringExtensions.CreateGuid("Etichetta"))).Item1

                Case "mnuViewRSS"
                    ' e.Value is an optional tag. When present it goes into the query string of
                    ' the news page and also serves as the resource key for the fallback link.
                    Dim tag = If(e.Value Is Nothing, String.Empty, e.Value.ToString())
                    Dim url = If(String.IsNullOrEmpty(tag), "http://navajo.fws/home/tools/news.html", $"http://navajo.fws/home/tools/news.html?urltag={tag}")
                    Dim curr = OpenNavajoBrowser(url)
                    ' The RSS document is only opened when the internal browser could not show the
                    ' page. Its URL is the localized "Link.News" string, or the string keyed by
                    ' the tag.
                    If Not curr Then
                        Dim link = If(String.IsNullOrEmpty(tag), BaseApp.GetString("Link.News"), BaseApp.GetString(tag))
                        Dim info = New OpenDocFormEventArgs($"RSS", StringExtensions.CreateGuid("RSS"), New Dictionary(Of String, Object) From {{"URL", link}})
                        OnExecuteViewCommand = FormManager.Current.OpenDOC(info).Item1
                    End If

                Case "mnuViewThemeSelected"
                    ' With no theme manager the command is reported as handled and successful, so
                    ' nothing further happens.
                    If BaseApp.Current.ThemeMan Is Nothing Then Return True

                    ' An empty value means the default theme, and clearing ThemeInSettings makes
                    ' priRefreshThemeMenu check the untagged menu item.
                    If e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString()) Then
                        BaseApp.Current.ThemeMan.DefaultTheme()
                        BaseApp.Current.ThemeMan.ThemeInSettings = String.Empty
                    Else
                        If BaseApp.Current.ThemeMan.LoadTheme(e.Value.ToString()) Then
                            BaseApp.Current.ThemeMan.ThemeInSettings = e.Value.ToString()
                        Else
                            ' If the theme fails to load, the stored name is cleared so no
                            ' unusable theme name is kept.
                            BaseApp.Current.ThemeMan.ThemeInSettings = String.Empty
                        End If
                    End If
                Case "mnuViewThemeEditor"
                    Dim frm As New Framework.UI.EasyRender.frmEasyRenderEditor(BaseApp.Current.ThemeMan)
                    frm.Show()

                ' This case leaves e.Managed True, so the command counts as handled without any
                ' action.
                Case "mnuViewLocale"

                ' Unknown names go back to the router as unmanaged. The function still returns
                ' True, so the event is not cancelled.
                Case Else
                    e.Managed = False
            End Select

        Catch ex As Exception
            OnExecuteViewCommand = False
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try


    End Function

    Protected Overridable Function OnExecuteToolsCommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean

        OnExecuteToolsCommand = True
        Try

            Select Case e.Name
                Case "mnuToolsConnectionSettings"


                    ' Uses the connection manager registered under the current connection key. The
                    ' settings are written to the registry only when the dialog closes with OK;
                    ' cancelling leaves the stored settings unchanged.
                    Dim connManager = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)
                    If connManager.LoadFromWindow(frmConnect.GetDelegateFactory, False) = Windows.Forms.DialogResult.OK Then
                        connManager.SaveToRegistry()
                    End If

                Case "mnuToolsProxySettings"
                    ' The Using block disposes the modal proxy dialog once it closes.
                    Using x As New frmProxySettings
                        x.ShowDialog(Me)
                    End Using

                Case "mnuToolsReports"
                    Dim r As New clReportMan
                    r.ChooseReport(Me)

                Case "mnuToolsEvents"


                    OnExecuteToolsCommand = FormManager.Current.OpenDOC(New OpenDocFormEventArgs("fraImportExportLog", StringExtensions.CreateGuid("fraImportExportLog"))).Item1

                Case Else
                    e.Managed = False
            End Select

        Catch ex As Exception
            OnExecuteToolsCommand = False
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Function

    Protected Overridable Function OnExecuteWindowCommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean

        OnExecuteWindowCommand = True

        Try
            Select Case e.Name
                Case "mnuWindowCloseAll"
                    ' The result of CloseDocuments becomes the return value. The router does not
                    ' display events for Window commands, so a False result only cancels the
                    ' event.
                    OnExecuteWindowCommand = CloseDocuments()

                Case Else
                    e.Managed = False
            End Select
        Catch ex As Exception
            OnExecuteWindowCommand = False
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Function


    Protected Overridable Function OnExecuteHelpCommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean

        OnExecuteHelpCommand = True

        Try
            Select Case e.Name
                Case "mnuHelpContents"
                    ' Each help viewer opens only if HelpFileFound succeeds; otherwise nothing is
                    ' shown and the command still returns True.
                    If HelpFileFound() Then Help.ShowHelp(Me, BaseApp.HelpFile, HelpNavigator.TableOfContents)

                Case "mnuHelpIndex"
                    If HelpFileFound() Then Help.ShowHelp(Me, BaseApp.HelpFile, HelpNavigator.Index)

                Case "mnuHelpSearch"
                    If HelpFileFound() Then Help.ShowHelp(Me, BaseApp.HelpFile, HelpNavigator.Find)

                Case "mnuHelpPDF"
                    ' The PDF file name is localized, and the path is built under the
                    ' Resources\Help folder beside the executable. If it cannot be opened, the
                    ' pending events are displayed.
                    If Not BaseApp.OpenURL(Application.StartupPath & "\Resources\Help\" & BaseApp.GetString("Help.pdf")) Then BaseApp.Current.EventMan.Display()

                Case "mnuHelpCheckUpdate"
                    ' The four update commands return their helper's result. As with Window
                    ' commands, a False result cancels the event without the router displaying
                    ' events.
                    OnExecuteHelpCommand = HelpCheckUpdate()

                Case "mnuHelpFolderUpdate"
                    OnExecuteHelpCommand = HelpFolderUpdate()

                Case "mnuHelpDelUpdate"
                    OnExecuteHelpCommand = HelpDelUpdate()

                Case "mnuHelpDisableUpdate"
                    OnExecuteHelpCommand = HelpDisableUpdate()
                Case "mnuHelpOnline"
                    If Not BaseApp.OpenURL(BaseApp.GetString("Link.1")) Then BaseApp.Current.EventMan.Display()

                Case "mnuHelpSegnalazioni"

                    If Not BaseApp.OpenURL(BaseApp.GetString("http://www.vendor.example/it/support")) Then BaseApp.Current.EventMan.Display()

                Case "mnuHelpAbout"
                    ' The indicator is raised before the modal About dialog, and the matching log
                    ' entry is cleared after the dialog closes.
                    BaseApp(Of ADRApp).Current.Indicate("HTML_frmAbout_Load")

                    Dim frmAb As New Jallavik.Framework.UI.App.frmAbout()
                    frmAb.SetImages(My.Resources.adrLogos32, My.Resources.adrLogos256)

                    frmAb.URL = BaseApp.GetString("Link.1")
                    frmAb.ShowDialog(Me)

                    BaseApp.Current.GlobalLogger.Clear("Indicate.RTF")

                Case Else
                    e.Managed = False
            End Select
        Catch ex As Exception
            OnExecuteHelpCommand = False
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try


    End Function

    ''' <summary>
    ''' Builds the Save All tooltip as a header plus one line per unsaved consumer that is a Form,
    ''' using its caption. For example, two unsaved forms "A" and "B" give the header followed by "
    ''' - A" and " - B" on separate lines. Consumers that are not forms add nothing.
    ''' </summary>
    Private Sub priRefreshSaveAllToolTip()

        Dim toolTipText As String = String.Empty

        Try

            If UnsavedCRUDEventsConsumers.Count > 0 Then
                For Each item In UnsavedCRUDEventsConsumers
                    If TypeOf item Is Form Then
                        Dim curr = CType(item, Form)
                        toolTipText += $"{Environment.NewLine} - {curr.Text}"
                    End If

                Next
            End If


            If Not String.IsNullOrEmpty(toolTipText) Then
                toolTipText = $"{BaseApp.GetString("Salva tutte le finestre con modifiche in sospeso")}:{Environment.NewLine}{toolTipText}"
            End If

        Catch ex As Exception
            toolTipText = String.Empty
            BaseApp.Current.GlobalLogger.Append(ex)

        Finally
            ' The Finally block always sets a tooltip. An empty list, or any exception (which
            ' first resets the text), falls back to the "nothing to save" message.
            If String.IsNullOrEmpty(toolTipText) Then toolTipText = BaseApp.GetString("Nessuna finestra con modifiche in sospeso da salvare")
            tbrSaveAll.ToolTipText = toolTipText
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the theme dropdown in line with the theme manager. Existing items are checked, hidden
    ''' or matched against the theme list, and themes not yet present get new items. This runs each
    ''' time the dropdown opens.
    ''' </summary>
    Private Sub priRefreshThemeMenu(ByRef cItemParent As ToolStripDropDownItem)
        If BaseApp.Current.ThemeMan Is Nothing Then Return

        Dim themes = CType(BaseApp.Current.ThemeMan.GetThemeList(), List(Of String))
        Dim nameSelected = BaseApp.Current.ThemeMan.ThemeInSettings

        For Each item As ToolStripItem In cItemParent.DropDownItems
            ' The editor entry is not a theme choice, so it is never checked or hidden.
            If TypeOf item Is ToolStripMenuItem AndAlso item.Name <> "mnuViewThemeEditor" Then
                Dim mnu = DirectCast(item, ToolStripMenuItem)
                Dim sName = If(mnu.Tag Is Nothing, String.Empty, mnu.Tag.ToString())

                Dim checked As Boolean = False
                ' An item with no Tag stands for the default theme. It is checked only when no
                ' theme name is stored.
                If String.IsNullOrEmpty(sName) Then
                    checked = String.IsNullOrEmpty(nameSelected)
                Else
                    If Not themes.Contains(sName) Then
                        ' "Redmond2007" stays visible even when the manager does not list it; any
                        ' other unlisted tagged item is hidden.
                        If sName = "Redmond2007" Then
                            checked = nameSelected = sName
                        Else
                            mnu.Visible = False
                        End If

                    Else
                        ' Removing matched names leaves only themes without a menu item. Items
                        ' added on an earlier opening carry their name as Tag, so they are matched
                        ' here and not added again.
                        themes.Remove(sName)
                        checked = nameSelected = sName
                    End If
                End If

                mnu.Checked = checked
            End If
        Next

        Dim asc = True

        For Each sName In themes
            ' A "-" entry in the list is a marker, not a theme. Themes before it are inserted at
            ' the top, and themes after it are appended at the bottom.
            If sName = "-" Then
                asc = False
            Else
                Dim mnu As New ToolStripMenuItem(sName) With {.Name = "mnuViewThemeSelected", .Tag = sName, .Checked = (nameSelected = sName), .ImageScaling = ToolStripItemImageScaling.None}

                ' The click is sent through the normal router with the theme name and the
                ' "mnuViewThemeSelected" command name, so it reaches the same code as other View
                ' commands.
                AddHandler mnu.Click, Sub()
                                          mdiMain_ExecuteUICommand(Me, New ExecuteUICommandCancelEventArgs(sName, "mnuViewThemeSelected"))
                                      End Sub

                ' Inserting each item at index 0 reverses the order. For example, themes A, B,
                ' "-", C give B, A, the existing items, then C.
                If asc Then
                    cItemParent.DropDownItems.Insert(0, mnu)
                Else
                    cItemParent.DropDownItems.Add(mnu)
                End If
            End If
        Next


    End Sub

#End Region

    ''' <summary>
    ''' Walks the menu tree and binds fields to items found by name. Recursion only happens in Case
    ''' Else, so the children of a matched item such as "mnuEdit" are never searched.
    ''' </summary>
    Private Sub priAssignControls(cItems As System.Collections.IEnumerable)

        For Each item In cItems
            If TypeOf item Is ToolStripMenuItem Then
                Dim mnu = DirectCast(item, ToolStripMenuItem)

                Select Case mnu.Name
                    Case "mnuFileSaveAll"
                        mnuFileSaveAll = mnu
                    Case "mnuEdit"
                        manEditMenu = New Jallavik.Framework.UI.Menu.clEditMenuManager(mnu, barMain)

                    Case "mnuWindow"
                        ' Setting MdiWindowListItem makes WinForms list the open MDI children
                        ' under this menu.
                        barMenu.MdiWindowListItem = mnu
                    Case "mnuHelpCheckUpdate"
                        mnuHelpCheckUpdate = mnu
                    Case "mnuHelpFolderUpdate"
                        mnuHelpFolderUpdate = mnu
                    Case "mnuHelpDelUpdate"
                        mnuHelpDelUpdate = mnu
                    Case "mnuHelpDisableUpdate"
                        mnuHelpDisableUpdate = mnu
                    Case Else
                        If mnu.HasDropDownItems Then priAssignControls(mnu.DropDownItems)
                End Select

            ElseIf TypeOf item Is ToolStripButton Then
                ' Buttons are matched but not searched further, because ToolStripButton has no
                ' dropdown.
                Dim bu = DirectCast(item, ToolStripButton)
                Select Case bu.Name
                    Case "mnuFileSaveAll"
                        buSaveAll = bu
                End Select

            End If
        Next

    End Sub

#Region "Handle TopMenu"
    ''' <summary>
    ''' Runs just before a dropdown opens so checks and visibility reflect the current state.
    ''' e.Managed is set True before the Select, so names without a case also count as handled; an
    ''' exception sets it back to False.
    ''' </summary>
    Private Sub mdiMain_DropDownOpeningUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)

        If Not e.Managed AndAlso TypeOf sender Is ToolStripDropDownItem Then
            Try
                Dim mnu = DirectCast(sender, ToolStripDropDownItem)
                e.Managed = True
                Select Case e.Name
                    Case "mnuView"
                        ' The bar checkmarks come from the saved settings rather than from the
                        ' bars' current visibility.
                        CType(mnu.DropDownItems("mnuViewBarMain"), ToolStripMenuItem).Checked = My.Settings.MostraBarMain
                        CType(mnu.DropDownItems("mnuViewBarStatus"), ToolStripMenuItem).Checked = My.Settings.MostraBarStatus
                    Case "mnuHelp"
                        priRefreshUpdateMenu()
                    Case "mnuViewTheme"

                        priRefreshThemeMenu(mnu)
                End Select
            Catch ex As Exception
                e.Managed = False

            End Try

        End If

    End Sub

#End Region

#Region "Routing My commands"

    ''' <summary>
    ''' The prefix decides the handler: for example "mnuViewRefresh" starts with "mnuView" and goes
    ''' to OnExecuteViewCommand. e.Managed is set first, and a handler's Case Else clears it for
    ''' names it does not know.
    ''' </summary>
    Private Sub mdiMain_ExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)
        If Not e.Managed Then
            Dim isOK = True
            ' errorOccurred is only set for the File, View and Tools handlers. A False result from
            ' a Window or Help command cancels the event without displaying events.
            Dim errorOccurred = False
            e.Managed = True
            If e.Name.StartsWith("mnuFile") Then
                isOK = OnExecuteFileCommand(sender, e)
                errorOccurred = Not isOK
            ElseIf e.Name.StartsWith("mnuView") Then
                isOK = OnExecuteViewCommand(sender, e)
                errorOccurred = Not isOK
            ElseIf e.Name.StartsWith("mnuTools") Then
                isOK = OnExecuteToolsCommand(sender, e)
                errorOccurred = Not isOK
            ElseIf e.Name.StartsWith("mnuWindow") Then
                isOK = OnExecuteWindowCommand(sender, e)
            ElseIf e.Name.StartsWith("mnuHelp") Then
                isOK = OnExecuteHelpCommand(sender, e)
            Else
                e.Managed = False
            End If

            If Not isOK Then
                e.Cancel = True
                If errorOccurred Then BaseApp.Current.EventMan.Display()
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles commands raised by the entity migrator configuration form, and only while the event
    ''' has not been cancelled.
    ''' </summary>
    Private Sub frmEntityMigratorConfiguration_ExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)

        If Not e.Cancel AndAlso sender IsNot Nothing AndAlso TypeOf sender Is frmEntityMigratorConfiguration Then
            Dim frm = DirectCast(sender, frmEntityMigratorConfiguration)
            ' e.Value names the database to preview, defaulting to "Azienda". The query built from
            ' the context created by the form's source connection is previewed under the name
            ' "<value>.MAN". The Using block disposes the context after the preview.
            If e.Name.StartsWith("mnuFileOpen") Then
                Dim cm = frm.SourceConnection
                If cm IsNot Nothing Then
                    Using mgr = DirectCast(cm.DbContextFactory.Create(), adrman)
                        Dim sReason As String = String.Empty
                        Dim sDbInfo As String = If(e.Value Is Nothing, "Azienda", e.Value.ToString)
                        Dim query = priGetQuery(sDbInfo, mgr, sReason)
                        If Not frm.SyncPreview(query, $"{sDbInfo}.MAN") Then
                            BaseApp.Current.EventMan.Display()
                        End If
                    End Using

                End If

                ' The open command is marked as handled even when the form has no source
                ' connection and nothing was previewed.
                e.Managed = True

            ElseIf e.Name = "InitializeDbContextFactory" Then
                If e.Value IsNot Nothing AndAlso TypeOf e.Value Is clConnectionManager Then
                    Dim connManager = DirectCast(e.Value, clConnectionManager)
                End If
                e.Managed = True

            Else
                e.Managed = False
            End If

        End If
    End Sub

#End Region


    ''' <summary>
    ''' Releases the edit menu manager and detaches the handlers, including this one, so the closed
    ''' window is not called again.
    ''' </summary>
    Private Sub mdiMain_FormClosed_Commands(sender As Object, e As System.Windows.Forms.FormClosedEventArgs)
        manEditMenu.Dispose()
        RemoveHandler DropDownOpeningUICommand, AddressOf mdiMain_DropDownOpeningUICommand
        RemoveHandler ExecuteUICommand, AddressOf mdiMain_ExecuteUICommand
        RemoveHandler FormClosed, AddressOf mdiMain_FormClosed_Commands
    End Sub

End Class
End Namespace
