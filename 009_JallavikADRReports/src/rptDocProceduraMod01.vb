' Defines a report class over a Crystal Reports layout that is embedded as a resource, and fills
' its typed dataset from entities the host has already loaded into an Entity Framework context.
' The host supplies the context as a report parameter and the target dataset through a helper
' object. ExecuteQuery then copies documents, attachments, revisions, companies, consultants and
' procedures into that dataset. The helper is created on first use and shared by translation,
' parameter access and the query. The section properties expose the layout's sections by fixed
' position.
Imports System
Imports System.Linq
Imports System.Data.Entity
Imports System.Data
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.LINQ
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Attributes
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Datasets

''' <summary>
''' Metadata read by the Jallavik reports framework. The first argument repeats the class name, and
''' the fifth is a semicolon-separated list of three codes.
''' </summary>
<FMWReport("rptDocProceduraMod01", _
           "PRX", _
           "Prassi e procedure ADR", _
           "Caratteristiche del modello:" & vbNewLine & _
           " - Report della prassi e procedura ADR" & vbNewLine & _
           " - Modello predefinito" & vbNewLine & _
           " - Lingua italiana" & vbNewLine & _
           " - Aggiornamento ADR 2027", _
           "PRX_IT_01;PRX_IT_02;PRX_IT_03", _
           "", _
           "Prassi e procedure ADR", _
           "it")>
<System.ComponentModel.ToolboxItem(False)>
Public Class rptDocProceduraMod01
    Inherits ReportClass
    Implements IReportWithExtendedFunctions

    ''' <summary>
    ''' The getter always returns the same file name, and the setter discards whatever is assigned,
    ''' so the layout resource cannot be redirected at runtime.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "rptDocProceduraMod01.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Always reports True, and assignments are ignored, like the other overridden resource
    ''' properties.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            ' Namespace-qualified form of the ResourceName value. If the .rpt file is moved to
            ' another namespace or renamed, both strings must change together.
            Return "Jallavik.ADR.Reports.rptDocProceduraMod01.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Each section property below returns a fixed position in ReportDefinition.Sections, from 0 to
    ''' 20, so 21 sections in all. The indices must match the section order in the .rpt file. Adding
    ''' or removing a section in the designer shifts every later index.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportH() As Section
        Get
            ' Index 0 is assumed to be the report header. An empty Sections collection would make
            ' this access throw.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageH3() As Section
        Get
            ' Position 1, taken as the page header. The name's numeric suffix does not follow the
            ' index.
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpDocProceduraH1() As Section
        Get
            ' Positions 2 to 4 hold the three group headers in the order they appear in the
            ' layout.
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpDocProceduraH2() As Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpDocProceduraH3() As Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As Section
        Get
            ' Position 5 sits between the group headers and the run of detail sections.
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection8() As Section
        Get
            ' The detail properties from here to position 17 are numbered by name, not by index:
            ' DetailSection8 is position 6 and DetailSection1 is position 7. Always go by the
            ' index, not the suffix.
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection5() As Section
        Get
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection6() As Section
        Get
            Return Me.ReportDefinition.Sections(9)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection7() As Section
        Get
            Return Me.ReportDefinition.Sections(10)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection2() As Section
        Get
            Return Me.ReportDefinition.Sections(11)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection4() As Section
        Get
            Return Me.ReportDefinition.Sections(12)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection9() As Section
        Get
            Return Me.ReportDefinition.Sections(13)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection3() As Section
        Get
            Return Me.ReportDefinition.Sections(14)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection10() As Section
        Get
            Return Me.ReportDefinition.Sections(15)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection11() As Section
        Get
            Return Me.ReportDefinition.Sections(16)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection12() As Section
        Get
            Return Me.ReportDefinition.Sections(17)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection1() As Section
        Get
            ' Position 18 is the only group footer exposed, even though there are three group
            ' headers above.
            Return Me.ReportDefinition.Sections(18)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportF() As Section
        Get
            ' The report footer comes before the page footer in the Sections order used here, at
            ' positions 19 and 20.
            Return Me.ReportDefinition.Sections(19)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageF1() As Section
        Get
            Return Me.ReportDefinition.Sections(20)
        End Get
    End Property

#Region " IReport interaction "

    ''' <summary>
    ''' Backing field for Helper. It stays Nothing until the property is first read.
    ''' </summary>
    Private cHelper As clReportClassHelper = Nothing
    ''' <summary>
    ''' Every member of the interface region reaches parameters, the dataset and translation through
    ''' this one instance, so values set through Parameter are visible to ExecuteQuery.
    ''' </summary>
    Public ReadOnly Property Helper() As clReportClassHelper
        Get
            ' Lazy creation, so the helper is built with a reference to this report the first time
            ' it is needed and reused afterwards.
            If cHelper Is Nothing Then
                cHelper = New clReportClassHelper(Me)
            End If
            Return cHelper
        End Get
    End Property

    ''' <summary>
    ''' Automatically translate the report
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AutoTranslate() As Boolean Implements Interfaces.IReportWithExtendedFunctions.AutoTranslate
        ' The boolean result comes straight from the helper's translation routine.
        Return Me.Helper.TranslateReport()
    End Function

    ''' <summary>
    ''' Execute the query in the DB for this report, populating the DS collection
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ExecuteQuery() As Boolean Implements Interfaces.IReportWithExtendedFunctions.ExecuteQuery

        ' Any exception while reading the context or filling the tables is logged and turned into
        ' False. Tables filled before the failure keep their rows.
        Try

            ' The target dataset and the context both come from the helper. The context is looked
            ' up under the name of the Context value of the default-parameter enum, so the host
            ' must have set that parameter beforehand.
            Dim dsToFill As DataSet = Helper.DataSetSource
            ' Proviamo a recuperare dall'applicazione host il DbContext corrispondente al report
            Dim oContext As Object = Me.Helper.ReportParameter(enDefaultReportParameters.Context.ToString)
            ' Una volta ottenuto il contesto, possiamo effettuare richiamare le operazioni di lettura dallo stesso
            If (Not oContext Is Nothing) AndAlso (TypeOf oContext Is adrman) AndAlso (Not dsToFill Is Nothing) AndAlso (TypeOf dsToFill Is adrmanDataSet) Then
                ' Il contesto lo abbiamo ottenuto e siamo in grado di effettuare lo statement di lettura come segue
                Dim vDbContext As adrman = CType(oContext, adrman)
                ' From here on, the method only runs when the parameter holds an adrman context
                ' and the dataset is an adrmanDataSet. Otherwise it falls through and returns
                ' False without touching any table.
                Dim dsTarget As adrmanDataSet = CType(dsToFill, adrmanDataSet)

                ' documenti
                If dsTarget.Doc.Rows.Count = 0 Then
                    ' Each table is filled only while it has no rows, so a second call does not
                    ' reload or duplicate data already present. The query reads Doc.Local, meaning
                    ' only entities already tracked by the context, with no database round trip.
                    ' Null strings become String.Empty so that report formulas never meet Nothing.
                    Dim qDoc As Object = From doc As Doc In vDbContext.Doc.Local Select doc.GUID, doc.GUIDP_Azienda, doc.GUIDP_Consulente, Stato = If(doc.Stato Is Nothing, String.Empty, doc.Stato), dtDoc = doc.dtDoc, Tipo = If(doc.Tipo Is Nothing, String.Empty, doc.Tipo), CI = If(doc.CI Is Nothing, String.Empty, doc.CI), Revisione = If(doc.Revisione Is Nothing, String.Empty, doc.Revisione), DS = If(doc.DS Is Nothing, String.Empty, doc.DS)
                    ' The anonymous projection's property names must match the column names of the
                    ' Doc table for the copy to place the values.
                    DataSetLinqOperators.CopyToDataTable(qDoc, dsTarget.Doc, LoadOption.PreserveChanges)
                End If

                ' fraBLOB
                If dsTarget.fraBLOB.Rows.Count = 0 Then
                    ' Nulls are replaced before sorting, so a blob with CI Nothing and Tipo "B"
                    ' sorts as ("", "B") and comes before one with CI "A". Missing Localizzazione
                    ' defaults to "IT", and a missing SYS becomes False.
                    Dim qBlob As Object = From blob As fraBLOB In vDbContext.fraBLOB.Local Order By _
                                                          If(blob.CI Is Nothing, String.Empty, blob.CI) Ascending,
                                                          If(blob.Tipo Is Nothing, String.Empty, blob.Tipo) Ascending Select blob.GUID, Tipo = If(blob.Tipo Is Nothing, String.Empty, blob.Tipo), CI = If(blob.CI Is Nothing, String.Empty, blob.CI), DS = If(blob.DS Is Nothing, String.Empty, blob.DS), SYS = If(Not blob.SYS.HasValue, False, blob.SYS), Note = If(blob.Note Is Nothing, String.Empty, blob.Note), Anteprima = blob.Anteprima, Oggetto = blob.Oggetto, Localizzazione = If(blob.Localizzazione Is Nothing, "IT", blob.Localizzazione)
                    DataSetLinqOperators.CopyToDataTable(qBlob, dsTarget.fraBLOB, LoadOption.PreserveChanges)
                    ' This second query runs against the fraBLOB set itself rather than Local, so
                    ' Entity Framework executes it against the database. It keeps only rows whose
                    ' Tipo is "LOG", has no Localizzazione column, and its results are appended to
                    ' the same table after the local rows.
                    qBlob = From blob As fraBLOB In vDbContext.fraBLOB Where If(blob.Tipo Is Nothing, String.Empty, blob.Tipo) = "LOG" Select blob.GUID, blob.Tipo, CI = If(blob.CI Is Nothing, String.Empty, blob.CI), DS = If(blob.DS Is Nothing, String.Empty, blob.DS), SYS = If(blob.SYS Is Nothing, False, blob.SYS), Note = If(blob.Note Is Nothing, String.Empty, blob.Note), blob.Anteprima, blob.Oggetto
                    DataSetLinqOperators.CopyToDataTable(qBlob, dsTarget.fraBLOB, LoadOption.PreserveChanges)
                End If

                ' relItemFraBLOB
                If dsTarget.relItemFraBLOB.Rows.Count = 0 Then
                    ' Link rows are ordered by item and then by Ordine, so each item's attachments
                    ' are grouped together in their declared order.
                    Dim qRelBlob As Object = From relblob As relItemFraBLOB In vDbContext.relItemFraBlob.Local Order By relblob.GUIDP_Item Ascending, relblob.Ordine Ascending Select relblob.GUIDP_Item, relblob.GUIDP_fraBLOB, relblob.Ordine, DS = If(relblob.DS Is Nothing, String.Empty, relblob.DS)
                    DataSetLinqOperators.CopyToDataTable(qRelBlob, dsTarget.relItemFraBLOB, LoadOption.PreserveChanges)
                End If

                ' DocRevisione
                If dsTarget.DocRevisione.Rows.Count = 0 Then
                    ' Revisions are sorted by document, then by Localizzazione defaulting to "IT",
                    ' then by Ordine with a missing value treated as 0. A revision with no Ordine
                    ' therefore comes ahead of one numbered 1 in the same document and language.
                    Dim qRevisioni As Object = From rev As DocRevisione In vDbContext.DocRevisione.Local Order By rev.GUIDP_Doc Ascending, If(rev.Localizzazione Is Nothing, "IT", rev.Localizzazione) Ascending, If(Not rev.Ordine.HasValue, 0, rev.Ordine) Ascending Select rev.GUID, rev.GUIDP_Doc, rev.dtRevisione, CI = If(rev.CI Is Nothing, String.Empty, rev.CI), DS = If(rev.DS Is Nothing, String.Empty, rev.DS), Firma = If(rev.Firma Is Nothing, String.Empty, rev.Firma), Ordine = If(Not rev.Ordine.HasValue, 0, rev.Ordine), Localizzazione = If(rev.Localizzazione Is Nothing, "IT", rev.Localizzazione)
                    DataSetLinqOperators.CopyToDataTable(qRevisioni, dsTarget.DocRevisione, LoadOption.PreserveChanges)
                End If

                ' Azienda
                If dsTarget.Azienda.Rows.Count = 0 Then
                    ' Both Azienda and Consulente default a missing Stato to "ABI" rather than to
                    ' an empty string. GUID_Logo is passed through unchanged.
                    Dim qAziende As Object = From azienda As Azienda In vDbContext.Azienda.Local Select azienda.GUID, Stato = If(azienda.Stato Is Nothing, "ABI", azienda.Stato), NomeImpresa = If(azienda.NomeImpresa Is Nothing, String.Empty, azienda.NomeImpresa), CapoImpresa = If(azienda.CapoImpresa Is Nothing, String.Empty, azienda.CapoImpresa), PIVA = If(azienda.PIVA Is Nothing, String.Empty, azienda.PIVA), MTCT = If(azienda.MTCT Is Nothing, String.Empty, azienda.MTCT), Tel = If(azienda.Tel Is Nothing, String.Empty, azienda.Tel), Fax = If(azienda.Fax Is Nothing, String.Empty, azienda.Fax), Sito = If(azienda.Sito Is Nothing, String.Empty, azienda.Sito), Email = If(azienda.Email Is Nothing, String.Empty, azienda.Email), azienda.GUID_Logo
                    DataSetLinqOperators.CopyToDataTable(qAziende, dsTarget.Azienda, LoadOption.PreserveChanges)
                End If

                ' Consulente
                If dsTarget.Consulente.Rows.Count = 0 Then
                    ' The two dates are copied as they are, with no substitute for missing values,
                    ' unlike the text fields.
                    Dim qConsulenti As Object = From consulente As Consulente In vDbContext.Consulente.Local Select consulente.GUID, Stato = If(consulente.Stato Is Nothing, "ABI", consulente.Stato), Cognome = If(consulente.Cognome Is Nothing, String.Empty, consulente.Cognome), Nome = If(consulente.Nome Is Nothing, String.Empty, consulente.Nome), PIVA = If(consulente.PIVA Is Nothing, String.Empty, consulente.PIVA), CFP = If(consulente.CFP Is Nothing, String.Empty, consulente.CFP), CFPRilasciato = If(consulente.CFPRilasciato Is Nothing, String.Empty, consulente.CFPRilasciato), consulente.dtInizio, consulente.dtScadenza, Tel = If(consulente.Tel Is Nothing, String.Empty, consulente.Tel), Fax = If(consulente.Fax Is Nothing, String.Empty, consulente.Fax), Sito = If(consulente.Sito Is Nothing, String.Empty, consulente.Sito), Email = If(consulente.Email Is Nothing, String.Empty, consulente.Email), Titolo = If(consulente.Titolo Is Nothing, String.Empty, consulente.Titolo)
                    DataSetLinqOperators.CopyToDataTable(qConsulenti, dsTarget.Consulente, LoadOption.PreserveChanges)
                End If

                ' DocProcedura
                If dsTarget.DocProcedura.Rows.Count = 0 Then
                    ' Procedures are added row by row instead of through CopyToDataTable, because
                    ' Localizzazione and MansioniComplete come from members of the entity rather
                    ' than from plain columns. The sort is by document and then by the stored
                    ' Localizzazione.
                    For Each procedura As DocProcedura In (From p As DocProcedura In vDbContext.DocProcedura.Local Order By p.GUIDP_Doc, p.Localizzazione Select p)
                        ' Aggiungiamo la procedura al dataset
                        Dim newRow As adrmanDataSet.DocProceduraRow = dsTarget.DocProcedura.NewDocProceduraRow
                        ' GUID and GUIDP_Doc are always assigned. The text fields below are
                        ' assigned only when they are non-empty.
                        newRow.GUID = procedura.GUID
                        newRow.GUIDP_Doc = procedura.GUIDP_Doc
                        ' A null or empty text leaves the column at its default in the new row,
                        ' instead of storing an empty string as the other tables do.
                        If Not String.IsNullOrEmpty(procedura.Tipo) Then newRow.Tipo = procedura.Tipo
                        If Not String.IsNullOrEmpty(procedura.Titolo) Then newRow.Titolo = procedura.Titolo
                        If Not String.IsNullOrEmpty(procedura.RiferimentiNormativi) Then newRow.RiferimentiNormativi = procedura.RiferimentiNormativi
                        If Not String.IsNullOrEmpty(procedura.DS) Then newRow.DS = procedura.DS
                        If Not String.IsNullOrEmpty(procedura.Note) Then newRow.Note = procedura.Note
                        ' The localisation written to the row is whatever GetSupportedLocalisation
                        ' returns, which can differ from the Localizzazione value used for sorting
                        ' above.
                        newRow.Localizzazione = procedura.GetSupportedLocalisation
                        newRow.MansioniComplete = procedura.MansioniComplete
                        ' The row joins the table only after every field has been set, so a
                        ' failure inside the loop leaves that row out.
                        dsTarget.DocProcedura.AddDocProceduraRow(newRow)
                    Next
                End If

                ' Settiamo il valore di ritorno
                Return True

            End If

            ' Se siamo arrivati qui è andato storto qualcosa
            Return False

        Catch ex As Exception
            ' Send to the log
            BaseApp.Current.GlobalLogger.Append(ex)
            ' The logger receives the exception before the caller sees only False, so the cause is
            ' visible only in the application log.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Set and get the parameters
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property Parameter(ByVal sName As String) As Object Implements Interfaces.IReportWithExtendedFunctions.Parameter
        Get
            ' Reads and writes go through the helper's parameter store. Anything set here,
            ' including the Context entry, is what ExecuteQuery later reads.
            Return Helper.ReportParameter(sName)
        End Get
        Set(ByVal value As Object)
            ' The value is stored under the given name as passed. This property performs no type
            ' check, so an unsuitable Context only shows up when ExecuteQuery returns False.
            Helper.ReportParameter(sName) = value
        End Set
    End Property

    ''' <summary>
    ''' Return the list of the functions supported
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SupportedFunctions() As Enums.enReportExtendedFunctionType Implements Interfaces.IReportWithExtendedFunctions.SupportedFunctions
        Get
            ' Three flags are combined with Or, so a caller testing for any one of them with And
            ' gets a non-zero result. No custom-method flag is included, which matches
            ' EvokeCustomMethod below.
            Return enReportExtendedFunctionType.QueryGenerator Or enReportExtendedFunctionType.AutoTranslate Or enReportExtendedFunctionType.Parameters
        End Get
    End Property

    ''' <summary>
    ''' Funzione richiamata per l'evocazione di metodi custom del report
    ''' </summary>
    ''' <param name="sMethodName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements Interfaces.IReportWithExtendedFunctions.EvokeCustomMethod
        ' No custom methods exist, so every name, including Nothing, yields False.
        Return False
    End Function

#End Region

End Class
