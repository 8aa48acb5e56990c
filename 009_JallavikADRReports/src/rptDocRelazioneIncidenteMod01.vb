' Implements a Crystal Reports typed report for the Italian incident report ("Relazione di
' incidente"), bound to an embedded .rpt file and to the framework's extended-report interface. It
' lists the report's 40 sections by position and fills an adrmanDataSet from an adrman context
' before printing. A single lazily created helper holds the report's parameters and data source,
' so callers set the Context parameter and the data source first, then call ExecuteQuery.
' ExecuteQuery copies, in order, the documents, their incident reports, the report lines and two
' container lookup tables into the dataset. AutoTranslate and Parameter simply hand off to that
' same helper.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Imports CR = CrystalDecisions
Imports Data = System.Data
Imports Drawing = System.Drawing

Imports Framework = Jallavik.Framework
Imports Entities = Jallavik.ADR.Entities
Imports Datasets = Jallavik.ADR.Datasets
Imports UI = Jallavik.Framework.UI

''' <summary>
''' Registration metadata for the framework's report catalogue: the class name, the code "RIX", an
''' Italian title and multi-line description, two identifiers separated by a semicolon, and the
''' language "it". ToolboxItem(False) keeps the class out of the designer toolbox. The "RIX" code is
''' the same literal that ExecuteQuery uses to filter the TipoContenitore lookup rows.
''' </summary>
<Framework.UI.Reports.Attributes.FMWReportAttribute("rptDocRelazioneIncidenteMod01", "RIX", "Relazione di incidente", "Caratteristiche del modello:" & ControlChars.NewLine & _
                                                      " - Report della relazione di incidente" & ControlChars.NewLine & _
                                                      " - Modello predefinito" & ControlChars.NewLine & _
                                                      " - Lingua italiana" & ControlChars.NewLine & _
                                                      " - Aggiornamento ADR 2027", _
                                                      "RIX_IT_01;RIX_IT_02", "", "Relazione di incidente", "it")> _
<Global.System.ComponentModel.ToolboxItem(False)>
Public Class rptDocRelazioneIncidenteMod01
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    Implements UI.Reports.Interfaces.IReportWithExtendedFunctions

#Region " Declarations "

    ''' <summary>
    ''' Backing field for the Helper property. It stays Nothing until the first access creates the
    ''' helper, which then lives as long as this report instance.
    ''' </summary>
    Private cHelper As clReportClassHelper = Nothing

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Only calls the ReportClass constructor. The report layout comes from the embedded resource
    ''' named by ResourceName and FullResourceName, not from code here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' File name of the embedded .rpt layout. The setter ignores assignments, so the value cannot
    ''' be changed at run time. FullResourceName repeats this name, so renaming the .rpt file means
    ''' editing both literals.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "rptDocRelazioneIncidenteMod01.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Fixed at True. The setter discards any value assigned, so whatever the framework reads here
    ''' never changes.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' This is the namespace followed by a dot and then ResourceName: "Jallavik.ADR.Reports" + "."
    ''' + "rptDocRelazioneIncidenteMod01.rpt". If either the namespace or the file name changes,
    ''' this string must change with it.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "Jallavik.ADR.Reports.rptDocRelazioneIncidenteMod01.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Standard ComponentModel attributes hide these accessors from the property grid and keep the
    ''' designer from serializing them. Each accessor reads ReportDefinition.Sections by position (0
    ''' to 39), not by name, so adding, removing or reordering sections in the .rpt shifts what
    ''' every later property returns.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 0 is the first section in the layout's order. Sections 0 and 1 come before the
            ' three page header sections.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The three page header sections sit at consecutive positions 2, 3 and 4.
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageHeaderSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageHeaderSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The three group header sections are positions 5 to 7, directly after the page
            ' headers.
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section3 sits at position 8, between the group headers and the first detail section.
            ' Its number does not follow its position.
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The detail block starts at position 9 and runs up to position 36, just before the
            ' group footer.
            Return Me.ReportDefinition.Sections(9)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(10)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(11)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(12)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(13)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection6() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(14)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection29() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' DetailSection29 is at position 15, between DetailSection6 and DetailSection7, so the
            ' numeric suffixes do not give the order in the layout.
            Return Me.ReportDefinition.Sections(15)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection7() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(16)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection8() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(17)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection9() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(18)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection10() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(19)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection11() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(20)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection12() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(21)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection13() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(22)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection14() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(23)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection15() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(24)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection16() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(25)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection17() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(26)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection19() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' DetailSection19 (position 27) comes before DetailSection18 (position 28). Code that
            ' walks the detail sections should use the positions, not the names.
            Return Me.ReportDefinition.Sections(27)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection18() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(28)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection20() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(29)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection21() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(30)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection22() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(31)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection23() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(32)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection24() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(33)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection25() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(34)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection26() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(35)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection27() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(36)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The only group footer is at position 37, right after the last detail section
            ' (DetailSection27, position 36).
            Return Me.ReportDefinition.Sections(37)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section4 and Section5 are the last two positions, 38 and 39. With 40 sections, 39 is
            ' the highest valid index.
            Return Me.ReportDefinition.Sections(38)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(39)
        End Get
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Returns one shared clReportClassHelper built around this report. Because the instance is
    ''' reused, parameters set through Parameter and the data source that ExecuteQuery reads live in
    ''' the same object.
    ''' </summary>
    Public ReadOnly Property Helper() As clReportClassHelper
        Get
            ' Lazy creation on the first get. Every later access, from AutoTranslate, ExecuteQuery
            ' or Parameter, returns the same instance.
            If cHelper Is Nothing Then
                cHelper = New clReportClassHelper(Me)
            End If
            Return (cHelper)
        End Get
    End Property

    ''' <summary>
    ''' Hands translation to the helper and returns its Boolean result unchanged. This report does
    ''' no translation work of its own.
    ''' </summary>
    Public Function AutoTranslate() As Boolean Implements UI.Reports.Interfaces.IReportWithExtendedFunctions.AutoTranslate
        Return (Helper.TranslateReport())
    End Function

    ''' <summary>
    ''' Fills the typed dataset from the adrman context passed as the Context parameter. It returns
    ''' True when the inputs have the expected types, whether or not rows were copied. It returns
    ''' False when an input is missing or of the wrong type, or when an exception is raised.
    ''' Exceptions are logged, not rethrown.
    ''' </summary>
    Public Function ExecuteQuery() As Boolean Implements UI.Reports.Interfaces.IReportWithExtendedFunctions.ExecuteQuery
        ' Starts False, so every path that skips the success branch returns False.
        Dim bFlag As Boolean = False


        Try
            ' Both inputs come from the shared helper. They must be set on it before this call,
            ' otherwise the type test below fails and nothing is copied.
            Dim temp As Data.DataSet = Helper.DataSetSource
            ' The parameter key is the enum member's name as a string ("Context"), so it must
            ' match the key the caller used when setting the value.
            Dim objParam As Object = Helper.ReportParameter(Jallavik.Framework.UI.Reports.Enums.enDefaultReportParameters.Context.ToString)
            ' Both checks must pass: the Context value must be an adrman and the data source must
            ' be an adrmanDataSet. If either is Nothing or of another type, the method returns
            ' False without raising an error or touching the dataset.
            If Not objParam Is Nothing AndAlso TypeOf objParam Is Entities.Main.adrman _
            AndAlso Not temp Is Nothing AndAlso TypeOf temp Is Datasets.adrmanDataSet Then
                ' The type tests above make these casts succeed.
                Dim adrman As Entities.Main.adrman = CType(objParam, Entities.Main.adrman)
                Dim ddsToPopulate As Datasets.adrmanDataSet = CType(temp, Datasets.adrmanDataSet)

                ' An empty Doc table is the only signal that the dataset still needs filling. If
                ' Doc already has rows, nothing is copied, not even the lookup tables, and the
                ' method still returns True. A second call on the same dataset is therefore a
                ' no-op.
                If ddsToPopulate.Doc.Rows.Count = 0 Then
                    ' Reads from the Local collection of the Doc set, unlike the lookup queries
                    ' below, which read their sets directly. Each string field that is Nothing
                    ' becomes String.Empty before copying. GUIDs and dtDoc pass through unchanged,
                    ' so a missing date stays missing.
                    Dim objQuery As Object = adrman.Doc.Local.Select(Function(doc) New With _
                                                                     {
                                                                        Key .GUID = doc.GUID,
                                                                        Key .GUIDP_Azienda = doc.GUIDP_Azienda,
                                                                        Key .GUIDP_Consulente = doc.GUIDP_Consulente,
                                                                        Key .Stato = If(doc.Stato Is Nothing, String.Empty, doc.Stato),
                                                                        Key .dtDoc = doc.dtDoc,
                                                                        Key .Tipo = If(doc.Tipo Is Nothing, String.Empty, doc.Tipo),
                                                                        Key .CI = If(doc.CI Is Nothing, String.Empty, doc.CI),
                                                                        Key .Revisione = If(doc.Revisione Is Nothing, String.Empty, doc.Revisione),
                                                                        Key .DS = If(doc.DS Is Nothing, String.Empty, doc.DS)
                                                                     })
                    ' Copies the projected rows into the typed Doc table.
                    ' LoadOption.PreserveChanges is the standard System.Data load option, and the
                    ' same option is passed on every copy in this method.
                    Framework.Data.LINQ.DataSetLinqOperators.CopyToDataTable(objQuery, ddsToPopulate.Doc, LoadOption.PreserveChanges)

                    ' Sorts the incident reports by parent document, then by Localizzazione. The
                    ' sort runs before the projection, so a row whose Localizzazione is Nothing
                    ' sorts by that null key even though it is later written as "IT". For example,
                    ' a null row and an "IT" row under the same document do not sort as equals.
                    ' Flags, counts and MeteoTemperatura are copied as they are.
                    objQuery = adrman.DocRelazioneIncidente.Local.OrderBy(Function(relazione) relazione.GUIDP_Doc).ThenBy(Function(relazione) relazione.Localizzazione) _
                                                                                                       .Select(Function(relazione) New With _
                                                                                                        {
                                                                                                            Key .GUID = relazione.GUID,
                                                                                                            Key .GUIDP_Doc = relazione.GUIDP_Doc,
                                                                                                            Key .IndirizzoTrasportatore = If(relazione.IndirizzoTrasportatore Is Nothing, String.Empty, relazione.IndirizzoTrasportatore),
                                                                                                            Key .NominativoTrasportatore = If(relazione.NominativoTrasportatore Is Nothing, String.Empty, relazione.NominativoTrasportatore),
                                                                                                            Key .Tel = If(relazione.Tel Is Nothing, String.Empty, relazione.Tel),
                                                                                                            Key .Email = If(relazione.Email Is Nothing, String.Empty, relazione.Email),
                                                                                                            Key .flagStrada = relazione.flagStrada,
                                                                                                            Key .Targa = If(relazione.Targa Is Nothing, String.Empty, relazione.Targa),
                                                                                                            Key .dtEvento = relazione.dtEvento,
                                                                                                            Key .flagLuogoAreaAbitata = relazione.flagLuogoAreaAbitata,
                                                                                                            Key .flagLuogoCaricoScarico = relazione.flagLuogoCaricoScarico,
                                                                                                            Key .flagLuogoStrada = relazione.flagLuogoStrada,
                                                                                                            Key .Luogo = If(relazione.Luogo Is Nothing, String.Empty, relazione.Luogo),
                                                                                                            Key .flagTopografiaPendenza = relazione.flagTopografiaPendenza,
                                                                                                            Key .flagTopografiaGalleria = relazione.flagTopografiaGalleria,
                                                                                                            Key .flagTopografiaPonte = relazione.flagTopografiaPonte,
                                                                                                            Key .flagTopografiaIncrocio = relazione.flagTopografiaIncrocio,
                                                                                                            Key .flagMeteoPioggia = relazione.flagMeteoPioggia,
                                                                                                            Key .flagMeteoNeve = relazione.flagMeteoNeve,
                                                                                                            Key .flagMeteoGhiaccio = relazione.flagMeteoGhiaccio,
                                                                                                            Key .flagMeteoNebbia = relazione.flagMeteoNebbia,
                                                                                                            Key .flagMeteoTemporale = relazione.flagMeteoTemporale,
                                                                                                            Key .flagMeteoTempesta = relazione.flagMeteoTempesta,
                                                                                                            Key .MeteoTemperatura = relazione.MeteoTemperatura,
                                                                                                            Key .flagEventoUscitaStrada = relazione.flagEventoUscitaStrada,
                                                                                                            Key .flagEventoCollisione = relazione.flagEventoCollisione,
                                                                                                            Key .flagEventoCapovolgimento = relazione.flagEventoCapovolgimento,
                                                                                                            Key .flagEventoIncendio = relazione.flagEventoIncendio,
                                                                                                            Key .flagEventoEsplosione = relazione.flagEventoEsplosione,
                                                                                                            Key .flagEventoPerdita = relazione.flagEventoPerdita,
                                                                                                            Key .flagEventoDifettoTecnico = relazione.flagEventoDifettoTecnico,
                                                                                                            Key .Evento = If(relazione.Evento Is Nothing, String.Empty, relazione.Evento),
                                                                                                            Key .flagCausaDifettoTecnico = relazione.flagCausaDifettoTecnico,
                                                                                                            Key .flagCausaStivaggio = relazione.flagCausaStivaggio,
                                                                                                            Key .flagCausaEsercizio = relazione.flagCausaEsercizio,
                                                                                                            Key .Causa = If(relazione.Causa Is Nothing, String.Empty, relazione.Causa),
                                                                                                            Key .ConseguenzeMorti = relazione.ConseguenzeMorti,
                                                                                                            Key .ConseguenzeFeriti = relazione.ConseguenzeFeriti,
                                                                                                            Key .flagConseguenzePerdita = relazione.flagConseguenzePerdita,
                                                                                                            Key .flagConseguenzePerditaImminente = relazione.flagConseguenzePerditaImminente,
                                                                                                            Key .flagConseguenzeDanniMateriali = relazione.flagConseguenzeDanniMateriali,
                                                                                                            Key .flagConseguenzeAutorita = relazione.flagConseguenzeAutorita,
                                                                                                            Key .flagConseguenzeEvacuazione = relazione.flagConseguenzeEvacuazione,
                                                                                                            Key .flagConseguenzeChiusura = relazione.flagConseguenzeChiusura,
                                                                                                            Key .Localizzazione = If(relazione.Localizzazione Is Nothing, "IT", relazione.Localizzazione)
                                                                                                            }
                                                                                                        )
                    ' Each incident report row is linked to its Doc row through GUIDP_Doc. Doc is
                    ' filled first, so parent rows are already present when these arrive.
                    Framework.Data.LINQ.DataSetLinqOperators.CopyToDataTable(objQuery, ddsToPopulate.DocRelazioneIncidente, LoadOption.PreserveChanges)

                    ' Report lines are grouped by document and kept in their Ordine sequence. A
                    ' missing IDONU becomes 0 and a missing Qta becomes 0D, so an unfilled
                    ' quantity prints as 0 rather than blank. The two container ID fields pass
                    ' through unchanged and act as keys into the lookup tables filled next.
                    objQuery = adrman.DocRelazioneIncidenteRiga.Local.OrderBy(Function(riga) riga.GUIDP_Doc).ThenBy(Function(riga) riga.Ordine) _
                                                                                                       .Select(Function(riga) New With _
                                                                                                        {
                                                                                                            Key .GUID = riga.GUID,
                                                                                                            Key .GUIDP_Doc = riga.GUIDP_Doc,
                                                                                                            Key .IDONU = If(Not riga.IDONU.HasValue, 0, riga.IDONU),
                                                                                                            Key .ONU = If(riga.ONU Is Nothing, String.Empty, riga.ONU),
                                                                                                            Key .Classe = If(riga.Classe Is Nothing, String.Empty, riga.Classe),
                                                                                                            Key .GI = If(riga.GI Is Nothing, String.Empty, riga.GI),
                                                                                                            Key .NomeTecnico = If(riga.NomeTecnico Is Nothing, String.Empty, riga.NomeTecnico),
                                                                                                            Key .Qta = If(Not riga.Qta.HasValue, 0D, riga.Qta),
                                                                                                            Key .TipoContenitore_ID = riga.TipoContenitore_ID,
                                                                                                            Key .Materiale = If(riga.Materiale Is Nothing, String.Empty, riga.Materiale),
                                                                                                            Key .TipoContenitoreDifetto_ID = riga.TipoContenitoreDifetto_ID,
                                                                                                            Key .Ordine = riga.Ordine
                                                                                                            }
                                                                                                        )
                    ' After this copy the three document-related tables are filled. An exception
                    ' in a later step leaves them filled, because nothing is rolled back.
                    Framework.Data.LINQ.DataSetLinqOperators.CopyToDataTable(objQuery, ddsToPopulate.DocRelazioneIncidenteRiga, LoadOption.PreserveChanges)

                    ' POPOLIAMO LE TABELLE DI DECODIFICA
                    If ddsToPopulate.TipoContenitore.Rows.Count = 0 Then
                        ' Loads the container lookup only when the table is still empty. Rows must
                        ' have a non-null ID, a Stato equal to "ABI" and a Tipo equal to "RIX"; a
                        ' Stato or Tipo that is Nothing is treated as empty and excluded. This
                        ' query reads adrman.TipoContenitore itself, not its Local collection.
                        ' Rows are ordered by Localizzazione, then ID.
                        objQuery = adrman.TipoContenitore.Where(Function(tipo) tipo.ID IsNot Nothing AndAlso If(tipo.Stato Is Nothing, String.Empty, tipo.Stato) = "ABI" AndAlso If(tipo.Tipo Is Nothing, String.Empty, tipo.Tipo) = "RIX").OrderBy(Function(tipo) tipo.Localizzazione).ThenBy(Function(tipo) tipo.ID) _
                                                                          .Select(Function(tipo) New With _
                                                                                  {
                                                                                      Key .GUID = tipo.GUID,
                                                                                      Key .Stato = If(tipo.Stato Is Nothing, String.Empty, tipo.Stato),
                                                                                      Key .ID = tipo.ID,
                                                                                      Key .DS = If(tipo.DS Is Nothing, String.Empty, tipo.DS),
                                                                                      Key .Tipo = If(tipo.Tipo Is Nothing, String.Empty, tipo.Tipo),
                                                                                      Key .GUID_TipoUM = tipo.GUID_TipoUM,
                                                                                      Key .Localizzazione = If(tipo.Localizzazione Is Nothing, "IT", tipo.Localizzazione),
                                                                                      Key .Note = If(tipo.Note Is Nothing, String.Empty, tipo.Note)
                                                                                  })
                        ' The filled table is what the report joins against TipoContenitore_ID on
                        ' the report lines.
                        Framework.Data.LINQ.DataSetLinqOperators.CopyToDataTable(objQuery, ddsToPopulate.TipoContenitore, LoadOption.PreserveChanges)
                    End If

                    ' This lookup is filled on the same only-if-empty rule, and only when Doc was
                    ' empty, because it is nested inside that branch.
                    If ddsToPopulate.TipoContenitoreDifetto.Rows.Count = 0 Then
                        ' Unlike the container lookup, there is no Tipo filter here: every row
                        ' with a non-null ID and Stato "ABI" is kept. The projection carries fewer
                        ' columns, and a null Localizzazione again becomes "IT".
                        objQuery = adrman.TipoContenitoreDifetto.Where(Function(tipo) tipo.ID IsNot Nothing AndAlso If(tipo.Stato Is Nothing, String.Empty, tipo.Stato) = "ABI").OrderBy(Function(tipo) tipo.Localizzazione).ThenBy(Function(tipo) tipo.ID) _
                                                                          .Select(Function(tipo) New With _
                                                                                  {
                                                                                      Key .GUID = tipo.GUID,
                                                                                      Key .Stato = If(tipo.Stato Is Nothing, String.Empty, tipo.Stato),
                                                                                      Key .ID = tipo.ID,
                                                                                      Key .DS = If(tipo.DS Is Nothing, String.Empty, tipo.DS),
                                                                                      Key .Localizzazione = If(tipo.Localizzazione Is Nothing, "IT", tipo.Localizzazione)
                                                                                  })
                        ' This table is what TipoContenitoreDifetto_ID on the report lines points
                        ' into.
                        Framework.Data.LINQ.DataSetLinqOperators.CopyToDataTable(objQuery, ddsToPopulate.TipoContenitoreDifetto, LoadOption.PreserveChanges)
                    End If
                End If

                ' Reached whenever both inputs passed the type check, including the case where Doc
                ' already had rows and nothing was copied.
                bFlag = True
            End If
        Catch ex As Exception
            ' Any exception from the helper, the queries or the copies ends up here and turns into
            ' a False return.
            bFlag = False
            ' The exception goes only to the application's global logger. The caller sees just the
            ' False result, with no detail about the failure.
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        ' True means the inputs were valid and no exception was raised. It does not mean that rows
        ' were added.
        Return (bFlag)
    End Function

    ''' <summary>
    ''' Default property, so report("name") reads or writes a helper parameter by name. This is the
    ''' same store ExecuteQuery reads the Context entry from, so setting report("Context") to an
    ''' adrman before the query is part of the required call order.
    ''' </summary>
    Default Public Property Parameter(ByVal sName As String) As Object Implements UI.Reports.Interfaces.IReportWithExtendedFunctions.Parameter
        Get
            Return (Helper.ReportParameter(sName))
        End Get
        Set(ByVal value As Object)
            ' Writes straight through to the helper. No validation happens here, so a wrong type
            ' is only found when ExecuteQuery tests the value.
            Helper.ReportParameter(sName) = value
        End Set
    End Property


    ''' <summary>
    ''' Reports which extended functions this report supports, as flags.
    ''' </summary>
    Public ReadOnly Property SupportedFunctions() As Framework.UI.Reports.Enums.enReportExtendedFunctionType Implements UI.Reports.Interfaces.IReportWithExtendedFunctions.SupportedFunctions
        Get
            ' The two flags are combined with a bitwise Or, so a caller testing either one with
            ' And finds it set.
            Return (Framework.UI.Reports.Enums.enReportExtendedFunctionType.AutoTranslate Or _
                    Framework.UI.Reports.Enums.enReportExtendedFunctionType.QueryGenerator)
        End Get
    End Property

    ''' <summary>
    ''' Returns False for every method name. sMethodName is never read.
    ''' </summary>
    Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements UI.Reports.Interfaces.IReportWithExtendedFunctions.EvokeCustomMethod
        ' The True set here is replaced by False two lines later, so it never reaches the caller.
        Dim bFlag As Boolean = True

        bFlag = False

        ' The result does not depend on the input; the method always returns False.
        Return (bFlag)

    End Function

#End Region

End Class
