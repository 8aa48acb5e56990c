' Fills this report's typed dataset from an ADR manager entity and hands translation and parameter
' storage to a shared helper. ExecuteQuery reads the Context parameter and the dataset source from
' the helper. Only when the Doc table is still empty does it copy documents, companies, LOG blobs
' and selected exemptions into the matching tables, turning null text into empty strings.
' Parameter, AutoTranslate and ExecuteQuery all go through the one helper created on first use, so
' a Context value set through Parameter is the one ExecuteQuery later reads. Failures are logged
' and reported as False.
Imports CrystalDecisions.CrystalReports.Engine
Imports Jallavik.ADR.ADR
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Datasets
Imports Jallavik.Framework.Data.LINQ
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Attributes
Imports System.Data.Common
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.Entities
Imports VB = Microsoft.VisualBasic
Imports System.Data
Imports Jallavik.Framework.UI.Reports.Enums


Partial Public Class rptCalcoloEsenzioneMod04
    Implements Interfaces.IReportWithExtendedFunctions

    ''' <summary>
    ''' Backing field for Helper; stays Nothing until Helper is first read.
    ''' </summary>
    Private cHelper As clReportClassHelper = Nothing

    Public ReadOnly Property Helper() As clReportClassHelper
        Get
            ' Lazy creation means every member below works on the same helper instance and
            ' therefore on the same parameters and dataset source.
            If cHelper Is Nothing Then
                cHelper = New clReportClassHelper(Me)
            End If
            Return cHelper
        End Get
    End Property

#Region " Metodi "

    Public Function AutoTranslate() As Boolean Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.AutoTranslate

        ' Translation is left entirely to the helper; its result is passed through unchanged.
        Return Helper.TranslateReport

    End Function

    Public Function ExecuteQuery() As Boolean Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.ExecuteQuery

        Dim bReturn As Boolean = False

        Try

            Dim dsSource As DataSet = Helper.DataSetSource
            ' The parameter key is the enum member's name as text, so it must have been stored
            ' under that same string.
            Dim oReportParameter As Object = Helper.ReportParameter(enDefaultReportParameters.Context.ToString)

            ' A missing or wrongly typed context or dataset leaves through Exit Try with bReturn
            ' still False and nothing logged, unlike the exception path.
            If oReportParameter Is Nothing OrElse Not TypeOf (oReportParameter) Is Entities.Main.adrman _
                        OrElse dsSource Is Nothing OrElse Not TypeOf (dsSource) Is Datasets.adrmanDataSet Then Exit Try

            'Recupera l'ADR manager da usare
            Dim oadrManager As Entities.Main.adrman = DirectCast(oReportParameter, Entities.Main.adrman)
            'Recupera il dataset della casa
            Dim oDataSet As Datasets.adrmanDataSet = TryCast(dsSource, Datasets.adrmanDataSet)

            ' Loading happens only while Doc has no rows. A second call after a successful load
            ' leaves all four tables as they are, and still returns True. Only Doc is checked, not
            ' the other tables.
            If oDataSet.Doc.Rows.Count = 0 Then
                'Carica i doc
                Dim oQuery As Object = From doc In oadrManager.Doc.Local Select doc.GUID, GUIDP_Azienda = doc.GUIDP_Azienda, _
                                                  GUIDP_Consulente = doc.GUIDP_Consulente, Stato = If(doc.Stato Is Nothing, String.Empty, doc.Stato), _
                                                  dtDoc = doc.dtDoc, Tipo = If(doc.Tipo Is Nothing, String.Empty, doc.Tipo), _
                                                  CI = If(doc.CI Is Nothing, String.Empty, doc.CI), _
                                                  Revisione = If(doc.Revisione Is Nothing, String.Empty, doc.Revisione), _
                                                  DS = If(doc.DS Is Nothing, String.Empty, doc.DS)
                ' Every copy in this block passes LoadOption.PreserveChanges into the target table
                ' of the typed dataset.
                DataSetLinqOperators.CopyToDataTable(oQuery, oDataSet.Doc, Data.LoadOption.PreserveChanges)

                'Carica le aziende
                oQuery = From Azienda In oadrManager.Azienda.Local Select Azienda.GUID, _
                                                  Stato = If(Azienda.Stato Is Nothing, "ABI", Azienda.Stato), _
                                                  NomeImpresa = If(Azienda.NomeImpresa Is Nothing, String.Empty, Azienda.NomeImpresa), _
                                                  CapoImpresa = If(Azienda.CapoImpresa Is Nothing, String.Empty, Azienda.CapoImpresa), _
                                                  PIVA = If(Azienda.PIVA Is Nothing, String.Empty, Azienda.PIVA), _
                                                  MTCT = If(Azienda.MTCT Is Nothing, String.Empty, Azienda.MTCT), _
                                                  Tel = If(Azienda.Tel Is Nothing, String.Empty, Azienda.Tel), _
                                                  Fax = If(Azienda.Fax Is Nothing, String.Empty, Azienda.Fax), _
                                                  Sito = If(Azienda.Sito Is Nothing, String.Empty, Azienda.Sito), _
                                                  Email = If(Azienda.Email Is Nothing, String.Empty, Azienda.Email), _
                                                  Azienda.GUID_Logo
                ' In the company query, a null Stato becomes "ABI" rather than an empty string,
                ' while the other null text fields become empty.
                DataSetLinqOperators.CopyToDataTable(oQuery, oDataSet.Azienda, Data.LoadOption.PreserveChanges)

                'Carica i BLOB
                oQuery = From blob In oadrManager.fraBLOB Where If(blob.Tipo Is Nothing, String.Empty, blob.Tipo) = "LOG" Select _
                                                blob.GUID, blob.Tipo, _
                                                CI = If(blob.CI Is Nothing, String.Empty, blob.CI), _
                                                DS = If(blob.DS Is Nothing, String.Empty, blob.DS), _
                                                SYS = If(blob.SYS Is Nothing, False, blob.SYS), _
                                                Note = If(blob.Note Is Nothing, String.Empty, blob.Note), _
                                                blob.Anteprima, blob.Oggetto
                ' Only blobs whose Tipo is "LOG" are copied; a null Tipo compares as empty and is
                ' excluded. A null SYS becomes False. Unlike the other queries, this one reads
                ' oadrManager.fraBLOB directly rather than its Local collection.
                DataSetLinqOperators.CopyToDataTable(oQuery, oDataSet.fraBLOB, Data.LoadOption.PreserveChanges)

                ' Carica le esenzioni da adr
                oQuery = From esenzione In oadrManager.DocEsenzione.Local _
                                                Where esenzione.Selezionato Is Nothing OrElse esenzione.Selezionato = True _
                                                Order By If(esenzione.Ordine Is Nothing, 0, esenzione.Ordine) _
                                              Select _
                                                    esenzione.GUID, esenzione.GUIDP_Doc, esenzione.IDCER, esenzione.IDONU, _
                                                    StatoFisico = If(esenzione.StatoFisico Is Nothing, String.Empty, esenzione.StatoFisico), _
                                                    UltInformazioni = If(esenzione.UltInformazioni Is Nothing, String.Empty, esenzione.UltInformazioni), _
                                                    esenzione.CALVIVAN, esenzione.CERDS, esenzione.ONU, esenzione.ONUDS, esenzione.Classe, _
                                                    esenzione.GI, esenzione.Kemler, esenzione.Etichetta1, esenzione.Etichetta2, esenzione.Etichetta3, esenzione.Etichetta4, _
                                                    esenzione.CT, esenzione.Coefficiente, esenzione.UMCI, esenzione.UMDS, esenzione.QTA, esenzione.QTAMax, esenzione.QTACalc, _
                                                    esenzione.Divieto, esenzione.Ordine, Trasportatore = If(esenzione.Trasportatore Is Nothing, String.Empty, esenzione.Trasportatore), _
                                                    Esenzione = esenzione.Divieto, esenzione.Selezionato, esenzione.IDRevisione, esenzione.Localizzazione
                ' An exemption counts as selected when Selezionato is Nothing or True. Ordering
                ' treats a null Ordine as 0, so entries with Ordine 3, Nothing and 1 come out as
                ' Nothing, 1, 3. The Esenzione column is filled from Divieto.
                DataSetLinqOperators.CopyToDataTable(oQuery, oDataSet.DocEsenzione, Data.LoadOption.PreserveChanges)

            End If

            ' Reached whenever the guard passed, whether or not any rows were actually loaded.
            bReturn = True


        Catch ex As Exception
            bReturn = False

            ' The exception is only logged; the caller sees just the False result.
            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return bReturn

    End Function

#End Region

#Region " Proprietà e Metodi specifici del tipo di report "

    ''' <summary>
    ''' Reads and writes go straight to the helper's parameter store, which is where ExecuteQuery
    ''' looks for the Context entry.
    ''' </summary>
    Public Property Parameter(ByVal sName As String) As Object Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.Parameter
        Get
            Return Helper.ReportParameter(sName)
        End Get
        Set(ByVal value As Object)
            Helper.ReportParameter(sName) = value
        End Set
    End Property

    Public ReadOnly Property SupportedFunctions() As Framework.UI.Reports.Enums.enReportExtendedFunctionType _
                    Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.SupportedFunctions
        Get
            ' Advertises two capabilities as a bitwise combination of flags.
            Return enReportExtendedFunctionType.AutoTranslate Or enReportExtendedFunctionType.QueryGenerator
        End Get
    End Property

    Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean _
                Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.EvokeCustomMethod

        ' No custom methods exist, so every name, including Nothing, gives False.
        Return False

    End Function

#End Region

End Class
