' Click handlers of the menu, tool bar and status bar items that mdiMain.InitializeComponent.vb's InitializeComponent builds and
' that no file joined: each item runs the method of this window that its name calls for. Items whose jobs the
' window's command routing already holds (mdiMain_ExecuteUICommand: OnExecuteFileCommand, OnExecuteViewCommand,
' OnExecuteToolsCommand, OnExecuteHelpCommand) are raised there under the command name that routing knows.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Menu

Namespace App

    Partial Public Class mdiMain

#Region " File "

        Private Sub mnuFileNewRifiuto_Click(sender As Object, e As EventArgs) Handles mnuFileNewRifiuto.Click, tbrNewRifiuto.Click
            NewRifiuto()
        End Sub

        Private Sub mnuFileNewMateria_Click(sender As Object, e As EventArgs) Handles mnuFileNewMateria.Click, tbrNewMateria.Click
            NewMateria()
        End Sub

        Private Sub mnuFileNewCalcolo_Click(sender As Object, e As EventArgs) Handles mnuFileNewCalcolo.Click, tbrNewCalcolo.Click
            NewCalcolo()
        End Sub

        ''' <summary>
        ''' A new classification: made in its document's property window, then open in ADR's classification window.
        ''' </summary>
        Private Sub mnuFileNewClass_Click(sender As Object, e As EventArgs) Handles mnuFileNewClass.Click
            OpenRicerca(NewDocument("DocRicerca"))
        End Sub

        Private Sub mnuFileReportONU_Click(sender As Object, e As EventArgs) Handles mnuFileReportONU.Click, tbrReportONU.Click, mnuFileNewONU.Click
            NewReportMateria()
        End Sub

        ''' <summary>
        ''' Shows or hides the archive bar (the navigation bar on the left); both check items follow it.
        ''' </summary>
        Private Sub mnuFileOpenArchivio_Click(sender As Object, e As EventArgs) Handles mnuFileOpenArchivio.Click, mnuArchivioMostra.Click
            Dim boShow As Boolean = CType(sender, ToolStripMenuItem).Checked
            panArchivio.Visible = boShow
            spiMain.Visible = boShow
            mnuFileOpenArchivio.Checked = boShow
            mnuArchivioMostra.Checked = boShow
        End Sub

        ''' <summary>
        ''' Opens the documents of one kind in the archive: the filter of the item's name.
        ''' </summary>
        Private Sub mnuFileOpenDocuments_Click(sender As Object, e As EventArgs) Handles mnuFileOpenRifiuto.Click, mnuFileOpenMateria.Click, mnuFileOpenCalcolo.Click, mnuFileOpenClass.Click, mnuFileOpenTrash.Click, mnuFileOpenDoc.Click,
                                                                                  mnuArchivioRifiuto.Click, mnuArchivioMateria.Click, mnuArchivioCalcolo.Click, mnuArchivioClass.Click, mnuArchivioTrash.Click, mnuArchivioDoc.Click
            Dim sName As String = CType(sender, ToolStripItem).Name
            Dim byFilter As Core.UI.enFilterMode = Core.UI.enFilterMode.Tutti
            If sName.EndsWith("Rifiuto") Then
                byFilter = Core.UI.enFilterMode.TremcardsRifiuto
            ElseIf sName.EndsWith("Materia") Then
                byFilter = Core.UI.enFilterMode.TremcardsMateria
            ElseIf sName.EndsWith("Calcolo") Then
                byFilter = Core.UI.enFilterMode.CalcoliEsenzione
            ElseIf sName.EndsWith("Class") Then
                byFilter = Core.UI.enFilterMode.Classificazioni
            ElseIf sName.EndsWith("Trash") Then
                byFilter = Core.UI.enFilterMode.Cestino
            End If
            ManageDocuments(byFilter, String.Empty)
        End Sub

        Private Sub mnuFileAziendeRubrica_Click(sender As Object, e As EventArgs) Handles mnuFileAziendeRubrica.Click, tbrRubrica.Click
            OpenRubrica()
        End Sub

        Private Sub mnuFileAziendeLogin_Click(sender As Object, e As EventArgs) Handles mnuFileAziendeLogin.Click, labAzienda.Click, labAzienda.DoubleClick
            Login()
        End Sub

        Private Sub mnuFileSaveAll_Click(sender As Object, e As EventArgs) Handles mnuFileSaveAll.Click, tbrSaveAll.Click
            OnExecuteUICommand(sender, "mnuFileSaveAll", Nothing)
        End Sub

        Private Sub mnuFilePrinterSetup_Click(sender As Object, e As EventArgs) Handles mnuFilePrinterSetup.Click
            OnExecuteUICommand(sender, "mnuFilePrinterSetup", Nothing)
        End Sub

        ''' <summary>
        ''' Backup and restore of the main database: on SQLite its export and import, on a server the wizards.
        ''' </summary>
        Private Sub mnuFileBackup_Click(sender As Object, e As EventArgs) Handles mnuFileBackup.Click
            OnExecuteUICommand(sender, "mnuFileBackupDatabase", Nothing)
        End Sub

        Private Sub mnuFileRestore_Click(sender As Object, e As EventArgs) Handles mnuFileRestore.Click
            OnExecuteUICommand(sender, "mnuFileRestoreDatabase", Nothing)
        End Sub

        Private Sub mnuFileExit_Click(sender As Object, e As EventArgs) Handles mnuFileExit.Click
            OnExecuteUICommand(sender, "mnuFileExit", Nothing)
        End Sub

#End Region

#Region " View "

        ''' <summary>
        ''' Items named like the routed View commands (bars, home, labels, theme editor).
        ''' </summary>
        Private Sub mnuViewRouted_Click(sender As Object, e As EventArgs) Handles mnuViewBarMain.Click, mnuViewBarStatus.Click, mnuViewHome.Click, mnuViewEtichette.Click, mnuViewThemeEditor.Click
            OnExecuteUICommand(sender, CType(sender, ToolStripItem).Name, Nothing)
        End Sub

        Private Sub tbrHome_Click(sender As Object, e As EventArgs) Handles tbrHome.Click
            GoHome()
        End Sub

        Private Sub tbrEtichette_Click(sender As Object, e As EventArgs) Handles tbrEtichette.Click
            OpenETI()
        End Sub

        ''' <summary>
        ''' The news feeds: each item holds its feed's address in Tag.
        ''' </summary>
        Private Sub mnuViewRSS_Click(sender As Object, e As EventArgs) Handles mnuViewRSS01.Click, mnuViewRSS02.Click, mnuViewRSS03.Click, mnuNews01.Click, mnuNews02.Click, mnuNews03.Click
            ' A feed that can't be read leaves no window: the program's message says why
            If Not OpenRSS(CStr(CType(sender, ToolStripItem).Tag)) Then BaseApp.Current.EventMan.Display()
        End Sub

        Private Sub mnuViewThemeDefault_Click(sender As Object, e As EventArgs) Handles mnuViewThemeDefault.Click
            OnExecuteUICommand(sender, "mnuViewThemeSelected", CType(sender, ToolStripItem).Tag)
        End Sub

        ''' <summary>
        ''' Goes back or forward in the open browser window.
        ''' </summary>
        Private Sub mnuViewGoBack_Click(sender As Object, e As EventArgs) Handles mnuViewGoBack.Click
            Dim frm As ISupportContextMenuClick = TryCast(priSearchForm(Of Core.frmNavajoBrowser)(), ISupportContextMenuClick)
            If frm IsNot Nothing Then frm.OnExecuteUICommand(Me, "mnuViewPrevious", Nothing)
        End Sub

        Private Sub mnuViewGoForward_Click(sender As Object, e As EventArgs) Handles mnuViewGoForward.Click
            Dim frm As ISupportContextMenuClick = TryCast(priSearchForm(Of Core.frmNavajoBrowser)(), ISupportContextMenuClick)
            If frm IsNot Nothing Then frm.OnExecuteUICommand(Me, "mnuViewNext", Nothing)
        End Sub

        ''' <summary>
        ''' Changes the language: the application loop builds the main window again under the new one.
        ''' </summary>
        Private Sub mnuViewLocale_Click(sender As Object, e As EventArgs) Handles mnuViewLocaleIT.Click, mnuViewLocaleEN.Click, mnuLocaleITA.Click, mnuLocaleENG.Click
            Dim sLocale As String = If(sender Is mnuViewLocaleEN OrElse sender Is mnuLocaleENG, "en", "it")
            If BaseApp.Localisation <> sLocale Then
                BaseApp.Localisation = sLocale
                BaseApp.Current.RunAgain = True
                Me.Close()
            End If
        End Sub

        ''' <summary>
        ''' The Tools items: connection options, proxy, reports and events, under their routed names.
        ''' </summary>
        Private Sub mnuTools_Click(sender As Object, e As EventArgs) Handles mnuViewPref.Click, mnuViewProxy.Click, mnuViewReports.Click, mnuViewEvents.Click
            Dim sCommand As String = "mnuToolsConnectionSettings"
            If sender Is mnuViewProxy Then
                sCommand = "mnuToolsProxySettings"
            ElseIf sender Is mnuViewReports Then
                sCommand = "mnuToolsReports"
            ElseIf sender Is mnuViewEvents Then
                sCommand = "mnuToolsEvents"
            End If
            OnExecuteUICommand(sender, sCommand, Nothing)
        End Sub

#End Region

#Region " Window "

        ''' <summary>
        ''' Closes the document in front: an MDI child, else the one the document pane shows (the dock panel's
        ''' ActiveDocument follows the focus, which under Mono still names the document shown before).
        ''' </summary>
        Private Sub mnuWinClose_Click(sender As Object, e As EventArgs) Handles mnuWinClose.Click
            If ActiveMdiChild IsNot Nothing Then
                ActiveMdiChild.Close()
            ElseIf cDockPanel IsNot Nothing AndAlso cDockPanel.ActiveDocumentPane IsNot Nothing AndAlso TypeOf cDockPanel.ActiveDocumentPane.ActiveContent Is Form Then
                CType(cDockPanel.ActiveDocumentPane.ActiveContent, Form).Close()
            End If
        End Sub

        Private Sub mnuWinCloseAll_Click(sender As Object, e As EventArgs) Handles mnuWinCloseAll.Click
            CloseDocuments()
        End Sub

        ''' <summary>
        ''' Tiles the MDI children and the documents of the dock panel: each document in a pane of its own, the
        ''' panes side by side (Right) or one under the other (Bottom), sharing the room evenly.
        ''' </summary>
        Private Sub TileDocuments(ByVal layout As MdiLayout, ByVal alignment As WeifenLuo.WinFormsUI.Docking.DockAlignment)
            LayoutMdi(layout)
            If cDockPanel Is Nothing Then Return
            Dim cDocuments = cDockPanel.DocumentsToArray().OfType(Of WeifenLuo.WinFormsUI.Docking.DockContent)().ToArray()
            For i As Integer = 1 To cDocuments.Length - 1
                cDocuments(i).Show(cDocuments(i - 1).Pane, alignment, (cDocuments.Length - i) / (cDocuments.Length - i + 1))
            Next
        End Sub

        Private Sub mnuWinVer_Click(sender As Object, e As EventArgs) Handles mnuWinVer.Click
            TileDocuments(MdiLayout.TileVertical, WeifenLuo.WinFormsUI.Docking.DockAlignment.Right)
        End Sub

        Private Sub mnuWinOri_Click(sender As Object, e As EventArgs) Handles mnuWinOri.Click
            TileDocuments(MdiLayout.TileHorizontal, WeifenLuo.WinFormsUI.Docking.DockAlignment.Bottom)
        End Sub

        ''' <summary>
        ''' Cascades the MDI children and stacks the documents of the dock panel again in one pane, one behind the other.
        ''' </summary>
        Private Sub mnuWinCascade_Click(sender As Object, e As EventArgs) Handles mnuWinCascade.Click
            LayoutMdi(MdiLayout.Cascade)
            If cDockPanel Is Nothing Then Return
            Dim cDocuments = cDockPanel.DocumentsToArray().OfType(Of WeifenLuo.WinFormsUI.Docking.DockContent)().ToArray()
            For i As Integer = 1 To cDocuments.Length - 1
                cDocuments(i).Show(cDocuments(0).Pane, Nothing)
            Next
        End Sub

        Private Sub mnuWinIcons_Click(sender As Object, e As EventArgs) Handles mnuWinIcons.Click
            LayoutMdi(MdiLayout.ArrangeIcons)
        End Sub

#End Region

#Region " Help "

        ''' <summary>
        ''' Items named like the routed Help commands (contents, index, search, manual, online, reports, about).
        ''' </summary>
        Private Sub mnuHelpRouted_Click(sender As Object, e As EventArgs) Handles mnuHelpContents.Click, mnuHelpIndex.Click, mnuHelpSearch.Click, mnuHelpPDF.Click, mnuHelpOnline.Click, mnuHelpSegnalazioni.Click, mnuHelpAbout.Click
            OnExecuteUICommand(sender, CType(sender, ToolStripItem).Name, Nothing)
        End Sub

        Private Sub mnuHelpOnlineLink_Click(sender As Object, e As EventArgs) Handles mnuHelpOnline1.Click, mnuHelpOnline2.Click
            If Not BaseApp.OpenURL(BaseApp.GetString(If(sender Is mnuHelpOnline1, "Link.2", "Link.3"))) Then BaseApp.Current.EventMan.Display()
        End Sub

        ''' <summary>
        ''' A help topic: the page named in the menu item's Tag, or the navigation bar node's name.
        ''' </summary>
        Private Sub mnuHelpTopic_Click(sender As Object, e As EventArgs) Handles mnuHelpNor010.Click, mnuHelpNor020.Click, mnuHelpNor030.Click, mnuHelpNor040.Click, mnuHelpNor050.Click,
                                                                        mnuHelpNorClassi.Click, mnuHelpNorKemler.Click, mnuHelpNorCP.Click, mnuHelpClassificazione.Click,
                                                                        mnuHelpDisposizioni.Click, mnuHelpQtaLimitate.Click, mnuHelpGalleria.Click
            Dim sTopic As String
            If TypeOf e Is TreeNodeMouseClickEventArgs Then
                sTopic = CType(e, TreeNodeMouseClickEventArgs).Node.Name
            Else
                sTopic = CStr(CType(sender, ToolStripItem).Tag)
            End If
            If Not sTopic.EndsWith(".htm") Then sTopic &= ".htm"
            If HelpFileFound() Then Help.ShowHelp(Me, BaseApp.HelpFile, HelpNavigator.Topic, sTopic)
        End Sub

        ''' <summary>
        ''' Whether the help file is there. Where it is not, the program's message names it, as it does a file it can't
        ''' open (Help.ShowHelp says nothing of a missing file where no help viewer does it, as under Mono).
        ''' </summary>
        Private Function HelpFileFound() As Boolean
            If IO.File.Exists(BaseApp.HelpFile) Then Return True
            Dim ex As Exception = New IO.FileNotFoundException(Nothing, BaseApp.HelpFile)
            BaseApp.Current.GlobalLogger.Append(ex)
            BaseApp.Current.EventMan.Generate(ex)
            BaseApp.Current.EventMan.Display()
            Return False
        End Function

        Private Sub mnuCheckUpdate_Click(sender As Object, e As EventArgs) Handles mnuCheckUpdate.Click
            HelpCheckUpdate()
        End Sub

        Private Sub mnuFolderUpdate_Click(sender As Object, e As EventArgs) Handles mnuFolderUpdate.Click
            HelpFolderUpdate()
        End Sub

        Private Sub mnuDelUpdate_Click(sender As Object, e As EventArgs) Handles mnuDelUpdate.Click
            HelpDelUpdate()
        End Sub

        Private Sub mnuDisableUpdate_Click(sender As Object, e As EventArgs) Handles mnuDisableUpdate.Click
            HelpDisableUpdate()
        End Sub

#End Region

    End Class

End Namespace
