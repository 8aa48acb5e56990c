' Details page for a machine, registered at one path in Italian and English on top of
' pageMacEmpty. Init builds a report manager for the current UI language and subscribes to its
' data-preparation event. Sync hooks the content-generation handler and, when the current record
' has a reference schema GUID, loads two groups of tables from data objects into the page
' DataSource. When a report is prepared, the event handler passes a language formula table from
' the application's local report data source to the report manager as parameters.
Option Explicit On
Option Infer On

Imports Jallavik.Framework.UI.Navajo.Attributes

Imports Jallavik.Framework.Users
Imports Jallavik.Framework.App

Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets

Namespace Home.Machinery


  <NAVPage("/home/mac/details.html", "Home Macchina | Dettagli", "it")>
  <NAVPage("/home/mac/details.html", "Home Machinery | Data", "en")>
  Public Class pageMacDetails
    Inherits pageMacEmpty

    ''' <summary>
    ''' Ruolo del dataset che contiene la formula da parametrizzare per il report
    ''' </summary>
    Const LANG_FORMULA As String = "LocalReportFormula"

#Region " Subs & Functions "

    Public Overrides Function Init() As Boolean
      If (MyBase.Init()) Then
        ' Picks the report library language: "it" when Localisation is empty, otherwise the
        ' lower-cased value, so "EN" becomes "en".
        Dim sLib As String = CType(If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant()), String)
        '-- Inizializza i controlli --
        ReportManager = New Macchine.Reports.clReportMan("HomeMacchina", sLib)
        ReportManager.InitAutorizzazioni(11134, 11135, Nothing)
        ' The manager is rebuilt on every Init, and this handler is attached to the new instance.
        AddHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport

      End If
      ' Returns the page's isInit state, not the base call's result, so the value is the same
      ' whether or not the block above ran.
      Return Me.isInit
    End Function

    Public Overrides Function Sync() As Boolean
      If (MyBase.Sync()) Then
        '-- Button Events --
        RemoveHandler Me.GeneratingContent, AddressOf pageMacDetails_GeneratingContent
        ' Detaching first means repeated Sync calls leave a single subscription instead of
        ' stacking duplicates.
        AddHandler Me.GeneratingContent, AddressOf pageMacDetails_GeneratingContent

        '-- Fill Schedda di Riferimento --
        If Not (Current.IsGUID_SchemaVRNull()) Then
          Try
            Dim gSchedaRiferimento As Guid = Current.GUID_SchemaVR
            Dim cDO As IDataObject(Of DataSet) = Factory.Create(Of DataSet)("FascicoloTecnico")
            Using oDOC As New DataObjectCommand("FillSchemaFT", gSchedaRiferimento, {"FascicoloTecnico", "Statistiche"})
              ' The default and FascicoloTecnico load parameters are set to ClearBeforeFill False,
              ' unlike the docFTVR fill below, which sets it True for its four docFTVR tables.
              oDOC.LoadParameters().ClearBeforeFill = False
              oDOC.LoadParameters("FascicoloTecnico").ClearBeforeFill = False
              oDOC.KeyType = Enums.enKeyType.Item
              cDO.Fill(DataSource, oDOC)
            End Using
            Dim cDOVR As IDataObject(Of DataSet) = Factory.Create(Of DataSet)("docFTVR")
            Using oDOC As New DataObjectCommand("FillSchema", gSchedaRiferimento, {"docFTVR", "docFTVRScheda", "docFTVRSchedaAR", "docFTVRSchedaARCampo", "Statistiche"})
              oDOC.LoadParameters("docFTVR").ClearBeforeFill = True
              oDOC.LoadParameters("docFTVRScheda").ClearBeforeFill = True
              oDOC.LoadParameters("docFTVRSchedaAR").ClearBeforeFill = True
              oDOC.LoadParameters("docFTVRSchedaARCampo").ClearBeforeFill = True
              oDOC.KeyType = Enums.enKeyType.Item
              cDOVR.Fill(DataSource, oDOC)
            End Using

          Catch ex As Exception
            ' Load errors are logged and swallowed, so Sync still returns isSync and the page
            ' renders with whatever was filled.
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

          End Try
        End If

      End If
      Return Me.isSync
    End Function

    ' Manage local report preparation events
    Private Sub ReportManager_ePreparingDataForReport(sender As Object, e As Framework.UI.Reports.Events.PrepareDataForReportCancelEventArgs)
      ' Legge il DataSource del report locale
      Dim dsData As DataSet = BaseApp(Of Macchine.App.CEMApp).Current.LocalReportDataSource

      ' Recupera la formula per la definizione della lingua attualmente selezionata
      Dim dtLanguage As DataTable = If(dsData.Tables.Contains(LANG_FORMULA), dsData.Tables(LANG_FORMULA), Nothing)

      ' Aggiunge la formula per la definizione della lingua attualmente selezionata
      If (dtLanguage IsNot Nothing) Then
        ' Parameter keys are the enum member names, so the formula table is stored under the
        ' SetFormula name.
        ReportManager.ReportParameter(Framework.UI.Reports.Enums.enDefaultReportParameters.SetFormula.ToString()) = dtLanguage
        ' Only set together with the formula table, so the report language refers to the formula
        ' and is never left pointing at a missing one.
        ReportManager.ReportParameter(Framework.UI.Reports.Enums.enDefaultReportParameters.ReportLanguage.ToString()) = "{@ReportLocale}"
      End If

    End Sub

#End Region

  End Class

End Namespace
