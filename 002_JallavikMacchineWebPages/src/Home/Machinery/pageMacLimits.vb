' Page for a machine's limits document. On top of the base machine load, it fills the technical
' file with its docFTLM table, takes the first docFTLM row as CurrentLM, and sets up a report
' manager for that document. Init relies on the base Init, which already runs this class's Sync
' before the report manager is created here. Before a report runs, a handler passes the localised
' formula table into the report parameters. The command handlers open the limits document or the
' machine form through the form manager.
Imports Jallavik.Framework
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Macchine.Web.Core.Bootstrap.Components
Imports Jallavik.Framework.DataObjects
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Core.Export
Imports Jallavik.Macchine.Reports

Namespace Home.Machinery

    ''' <summary>
    ''' Pagina dedicata ai limiti della macchina
    ''' </summary>
    ''' <remarks></remarks>
    <NAVPage("/home/mac/limits.html", "Home Macchina | Limiti della macchina", "it"),
     NAVPage("/home/mac/limits.html", "Home Machinery | Limits of machinery", "en")>
    Partial Public Class pageMacLimits
        Inherits pageMacEmpty

        ''' <summary>
        ''' Name of the table looked up in the application's local report dataset.
        ''' </summary>
        Private Const LANG_FORMULA As String = "LocalReportFormula"

#Region " Current object "

        ''' <summary>
        ''' Holds the first docFTLM row after Sync; it is Nothing when the machine has no limits
        ''' document.
        ''' </summary>
        Private rowCurrentLM As cemfuDataSet.docFTLMRow = Nothing
        Public Overridable Property CurrentLM() As cemfuDataSet.docFTLMRow
            Get
                Return Me.rowCurrentLM
            End Get
            Protected Set(ByVal value As cemfuDataSet.docFTLMRow)
                Me.rowCurrentLM = value
            End Set
        End Property

#End Region

#Region " Clone a HTML to generate a valid ePub file "

        Private cHelper As IRtfToSimpleHtmlConverter = Nothing
        ''' <summary>
        ''' Created on first access with the page's class name and kept for the life of the page.
        ''' </summary>
        Public Overridable ReadOnly Property Helper() As IRtfToSimpleHtmlConverter
            Get
                If Me.cHelper Is Nothing Then
                    Me.cHelper = New ePUB.commandEPUBFascicoloTecnico("pageMacLimits")
                End If
                Return Me.cHelper
            End Get
        End Property

#End Region

#Region " absPage "

        Public Overrides Function Init() As Boolean
            If MyBase.Init() Then
                ' Uses the lower-cased application localisation, or "it" when none is set; for
                ' example "EN" becomes "en".
                Dim sLang As String = If(String.IsNullOrEmpty(Framework.App.BaseApp.Localisation), "it", Framework.App.BaseApp.Localisation.ToLowerInvariant())
                ' Created only after a successful base Init, so it replaces whatever Sync left in
                ' ReportManager. The preparing handler is attached to this new instance.
                Me.ReportManager = New clReportMan("docFTLM", sLang)
                Me.ReportManager.InitAutorizzazioni(11134, 11135, Nothing)

                AddHandler Me.ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
            End If
            Return Me.isInit
        End Function

#End Region

#Region " Sync "

        Public Overrides Function Sync() As Boolean
            If MyBase.Sync() Then
                ' Removing before adding keeps exactly one subscription when Sync runs more than
                ' once on the same page.
                RemoveHandler Me.GeneratingContent, AddressOf pageMacLimits_GeneratingContent
                AddHandler Me.GeneratingContent, AddressOf pageMacLimits_GeneratingContent
                Try
                    Dim FACT_FT = Me.Factory.Create(Of DataSet)("FascicoloTecnico")
                    Using CMD = New Jallavik.DataObjects.Library.DataObjectCommand("FillFT", Me.Current.GUID, "FascicoloTecnico", "docFTLM", "Statistiche")
                        ' ClearBeforeFill False keeps the FascicoloTecnico rows the base Sync just
                        ' loaded and adds docFTLM to them. KeyType Parent keys the fill by the
                        ' machine GUID.
                        CMD.LoadParameters(String.Empty).ClearBeforeFill = False
                        CMD.LoadParameters("FascicoloTecnico").ClearBeforeFill = False
                        CMD.KeyType = Jallavik.DataObjects.Library.Enums.enKeyType.Parent
                        FACT_FT.Fill(Me.DataSource, CMD)
                    End Using
                    ' Any non-zero row count is treated as True; only the first docFTLM row is
                    ' used.
                    If Me.DataSource.docFTLM.Rows.Count Then
                        Me.CurrentLM = Me.DataSource.docFTLM.Rows(0)
                    End If
                Catch ex As Exception
                    Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
                Finally
                    ' Runs even after a logged exception. With no limits row there is nothing to
                    ' report on, so the manager is dropped.
                    If Me.CurrentLM Is Nothing Then Me.ReportManager = Nothing
                End Try
            End If
            Return Me.isSync
        End Function

        Private Sub ReportManager_ePreparingDataForReport(sender As Object, e As Framework.UI.Reports.Events.PrepareDataForReportCancelEventArgs)
            Dim dsLang = Framework.App.BaseApp(Of Macchine.App.CEMApp).Current.LocalReportDataSource
            Dim dtLang = If(dsLang.Tables.Contains(LANG_FORMULA), dsLang.Tables(LANG_FORMULA), Nothing)
            If dtLang IsNot Nothing Then
                Me.ReportManager.ReportParameter(Framework.UI.Reports.Enums.enDefaultReportParameters.LocalReportFormula.ToString()) = dtLang
                Me.ReportManager.ReportParameter(Framework.UI.Reports.Enums.enDefaultReportParameters.LocalReportFormulaFilter.ToString()) = "{@ReportLocale}"
            End If
        End Sub

#End Region

#Region " Commands "

        Private Sub OpenLimitsDocument(sender2 As clNavajoFakeWebServer, args As NavigatingDelegateCancelEventArgs(Of Object))
            Dim evt = New OpenDocFormEventArgs("docFTLM", Me.CurrentLM.GUID)
            FormManager.FormManager.Current.Open(evt)
        End Sub

        ''' <summary>
        ''' The current page is reloaded after the form call returns, so it shows the machine data
        ''' as it stands then.
        ''' </summary>
        Private Sub OpenMachineryForm(sender2 As clNavajoFakeWebServer, args As NavigatingDelegateCancelEventArgs(Of Object))
            Dim evt = New Macchine.Core.WinManager.Events.OpenProFormConsumerEventArgs("Macchina", Me.Current.GUID)
            FormManager.FormManager.Current.Open(evt)
            Me.Parent.ReloadCurrentPage()
        End Sub

#End Region

    End Class

End Namespace
