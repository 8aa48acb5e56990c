' Cancelable arguments describing a report to prepare, built from a report definition DataRow.
' They hold the class name, object, override flag, title, description, localisation and record
' selection formula. The protected constructor fills every text with String.Empty and the flag
' with False. The DataRow constructor then overwrites these values from named columns, turning
' database nulls into the same defaults.
Namespace WinManager.Events
Public Class PrepareDataForReportEventArgs
    Inherits System.ComponentModel.CancelEventArgs

#Region " DECLARATIONS "

    Private sReportClassName As String
    Private sReportObject As String
    Private boReportOverride As Boolean
    Private sReportTitle As String
    Private sReportDescription As String
    Private sReportLocalisation As String
    Private sRecordSelectionFormula As String

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' This is the only property with a public setter, so a handler can change the report class
    ''' name; the rest are fixed once built.
    ''' </summary>
    Public Overridable Property ReportClassName() As String
        Get
            Return Me.sReportClassName
        End Get
        Set(value As String)
            Me.sReportClassName = value
        End Set
    End Property

    Public Overridable Property ReportObject() As String
        Get
            Return Me.sReportObject
        End Get
        Protected Set(value As String)
            Me.sReportObject = value
        End Set
    End Property

    Public Overridable Property ReportOverride() As Boolean
        Get
            Return Me.boReportOverride
        End Get
        Protected Set(value As Boolean)
            Me.boReportOverride = value
        End Set
    End Property

    Public Overridable Property ReportTitle() As String
        Get
            Return Me.sReportTitle
        End Get
        Protected Set(value As String)
            Me.sReportTitle = value
        End Set
    End Property

    Public Overridable Property ReportDescription() As String
        Get
            Return Me.sReportDescription
        End Get
        Protected Set(value As String)
            Me.sReportDescription = value
        End Set
    End Property

    Public Overridable Property ReportLocalisation() As String
        Get
            Return Me.sReportLocalisation
        End Get
        Protected Set(value As String)
            Me.sReportLocalisation = value
        End Set
    End Property

    Public Overridable Property RecordSelectionFormula() As String
        Get
            Return Me.sRecordSelectionFormula
        End Get
        Protected Set(value As String)
            Me.sRecordSelectionFormula = value
        End Set
    End Property

#End Region

#Region " INIT "

    Protected Sub New()
        Me.sReportClassName = String.Empty
        Me.sReportObject = String.Empty
        Me.boReportOverride = False
        Me.sReportTitle = String.Empty
        Me.sReportDescription = String.Empty
        Me.sReportLocalisation = String.Empty
        Me.sRecordSelectionFormula = String.Empty
    End Sub

    ''' <summary>
    ''' rowReport must not be Nothing, and every column read here by name must exist in its table.
    ''' </summary>
    Public Sub New(ByVal rowReport As DataRow)
        Me.New()

        ' NomeClasse has no null check, but DBNull.ToString yields an empty string, so a null
        ' class name still ends up empty; a missing column throws.
        Me.sReportClassName = rowReport("NomeClasse").ToString()
        Me.sReportObject = If(rowReport.IsNull("Oggetto"), String.Empty, rowReport("Oggetto").ToString())
        ' A null Override gives False without calling CBool; a non-null value must convert to
        ' Boolean, for example 1 gives True and 0 gives False.
        Me.boReportOverride = Not rowReport.IsNull("Override") AndAlso CBool(rowReport("Override"))
        Me.sReportTitle = If(rowReport.IsNull("Titolo"), String.Empty, rowReport("Titolo").ToString())
        Me.sReportDescription = If(rowReport.IsNull("Descrizione"), String.Empty, rowReport("Descrizione").ToString())
        Me.sReportLocalisation = If(rowReport.IsNull("Localizzazione"), String.Empty, rowReport("Localizzazione").ToString())
        Me.sRecordSelectionFormula = If(rowReport.IsNull("RecordSelectionFormula"), String.Empty, rowReport("RecordSelectionFormula").ToString())
    End Sub

#End Region

End Class
End Namespace
