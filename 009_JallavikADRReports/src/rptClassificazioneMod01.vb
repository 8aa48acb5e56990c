' Loads and binds data for a Crystal Reports document that the class attributes register twice,
' under an Italian identifier and an English ".en" identifier, both served by the same class and
' .rpt resource. ExecuteQuery drives the work. It reads the context entity, the source dataset and
' the "adrdata" parameter dataset through the lazily created helper. It then projects the
' context's loaded entities into the main dataset's tables and fetches the ONU and CALVIVAN rows
' that each search refers to. Finally it binds every recognised table name to its DataTable
' through AutoAssignDataSource. Parameters and translation go through that same helper instance,
' so parameters must be set before ExecuteQuery runs.
Option Explicit On

Imports System.ComponentModel

Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Entities.Main

Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Classes
Imports Jallavik.Framework.UI.Reports.Attributes
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.LINQ

''' <summary>
''' Classe principale report rptClassificazioneMod01
''' </summary>
'''
<FMWReportAttribute("rptClassificazioneMod01", "CLA",
                   "Modello classificazioni rifiuto predefinito",
                   "Caratteristiche del modello:" & vbCrLf &
                   " - Report delle classificazioni rifiuto" & vbCrLf &
                   " - Lingua italiana" & vbCrLf &
                   " - Aggiornamento ADR 2027",
                   "RICERCA_IT", "", "Modello classificazioni rifiuto predefinito", "it")>
<FMWReportAttribute("rptClassificazioneMod01.en", "CLA",
                "Default waste classification report",
                "Report details:" & vbCrLf &
                " - Waste classification" & vbCrLf &
                " - English Language" & vbCrLf &
                " - Updated ADR 2027",
                "RICERCA_IT", "", "Default waste classification report", "en")>
<ToolboxItem(False)>
Public Class rptClassificazioneMod01
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    Implements IReportWithExtendedFunctions

    ''' <summary>
    ''' Backing field for Helper; it stays Nothing until Helper is first read, and that one instance
    ''' then holds the report's parameters and source dataset for all later calls.
    ''' </summary>
    Private cHelper As clReportClassHelper = Nothing

    ''' <summary>
    ''' The setter discards any value, so the resource name always resolves to the same .rpt file,
    ''' whatever a caller assigns.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "rptClassificazioneMod01.rpt"
        End Get
        Set
            ' Do nothing
        End Set
    End Property

#Region " Override obbligatorio per il nuovo generatore "
    ''' <summary>
    ''' Always reports True and ignores assignments, so the framework always treats this report as
    ''' one for the new generator.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set
            ' Do nothing
        End Set
    End Property
    ''' <summary>
    ''' The namespaced counterpart of ResourceName; the getter returns a constant and the setter
    ''' ignores its value.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "Jallavik.ADR.Reports.rptClassificazioneMod01.rpt"
        End Get
        Set
            ' Do nothing
        End Set
    End Property
#End Region

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Each section property reads the report definition by position, from index 0 here up
            ' to index 16 in PageFooterSection1, so adding, removing or reordering sections in the
            ' .rpt file shifts what every following property returns.
            Return Me.ReportDefinition.Sections.Item(0)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(1)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property GroupHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(2)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property AziendaDetail1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(3)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property AziendaDetail2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(4)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property CALVIVANDetail1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(5)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property CALVIVANDetail2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(6)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property CALVIVANDetail3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(7)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property CALVIVANDetail4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(8)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property CALVIVANDetail5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(9)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property ONUDetail1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(10)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property ONUDetail2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(11)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property ONUDetail3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(12)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DocRicercaDetail() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(13)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property GroupFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(14)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(15)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property PageFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(16)
        End Get
    End Property

#Region " Reporting - Classe di Supporto Helper "

    ''' <summary>
    ''' Creates the helper on first access, passing this report to its constructor, and returns the
    ''' same instance afterwards. Parameter, AutoTranslate and ExecuteQuery all go through it, so
    ''' they share one helper state.
    ''' </summary>
    Public ReadOnly Property Helper() As clReportClassHelper
        Get
            If cHelper Is Nothing Then cHelper = New clReportClassHelper(Me)
            Return cHelper
        End Get
    End Property

    ''' <summary>
    ''' Assegna automaticamente le DataTable passate al report
    ''' </summary>
    ''' <param name="dsMain">Principale</param>
    ''' <param name="dsData">Dati</param>
    ''' <returns></returns>
    ''' 
    Overloads Function AutoAssignDataSource(ByRef dsMain As adrmanDataSet, ByRef dsData As adrdataDataSet) As Integer

        ' Assegna le tabelle del database driver 'principale'
        AutoAssignDataSource = AutoAssignDataSource(Me.Database, dsMain, dsData)

        ' Assegna le tabelle dei subreports che utilizzano il database driver 'principale'
        If (Me.Subreports.Count > 0) Then
            ' Only subreports that declare at least one table are passed to the database overload,
            ' and their bound-table counts add to the main report's count. Example: main report
            ' binds Azienda and Doc (2), one subreport binds ONU (1), another has no tables and is
            ' skipped, so the result is 3.
            For Each rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument In Me.Subreports
                If rpt.Database.Tables.Count <> 0 Then
                    AutoAssignDataSource += AutoAssignDataSource(rpt.Database, dsMain, dsData)
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Assegna automaticamente le DataTable passate al report
    ''' </summary>
    ''' <param name="db">Database driver</param>
    ''' <param name="dsMain">Principale</param>
    ''' <param name="dsData">Dati</param>
    ''' <returns></returns>
    ''' 
    Overloads Function AutoAssignDataSource(ByVal db As CrystalDecisions.CrystalReports.Engine.Database, ByRef dsMain As adrmanDataSet, ByRef dsData As adrdataDataSet) As Integer
        ' The function name serves as the running counter, so the result counts only tables whose
        ' names matched a case below; tables with any other name stay unbound and are not counted.
        AutoAssignDataSource = 0 '   Assume di aver collegato 0 tabelle al report
        For Each tbl As CrystalDecisions.CrystalReports.Engine.Table In db.Tables
            ' Names are compared in lower case, so "Azienda", "AZIENDA" and "azienda" all bind to
            ' the same DataTable.
            Select Case tbl.Name.ToLowerInvariant()
                ' Five table aliases share one source table, so a report using several of them
                ' gets the same rows in each; each alias still adds 1 to the count.
                Case "etichetta", "etichette1", "etichette2", "etichette3", "etichette4"
                    tbl.SetDataSource(dsData.Etichetta)
                    AutoAssignDataSource += 1
                Case "azienda"
                    tbl.SetDataSource(dsMain.Azienda)
                    AutoAssignDataSource += 1
                Case "frablob"
                    tbl.SetDataSource(dsMain.fraBLOB)
                    AutoAssignDataSource += 1
                Case "docricerca"
                    tbl.SetDataSource(dsMain.DocRicerca)
                    AutoAssignDataSource += 1
                Case "doc"
                    tbl.SetDataSource(dsMain.Doc)
                    AutoAssignDataSource += 1
                Case "onu"
                    tbl.SetDataSource(dsData.ONU)
                    AutoAssignDataSource += 1
                Case "calvivan"
                    tbl.SetDataSource(dsData.CALVIVAN)
                    AutoAssignDataSource += 1
            End Select
        Next
    End Function
    ''' <summary>
    ''' Traduce automaticamente i campi con nome identico al testo specificato nel report
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function AutoTranslate() As Boolean Implements IReportWithExtendedFunctions.AutoTranslate
        ' Translation is handled entirely by the helper, and its result is returned unchanged.
        Return Helper.TranslateReport()
    End Function

#End Region

#Region " Funzioni di Loading Automatico "

    ''' <summary>
    ''' Returns True only when all three inputs have the expected types and loading and binding
    ''' finish without an exception. Otherwise the function value keeps its default of False.
    ''' </summary>
    Function ExecuteQuery() As Boolean Implements IReportWithExtendedFunctions.ExecuteQuery
        ' Any exception in loading or binding is caught below and logged. Rows already copied or
        ' filled before the failure remain in the datasets.
        Try

            ' Acquisisce il dataset della sorgente dati
            Dim dsSource As System.Data.DataSet = Helper.DataSetSource

            ' Acquisisce le informazioni generali 
            Dim oMasterEntity As Object = Helper.ReportParameter(enDefaultReportParameters.Context.ToString)

            ' Acquisisce il parametro del report 
            Dim dsParameter As System.Data.DataSet = CType(Me.Parameter("adrdata"), System.Data.DataSet)

            ' qry is typed Object because each projection below produces a different anonymous
            ' type, and the one variable is reused for all of them.
            Dim db As adrman
            Dim dsMain As adrmanDataSet
            Dim dsData As adrdataDataSet
            Dim qry As Object

            ' The three objects come from two places: the context entity and source dataset come
            ' from the helper, and the data dataset comes from the "adrdata" parameter. If any of
            ' them is missing or of another type, nothing is loaded or bound and the function
            ' returns False.
            If Not oMasterEntity Is Nothing _
                AndAlso TypeOf oMasterEntity Is adrman _
                AndAlso Not dsSource Is Nothing _
                AndAlso TypeOf dsSource Is adrmanDataSet _
                AndAlso Not dsParameter Is Nothing _
                AndAlso TypeOf dsParameter Is adrdataDataSet _
              Then

                ' After the type checks above these casts cannot fail, and the typed references
                ' are used for the rest of the loading.
                db = CType(oMasterEntity, adrman)
                dsMain = CType(dsSource, adrmanDataSet)
                dsData = CType(dsParameter, adrdataDataSet)

                ' Carica le tabelle dei dati nel dataset principale
                ' se non ancora caricato

                If dsMain.Doc.Rows.Count = 0 Then

                    ' Carica la tabella della classificazione del rifiuto selezionato
                    qry = db.Doc.Local.Select( _
                                     Function(doc)
                                         ' Anonymous members keep the entity's own property names,
                                         ' and explicit names appear only where a Nothing string
                                         ' is replaced by String.Empty. Non-string values such as
                                         ' GUIDP_Azienda and dtDoc are copied as they are.
                                         Return New With _
                                         {
                                             doc.GUID,
                                             doc.GUIDP_Azienda,
                                             doc.GUIDP_Consulente,
                                             .Stato = If(doc.Stato Is Nothing, String.Empty, doc.Stato),
                                             doc.dtDoc,
                                             .Tipo = If(doc.Tipo Is Nothing, String.Empty, doc.Tipo),
                                             .CI = If(doc.CI Is Nothing, String.Empty, doc.CI),
                                             .DS = If(doc.DS Is Nothing, String.Empty, doc.DS)
                                         }
                                     End Function)
                    ' PreserveChanges is passed as the load option. The Doc table is filled only
                    ' when it starts empty, so its first load decides whether any of the following
                    ' tables are loaded at all.
                    DataSetLinqOperators.CopyToDataTable(qry, dsMain.Doc, Data.LoadOption.PreserveChanges)
                    ' Carica la tabella dell'azienda 
                    qry = db.Azienda.Local.Select( _
                                     Function(azienda)
                                         ' Unlike the other string fields, a missing Stato becomes
                                         ' "ABI" rather than an empty string. GUID_Logo is passed
                                         ' through unchanged, including when it has no value.
                                         Return New With _
                                         {
                                             azienda.GUID,
                                             .Stato = If(azienda.Stato Is Nothing, "ABI", azienda.Stato),
                                             .NomeImpresa = If(azienda.NomeImpresa Is Nothing, String.Empty, azienda.NomeImpresa),
                                             .CapoImpresa = If(azienda.CapoImpresa Is Nothing, String.Empty, azienda.CapoImpresa),
                                             .PIVA = If(azienda.PIVA Is Nothing, String.Empty, azienda.PIVA),
                                             .MTCT = If(azienda.MTCT Is Nothing, String.Empty, azienda.MTCT),
                                             .Tel = If(azienda.Tel Is Nothing, String.Empty, azienda.Tel),
                                             .Fax = If(azienda.Fax Is Nothing, String.Empty, azienda.Fax),
                                             .Sito = If(azienda.Sito Is Nothing, String.Empty, azienda.Sito),
                                             .Email = If(azienda.Email Is Nothing, String.Empty, azienda.Email),
                                             azienda.GUID_Logo
                                         }
                                     End Function)
                    ' As with Doc, the copy draws only on the context's Local collection, so only
                    ' Azienda entities already loaded in the context reach the report.
                    DataSetLinqOperators.CopyToDataTable(qry, dsMain.Azienda, Data.LoadOption.PreserveChanges)
                    ' Carica la tabella del LOG
                    qry = db.fraBLOB.Where(Function(blob) If(blob.Tipo Is Nothing, String.Empty, blob.Tipo) = "LOG").Select( _
                                     Function(blob) New With _
                                         {
                                             blob.GUID,
                                             blob.Tipo,
                                             .CI = If(blob.CI Is Nothing, String.Empty, blob.CI),
                                             .DS = If(blob.DS Is Nothing, String.Empty, blob.DS),
                                             .SYS = If(blob.SYS Is Nothing, False, blob.SYS),
                                             .Note = If(blob.Note Is Nothing, String.Empty, blob.Note),
                                             blob.Anteprima,
                                             blob.Oggetto
                                         })
                    ' The LOG filter above queries db.fraBLOB directly rather than its Local
                    ' collection, and compares a null Tipo as an empty string so that such rows
                    ' are excluded. SYS defaults to False when it has no value.
                    DataSetLinqOperators.CopyToDataTable(qry, dsMain.fraBLOB, Data.LoadOption.PreserveChanges)
                    ' Carica la tabella del documento della ricerca ( ONU e CALVIVAN )
                    qry = db.DocRicerca.Local.Select( _
                                     Function(ricerca)
                                         ' The IDs stay nullable here, and the loop below tests
                                         ' them with HasValue. Only Localizzazione receives a
                                         ' default, "IT", when it is missing.
                                         Return New With _
                                         {
                                             ricerca.GUID,
                                             ricerca.GUIDP_Doc,
                                             ricerca.IDCER,
                                             ricerca.IDONU,
                                             ricerca.StatoFisico,
                                             ricerca.CaraPericolo,
                                             ricerca.CaraPericoloSec,
                                             ricerca.UltInformazioni,
                                             .Localizzazione = If(ricerca.Localizzazione Is Nothing, "IT", ricerca.Localizzazione)
                                         }
                                     End Function)
                    ' The search rows copied here feed the DocRicerca table. The loop that follows
                    ' walks the same Local collection to collect the code tables those searches
                    ' reference.
                    DataSetLinqOperators.CopyToDataTable(qry, dsMain.DocRicerca, Data.LoadOption.PreserveChanges)
                    ' Carica tutte le ricerche inserite
                    For Each ricerca As DocRicerca In db.DocRicerca.Local
                        ' ONU
                        If ricerca.IDONU.HasValue _
                            Then
                            ' A row already present for this ID, from an earlier search or an
                            ' earlier load, skips the database call. Example: searches with IDONU
                            ' 5, 5 and 9 produce two FillByID calls, for 5 and for 9.
                            If dsData.ONU.FindByID(CLng(ricerca.IDONU.Value)) Is Nothing _
                                Then
                                ' ClearBeforeFill is False so that each fill appends to
                                ' dsData.ONU. With the default, each call would empty the table
                                ' and keep only the last search's row.
                                Using onuAdapter As New adrdataDataSetTableAdapters.ONUTableAdapter() With
                                {
                                    .ClearBeforeFill = False
                                }
                                    ' FillByID is given a single ID, so each call adds only the
                                    ' rows for that one code to the shared table.
                                    onuAdapter.FillByID(dsData.ONU, CLng(ricerca.IDONU.Value))
                                End Using
                            End If
                        End If
                        ' CALVIVAN
                        If ricerca.IDCER.HasValue _
                            Then
                            ' The nullable ID is converted to Long for FindByID and FillByID.
                            ' Searches without a CALVIVAN code add nothing to dsData.CALVIVAN.
                            If dsData.CALVIVAN.FindByID(CLng(ricerca.IDCER.Value)) Is Nothing _
                                Then
                                ' This is the same rule as for ONU: rows are appended, and
                                ' each CALVIVAN code is fetched at most once per load.
                                Using calvivanAdapter As New adrdataDataSetTableAdapters.CALVIVANTableAdapter() With
                                {
                                    .ClearBeforeFill = False
                                }
                                    ' The CALVIVAN lookup is keyed by the search's IDCER value,
                                    ' which is both the FindByID key above and the fill argument
                                    ' here.
                                    calvivanAdapter.FillByID(dsData.CALVIVAN, CLng(ricerca.IDCER.Value))
                                End Using
                            End If
                        End If
                    Next
                End If

                ' Carica le tabelle nel report 
                Call AutoAssignDataSource(dsMain, dsData)
                ' Binding above runs whether or not the tables were loaded in this call, so a
                ' second call with data already present still rebinds the report.
                ExecuteQuery = True

            End If

        Catch exc As Exception
            ' The exception is logged through the application's global logger and not rethrown, so
            ' callers learn of the failure only from the False result.
            BaseApp.Current.GlobalLogger.Append(exc)
        End Try
    End Function


#End Region

#Region " Metodi e Proprietà speciali per funzioni del report "

    ''' <summary>
    ''' Parametro del report
    ''' </summary>
    ''' <param name="sName">Nome del parametro</param>
    ''' <returns></returns>
    Public Property Parameter(ByVal sName As String) As Object Implements IReportWithExtendedFunctions.Parameter
        Get
            ' Reads and writes go straight to the helper's parameter store. ExecuteQuery reads its
            ' "adrdata" dataset through this property.
            Return Helper.ReportParameter(sName)
        End Get
        Set(value As Object)
            Helper.ReportParameter(sName) = value
        End Set
    End Property

    ''' <summary>
    ''' (ReadOnly) Indica le funzionalita' offerte dal report
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property SupportedFunctions As enReportExtendedFunctionType Implements IReportWithExtendedFunctions.SupportedFunctions
        Get
            ' The supported features are combined as bit flags. Callers can test any single
            ' feature with a bitwise And against this value.
            Return enReportExtendedFunctionType.AssignDefaultLayoutPage Or
                   enReportExtendedFunctionType.QueryGenerator Or
                   enReportExtendedFunctionType.AutoTranslate Or
                   enReportExtendedFunctionType.LoadOptionsFromString Or
                   enReportExtendedFunctionType.SaveOptionsToString
        End Get
    End Property

    ''' <summary>
    ''' Evoca un metodo customizzato
    ''' </summary>
    ''' <param name="sMethodName">Metodo da eseguire</param>
    ''' <returns></returns>
    Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements IReportWithExtendedFunctions.EvokeCustomMethod

    End Function

#End Region

End Class
