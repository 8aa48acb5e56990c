' Fills a Crystal Reports waste-sheet document from in-memory data and binds its tables to it.
' ExecuteQuery reads a context object and two datasets from report parameters through the lazily
' created helper. If the Doc table is empty, it copies entities from the context into dsMain. It
' then loads localized label rows once for each distinct sheet locale, falling back to English
' rows relabelled with the sheet's locale. Last, it calls AutoAssignDataSource, which binds every
' known table name in the main report and its subreports and counts the bindings; the query
' succeeds only if that count is above zero.
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework
Imports Jallavik.Framework.Data.LINQ
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports CrystalDecisions.CrystalReports.Engine

#Region " Classe rptSchedaRifiuto2013 "
Partial Public Class rptSchedaRifiuto2013
  Implements IReportWithExtendedFunctions

#Region " Fields "

  ''' <summary>
  ''' Created on first access through Helper and then reused, so every parameter read, parameter
  ''' write and translation goes through one helper bound to this report.
  ''' </summary>
  Private cHelper As clReportClassHelper = Nothing

#End Region

#Region " Methods "
  ''' <summary>
  ''' Binds the main report's tables, then each subreport that has tables, and sums the counts. For
  ''' example, 3 bindings in the main report plus 2 in one subreport returns 5; a result of 0 means
  ''' no table name matched.
  ''' </summary>
  Public Overloads Function AutoAssignDataSource(ByRef dsMain As adrmanDataSet, ByRef dsData As adrdataDataSet) As Integer
    Dim nRet As Integer = Me.AutoAssignDataSource(MyBase.Database, dsMain, dsData)
    If MyBase.Subreports.Count > 0 Then
      For Each subrpt As ReportDocument In MyBase.Subreports
        ' A nonzero table count converts to True, so subreports without tables are skipped.
        If subrpt.Database.Tables.Count Then
          nRet += AutoAssignDataSource(subrpt.Database, dsMain, dsData)
        End If
      Next
    End If
    Return nRet
  End Function

  ''' <summary>
  ''' Table names are lower-cased before matching, so the casing used in the report design does not
  ''' matter. Names not in the list stay unbound and add nothing to the returned count.
  ''' </summary>
  Public Overloads Function AutoAssignDataSource(ByVal db As Database, ByRef dsMain As adrmanDataSet, ByRef dsData As adrdataDataSet) As Integer
    Dim nRet As Integer = 0
    For Each t As Table In db.Tables
      Select Case t.Name.ToLowerInvariant
        ' All five label table names get the same Etichetta table, and each one counts separately:
        ' a report with etichetta and etichette1 adds 2.
        Case "etichetta", "etichette1", "etichette2", "etichette3", "etichette4"
          t.SetDataSource(dsData.Etichetta)
          nRet += 1

        Case "docscheda"
          t.SetDataSource(dsMain.DocScheda)
          nRet += 1

        Case "azienda"
          t.SetDataSource(dsMain.Azienda)
          nRet += 1

        Case "frablob"
          t.SetDataSource(dsMain.fraBLOB)
          nRet += 1

        Case "adrlocalereport"
          t.SetDataSource(dsMain.adrLocaleReport)
          nRet += 1

        Case "adrlocalereport2009"
          t.SetDataSource(dsMain.adrLocaleReport2009)
          nRet += 1

        Case "docricerca"
          t.SetDataSource(dsMain.DocRicerca)
          nRet += 1

        Case "doc"
          t.SetDataSource(dsMain.Doc)
          nRet += 1
      End Select

    Next
    Return nRet
  End Function

  Public Function AutoTranslate() As Boolean Implements IReportWithExtendedFunctions.AutoTranslate
    Return Me.Helper.TranslateReport()
  End Function

  ''' <summary>
  ''' Returns True only when all three parameters have the expected types and at least one report
  ''' table gets bound. Any exception is logged and yields False.
  ''' </summary>
  Public Function ExecuteQuery() As Boolean Implements IReportWithExtendedFunctions.ExecuteQuery
    Dim bRet As Boolean = False
    Try
      ' Prendo dal report la collection
      Dim dsSource As DataSet = Me.Helper.DataSetSource
      Dim dataSource = Me.Helper.ReportParameter(enDefaultReportParameters.Context.ToString)
      ' Riporto il parametro Custom Data Source nel report
      Dim dsLocalSource As DataSet = Me.Parameter(enDefaultReportParameters.LocalReportDataSource.ToString)
      ' This parameter must hold the adrdataDataSet that later feeds every label table.
      Dim dsAdrData As DataSet = Me.Parameter("adrdata")
      Dim locale As String = Me.Parameter(enDefaultReportParameters.ReportLocale.ToString)
      ' If any parameter is missing or has another type, nothing is loaded or bound and the method
      ' returns False.
      If (dataSource IsNot Nothing AndAlso TypeOf dataSource Is adrman AndAlso
         dsSource IsNot Nothing AndAlso TypeOf (dsSource) Is adrmanDataSet AndAlso
         dsAdrData IsNot Nothing AndAlso TypeOf (dsAdrData) Is adrdataDataSet) Then
        Dim docManager As adrman = DirectCast(dataSource, adrman)
        Dim dsMain As adrmanDataSet = DirectCast(dsSource, adrmanDataSet)
        Dim dsData As adrdataDataSet = DirectCast(dsAdrData, adrdataDataSet)

        ' Faccio in modo che i dataset di Jallavik abbiano almeno l'oggetto Doc fittizio valorizzato con le informazioni necessarie. 
        If dsMain.Doc.Rows.Count = 0 Then
          ' String columns that are null are replaced with empty strings before the rows are
          ' copied into dsMain.Doc; GUID and date fields pass through unchanged.
          Dim lstDoc = docManager.Doc.Local.Select(Function(doc) New With {doc.GUID _
                                                             , doc.GUIDP_Azienda _
                                                             , doc.GUIDP_Consulente _
                                                             , .Stato = If(doc.Stato Is Nothing, String.Empty, doc.Stato) _
                                                             , doc.dtDoc _
                                                             , .Tipo = If(doc.Tipo Is Nothing, String.Empty, doc.Tipo) _
                                                             , .CI = If(doc.CI Is Nothing, String.Empty, doc.CI) _
                                                             , .DS = If(doc.DS Is Nothing, String.Empty, doc.DS)})
          lstDoc.CopyToDataTable(dsMain.Doc, LoadOption.PreserveChanges)
          ' A null Stato defaults to "ABI" rather than to an empty string; the other text fields
          ' become empty strings, and GUID_Logo is copied as it is.
          Dim lstDocAzienda = docManager.Azienda.Local.Select(Function(azienda) New With {azienda.GUID _
                                                             , .Stato = If(azienda.Stato Is Nothing, "ABI", azienda.Stato) _
                                                             , .NomeImpresa = If(azienda.NomeImpresa Is Nothing, String.Empty, azienda.NomeImpresa) _
                                                             , .CapoImpresa = If(azienda.CapoImpresa Is Nothing, String.Empty, azienda.CapoImpresa) _
                                                             , .PIVA = If(azienda.PIVA Is Nothing, String.Empty, azienda.PIVA) _
                                                             , .MTCT = If(azienda.MTCT Is Nothing, String.Empty, azienda.MTCT) _
                                                             , .Tel = If(azienda.Tel Is Nothing, String.Empty, azienda.Tel) _
                                                             , .Fax = If(azienda.Fax Is Nothing, String.Empty, azienda.Fax) _
                                                             , .Sito = If(azienda.Sito Is Nothing, String.Empty, azienda.Sito) _
                                                             , .Email = If(azienda.Email Is Nothing, String.Empty, azienda.Email) _
                                                             , .GUID_Logo = azienda.GUID_Logo})
          lstDocAzienda.CopyToDataTable(dsMain.Azienda, LoadOption.PreserveChanges)

          ' Unlike the other tables, this one reads docManager.fraBLOB itself rather than its
          ' Local collection. It keeps only blobs with Tipo "LOG", and a null SYS becomes False.
          Dim lstFraBLOBs = (From blob As fraBLOB In docManager.fraBLOB _
                             Where blob.Tipo = "LOG" _
                                   Select New With {blob.GUID _
                                                   , blob.Tipo _
                                                   , .CI = If(blob.CI Is Nothing, String.Empty, blob.CI) _
                                                   , .DS = If(blob.DS Is Nothing, String.Empty, blob.DS) _
                                                   , .SYS = If(blob.SYS Is Nothing, False, blob.SYS) _
                                                   , .Note = If(blob.Note Is Nothing, String.Empty, blob.Note) _
                                                   , blob.Anteprima _
                                                   , blob.Oggetto}).ToList
          lstFraBLOBs.CopyToDataTable(dsMain.fraBLOB, LoadOption.PreserveChanges)

          ' Sheet fields are copied as they are, except Localizzazione, which defaults to "IT"
          ' when null; that value later decides which label rows are loaded.
          Dim lstScheda = docManager.DocScheda.Local.Select(Function(scheda) New With {scheda.GUID _
                                                             , scheda.GUIDP_Doc _
                                                             , scheda.IDCER _
                                                             , scheda.IDONU _
                                                             , scheda.IDCaraPericolo _
                                                             , scheda.StatoFisico _
                                                             , scheda.CaraPericolo _
                                                             , scheda.CaraPericoloSec _
                                                             , scheda.UltIstruzioni _
                                                             , scheda.InfoEmergenza _
                                                             , scheda.CALVIVAN _
                                                             , scheda.CERDS _
                                                             , scheda.ONU _
                                                             , scheda.ONUDS _
                                                             , scheda.Classe _
                                                             , scheda.GI _
                                                             , scheda.Kemler _
                                                             , scheda.CodiceClassificazione _
                                                             , scheda.DisposizioniSpeciali _
                                                             , scheda.QTALimitate _
                                                             , scheda.QTAEsenti _
                                                             , scheda.CodiceRestrizioneGalleria _
                                                             , scheda.Colore _
                                                             , scheda.Odore _
                                                             , scheda.NomeTecnico _
                                                             , scheda.ModTrasporto _
                                                             , scheda.Etichetta1 _
                                                             , scheda.Etichetta2 _
                                                             , scheda.Etichetta3 _
                                                             , scheda.Etichetta4 _
                                                             , scheda.Trasportatore _
                                                             , scheda.DDT _
                                                             , scheda.Lingua _
                                                             , scheda.IDRevisione _
                                                             , .Localizzazione = If(scheda.Localizzazione Is Nothing, "IT", scheda.Localizzazione)})
          lstScheda.CopyToDataTable(dsMain.DocScheda, LoadOption.PreserveChanges)

          ' Search rows get the same "IT" default for a null Localizzazione as the sheets.
          Dim lstRicerca = docManager.DocRicerca.Local.Select(Function(ricerca) New With {ricerca.GUID _
                                                       , ricerca.GUIDP_Doc _
                                                       , ricerca.IDCER _
                                                       , ricerca.IDONU _
                                                       , ricerca.StatoFisico _
                                                       , ricerca.CaraPericolo _
                                                       , ricerca.CaraPericoloSec _
                                                       , ricerca.UltInformazioni _
                                                       , .Localizzazione = If(ricerca.Localizzazione Is Nothing, "IT", ricerca.Localizzazione)})
          lstRicerca.CopyToDataTable(dsMain.DocRicerca, LoadOption.PreserveChanges)

        End If

        ' Labels are loaded only when a local report data source was supplied; without one, the
        ' adrLocaleReport tables are left as they were.
        If dsLocalSource IsNot Nothing Then
          Dim dtLocale As DataTable = dsLocalSource.Tables("adrLocalReport")
          Dim dtRows As DataTable = dsLocalSource.Tables("adrLocalReportRows")
          Dim currentLocale As String = String.Empty
          ' Holds the upper-cased locales already imported, so the import block below runs once
          ' per distinct locale.
          Dim lociCaricati As New System.Collections.Generic.HashSet(Of String)
          ' Both label tables are emptied first, so repeated runs do not pile up duplicate rows.
          dsMain.adrLocaleReport.Clear()
          dsMain.adrLocaleReport2009.Clear()
          ' Sorting by Localizzazione puts sheets of the same language next to each other, so each
          ' language's labels are imported once, the first time the locale is met, instead of
          ' once per sheet.
          For Each scheda As adrmanDataSet.DocSchedaRow In dsMain.DocScheda.Select(String.Empty, " Localizzazione ASC ")
            ' A sheet without a locale uses the application's localisation. Upper-casing both
            ' sides keeps the case-sensitive lookup in lociCaricati and the Locale filters
            ' consistent.
            Dim locScheda As String = If(scheda.IsLocalizzazioneNull(), App.BaseApp.Localisation.ToUpperInvariant, scheda.Localizzazione.ToUpperInvariant)
            ' oLocale is the locale whose rows are actually read; it differs from locScheda only
            ' after the fallback to EN.
            Dim oLocale As String = locScheda
            ' HashSet.Add returns False for a locale that is already present. With sheets DE, DE,
            ' IT, the DE rows are imported once and the IT rows once.
            If lociCaricati.Add(locScheda) Then
              currentLocale = locScheda
              ' The header rows are limited to IDReport 740 and the sheet's locale.
              Dim drLocales() As DataRow = dtLocale.Select(String.Format(" ( IDReport = 740 ) AND ( Locale = '{0}') ", locScheda))
              ' When the sheet's locale has no rows, English rows are used. For example, a sheet
              ' in FR with no FR rows reads the EN rows.
              If drLocales Is Nothing OrElse drLocales.Length = 0 Then
                oLocale = "EN"
                drLocales = dtLocale.Select(String.Format(" ( IDReport = 740 ) AND ( Locale = '{0}') ", oLocale))
              End If
              For Each dr As DataRow In drLocales
                ' Fallback rows are stored with Locale rewritten to the sheet's locale, so EN rows
                ' read for an FR sheet end up stored under FR.
                If locScheda <> oLocale Then
                  ImportaConLocale(dsMain.adrLocaleReport, dr, locScheda)
                Else
                  dsMain.adrLocaleReport.ImportRow(dr)
                End If
              Next
              ' Marks the imported rows as unchanged before the detail rows are added.
              dsMain.adrLocaleReport.AcceptChanges()
              ' Detail rows are filtered by locale only, with no report id, and use oLocale, so
              ' the English fallback applies here as well.
              Dim Items As DataRow() = dtRows.Select(String.Format(" ( Locale = '{0}') ", oLocale))
              For Each dr As DataRow In Items
                If locScheda <> oLocale Then
                  ImportaConLocale(dsMain.adrLocaleReport2009, dr, locScheda)
                Else
                  dsMain.adrLocaleReport2009.ImportRow(dr)
                End If
              Next
              dsMain.adrLocaleReport2009.AcceptChanges()
            End If
          Next
        End If
        ' Binding runs whether or not labels were loaded; the result is True only when at least
        ' one table was bound.
        bRet = (Me.AutoAssignDataSource(dsMain, dsData) > 0)
      End If
    Catch ex As Exception
      bRet = False
      App.BaseApp.Current.GlobalLogger.Append(ex)
    End Try
    Return bRet
  End Function

  ''' <summary>
  ''' Handles no method name: every call returns False.
  ''' </summary>
  Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements IReportWithExtendedFunctions.EvokeCustomMethod
    Return False
  End Function

  ''' <summary>
  ''' Imports the row into an empty clone of its own table and changes Locale there, so the source
  ''' row stays unchanged; the edited copy is then imported into dtDest. The source table must have
  ''' a Locale column.
  ''' </summary>
  Private Shared Sub ImportaConLocale(ByVal dtDest As DataTable, ByVal dr As DataRow, ByVal sLocale As String)
    Dim dtCopia As DataTable = dr.Table.Clone()
    dtCopia.ImportRow(dr)
    dtCopia.Rows(0).Item("Locale") = sLocale
    dtDest.ImportRow(dtCopia.Rows(0))
  End Sub

#End Region

#Region " Properties "
  ''' <summary>
  ''' Creates the helper on first read and returns the same instance afterwards.
  ''' </summary>
  Public ReadOnly Property Helper() As clReportClassHelper
    Get
      If cHelper Is Nothing Then
        cHelper = New clReportClassHelper(Me)
      End If
      Return cHelper
    End Get
  End Property

  ''' <summary>
  ''' As the default property, report("name") reads or writes the helper's report parameter of that
  ''' name.
  ''' </summary>
  Default Public Property Parameter(ByVal sName As String) As Object Implements IReportWithExtendedFunctions.Parameter
    Get
      Return Me.Helper.ReportParameter(sName)
    End Get
    Set(ByVal value As Object)
      Me.Helper.ReportParameter(sName) = value
    End Set
  End Property

  ''' <summary>
  ''' The flags are combined with Or into one bit mask of the functions this report declares.
  ''' </summary>
  Public ReadOnly Property SupportedFunctions() As enReportExtendedFunctionType Implements IReportWithExtendedFunctions.SupportedFunctions
    Get
      Return enReportExtendedFunctionType.QueryGenerator Or
             enReportExtendedFunctionType.AutoAssignDataSource Or
             enReportExtendedFunctionType.JallavikCustomMethods Or
             enReportExtendedFunctionType.AutoTranslate
    End Get
  End Property

#End Region

End Class
#End Region
