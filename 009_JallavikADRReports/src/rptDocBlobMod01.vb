' Fills the report's typed adrmanDataSet with Doc, fraBLOB, relItemFraBLOB, DocRevisione, Azienda,
' Consulente and DocumentEntity rows taken from the in-memory entity collections of the adrman
' object passed in the Context report parameter. ExecuteQuery loads each table only while that
' table is still empty, so a data set that already holds rows for a table keeps them. The lazily
' created helper holds the data set and the parameters, and Parameter reads and writes through it.
' The Context parameter and the data set must therefore be in the helper before ExecuteQuery runs,
' or the query does nothing and reports failure.
Option Explicit On

Imports System.Data.Entity
Imports System.Linq
Imports System.Runtime.CompilerServices
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.LINQ
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Attributes
Imports Jallavik.Framework.UI.Reports.Classes
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Entities
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Entities.Views

Partial Public Class rptDocBlobMod01
    Implements IReportWithExtendedFunctions

#Region "Definizioni costanti"
    ''' <summary>
    ''' Backing field for Helper; stays Nothing until the property is first read.
    ''' </summary>
    Private cHelper As clReportClassHelper = Nothing
#End Region

    ''' <summary>
    ''' Creates the helper on first access, bound to this report, and returns that same instance
    ''' afterwards, so parameters set through Parameter are the ones ExecuteQuery later reads.
    ''' </summary>
    Public ReadOnly Property Helper As clReportClassHelper
        Get
            If cHelper Is Nothing Then
                cHelper = New clReportClassHelper(Me)
            End If
            Return cHelper
        End Get
    End Property

    ''' <summary>
    ''' Translation is handed entirely to the helper; its result is passed back unchanged.
    ''' </summary>
    Public Function AutoTranslate() As Boolean Implements IReportWithExtendedFunctions.AutoTranslate
        Return Helper.TranslateReport
    End Function

    ''' <summary>
    ''' Crea il DataSet specifico da passare in RAS – Report As A DataSource per la costruzione del report.
    ''' N.B.: Ogni metodo utilizza il DataSet specifico definito nella DataBase ADR.
    ''' </summary>
    Public Function ExecuteQuery() As Boolean Implements IReportWithExtendedFunctions.ExecuteQuery
        ' Starts as False, so a Context that is not an adrman, or a data set that is not an
        ' adrmanDataSet, returns False without logging anything.
        Dim bRes As Boolean = False
        Try
            Dim dsRep As DataSet = Helper.DataSetSource
            ' The Context parameter carries the entity container whose local collections feed
            ' every table below.
            Dim objMain As Object = Helper.ReportParameter(enDefaultReportParameters.Context.ToString)
            If objMain IsNot Nothing AndAlso TypeOf objMain Is Entities.Main.adrman AndAlso
                dsRep IsNot Nothing AndAlso TypeOf dsRep Is adrmanDataSet Then
                Dim mainObject As Entities.Main.adrman = CType(objMain, Entities.Main.adrman)
                Dim qSource As adrmanDataSet = CType(dsRep, adrmanDataSet)

                ' Each block below runs only for an empty table, so rows already in the data set
                ' are never duplicated or overwritten. Null text columns become empty strings so
                ' the report never sees DBNull in them.
                If qSource.Doc.Rows.Count = 0 Then
                    Dim qDoc As Object =
                        From doc As Doc In mainObject.Doc.Local
                        Select _
                            doc.GUID,
                            doc.GUIDP_Azienda,
                            doc.GUIDP_Consulente,
                            Stato = If(doc.Stato Is Nothing, String.Empty, doc.Stato),
                            doc.dtDoc,
                            Tipo = If(doc.Tipo Is Nothing, String.Empty, doc.Tipo),
                            CI = If(doc.CI Is Nothing, String.Empty, doc.CI),
                            Revisione = If(doc.Revisione Is Nothing, String.Empty, doc.Revisione),
                            DS = If(doc.DS Is Nothing, String.Empty, doc.DS)
                    ' The anonymous projection's column names match the Doc table's columns, which
                    ' is how the copy maps values.
                    DataSetLinqOperators.CopyToDataTable(qDoc, qSource.Doc, LoadOption.PreserveChanges)
                End If

                ' Blobs are loaded in two passes into the same table: first the RAP blobs, then
                ' the LOG blobs.
                If qSource.fraBLOB.Rows.Count = 0 Then
                    ' Sorting is by CI, then Tipo. Because only RAP rows pass the filter, Tipo is
                    ' the same on every row, so in effect only CI orders them. A missing
                    ' Localizzazione is read as "IT".
                    Dim qBlob As Object =
                        From blob As fraBLOB In mainObject.fraBLOB.Local
                        Where If(blob.Tipo Is Nothing, String.Empty, blob.Tipo) = "RAP"
                        Order By If(blob.CI Is Nothing, String.Empty, blob.CI),
                            If(blob.Tipo Is Nothing, String.Empty, blob.Tipo)
                        Select _
                            blob.GUID,
                            Tipo = If(blob.Tipo Is Nothing, String.Empty, blob.Tipo),
                            CI = If(blob.CI Is Nothing, String.Empty, blob.CI),
                            DS = If(blob.DS Is Nothing, String.Empty, blob.DS),
                            SYS = If(blob.SYS Is Nothing, False, blob.SYS),
                            Note = If(blob.Note Is Nothing, String.Empty, blob.Note),
                            blob.Anteprima,
                            blob.Oggetto,
                            Localizzazione = If(blob.Localizzazione Is Nothing, "IT", blob.Localizzazione)
                    DataSetLinqOperators.CopyToDataTable(qBlob, qSource.fraBLOB, LoadOption.PreserveChanges)
                    ' The second pass reuses the variable for LOG blobs. It has no ordering and
                    ' supplies no Localizzazione column. It reads mainObject.fraBLOB directly
                    ' rather than its Local collection as the other queries do.
                    qBlob =
                        From blob As fraBLOB In mainObject.fraBLOB
                        Where If(blob.Tipo Is Nothing, String.Empty, blob.Tipo) = "LOG"
                        Select _
                            blob.GUID,
                            blob.Tipo,
                            CI = If(blob.CI Is Nothing, String.Empty, blob.CI),
                            DS = If(blob.DS Is Nothing, String.Empty, blob.DS),
                            SYS = If(blob.SYS Is Nothing, False, blob.SYS),
                            Note = If(blob.Note Is Nothing, String.Empty, blob.Note),
                            blob.Anteprima,
                            blob.Oggetto
                    ' Appends the LOG rows after the RAP rows already copied into fraBLOB.
                    DataSetLinqOperators.CopyToDataTable(qBlob, qSource.fraBLOB, LoadOption.PreserveChanges)
                End If

                If qSource.relItemFraBLOB.Rows.Count = 0 Then
                    ' Keeps only links whose linked blob has Tipo "RAP", matching the RAP blobs
                    ' loaded above. Links are ordered by item, then by Ordine, so each item's
                    ' blobs come out in sequence.
                    Dim qRelBlob As Object =
                        From relblob As relItemFraBLOB In mainObject.relItemFraBlob.Local
                        Where If(relblob.fraBLOB.Tipo Is Nothing, String.Empty, relblob.fraBLOB.Tipo) = "RAP"
                        Order By relblob.GUIDP_Item,
                            relblob.Ordine
                        Select _
                            relblob.GUIDP_Item,
                            relblob.GUIDP_fraBLOB,
                            relblob.Ordine,
                            DS = If(relblob.DS Is Nothing, String.Empty, relblob.DS)
                    DataSetLinqOperators.CopyToDataTable(qRelBlob, qSource.relItemFraBLOB, LoadOption.PreserveChanges)
                End If

                ' Example ordering within one document: a revision with Localizzazione Nothing
                ' sorts as "IT", and one with Ordine Nothing sorts as 0. That places it ahead of
                ' an "IT" revision with Ordine 1.
                If qSource.DocRevisione.Rows.Count = 0 Then
                    Dim qRev As Object =
                        From rev As DocRevisione In mainObject.DocRevisione.Local
                        Order By rev.GUIDP_Doc,
                            If(rev.Localizzazione Is Nothing, "IT", rev.Localizzazione),
                            If(rev.Ordine Is Nothing, 0, rev.Ordine)
                        Select _
                            rev.GUID,
                            rev.GUIDP_Doc,
                            rev.dtRevisione,
                            CI = If(rev.CI Is Nothing, String.Empty, rev.CI),
                            DS = If(rev.DS Is Nothing, String.Empty, rev.DS),
                            Firma = If(rev.Firma Is Nothing, String.Empty, rev.Firma),
                            Ordine = If(rev.Ordine Is Nothing, 0, rev.Ordine),
                            Localizzazione = If(rev.Localizzazione Is Nothing, "IT", rev.Localizzazione)
                    DataSetLinqOperators.CopyToDataTable(qRev, qSource.DocRevisione, LoadOption.PreserveChanges)
                End If

                ' A missing Stato becomes "ABI" rather than an empty string. GUID_Logo is copied
                ' as is, without a default.
                If qSource.Azienda.Rows.Count = 0 Then
                    Dim qAzienda As Object =
                        From azienda As Azienda In mainObject.Azienda.Local
                        Select _
                            azienda.GUID,
                            Stato = If(azienda.Stato Is Nothing, "ABI", azienda.Stato),
                            NomeImpresa = If(azienda.NomeImpresa Is Nothing, String.Empty, azienda.NomeImpresa),
                            CapoImpresa = If(azienda.CapoImpresa Is Nothing, String.Empty, azienda.CapoImpresa),
                            PIVA = If(azienda.PIVA Is Nothing, String.Empty, azienda.PIVA),
                            MTCT = If(azienda.MTCT Is Nothing, String.Empty, azienda.MTCT),
                            Tel = If(azienda.Tel Is Nothing, String.Empty, azienda.Tel),
                            Fax = If(azienda.Fax Is Nothing, String.Empty, azienda.Fax),
                            Sito = If(azienda.Sito Is Nothing, String.Empty, azienda.Sito),
                            Email = If(azienda.Email Is Nothing, String.Empty, azienda.Email),
                            azienda.GUID_Logo
                    DataSetLinqOperators.CopyToDataTable(qAzienda, qSource.Azienda, LoadOption.PreserveChanges)
                End If

                ' Consultants follow the same pattern as companies. Stato defaults to "ABI", and
                ' the two dates are copied without defaults.
                If qSource.Consulente.Rows.Count = 0 Then
                    Dim qConsulente As Object =
                        From consulente As Consulente In mainObject.Consulente.Local
                        Select _
                            consulente.GUID,
                            Stato = If(consulente.Stato Is Nothing, "ABI", consulente.Stato),
                            Cognome = If(consulente.Cognome Is Nothing, String.Empty, consulente.Cognome),
                            Nome = If(consulente.Nome Is Nothing, String.Empty, consulente.Nome),
                            PIVA = If(consulente.PIVA Is Nothing, String.Empty, consulente.PIVA),
                            CFP = If(consulente.CFP Is Nothing, String.Empty, consulente.CFP),
                            CFPRilasciato = If(consulente.CFPRilasciato Is Nothing, String.Empty, consulente.CFPRilasciato),
                            consulente.dtInizio,
                            consulente.dtScadenza,
                            Tel = If(consulente.Tel Is Nothing, String.Empty, consulente.Tel),
                            Fax = If(consulente.Fax Is Nothing, String.Empty, consulente.Fax),
                            Sito = If(consulente.Sito Is Nothing, String.Empty, consulente.Sito),
                            Email = If(consulente.Email Is Nothing, String.Empty, consulente.Email),
                            Titolo = If(consulente.Titolo Is Nothing, String.Empty, consulente.Titolo)
                    DataSetLinqOperators.CopyToDataTable(qConsulente, qSource.Consulente, LoadOption.PreserveChanges)
                End If

                If qSource.DocumentEntity.Rows.Count = 0 Then
                    ' Procedures and relations share one table through Concat of two identically
                    ' shaped anonymous types. Each half is sorted on its own. For example, with
                    ' documents A and B, the rows come out as procedures A, procedures B,
                    ' relations A, relations B, not interleaved by document.
                    Dim qEntity As Object =
                        (From procedura As DocProcedura In mainObject.DocProcedura.Local
                         Order By procedura.GUIDP_Doc,
                             procedura.Localizzazione
                         Select New With
                             {
                                 procedura.GUID,
                                 procedura.GUIDP_Doc,
                                 .Localizzazione = If(procedura.Localizzazione Is Nothing, "IT", procedura.Localizzazione)
                             }).Concat(
                        From relazione As DocRelazione In mainObject.DocRelazione.Local
                        Order By relazione.GUIDP_Doc,
                            relazione.Localizzazione
                        Select New With
                            {
                            relazione.GUID,
                            relazione.GUIDP_Doc,
                            .Localizzazione = If(relazione.Localizzazione Is Nothing, "IT", relazione.Localizzazione)
                            })
                    ' PreserveChanges is passed to each copy, including this one, even though each
                    ' table is empty at the time.
                    DataSetLinqOperators.CopyToDataTable(qEntity, qSource.DocumentEntity, LoadOption.PreserveChanges)
                End If

                ' Reached only when both type checks passed and every needed table was filled
                ' without an exception.
                bRes = True
            End If
        Catch ex As Exception
            ' Any failure returns False. Tables filled before the failure keep their rows, and
            ' since every block is guarded by an empty-table check, a later call does not refill
            ' them.
            bRes = False
            ' The exception is logged through the application's global logger instead of being
            ' rethrown to the report engine.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bRes
    End Function

    ''' <summary>
    ''' Reads and writes go straight to the helper's parameter store. This is where callers must set
    ''' the Context parameter before ExecuteQuery.
    ''' </summary>
    Public Property Parameter(sName As String) As Object Implements IReportWithExtendedFunctions.Parameter
        Get
            Return Helper.ReportParameter(sName)
        End Get
        Set(value As Object)
            Helper.ReportParameter(sName) = value
        End Set
    End Property

    ''' <summary>
    ''' The flags are combined with Or, so the engine can test each capability separately.
    ''' </summary>
    Public ReadOnly Property SupportedFunctions As enReportExtendedFunctionType Implements IReportWithExtendedFunctions.SupportedFunctions
        Get
            ' QueryGenerator announces ExecuteQuery, and Parameters announces
            ' Parameter.
            Return enReportExtendedFunctionType.AssignDefaultDataSet Or
                enReportExtendedFunctionType.QueryGenerator Or
                enReportExtendedFunctionType.Parameters
        End Get
    End Property

    ''' <summary>
    ''' No custom methods are supported; every name returns False.
    ''' </summary>
    Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements IReportWithExtendedFunctions.EvokeCustomMethod
        Return False
    End Function
End Class
