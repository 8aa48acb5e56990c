' Shows a machine's home pages in an embedded web browser and sends print, preview and export
' commands to one of three report managers. The constructor picks a generator by browser version
' and builds the managers. Load initialises the generator and points the browser at its output.
' The generator's eRefresh event selects the active manager and enables the commands. Each print
' path picks a report, raises ePrepareDataForReport so the handler can set localisation parameters
' and a record filter, and only then hands the generator's dataset to the manager.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.Reports
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Macchine.Reports
Imports Jallavik.Framework
Imports Jallavik.Macchine.App
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Macchine.Core.WinManager

Public Class frmHomeMacchina
    Inherits DockContent

    ''' <summary>
    ''' Declared WithEvents so the htmGen_* handlers below receive its events; it is also exposed to
    ''' page script in Load.
    ''' </summary>
    Private WithEvents htmGen As absHomeGenerator

    ''' <summary>
    ''' The manager used by PrintPreview, PrintMe and ExportMe; it always points at one element of
    ''' rptManList and is reassigned in htmGen_eRefresh.
    ''' </summary>
    Protected rptManager As absReportMan
    Private rptManList(2) As absReportMan
    ''' <summary>
    ''' Holds the last browser status text so an unchanged message is not logged twice.
    ''' </summary>
    Private sLastStatusText As String = String.Empty

#Region " Options "
    ''' <summary>
    ''' Stored in the generator rather than in the form, so it is readable only after New has
    ''' created htmGen.
    ''' </summary>
    Public Overridable Property GUID As Guid
        Get
            Return htmGen.GUIDMacchina
        End Get
        Set(value As Guid)
            htmGen.GUIDMacchina = value
        End Set
    End Property
    ''' <summary>
    ''' Read once, by htmGen.Init in Load, so it must be set before the form is first loaded.
    ''' </summary>
    Private iStartupPage As absHomeGenerator.enHomeMacchina = absHomeGenerator.enHomeMacchina.Home
    Public Overridable Property StartupPage As absHomeGenerator.enHomeMacchina
        Get
            Return iStartupPage
        End Get
        Set(value As absHomeGenerator.enHomeMacchina)
            iStartupPage = value
        End Set
    End Property

#End Region

#Region "Eventi Globali"
    ''' <summary>
    ''' Handlers are kept in the component's Events list under a string key, and AddHandler combines
    ''' a new delegate with any already stored.
    ''' </summary>
    Public Custom Event ePrepareDataForReport As EventHandler(Of PrepareDataForReportCancelEventArgs)
        AddHandler(value As EventHandler(Of PrepareDataForReportCancelEventArgs))
            Dim Handler As EventHandler(Of PrepareDataForReportCancelEventArgs) = CType(Me.Events("ePrepareDataForReport"), EventHandler(Of PrepareDataForReportCancelEventArgs))
            If Handler Is Nothing Then
                Me.Events.AddHandler("ePrepareDataForReport", value)
                Return
            End If
            Me.Events("ePrepareDataForReport") = CType([Delegate].Combine(Handler, value), EventHandler(Of PrepareDataForReportCancelEventArgs))
        End AddHandler
        RemoveHandler(value As EventHandler(Of PrepareDataForReportCancelEventArgs))
            Dim Handler As EventHandler(Of PrepareDataForReportCancelEventArgs) = CType(Me.Events("ePrepareDataForReport"), EventHandler(Of PrepareDataForReportCancelEventArgs))
            If Handler Is Nothing Then
                Me.Events.RemoveHandler("ePrepareDataForReport", value)
                Return
            End If
            Me.Events("ePrepareDataForReport") = CType([Delegate].Remove(Handler, value), EventHandler(Of PrepareDataForReportCancelEventArgs))
        End RemoveHandler
        RaiseEvent(sender As Object, e As PrepareDataForReportCancelEventArgs)
            Dim Handler As EventHandler(Of PrepareDataForReportCancelEventArgs) = CType(Me.Events("ePrepareDataForReport"), EventHandler(Of PrepareDataForReportCancelEventArgs))
            If Handler IsNot Nothing Then
                Handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Returns True when nothing is subscribed, otherwise the inverse of Cancel after the handlers
    ''' run. The form's own handler is attached through Handles, so the event is normally raised.
    ''' </summary>
    Friend Overridable Function OnPrepareDataForReport(rowReportClassName As DataRow) As Boolean
        Dim Args As PrepareDataForReportCancelEventArgs
        If Me.Events("ePrepareDataForReport") IsNot Nothing Then
            Args = New PrepareDataForReportCancelEventArgs(rowReportClassName)
            RaiseEvent ePrepareDataForReport(Me, Args)
            Return (Not Args.Cancel)
        End If
        Return True
    End Function

#End Region

#Region " Funzioni di gestione "
    Public Function GoToPage(iPagina As absHomeGenerator.enHomeMacchina) As Boolean
        Return GoToPage(iPagina, True)
    End Function
    ''' <summary>
    ''' The enum is passed to the generator as an Integer, and the optional strings are forwarded
    ''' unchanged.
    ''' </summary>
    Public Function GoToPage(iPagina As absHomeGenerator.enHomeMacchina, boAutoRefresh As Boolean, ParamArray sPara As String()) As Boolean
        Return htmGen.GoToPage(CInt(iPagina), boAutoRefresh, sPara)
    End Function


    ''' <summary>
    ''' Stampa anteprima
    ''' </summary>
    Public Overridable Function PrintPreview() As Boolean
        ' Each step must pass before the next: a manager exists and allows preview, the user picks
        ' a report row, and the prepare event is not cancelled. The first failure returns False.
        Dim FlagOK As Boolean = False
        If rptManager IsNot Nothing Then
            If rptManager.CanPrintPreview Then
                Dim RowRep As DataRow = rptManager.ChooseReportExtended(Me)
                If RowRep IsNot Nothing Then
                    If OnPrepareDataForReport(RowRep) Then
                        ' Parameters are assigned after the prepare handler has set report
                        ' parameters and the selection formula, and they carry the generator's
                        ' current dataset.
                        rptManager.Parameters = New ReportManagerParametersCancelEventArgs(RowRep, htmGen.DataSource)
                        FlagOK = rptManager.PrintPreview(Me)
                    End If
                End If
            End If
        End If
        Return FlagOK
    End Function
    ''' <summary>
    ''' Stampa
    ''' </summary>
    Public Overridable Function PrintMe() As Boolean
        ' Same chain as PrintPreview, but gated on CanPrint, and PrintReport gets no owner form.
        Dim FlagOK As Boolean = False
        If rptManager IsNot Nothing Then
            If rptManager.CanPrint Then
                Dim RowRep As DataRow = rptManager.ChooseReportExtended(Me)
                If RowRep IsNot Nothing Then
                    If OnPrepareDataForReport(RowRep) Then
                        rptManager.Parameters = New ReportManagerParametersCancelEventArgs(RowRep, htmGen.DataSource)
                        FlagOK = rptManager.PrintReport
                    End If
                End If
            End If
        End If
        Return FlagOK
    End Function
    ''' <summary>
    ''' Esporta
    ''' </summary>
    Public Overridable Function ExportMe() As Boolean
        ' Gated on CanPrint, as in PrintMe.
        Dim FlagOK As Boolean = False
        If rptManager IsNot Nothing Then
            If rptManager.CanPrint Then
                Dim RowRep As DataRow = rptManager.ChooseReportExtended(Me)
                If RowRep IsNot Nothing Then
                    If OnPrepareDataForReport(RowRep) Then
                        rptManager.Parameters = New ReportManagerParametersCancelEventArgs(RowRep, htmGen.DataSource)
                        FlagOK = rptManager.ExportReport(Me)
                    End If
                End If
            End If
        End If
        Return FlagOK
    End Function
#End Region

#Region " Codice di gestione interfaccia "

    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        If BaseApp.Current.EventMan.IEVersion.Major <= 5 Then
            htmGen = New clHomeGeneratorClassic
        Else
            htmGen = New clHomeGenerator
        End If
        ' Falls back to "it" when no localisation is set, and is lower-cased so the prepare
        ' handler can compare it with "it".
        Dim sLocal As String = If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant)
        ' htmGen_eRefresh indexes this array by page number, so the construction order Home,
        ' norme, fascicolo tecnico must be kept.
        rptManList(0) = New clReportMan("HomeMacchina", sLocal)
        rptManList(0).InitAutorizzazioni(11134, 11135, Nothing)
        rptManList(1) = New clReportMan("HomeNorme", sLocal)
        rptManList(1).InitAutorizzazioni(11134, 11135, Nothing)
        rptManList(2) = New clReportMan("FascicoloTecnico", sLocal)
        ' The third manager gets its own pair of authorisation codes; the first two share theirs.
        rptManList(2).InitAutorizzazioni(12434, 12435, Nothing)
        ' The Home manager stays active until eRefresh reports another page.
        rptManager = rptManList(0)
    End Sub


    Private Sub frmHomeMacchina_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            ' Selects this machine's node in the tree when the tab is activated. Errors are only
            ' logged, so activation itself never fails.
            FormManager(Of WinManager.WinManager).Current.EnsureVisibleInTree("Macchina", GUID, False, False)
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub frmHomeMacchina_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Machines are synced before Init builds the startup page.
        htmGen.SyncMacchine()
        ' If Init succeeds, the browser is locked down and loads the generator's temporary file;
        ' otherwise the generator's document text is shown directly.
        If htmGen.Init(StartupPage) Then
            webHome.AllowWebBrowserDrop = False
            webHome.IsWebBrowserContextMenuEnabled = False
            webHome.WebBrowserShortcutsEnabled = False
            webHome.AllowNavigation = True
            ' Lets script in the page call the generator's public members through window.external.
            webHome.ObjectForScripting = htmGen
            webHome.ScriptErrorsSuppressed = True
            webHome.Navigate(htmGen.TempFile)
        Else
            webHome.DocumentText = htmGen.DocumentText
        End If
    End Sub

    ''' <summary>
    ''' Adjusts the active manager before a report runs. It sets localisation parameters for
    ''' rptMacchina or the technical-file documents, and for most technical-file reports it builds a
    ''' record filter.
    ''' </summary>
    Private Sub frmHomeMacchina_ePrepareDataForReport(sender As Object, e As PrepareDataForReportCancelEventArgs) Handles Me.ePrepareDataForReport
        Dim Ds As cemfuDataSet
        Dim sSelect As Text.StringBuilder
        If rptManager Is rptManList(0) Then
            ' Localisation applies only to a non-"it" language and only when the local report data
            ' contains ReportZZZ. Without that table, neither parameter is touched.
            If e.ReportClassName = "rptMacchina" AndAlso e.ReportLocalisation <> "it" Then
                Dim DsLoc As DataSet = BaseApp(Of CEMApp).Current.LocalReportDataSource
                Dim TableLoc As DataTable = If(DsLoc.Tables.Contains("ReportZZZ"), DsLoc.Tables("ReportZZZ"), Nothing)
                If TableLoc IsNot Nothing Then
                    rptManager.ReportParameter("LocalisationTable") = TableLoc
                    ' The language code is upper-cased, so "en" becomes "EN".
                    rptManager.ReportParameter("LocaleDestination") = e.ReportLocalisation.ToUpperInvariant
                End If
            Else
                ' Only LocaleDestination is cleared; LocalisationTable keeps whatever was set
                ' before.
                rptManager.ReportParameter("LocaleDestination") = Nothing
            End If
        ElseIf rptManager Is rptManList(2) Then
            ' These three prefixes get localisation on this manager; Or and And here evaluate
            ' every operand.
            If (e.ReportClassName.StartsWith("docFTI01") Or e.ReportClassName.StartsWith("docFTx01") Or e.ReportClassName.StartsWith("docFTSxx")) And e.ReportLocalisation <> "it" Then
                Dim DsLoc As DataSet = BaseApp(Of CEMApp).Current.LocalReportDataSource
                Dim TableLoc As DataTable = If(DsLoc.Tables.Contains("ReportZZZ"), DsLoc.Tables("ReportZZZ"), Nothing)
                If TableLoc IsNot Nothing Then
                    rptManager.ReportParameter("LocalisationTable") = TableLoc
                    rptManager.ReportParameter("LocaleDestination") = e.ReportLocalisation.ToUpperInvariant
                End If
            Else
                rptManager.ReportParameter("LocaleDestination") = Nothing
            End If
            ' docFTx01 reports get no record filter from this handler.
            If Not e.ReportClassName.StartsWith("docFTx01") Then
                Ds = htmGen.DataSource
                ' The name suffixes combine as filters: ".short" drops groups FT1, FT2 and FT3,
                ' ".custom" drops system nodes, and ".cap" keeps only chapter nodes.
                Dim boSoloCapito As Boolean = e.ReportClassName.Contains(".short")
                Dim boSoloCustom As Boolean = e.ReportClassName.Contains(".custom")
                Dim boSoloCap As Boolean = e.ReportClassName.Contains(".cap")
                sSelect = Nothing
                For Each R As cemfuDataSet.FascicoloTecnicoRow In Ds.FascicoloTecnico.Rows
                    ' Rows whose Stato is "HID" are always skipped; rows with a null Stato are
                    ' kept.
                    If R.IsStatoNull OrElse R.Stato <> "HID" Then
                        Dim NodoFT As UI.Tree.clNodoFT = New UI.Tree.clNodoFT
                        If Not R.IsTipoNull Then NodoFT.GroupName = R.Tipo
                        If Not boSoloCapito OrElse Not (NodoFT.GroupName = "FT1" Or NodoFT.GroupName = "FT2" Or NodoFT.GroupName = "FT3") Then
                            If Not boSoloCustom OrElse Not NodoFT.IsSistema Then
                                If Not boSoloCap OrElse NodoFT.IsCapitolo Then
                                    ' Conditions are joined with OR. Rows g1 and g2 give "
                                    ' {FascicoloTecnico.GUID} = 'g1'  OR  {FascicoloTecnico.GUID}
                                    ' = 'g2' ".
                                    If sSelect Is Nothing Then
                                        sSelect = New Text.StringBuilder(1024)
                                    Else
                                        sSelect.Append(" OR ")
                                    End If
                                    sSelect.Append(" {FascicoloTecnico.GUID} = '")
                                    sSelect.Append(R.GUID.ToString)
                                    sSelect.Append("' ")
                                End If
                            End If
                        End If
                    End If
                Next
                ' When no row survives, event 12431 is generated. If Generate returns True, the
                ' report is cancelled and the message shown; otherwise the earlier
                ' RecordSelectionFormula stays in place.
                If sSelect Is Nothing Then
                    If BaseApp.Current.EventMan.Generate(12431, New String() {}) Then
                        e.Cancel = True
                        BaseApp.Current.EventMan.Display()
                        Return
                    End If
                Else
                    rptManager.RecordSelectionFormula = sSelect.ToString
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Menu items and toolbar buttons share one dispatcher, and the Boolean results are ignored.
    ''' </summary>
    Protected Overridable Sub Command_Click(sender As Object, e As EventArgs) Handles mnuFileExport.Click, mnuFilePrint.Click, mnuFilePrintPreview.Click, tbrPrintPreview.Click, tbrExport.Click, tbrPrint.Click
        If sender Is mnuFileExport Or sender Is tbrExport Then
            ExportMe()
        ElseIf sender Is mnuFilePrint Or sender Is tbrPrint Then
            PrintMe()
        ElseIf sender Is mnuFilePrintPreview Or sender Is tbrPrintPreview Then
            PrintPreview()
        End If
    End Sub

    Private Sub webHome_DocumentTitleChanged(sender As Object, e As EventArgs) Handles webHome.DocumentTitleChanged
        ' The tab caption follows the page title, for example the localized "Macchina" string
        ' followed by " - " and the title, and falls back to the string alone.
        If webHome.DocumentTitle <> String.Empty Then
            Me.Text = BaseApp.GetString("Macchina") & " - " & webHome.DocumentTitle
        Else
            Me.Text = BaseApp.GetString("Macchina")
        End If
        TabText = Me.Text
    End Sub

    Private Sub webHome_Navigating(sender As Object, e As WebBrowserNavigatingEventArgs) Handles webHome.Navigating
        ' Only file URLs, such as the generator's temporary file, load in place. Any other URL is
        ' first offered to the generator and, if not handled, opened in a new browser window.
        If Not e.Url.IsFile Then
            e.Cancel = True 'Stop browsing
            If Not htmGen.Navigate(e.Url) Then
                webHome.Navigate(e.Url, True)
            End If
        End If
    End Sub
    Private Sub webHome_StatusTextChanged(sender As Object, e As EventArgs) Handles webHome.StatusTextChanged
        ' An empty status clears the "Indicate" log. A changed message is appended, and because
        ' the last text is always updated, a message repeated after an empty status is logged
        ' again.
        Dim sMsg As String = webHome.StatusText
        If String.IsNullOrEmpty(sMsg) Then
            BaseApp.Current.GlobalLogger.Clear("Indicate")
        ElseIf sMsg <> sLastStatusText Then
            BaseApp.Current.GlobalLogger.AppendLine("Indicate", sMsg)
        End If
        sLastStatusText = sMsg
    End Sub

    Private Sub htmGen_eOpenForm(sender As Object, e As OpenFormEventArgs) Handles htmGen.eOpenForm
        FormManager.Current.Open(e)
    End Sub
    Private Sub htmGen_eOpenTreeNode(sender As Object, e As OpenFormEventArgs) Handles htmGen.eOpenTreeNode
        ' The tree is changed only when the parameters include a GUIDSEL Guid; e.Object names the
        ' tree node.
        If e.HasParameters Then
            Dim GUIDSel As Guid = Guid.Empty
            If e.Parameters.TryGetValue("GUIDSEL", GUIDSel) Then
                FormManager(Of WinManager.WinManager).Current.EnsureVisibleInTree(e.Object, GUIDSel, True, True)
            End If
        End If
    End Sub
    Private Sub htmGen_eOpenWIN(sWIN As String, sGUID As String, ByRef ds As cemfuDataSet, ByRef iRitorno As DialogResult) Handles htmGen.eOpenWIN
        ' Only "frmtoolnorme" is handled, matched case-insensitively. The dialog edits the
        ' generator's dataset, and iRitorno carries its result back through ByRef.
        If sWIN.ToLower = "frmtoolnorme" Then
            Using Win As New frmToolNorme
                Win.DataSource = ds
                Win.MacchinaGUID = GUID
                Win.flDiscardChanges = False
                iRitorno = Win.ShowDialog(Me)
            End Using
            ' After OK, machines are updated and the NormeApplicate page is rebuilt so it shows
            ' the edits.
            If iRitorno = Windows.Forms.DialogResult.OK Then
                htmGen.UpdateMacchine()
                htmGen.GoToPage(absHomeGenerator.enHomeMacchina.NormeApplicate)
            End If
        End If

    End Sub
    Private Sub htmGen_eRefresh(iPageNumber As Integer) Handles htmGen.eRefresh
        ' Page changes refresh the browser and then decide which manager is active and whether the
        ' six print commands are enabled.
        webHome.Refresh()
        Dim boEnabled As Boolean = True
        Select Case iPageNumber
            Case absHomeGenerator.enHomeMacchina.Home, absHomeGenerator.enHomeMacchina.FascicoloTecnico
                ' The array is indexed by page number, so Home, NormeApplicate and FascicoloTecnico must keep the values
                ' 0, 1 and 2, matching the order of the managers built in New. Any other value
                ' would throw here.
                rptManager = rptManList(iPageNumber)
                boEnabled = True
            ' The norme page allows printing only when the machine has norm rows. Otherwise the
            ' previous manager remains assigned but the commands are disabled.
            Case absHomeGenerator.enHomeMacchina.NormeApplicate
                If htmGen.DataSource.relMacchinaNorma.Rows.Count > 0 Then
                    rptManager = rptManList(iPageNumber)
                    boEnabled = True
                Else
                    boEnabled = False
                End If
            ' Unknown pages disable the commands without changing rptManager.
            Case Else
                boEnabled = False
        End Select
        tbrExport.Enabled = boEnabled
        tbrPrint.Enabled = boEnabled
        tbrPrintPreview.Enabled = boEnabled
        mnuFileExport.Enabled = boEnabled
        mnuFilePrint.Enabled = boEnabled
        mnuFilePrintPreview.Enabled = boEnabled
    End Sub
#End Region

End Class
