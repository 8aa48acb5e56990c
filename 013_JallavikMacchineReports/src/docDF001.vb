' Wraps a Crystal Reports layout for a manufacturer declaration, offered in Italian and in English
' through two report attributes that share identifiers and differ in titles, descriptions and
' language code. Like docDC004, the class names its embedded .rpt and routes translation and named
' parameters through one clReportClassHelper that is built on first use. ExecuteQuery and
' EvokeCustomMethod return False. Its sixteen sections are exposed by fixed zero-based index, from
' the report header at 0 to PageFooterSection2 at 15, so these indices must match the section
' order in the .rpt.
Imports System.ComponentModel
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Attributes

''' <summary>
''' (Classe generata dal gestore report).
''' </summary>
<FMWReportAttribute("docDF001", "DOCFTDF001", "Dichiarazione del Fabbricante (lingua del documento)", "Dichiarazione del Fabbricante (All. II.b Dir. 98/37/CE) nella lingua specificata del documento (italiano, inglese, tedesco, francese, spagnolo). Per le altre lingue può essere richiesto l'utilizzo di un servizio di traduzione automatica di terze parti.", "docDF001_IT_01", "", "Dichiarazione del Fabbricante", "it", 1)>
<FMWReportAttribute("docDF001", "DOCFTDF001", "Manufacturer Declaration (language of the document)", "Manufacturer Declaration (Annex II.b Dir. 98/37/EC) in the specified document language (English, Italian, German, French, Spanish). The other languages may require a third-party automatic translation service.", "docDF001_IT_01", "", "Manufacturer Declaration", "en", 1)>
<ToolboxItem(False)>
Public Class docDF001
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    Implements IReportWithExtendedFunctions

    ''' <summary>
    ''' Helper per la classe report.
    ''' </summary>
    Private cHelper As clReportClassHelper = Nothing
    ''' <summary>
    ''' AutoTranslate and Parameter both use this same instance, as does any outside code that reads
    ''' Helper.
    ''' </summary>
    Public ReadOnly Property Helper As clReportClassHelper
        Get
            ' The helper is created only when first needed, then kept in cHelper and reused on
            ' every later access.
            If cHelper Is Nothing Then
                ' Me ties the new helper to this report object, so each report instance gets its
                ' own helper.
                cHelper = New clReportClassHelper(Me)
            End If
            Return cHelper
        End Get
    End Property

    ''' <summary>
    ''' Traduce il report (destinazione compilazione report).
    ''' </summary>
    Public Function AutoTranslate() As Boolean Implements IReportWithExtendedFunctions.AutoTranslate
        ' The result is whatever TranslateReport returns. If no earlier member read Helper, this
        ' call also creates it.
        Return Helper.TranslateReport()
    End Function

    ''' <summary>
    ''' Esegue la query legata al report (destinazione compilazione report).
    ''' </summary>
    Public Function ExecuteQuery() As Boolean Implements IReportWithExtendedFunctions.ExecuteQuery
        ' No query is run, and every call returns False.
        Return False
    End Function

    ''' <summary>
    ''' Reads and writes are forwarded under the same sName to the helper's ReportParameter, and
    ''' nothing is stored in this class. The helper's handling of unknown or repeated names
    ''' therefore applies here as is.
    ''' </summary>
    Public Property Parameter(ByVal sName As String) As Object Implements IReportWithExtendedFunctions.Parameter
        Get
            Return Helper.ReportParameter(sName)
        End Get
        Set(ByVal value As Object)
            Helper.ReportParameter(sName) = value
        End Set
    End Property

    Public ReadOnly Property SupportedFunctions As enReportExtendedFunctionType Implements IReportWithExtendedFunctions.SupportedFunctions
        Get
            ' AutoTranslate and QueryGenerator are combined with a bitwise Or into one value, and
            ' no other function type is included.
            Return (enReportExtendedFunctionType.AutoTranslate Or enReportExtendedFunctionType.QueryGenerator)
        End Get
    End Property

    ''' <summary>
    ''' Non ritorna alcunché. I report ereditati possono avere l'implementazione.
    ''' </summary>
    Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements IReportWithExtendedFunctions.EvokeCustomMethod
        ' The method name is never examined, so any input, Nothing included, yields False.
        Return False
    End Function

    ''' <summary>
    ''' (Metodo generato dal gestore report).
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            ' Devi restituire qui l'attuale nome del file di risorse
            Return "docDF001.rpt"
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
            ' Always True. This setter, like those of ResourceName and FullResourceName, discards
            ' the assigned value, so each of these properties always reads back its fixed value.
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
            Return "Jallavik.Macchine.Reports.docDF001.rpt"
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
            ' Index 0 is the first section of the report definition. Adding, removing or moving a
            ' section in the .rpt shifts every index after that point.
            Return MyBase.ReportDefinition.Sections(0)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Intestazione 1° foglio : PageHeaderSection1
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property PageHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' PageHeaderSection1 to PageHeaderSection3 take indices 1, 2 and 3, so
            ' PageHeaderSectionN is at index N.
            Return MyBase.ReportDefinition.Sections(1)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Intestazione 1° foglio : PageHeaderSection2
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property PageHeaderSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(2)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Intestazione 2° foglio : PageHeaderSection3
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property PageHeaderSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(3)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 1 : DetailSection1
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The detail sections run from 4 to 11, and DetailSectionN is at index N + 3. For
            ' example, DetailSection5 is at 5 + 3 = 8.
            Return MyBase.ReportDefinition.Sections(4)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 2 : DetailSection2
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DetailSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(5)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 3 : DetailSection3
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DetailSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(6)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 4 : DetailSection4
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DetailSection4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(7)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 5 : DetailSection5
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DetailSection5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(8)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 6 : DetailSection6
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DetailSection6() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(9)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 7 : DetailSection7
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DetailSection7() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(10)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 8 : DetailSection8
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DetailSection8() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' DetailSection8 at 11 is the last detail section. The report footer follows at 12.
            Return MyBase.ReportDefinition.Sections(11)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Piè di pagina : ReportFooterSection1
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property ReportFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The report footer at 12 comes before all three page footers in the definition.
            Return MyBase.ReportDefinition.Sections(12)
        End Get
    End Property

    ''' <summary>
    ''' Sezione piè di pagina : PageFooterSection3
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property PageFooterSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' PageFooterSection3 at 13 comes before PageFooterSection1 at 14 and
            ' PageFooterSection2 at 15. Positions follow the .rpt order, not the number in the
            ' name, so these three cannot be renumbered by their suffix.
            Return MyBase.ReportDefinition.Sections(13)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Piè di pagina primo foglio : PageFooterSection1
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property PageFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(14)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Piè di pagina secondo foglio : PageFooterSection2
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property PageFooterSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 15 is the last of the 16 sections exposed here. Inserting a section anywhere
            ' earlier in the .rpt would move this one to 16.
            Return MyBase.ReportDefinition.Sections(15)
        End Get
    End Property

End Class
