' Wraps a Crystal Reports layout for a declaration of conformity. It is offered in Italian and in
' English through two report attributes that share the same identifiers and differ only in their
' titles, descriptions and language code. The class inherits the engine's report class and names
' the embedded .rpt it is built from. Translation and parameter access go through one
' clReportClassHelper that is created on first use, while ExecuteQuery and EvokeCustomMethod
' return False without doing any work. Each layout section is reached by a fixed zero-based index
' into the report definition, so those indices must follow the section order in the .rpt.
Imports System.ComponentModel
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Attributes

''' <summary>
''' (Classe generata dal gestore report).
''' </summary>
<FMWReportAttribute(52, "docDC004", "DOCFTDC004", "Dichiarazione di Conformità (UE) macchine/prodotti correlati (lingua del documento)", "Dichiarazione di Conformità (UE) macchine/prodotti correlati (All. V p. A Regolamento (UE) 2023/1230) nella lingua specificata del documento (italiano, inglese). Per le altre lingue può essere richiesto l'utilizzo di un servizio di traduzione automatica di terze parti.", "docDC004_IT_01;docDC004_IT_02", "", "Dichiarazione di Conformità UE", "it", 1)>
<FMWReportAttribute(52, "docDC004", "DOCFTDC004", "EU Declaration of Conformity machinery/related products (language of the document)", "EU Declaration of Conformity machinery/related products (Annex V p. A Regulation (EU) 2023/1230) in the specified document language (English, Italian). The other languages may require a third-party automatic translation service.", "docDC004_IT_01;docDC004_IT_02", "", "EU Declaration of Conformity", "en", 1)>
<ToolboxItem(False)>
Public Class docDC004
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    Implements IReportWithExtendedFunctions

    ''' <summary>
    ''' Helper per la classe report.
    ''' </summary>
    Private cHelper As clReportClassHelper = Nothing
    ''' <summary>
    ''' Gives access to the helper that AutoTranslate and Parameter both use. Code outside the class
    ''' that reads this property works on the same instance as those interface members, so anything
    ''' it changes is visible to them.
    ''' </summary>
    Public ReadOnly Property Helper As clReportClassHelper
        Get
            ' The helper is built only on first access, so a report that is never translated or
            ' given parameters never creates one. Every later access returns the instance already
            ' stored in cHelper.
            If cHelper Is Nothing Then
                ' Passing Me gives the helper this particular report instance to work on, so each
                ' report object gets its own helper.
                cHelper = New clReportClassHelper(Me)
            End If
            ' From here on cHelper is never reset, so the same helper serves this report object
            ' for its whole lifetime.
            Return cHelper
        End Get
    End Property

    ''' <summary>
    ''' Traduce il report (destinazione compilazione report).
    ''' </summary>
    Public Function AutoTranslate() As Boolean Implements IReportWithExtendedFunctions.AutoTranslate
        ' Translation is fully delegated, and the Boolean passed back is whatever TranslateReport
        ' returns. If no earlier member touched Helper, this call is also what creates the helper.
        Return Helper.TranslateReport()
    End Function

    ''' <summary>
    ''' Esegue la query legata al report (destinazione compilazione report).
    ''' </summary>
    Public Function ExecuteQuery() As Boolean Implements IReportWithExtendedFunctions.ExecuteQuery
        ' No query is run: False is returned on every call, whatever state the report is in.
        Return False
    End Function

    ''' <summary>
    ''' Indexed property keyed by the parameter name. Reads and writes both go to the helper's
    ''' ReportParameter under the same sName, and this class stores nothing itself. Whatever the
    ''' helper does with an unknown, empty or repeated name therefore applies here unchanged.
    ''' </summary>
    Public Property Parameter(ByVal sName As String) As Object Implements IReportWithExtendedFunctions.Parameter
        Get
            ' The value comes straight from the helper with no conversion, so callers receive an
            ' Object and must cast it themselves.
            Return Helper.ReportParameter(sName)
        End Get
        Set(ByVal value As Object)
            ' The assigned value is forwarded unchanged, including Nothing.
            Helper.ReportParameter(sName) = value
        End Set
    End Property

    ''' <summary>
    ''' Reports which extended functions this report offers, as one combined enum value.
    ''' </summary>
    Public ReadOnly Property SupportedFunctions As enReportExtendedFunctionType Implements IReportWithExtendedFunctions.SupportedFunctions
        Get
            ' AutoTranslate and QueryGenerator are merged with a bitwise Or into a single value,
            ' and no other function type is included.
            Return (enReportExtendedFunctionType.AutoTranslate Or enReportExtendedFunctionType.QueryGenerator)
        End Get
    End Property

    ''' <summary>
    ''' Non ritorna alcunché. I report ereditati possono avere l'implementazione.
    ''' </summary>
    Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements IReportWithExtendedFunctions.EvokeCustomMethod
        ' sMethodName is never inspected, so every name, including Nothing or an empty string,
        ' gives the same False.
        Return False
    End Function

    ''' <summary>
    ''' (Metodo generato dal gestore report).
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            ' Devi restituire qui l'attuale nome del file di risorse
            Return "docDC004.rpt"
        End Get
        Set
            ' Non fare nulla
        End Set
    End Property

    ''' <summary>
    ''' (Metodo generato dal gestore report).
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            ' Always True. The setter below discards any assigned value, just as the setters of
            ' ResourceName and FullResourceName do, so reading any of these three properties
            ' always gives the fixed value written in its getter.
            Return True
        End Get
        Set
            ' Non fare nulla
        End Set
    End Property

    ''' <summary>
    ''' (Metodo generato dal gestore report).
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            ' Devi restituire qui l'attuale nome di risorsa completo del file di risorse
            Return "Jallavik.Macchine.Reports.docDC004.rpt"
        End Get
        Set
            ' Non fare nulla
        End Set
    End Property

    ''' <summary>
    ''' Sezione Intestazione : ReportHeaderSection1
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property ReportHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Sections are fetched by zero-based position, so index 0 is the first section in the
            ' report definition. If a section is added, removed or moved in the .rpt, every
            ' accessor from that position onward must be renumbered, or it will hand back a
            ' different section.
            Return MyBase.ReportDefinition.Sections(0)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Intestazione 1° foglio : pageH1
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property pageH1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The page headers take indices 1 and 2, directly after the report header and before
            ' the title headers.
            Return MyBase.ReportDefinition.Sections(1)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Intestazione 2° foglio : pageH2
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property pageH2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 2 ends the page-header pair. The next index starts the title headers, so the
            ' two groups sit next to each other in the layout.
            Return MyBase.ReportDefinition.Sections(2)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Intestazione Titolo 1° foglio : pageTitoloH1
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property pageTitoloH1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The three title headers take consecutive indices 3, 4 and 5: pageTitoloHN is at
            ' index 2 + N.
            Return MyBase.ReportDefinition.Sections(3)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Intestazione Titolo 2° foglio : pageTitoloH2
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property pageTitoloH2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' pageTitoloH2 at 4 = 2 + 2, which matches the rule above.
            Return MyBase.ReportDefinition.Sections(4)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Intestazione Titolo 3° foglio : pageTitoloH3
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property pageTitoloH3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 5 is the last header-type section. Detail sections start at the next index.
            Return MyBase.ReportDefinition.Sections(5)
        End Get
    End Property

    ''' <summary>
    ''' Sezione : detailFabbricante1
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailFabbricante1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Detail sections start at index 6. detailFabbricante1 and 2 take 6 and 7, and
            ' detailMandatario1 and 2 take 8 and 9.
            Return MyBase.ReportDefinition.Sections(6)
        End Get
    End Property

    ''' <summary>
    ''' Sezione : detailFabbricante2
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailFabbricante2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(7)
        End Get
    End Property

    ''' <summary>
    ''' Sezione : detailMandatario1
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailMandatario1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' detailMandatarioN is at index 7 + N, so detailMandatario1 maps to 8.
            Return MyBase.ReportDefinition.Sections(8)
        End Get
    End Property

    ''' <summary>
    ''' Sezione : detailMandatario2
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailMandatario2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(9)
        End Get
    End Property

    ''' <summary>
    ''' Sezione : detailMacchina1
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailMacchina1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The machine sections take 10 through 15, and detailMacchinaN is at index 9 + N. For
            ' example, detailMacchina3 is at 9 + 3 = 12.
            Return MyBase.ReportDefinition.Sections(10)
        End Get
    End Property

    ''' <summary>
    ''' Sezione : detailMacchina2
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailMacchina2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(11)
        End Get
    End Property

    ''' <summary>
    ''' Sezione : detailMacchina3
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailMacchina3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(12)
        End Get
    End Property

    ''' <summary>
    ''' Sezione : detailMacchina4
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailMacchina4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(13)
        End Get
    End Property

    ''' <summary>
    ''' Sezione : detailMacchina5
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailMacchina5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' detailMacchina5 at 9 + 5 = 14, which follows the same offset.
            Return MyBase.ReportDefinition.Sections(14)
        End Get
    End Property

    ''' <summary>
    ''' Sezione : detailMacchina6
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailMacchina6() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 15 closes the machine group. The norms title follows at 16.
            Return MyBase.ReportDefinition.Sections(15)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Norme Selezionate/non selezionate : detailNormeTitolo
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailNormeTitolo() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' detailNormeTitolo at 16 is followed by detailLegislazione1 and 2 at 17 and 18, and
            ' then by the detailNorme sections.
            Return MyBase.ReportDefinition.Sections(16)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Norme Selezionate/non selezionate : detailLegislazione1
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailLegislazione1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(17)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Norme Selezionate/non selezionate : detailLegislazione2
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailLegislazione2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' detailLegislazione2 at 18 comes right before detailNorme2 at 19, so the two
            ' legislation sections sit between the title and the norms.
            Return MyBase.ReportDefinition.Sections(18)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Norme Selezionate/non selezionate : detailNorme2
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailNorme2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The norms take 19 to 22, and detailNormeN is at index 17 + N. For example,
            ' detailNorme4 is at 17 + 4 = 21.
            Return MyBase.ReportDefinition.Sections(19)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Norme Selezionate/non selezionate : detailNorme3
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailNorme3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(20)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Norme Selezionate/non selezionate : detailNorme4
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailNorme4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(21)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Norme Selezionate/non selezionate : detailNorme5
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailNorme5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 22 is the last norms section. The procedure title follows at 23.
            Return MyBase.ReportDefinition.Sections(22)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Titolo Procedure : detailProceduraTitolo
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailProceduraTitolo() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The procedure group runs from index 23 to 28: the title at 23, detailProcedura0 at
            ' 24, detailOrganismoNotificato at 25 and detailProcedura1e2 at 26.
            Return MyBase.ReportDefinition.Sections(23)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Descrizione Procedure : detailProcedura0
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailProcedura0() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(24)
        End Get
    End Property

    ''' <summary>
    ''' Sezione : detailOrganismoNotificato
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailOrganismoNotificato() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' detailOrganismoNotificato at 25 sits between detailProcedura0 and
            ' detailProcedura1e2, because positions follow the layout order rather than grouping
            ' by name.
            Return MyBase.ReportDefinition.Sections(25)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Descrizione Procedure : detailProcedura1e2
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailProcedura1e2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(26)
        End Get
    End Property

    ''' <summary>
    ''' Sezione : detailProcedura4
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailProcedura4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 27 belongs to detailProcedura4 and index 28 to detailProcedura3. The positions
            ' follow the order in the .rpt, not the numbers in the names, so lining these
            ' accessors up by name would give each one the wrong index.
            Return MyBase.ReportDefinition.Sections(27)
        End Get
    End Property

    ''' <summary>
    ''' Sezione : detailProcedura3
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailProcedura3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(28)
        End Get
    End Property

    ''' <summary>
    ''' Sezione DocTecnica : detailDoc1
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailDoc1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' detailDoc1 at 29 is followed by the four image sections at 30 to 33 and the two line
            ' sections at 34 and 35.
            Return MyBase.ReportDefinition.Sections(29)
        End Get
    End Property

    ''' <summary>
    ''' Sezione : detailImmagine
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailImmagine() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The image sections detailImmagine, detailImmagine169, detailImmagineA5L and
            ' detailImmagineAPS take 30, 31, 32 and 33, in that order.
            Return MyBase.ReportDefinition.Sections(30)
        End Get
    End Property

    ''' <summary>
    ''' Sezione : detailImmagine169
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailImmagine169() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(31)
        End Get
    End Property

    ''' <summary>
    ''' Sezione : detailImmagineA5L
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailImmagineA5L() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(32)
        End Get
    End Property

    ''' <summary>
    ''' Sezione : detailImmagineAPS
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailImmagineAPS() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(33)
        End Get
    End Property

    ''' <summary>
    ''' Sezione : detailLinea1
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailLinea1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' detailLinea1 and detailLinea2 at 34 and 35 are the last detail sections before the
            ' report footer.
            Return MyBase.ReportDefinition.Sections(34)
        End Get
    End Property

    ''' <summary>
    ''' Sezione : detailLinea2
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property detailLinea2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(35)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Piè di pagina : ReportFooterSection1
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property ReportFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The report footer comes at 36, after every detail section and before the page
            ' footers.
            Return MyBase.ReportDefinition.Sections(36)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Piè di pagina 1° foglio : pageF1
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property pageF1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The page footers fill 37 to 41, and pageFN is at index 36 + N. For example, pageF3
            ' is at 36 + 3 = 39.
            Return MyBase.ReportDefinition.Sections(37)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Piè di pagina : pageF2
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property pageF2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(38)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Piè di pagina : pageF3
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property pageF3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(39)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Piè di pagina : pageF4
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property pageF4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(40)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Piè di pagina : pageF5
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property pageF5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 41 is the last of the 42 sections this class exposes, counting from 0 to 41. A
            ' section placed after it in the .rpt has no accessor here, and inserting one earlier
            ' moves pageF5 to 42.
            Return MyBase.ReportDefinition.Sections(41)
        End Get
    End Property

End Class
