' Declares a Crystal Reports report class bound to docNorme.rpt, registered for the HomeNorme
' context with an English and an Italian title. Unlike a report that loads nothing, this one fills
' its own data. ExecuteQuery takes the helper's DataSetSource and, when that is a cemfuDataSet,
' selects the first machine's FascicoloTecnico rows whose Tipo starts with FT. For each such
' document not yet present, it appends that document's ReportHeaderViewer rows into the same data
' set. The data set must therefore already be attached to the helper, with Macchina and
' FascicoloTecnico filled, before ExecuteQuery is called.
Imports System
Imports CrystalDecisions.[Shared]
Imports CrystalDecisions.CrystalReports.Engine

Imports System.ComponentModel
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Attributes
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.App

''' <summary>
''' Class that implements the standard <b>Norms and Rules</b> report for the Machinery.<br />
''' </summary>
<FMWReportAttribute(29, "docNorme", "HomeNorme", "Applicable rules", "Reference rules for the machinery", "docNorme_IT_01", "", "Reference rules", "en", 1)> _
<FMWReportAttribute(29, "docNorme", "HomeNorme", "Norme applicate", "Elenco norme di riferimento per la macchina", "docNorme_IT_01", "", "Norme di riferimento", "it", 1)> _
<System.ComponentModel.ToolboxItem(False)> _
Public Class docNorme
    Inherits ReportClass
    Implements IReportWithExtendedFunctions

    ''' <summary>
    ''' Stays Nothing until Helper is first read; all translation, parameter and data-source access
    ''' shares this single instance.
    ''' </summary>
    Private cHelper As clReportClassHelper = Nothing
    Public ReadOnly Property Helper() As clReportClassHelper
        Get
            If cHelper Is Nothing Then cHelper = New clReportClassHelper(Me)
            Return cHelper
        End Get
    End Property
    Public Function AutoTranslate() As Boolean Implements IReportWithExtendedFunctions.AutoTranslate
        Return Me.Helper.TranslateReport()
    End Function

    ''' <summary>
    ''' Funzione virtuale da chiamarsi subito dopo che il report è stato costruito per eseguire
    ''' la query sul database (se necessario)
    ''' </summary>
    ''' <returns>vero se tutto e' andato bene, falso altrimenti</returns>
    Public Function ExecuteQuery() As Boolean Implements IReportWithExtendedFunctions.ExecuteQuery

        ' Starts False, so any path that does not finish the cemfuDataSet branch reports failure.
        Dim blnRes As Boolean = False

        ' Any exception is caught below, logged and turned into False. This includes reading
        ' Rows(0) of an empty Macchina table and a failing adapter fill.
        Try

            ' If the source is Nothing or of another data set type, the whole block is skipped and
            ' the result stays False without raising an error.
            Dim oDS As Data.DataSet = Me.Helper.DataSetSource
            If oDS IsNot Nothing AndAlso TypeOf (oDS) Is Jallavik.Macchine.Datasets.cemfuDataSet Then

                Dim oMacDS As Jallavik.Macchine.Datasets.cemfuDataSet = CType(oDS, Jallavik.Macchine.Datasets.cemfuDataSet)

                ' Only the first Macchina row is used. Example: if its GUID is G, the filter reads
                ' GUIDP_Macchina = 'G' and Tipo LIKE 'FT%', so rows with Tipo FT1 or FT3 match and
                ' a row with Tipo XY does not.
                Dim sFilter As String = String.Format(" GUIDP_Macchina = '{0}' and Tipo LIKE 'FT%' ", oMacDS.Macchina.Rows(0)("GUID"))
                ' The cast to the typed row array gives typed access to each row's GUID in the
                ' loop below.
                Dim vRows As Jallavik.Macchine.Datasets.cemfuDataSet.FascicoloTecnicoRow() = CType(oMacDS.FascicoloTecnico.Select(sFilter), Jallavik.Macchine.Datasets.cemfuDataSet.FascicoloTecnicoRow())

                ' A machine with no matching rows still counts as success, because blnRes is set
                ' True after this block.
                If vRows IsNot Nothing AndAlso vRows.Length > 0 Then

                    For Each oFTRow In vRows

                        Dim oGUID As Guid = oFTRow.GUID

                        ' Documents whose headers are already in ReportHeaderViewer are skipped,
                        ' so calling ExecuteQuery again does not query them a second time.
                        If oMacDS.ReportHeaderViewer.FindByDocGUID(oGUID) Is Nothing Then

                            ' A new adapter is created for each missing document and disposed by
                            ' Using right after its fill.
                            Using oAdapter As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.ReportHeaderViewerTableAdapter
                                ' With clearing turned off, each fill appends to
                                ' ReportHeaderViewer. Under the default, each document's fill
                                ' would empty the table first, leaving only the last document's
                                ' headers.
                                oAdapter.ClearBeforeFill = False
                                ' Loads the header rows for a single document GUID into the
                                ' ReportHeaderViewer table of the same data set.
                                oAdapter.FillByDocGUID(oMacDS.ReportHeaderViewer, oGUID)
                            End Using

                        End If

                    Next oFTRow

                End If
                ' Reached only when the source was a cemfuDataSet and nothing threw, whether or
                ' not any rows matched.
                blnRes = True

            End If

        Catch ex As Exception
            blnRes = False
            ' The exception goes to the application's global logger and is not rethrown, so the
            ' caller sees only the False result.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return blnRes

    End Function


    ''' <summary>
    ''' Metodo da usarsi per avere accesso ai parametri del report
    ''' </summary>
    Public Property Parameter(ByVal sName As String) As Object Implements Jallavik.Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.Parameter
        Get
            ' The name is passed to the helper unchecked; handling of unknown names is left to
            ' ReportParameter.
            Return Me.Helper.ReportParameter(sName)
        End Get
        Set(ByVal value As Object)
            ' Writes use the same helper and the same name key that the getter reads.
            Me.Helper.ReportParameter(sName) = value
        End Set
    End Property

    ''' <summary>
    ''' Funzioni supportate dal report
    ''' </summary>
    ReadOnly Property SupportedFunctions() As Jallavik.Framework.UI.Reports.Enums.enReportExtendedFunctionType Implements Jallavik.Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.SupportedFunctions
        Get
            ' QueryGenerator is included here alongside translation and parameters, matching an
            ' ExecuteQuery that actually loads data.
            Return enReportExtendedFunctionType.AutoTranslate Or enReportExtendedFunctionType.QueryGenerator Or enReportExtendedFunctionType.Parameters
        End Get
    End Property

    ''' <summary>
    ''' Nome dei metodi personalizzati
    ''' </summary>
    Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements Jallavik.Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.EvokeCustomMethod
        'Lo uso cosi' solo se avessi delle funzioni nel report...
        Return False
    End Function

    Public Sub New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            ' The setter discards assigned values, so this property always returns docNorme.rpt.
            Return "docNorme.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property


    Public Overrides Property NewGenerator() As Boolean
        Get
            ' Fixed at True; the empty setter makes assignments ineffective.
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            ' Namespace-qualified form of ResourceName; both must refer to the same model file.
            Return "Jallavik.Macchine.Reports.docNorme.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property


    ''' <summary>
    ''' Section accessors index ReportDefinition.Sections by position, so reordering sections in
    ''' docNorme.rpt changes what each accessor returns.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageHeaderSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageHeaderSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    ''' <summary>
    ''' sep01 at index 5 and sep02 at index 7 bracket DetailSection1 at index 6.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property sep01() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property sep02() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 9 is the highest one used, so the model must contain at least 10 sections.
            Return Me.ReportDefinition.Sections(9)
        End Get
    End Property

End Class
