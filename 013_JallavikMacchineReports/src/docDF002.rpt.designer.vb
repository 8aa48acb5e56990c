Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Interfaces

<Jallavik.Framework.UI.Reports.Attributes.FMWReport("docDF002", "DOCFTDF002", "Declaration of Incorporation (language of the document)", _
                                                     "Declaration of Incorporation (Annex II.b Dir. 2006/42/EC) in the specified document language (English, Italian, German, French, Spanish). The other languages may require a third-party automatic translation service.", _
                                                     "docDF002_IT_01", , "Declaration of Incorporation", "en")> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReport("docDF002", "DOCFTDF002", "Dichiarazione di Incorporazione (lingua del documento)", _
                                                     "Dichiarazione di Incorporazione (All. II.b Dir. 2006/42/CE) nella lingua specificata del documento (italiano, inglese, tedesco, francese, spagnolo). Per le altre lingue può essere richiesto l'utilizzo di un servizio di traduzione automatica di terze parti.", _
                                                     "docDF002_IT_01", , "Dichiarazione di Incorporazione", "it")> _
<System.ComponentModel.ToolboxItem(False)> _
Public Class docDF002
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    Implements IReportWithExtendedFunctions

#Region "Custom Code"

    Private cHelper As clReportClassHelper = Nothing
    ReadOnly Property Helper() As clReportClassHelper
        Get
            If cHelper Is Nothing Then cHelper = New clReportClassHelper(Me)
            Return cHelper
        End Get
    End Property

    Public Function AutoTranslate() As Boolean Implements IReportWithExtendedFunctions.AutoTranslate
        Return Me.Helper.TranslateReport
    End Function
    Public Function ExecuteQuery() As Boolean Implements IReportWithExtendedFunctions.ExecuteQuery
        Return False
    End Function

    Property Parameter(ByVal sName As String) As Object Implements IReportWithExtendedFunctions.Parameter
        Get
            Parameter = Me.Helper.ReportParameter(sName)
        End Get
        Set(ByVal value As Object)
            Me.Helper.ReportParameter(sName) = value
        End Set
    End Property

    ReadOnly Property SupportedFunctions() As Jallavik.Framework.UI.Reports.Enums.enReportExtendedFunctionType Implements IReportWithExtendedFunctions.SupportedFunctions
        Get
            Return Jallavik.Framework.UI.Reports.Enums.enReportExtendedFunctionType.Parameters + Jallavik.Framework.UI.Reports.Enums.enReportExtendedFunctionType.AutoTranslate
        End Get
    End Property

    Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements IReportWithExtendedFunctions.EvokeCustomMethod
        Return False
    End Function
#End Region

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "docDF002.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "Jallavik.Macchine.Reports.docDF002.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageHeaderSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageHeaderSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection6() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(9)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection7() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(10)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection8() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(11)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(12)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageFooterSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(13)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(14)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageFooterSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(15)
        End Get
    End Property

End Class
