' Defines a Crystal report whose data step reads the cemfuDataSet supplied through the helper's
' DataSetSource. It picks the FascicoloTecnico rows of the first Macchina row whose Tipo starts
' with LM, then loads any missing ReportHeaderViewer rows for those documents from the database
' into that same dataset. A single clReportClassHelper, created on first use, serves
' AutoTranslate, Parameter and ExecuteQuery, and SupportedFunctions advertises QueryGenerator
' alongside translation and parameters. Two FMWReport attributes register the class, one without a
' language argument and one marked "en". Twenty section accessors expose the report definition by
' position.
Imports Jallavik.Framework.UI.Reports.Attributes
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports CrystalDecisions.CrystalReports.Engine
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework
Imports Jallavik.Framework.DataSets

<FMWReport(49, "docLM001", "docFTLM", "Limiti macchina", "Determinazione dei limiti della macchina (EN ISO 12100:2010 5.3)", "docLM001_IT_01", , "Limiti macchina")> _
<FMWReport(49, "docLM001", "docFTLM", "Limits of machinery", "Determination of limits of machinery (EN ISO 12100:2010 5.3)", "docLM001_IT_01", , "Limits of machinery", "en")> _
<ComponentModel.ToolboxItem(False)> _
Public Class docLM001
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions

    ''' <summary>
    ''' Backing field for Helper, left Nothing until the first read so the helper is built only when
    ''' needed.
    ''' </summary>
    Private cHelper As clReportClassHelper = Nothing
    ''' <summary>
    ''' Lazily creates the helper once and then always returns it. The dataset read by ExecuteQuery,
    ''' the parameters and the translation therefore all come from one helper bound to this report.
    ''' </summary>
    Public ReadOnly Property Helper As clReportClassHelper
        Get
            If cHelper Is Nothing Then
                cHelper = New clReportClassHelper(Me)
            End If
            Return cHelper
        End Get
    End Property

    Function AutoTranslate() As Boolean Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.AutoTranslate
        Return Helper.TranslateReport()
    End Function

    ''' <summary>
    ''' Returns True once the dataset is a cemfuDataSet and the loop completes, even when no
    ''' FascicoloTecnico row matches. It returns False when DataSetSource is Nothing or another
    ''' DataSet type, and also after logging any exception thrown inside.
    ''' </summary>
    Function ExecuteQuery() As Boolean Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.ExecuteQuery
        Dim bret As Boolean = False
        Try
            ' The dataset must already be given to the helper before this runs. If it is Nothing
            ' here, all the work is skipped and the method returns False.
            Dim tds As System.Data.DataSet = Helper.DataSetSource
            If (tds IsNot Nothing AndAlso TypeOf tds Is cemfuDataSet) Then
                ' The TypeOf test above guarantees that this narrowing assignment to the typed
                ' dataset succeeds.
                Dim ds As cemfuDataSet = tds
                ' Only the first Macchina row is used. An empty Macchina table makes Rows(0)
                ' throw, which the Catch turns into a logged False. The filter matches
                ' GUIDP_Macchina against that GUID in quotes and keeps Tipo values that begin with
                ' LM, so "LM01" and "LM" match while "XLM" does not.
                Dim qrystr As String = String.Format(" GUIDP_Macchina = '{0}' and Tipo LIKE 'LM%' ", ds.Macchina.Rows(0)("GUID"))
                ' Select evaluates the filter in memory against rows already loaded into
                ' FascicoloTecnico; no database call happens at this step.
                Dim fta() As cemfuDataSet.FascicoloTecnicoRow = ds.FascicoloTecnico.Select(qrystr)

                ' With no matching rows, ReportHeaderViewer is left untouched, but bret still
                ' becomes True below.
                If (fta IsNot Nothing AndAlso fta.Length > 0) Then
                    For Each row As cemfuDataSet.FascicoloTecnicoRow In fta
                        Dim docGuid As Guid = row.GUID
                        ' FindByDocGUID looks up the key among rows already in the table. A header
                        ' loaded by an earlier iteration or an earlier call therefore causes no
                        ' second fetch, and duplicate document rows in fta cost only one load.
                        If ds.ReportHeaderViewer.FindByDocGUID(docGuid) Is Nothing Then
                            ' Using disposes the adapter at the end of each pass, so one adapter
                            ' is created per document that still needs loading.
                            Using da As New cemfuDataSetTableAdapters.ReportHeaderViewerTableAdapter
                                ' A typed adapter clears the table before Fill by default. Left
                                ' that way, each iteration would discard the headers loaded for
                                ' earlier documents, and only the last document's rows would
                                ' remain.
                                da.ClearBeforeFill = False
                                da.FillByDocGUID(ds.ReportHeaderViewer, docGuid)
                            End Using
                        End If
                    Next
                End If

                ' Reached regardless of how many rows matched. True means the dataset had the
                ' right type and nothing threw, not that any header was loaded.
                bret = True
            End If
        Catch ex As Exception
            ' Any failure, including an empty Macchina table or a database error, ends here.
            ' Header rows filled before the failure stay in the dataset.
            bret = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bret
    End Function

    ''' <summary>
    ''' Both accessors forward by name to the helper's ReportParameter; this class holds no
    ''' parameter storage of its own.
    ''' </summary>
    Public Property Parameter(ByVal sName As String) As Object Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.Parameter
        Get
            Return Helper.ReportParameter(sName)
        End Get
        Set(ByVal value As Object)
            Helper.ReportParameter(sName) = value
        End Set
    End Property

    Public ReadOnly Property SupportedFunctions As Framework.UI.Reports.Enums.enReportExtendedFunctionType Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.SupportedFunctions
        Get
            ' Lists QueryGenerator together with AutoTranslate and Parameters, matching the fact
            ' that ExecuteQuery here actually loads data.
            Return enReportExtendedFunctionType.AutoTranslate Or enReportExtendedFunctionType.QueryGenerator Or enReportExtendedFunctionType.Parameters
        End Get
    End Property

    ''' <summary>
    ''' Ignores sMethodName and answers False for every name.
    ''' </summary>
    Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.EvokeCustomMethod
        Return False
    End Function

    ''' <summary>
    ''' The empty setter keeps the name fixed at docLM001.rpt.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "docLM001.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    ''' <summary>
    ''' Always True; assignments are ignored.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' This must equal the namespace plus ResourceName, "Jallavik.Macchine.Reports.docLM001.rpt".
    ''' Change both properties together.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "Jallavik.Macchine.Reports.docLM001.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    ''' <summary>
    ''' Twenty accessors, at indices 0 to 19, mirror the section order of docLM001.rpt, and a
    ''' section added or moved in the designer shifts every later index. From 5 to 16 the sections
    ''' come in runs of three, titolo, campo and sep, so keeping that pattern in the .rpt keeps
    ''' these names and positions in step.
    ''' </summary>
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property ReportH() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageH1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property detailMacchina() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property
    ''' <summary>
    ''' Each titolo/campo pair is followed by a sep section, so the next titolo starts three indices
    ''' later, at 8, 11 and 14.
    ''' </summary>
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property titoloLimitiUso() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property campoLimitiUso() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property sep02() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property titoloLimitiSpazio() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property campoLimitiSpazio() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(9)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property sep03() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(10)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property titoloLimitiTempo() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(11)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property campoLimitiTempo() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(12)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property sep04() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(13)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property titoloAltriLimiti() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(14)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property campoAltriLimiti() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(15)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property sep05() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(16)
        End Get
    End Property
    ''' <summary>
    ''' ReportF at index 17 is followed by Section5 and PageFooterSection1. The names do not show
    ''' which section comes last; only the index does.
    ''' </summary>
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportF() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(17)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(18)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 19 is the highest used, so the definition must hold at least twenty sections.
            Return Me.ReportDefinition.Sections(19)
        End Get
    End Property
End Class
