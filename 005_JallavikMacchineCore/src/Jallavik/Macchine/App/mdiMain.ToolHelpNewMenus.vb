' Handlers for the main window's Tools, Window, Help and New menus, plus the manage button. Most
' of them fill an event-args object with an entity or document key and optional named parameters,
' then pass it to FormManager.Current.Open, which decides how the form is built and shown. A few
' show a dialog directly, open a help file or URL, or reset the dock layout. The New handlers
' check the outcome stored on the args after Open returns and reload views only on success.
' Localized text comes from BaseApp.GetString, and application-wide settings come from
' BaseApp.Current.
Imports Jallavik.Macchine.Core
Imports System.Text
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.App.Defaults
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core.Time
Imports Jallavik.Framework.Core.Time.Scheduler
Imports Jallavik.Framework.Core.Time.Scheduler.Interfaces
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Nduja.Core.Interfaces
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.App
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.Data.Sql
Imports Jallavik.Framework.UI.Elements
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Images
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Sharp.Components.WinMan
Imports Jallavik.Framework.UI.Threading
Imports Jallavik.Framework.UI.Thumbnail
Imports Jallavik.Framework.UI.WinMan
Imports Jallavik.Macchine.Core.FascicoloTecnico
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Macchine.Core.Log
Imports Jallavik.Macchine.Core.Resources
Imports Jallavik.Macchine.Core.Time.Scheduler
Imports Jallavik.Macchine.Core.WinManager.Events
Imports Jallavik.Macchine.Reports

Namespace Global.Jallavik.Macchine.App
Partial Public Class mdiMain

    Inherits Form
    Implements AutoUpdater.Core.IAutoUpdaterBaseListener
    Implements IAsyncNdujaCheckSupport
    Implements Jallavik.Framework.Core.Log.IGlobalLoggerExtendedListener
    Implements ITaskTarget

    ' '''<summary>
    ' ''' Clean up any resources being used.
    ' '''</summary>
    ' '''<param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit dispose, not during finalization, and
        ' the base form is disposed in both cases.
        If disposing AndAlso (Not components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub ' Dispose 

    Private Sub mnuToolManCheckList_Click(sender As Object, e As EventArgs) _
        Handles mnuToolManCheckList.Click

        ' WinDocTitle sets the window caption and TITLE sets the list heading. Both pass through
        ' GetString so they follow the current language.
        Dim parList As Dictionary(Of String, Object) = New Dictionary(Of String, Object) From {
            {enDefaultParameters.WinDocTitle.ToString, BaseApp.GetString("Gestione check list")},
        {enDefaultParameters.TITLE.ToString, BaseApp.GetString("Tutte le check list")}
    }
        ' Besides the parameter list, the manager form gets the "Norma" entity, an empty second
        ' string and the condition text Tipo = 'CKL'. This is the same value that
        ' mnuNewCheckList_Click puts in its TIPO parameter, so new and listed check lists share
        ' one marker.
        Dim curArgs As Framework.UI.FormManager.Events.OpenManFormEventArgs = New Framework.UI.FormManager.Events.OpenManFormEventArgs("Norma", String.Empty, " Tipo = 'CKL' ",
                                                                       parList)
        FormManager.Current.Open(curArgs)

        ' Once the manager is open, the norms panel is activated only if it exists and is
        ' currently hidden; a visible panel is left as it is.
        If Not frmPanelNormativa Is Nothing Then
            If Not frmPanelNormativa.Visible Then
                frmPanelNormativa.Activate()
            End If
        End If


    End Sub

    Private Sub mnuToolManPericoli_Click(sender As Object, e As EventArgs) _
        Handles mnuToolManPericoli.Click

        ' Documents are opened by key alone, with no title or filter parameters, so the form
        ' manager applies its own defaults.
        Dim curArgs As OpenDocFormEventArgs = New OpenDocFormEventArgs("norPericolo")
        FormManager.Current.Open(curArgs)

    End Sub

    Private Sub mnuToolManCartelli_Click(sender As Object, e As EventArgs) _
        Handles mnuToolManCartelli.Click

        Dim curArgs As OpenDocFormEventArgs = New OpenDocFormEventArgs("norCartello")
        FormManager.Current.Open(curArgs)

    End Sub

    Private Sub mnuToolManSchemi_Click(sender As Object, e As EventArgs) Handles mnuToolManSchemi.Click
        Dim parList As Dictionary(Of String, Object) = New Dictionary(Of String, Object) From {
            {enDefaultParameters.WinDocTitle.ToString, BaseApp.GetString("Gestione schemi")},
            {enDefaultParameters.TITLE.ToString, BaseApp.GetString("Tutti gli schemi di valutazione")}
        }
        ' This overload takes only a key and the parameter list, with no filter argument as in the
        ' check-list manager.
        Dim curArgs As Framework.UI.FormManager.Events.OpenManFormEventArgs = New Framework.UI.FormManager.Events.OpenManFormEventArgs("docFTVR.SCX", parList)
        FormManager.Current.Open(curArgs)

    End Sub

    Private Sub mnuToolManUtenti_Click(sender As Object, e As EventArgs) Handles mnuToolManUtenti.Click

        Dim parList As Dictionary(Of String, Object) = New Dictionary(Of String, Object) From {
            {enDefaultParameters.WinDocTitle.ToString, BaseApp.GetString("Gestione utenti")},
            {enDefaultParameters.TITLE.ToString, BaseApp.GetString("Tutti gli utenti")}
        }
        Dim curArgs As Framework.UI.FormManager.Events.OpenManFormEventArgs = New Framework.UI.FormManager.Events.OpenManFormEventArgs("Utente", parList)
        FormManager.Current.Open(curArgs)

    End Sub

    Private Sub mnuToolManSezioni_Click(sender As Object, e As EventArgs) Handles mnuToolManSezioni.Click

        Dim curArgs As OpenDocFormEventArgs = New OpenDocFormEventArgs("FascicoloTecnico.Raccolta")
        FormManager.Current.Open(curArgs)

    End Sub

    Private Sub mnuToolProSocieta_Click(sender As Object, e As EventArgs) Handles mnuToolProSocieta.Click
        ' The global GUID registered under "Societa" picks which record to open. An empty GUID
        ' means none is set, and the click then does nothing, with no message.
        Dim defaultID As Guid = BaseApp.Current.GlobalGUID("Societa")
        If defaultID <> Guid.Empty Then

            Dim curArgs As OpenProFormConsumerEventArgs = New OpenProFormConsumerEventArgs("Societa", defaultID)
            FormManager.Current.Open(curArgs)

        End If


    End Sub

    Private Sub mnuToolCnnOption_Click(sender As Object, e As EventArgs) Handles mnuToolCnnOption.Click

        ' Connection settings are edited in a window built from frmConnect's delegate factory.
        ' They are written to the registry only when the dialog returns OK, so cancelling keeps
        ' the stored settings.
        Dim objRes As DialogResult = BaseApp.Current.ConnectionMan.LoadFromWindow(
            frmConnect.GetDelegateFactory(), False)
        If objRes = DialogResult.OK Then BaseApp.Current.ConnectionMan.SaveToRegistry()

    End Sub

    Private Sub mnuToolManModelli_Click(sender As Object, e As EventArgs) _
        Handles mnuToolManModelli.Click

        ' The dialog is modal with this form as owner, so the main window waits until it closes.
        Dim curFrm As frmToolModelli = New frmToolModelli()
        curFrm.ShowDialog(Me)

    End Sub

    Private Sub mnuToolManFileSharing_Click(sender As Object, e As EventArgs) _
        Handles mnuToolManFileSharing.Click

        Dim curFrm As frmToolProfile = New frmToolProfile()
        ' Authorization is checked before showing. When it is denied the form is never displayed,
        ' and the user gets no message from this handler.
        If FormManager.Current.CheckAuthorization(curFrm) Then
            curFrm.ShowDialog(Me)
        Else
            curFrm = Nothing
        End If

    End Sub

    Private Sub mnuToolManReport_Click(sender As Object, e As EventArgs) Handles mnuToolManReport.Click

        ' The concrete report manager is used through its abstract base, and this window becomes
        ' the owner of the chooser it shows.
        Dim curReportMan As absReportMan = New clReportMan

        curReportMan.ChooseReport(Me)

    End Sub

    Private Sub mnuToolDebug_Click(sender As Object, e As EventArgs) Handles mnuToolDebug.Click

    End Sub

    Private Sub mnuToolEvents_Click(sender As Object, e As EventArgs) Handles mnuToolEvents.Click
        ' Dock content is requested by type rather than by key; the form manager creates or reuses
        ' the logger window and docks it.
        Dim reqFrm As New OpenGenericDockContentEventArgs(GetType(frmGlobalLogger))
        FormManager.Current.Open(reqFrm)
    End Sub

    Private Sub mnuToolTaskScheduler_Click(sender As Object, e As EventArgs) Handles mnuToolTaskScheduler.Click
        Dim reqFrm As New OpenGenericDockContentEventArgs(GetType(frmTaskScheduler))
        FormManager.Current.Open(reqFrm)
    End Sub

    ''' <summary>
    ''' Puts the archive, norms and file sharing panels back as the default layout has them, as a change of user
    ''' does.
    ''' </summary>
    Private Sub mnuWindowDefaultLayout_Click(sender As Object, e As EventArgs) Handles mnuWindowDefaultLayout.Click
        ' The order matters: the manager first resets its dock state and then initializes again on
        ' the same cDockPanel, so the panels are laid out fresh rather than on top of the old
        ' layout.
        FormManager.Current.OnResetDockPanel()
        FormManager.Current.Init(cDockPanel)
    End Sub

    Private Sub mnuHelp_DropDownOpening(sender As Object, e As EventArgs) Handles mnuHelp.DropDownOpening

        ' The update entries are rebuilt each time the Help menu drops down, so they show the
        ' state at that moment rather than at startup.
        priRefreshUpdateMenu()

    End Sub

    Private Sub mnuHelpAbout_Click(sender As Object, e As EventArgs) _
        Handles mnuHelpAbout.Click

        Dim curAboutDialog As Framework.UI.App.frmAbout = New Framework.UI.App.frmAbout()
        ' The About dialog gets two sizes of the same image, 32 and 256 pixels.
        curAboutDialog.SetImages(Core.Resources.Resources.CEM4v4s32, Core.Resources.Resources.CEM4v4s256)
        ' The link is read through GetString, so it can differ per language like the rest of the
        ' text.
        curAboutDialog.URL = BaseApp.GetString("Link.1")
        curAboutDialog.ShowDialog(Me)

    End Sub

    Private Sub mnuHelpContents_Click(sender As Object, e As EventArgs) _
        Handles mnuHelpContents.Click

        ' The contents, index and search handlers open the same help file and differ only in the
        ' HelpNavigator passed.
        Help.ShowHelp(Me, BaseApp.HelpFile, HelpNavigator.TableOfContents)

    End Sub

    Private Sub mnuHelpIndex_Click(sender As Object, e As EventArgs) _
        Handles mnuHelpIndex.Click

        Help.ShowHelp(Me, BaseApp.HelpFile, HelpNavigator.Index)

    End Sub

    Private Sub mnuHelpSearch_Click(sender As Object, e As EventArgs) _
        Handles mnuHelpSearch.Click

        Help.ShowHelp(Me, BaseApp.HelpFile, HelpNavigator.Find)

    End Sub

    Private Sub mnuHelpPDF_Click(sender As Object, e As EventArgs) _
        Handles mnuHelpPDF.Click

        ' The path is the startup folder followed by Resources\Help and a localized file name. For
        ' example, a startup path of C:\App and a localized name of Manual.pdf give
        ' C:\App\Resources\Help\Manual.pdf.
        BaseApp.OpenURL(Application.StartupPath & "\" & "Resources\Help" & "\" & BaseApp.GetString("Help.pdf"))

    End Sub

    Private Sub mnuHelpTopic_Click(sender As Object, e As EventArgs) _
        Handles mnuHelpTopic01.Click, mnuHelpTopic02.Click, mnuHelpTopic03.Click, mnuHelpTopic04.Click, mnuHelpTopic05.Click,
                mnuHelpTopic06.Click, mnuHelpTopic07.Click

        ' One handler serves all seven topic items. The clicked item's Tag is what ShowHelp
        ' receives as its topic argument, so each item needs its Tag set, and senders that are not
        ' menu items are ignored.
        If TypeOf sender Is ToolStripMenuItem Then

            With CType(sender, ToolStripMenuItem)

                Help.ShowHelp(Me, BaseApp.HelpFile, .Tag)

            End With

        End If

    End Sub

    Private Sub mnuHelpSegnalazioni_Click(sender As Object, e As EventArgs) _
        Handles mnuHelpSegnalazioni.Click

        BaseApp.OpenURL(BaseApp.GetString("Link.Contacts"))

    End Sub

    Private Sub mnuNewMacchina_Click(sender As Object, e As EventArgs) _
        Handles mnuNewMacchina.Click
        ' A creation counts as done only if Open returns True and the form reports OK. Only then
        ' is OnReload called with the same args, so cancelled or failed creations do not refresh
        ' other views.
        Dim reqFrm As New OpenProFormConsumerEventArgs("Macchina")
        If (FormManager.Current.Open(reqFrm) AndAlso reqFrm.FormResult = DialogResult.OK) Then _
            FormManager.Current.OnReload(reqFrm)
    End Sub

    Private Sub mnuNewProgetto_Click(sender As Object, e As EventArgs) _
        Handles mnuNewProgetto.Click
        ' The same open-then-reload pattern as for a new machine, applied to the "Progetto"
        ' entity.
        Dim reqFrm As New OpenProFormConsumerEventArgs("Progetto")
        If (FormManager.Current.Open(reqFrm) AndAlso reqFrm.FormResult = DialogResult.OK) Then _
            FormManager.Current.OnReload(reqFrm)
    End Sub

    Private Sub mnuNewAzienda_Click(sender As Object, e As EventArgs) _
        Handles mnuNewAzienda.Click
        ' The same pattern again, applied to the "Azienda" entity.
        Dim reqFrm As New OpenProFormConsumerEventArgs("Azienda")
        If (FormManager.Current.Open(reqFrm) AndAlso reqFrm.FormResult = DialogResult.OK) Then _
            FormManager.Current.OnReload(reqFrm)
    End Sub

    Private Sub mnuNewNorma_Click(sender As Object, e As EventArgs) _
        Handles mnuNewNorma.Click
        ' A plain norm is opened without a TIPO parameter, unlike the check-list handler below,
        ' which uses the same entity.
        Dim reqFrm As New OpenProFormConsumerEventArgs("Norma")
        If (FormManager.Current.Open(reqFrm) AndAlso reqFrm.FormResult = DialogResult.OK) Then _
            FormManager.Current.OnReload(reqFrm)
    End Sub

    Private Sub mnuNewCheckList_Click(sender As Object, e As EventArgs) _
        Handles mnuNewCheckList.Click
        Dim reqFrm As New OpenProFormConsumerEventArgs("Norma")
        ' TIPO set to CKL marks the new norm as a check list, matching the condition used by the
        ' check-list manager.
        reqFrm.Parameters.Add("TIPO", "CKL")
        If (FormManager.Current.Open(reqFrm) AndAlso reqFrm.FormResult = DialogResult.OK) Then _
            FormManager.Current.OnReload(reqFrm)
    End Sub


    ''' <summary>
    ''' The toolbar button and the File menu item share this handler, so both open the same company
    ''' manager.
    ''' </summary>
    Private Sub buManage_Click(sender As Object, e As EventArgs) Handles buManage.Click, mnuFileManage.Click
        ' ORDER sorts the list by RagioneSociale in ascending order. ICON32 passes an image taken
        ' by key from the 32x32 icon library; if that key is missing, the lookup returns nothing.
        Dim parList As Dictionary(Of String, Object) = New Dictionary(Of String, Object) From {
            {enDefaultParameters.WinDocTitle.ToString, BaseApp.GetString("Gestione aziende")},
            {enDefaultParameters.TITLE.ToString, BaseApp.GetString("Tutte le aziende")},
            {"ORDER", " RagioneSociale ASC "},
            {"ICON32", absIconManager.Current.Library(enIconSize.Size32x32).Images.Item("AzZZZ")}
    }
        Dim curArgs As Framework.UI.FormManager.Events.OpenManFormEventArgs = New Framework.UI.FormManager.Events.OpenManFormEventArgs("Azienda", parList)
        FormManager.Current.Open(curArgs)

    End Sub


End Class
End Namespace
