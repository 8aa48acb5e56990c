' Cancelable event data naming a report class, with optional report metadata read from a DataRow.
' Only ReportClassName can be changed after construction. A handler can also set the inherited
' Cancel flag to stop the report.
Imports System.ComponentModel

Namespace WinManager

    Public Class PrepareDataForReportEventArgs
        Inherits CancelEventArgs

        Private sReportClassName As String

        Property ReportClassName() As String
            Get
                Return sReportClassName
            End Get
            Set(ByVal Value As String)
                sReportClassName = Value
            End Set
        End Property


        Private sReportObject As String

        Public ReadOnly Property ReportObject() As String
            Get
                Return sReportObject
            End Get
        End Property

        Private boReportOverride As Boolean

        Public ReadOnly Property ReportOverride() As Boolean
            Get
                Return boReportOverride
            End Get
        End Property

        Private sReportTitle As String

        Public ReadOnly Property ReportTitle() As String
            Get
                Return sReportTitle
            End Get
        End Property

        Private sReportDescription As String

        Public ReadOnly Property ReportDescription() As String
            Get
                Return sReportDescription
            End Get
        End Property

        Private sReportLocalisation As String

        Public ReadOnly Property ReportLocalisation() As String
            Get
                Return sReportLocalisation
            End Get
        End Property

        Private sRecordSelectionFormula As String

        Public ReadOnly Property RecordSelectionFormula() As String
            Get
                Return sRecordSelectionFormula
            End Get
        End Property

        ''' <summary>
        ''' With this constructor the metadata fields stay Nothing rather than empty, unlike with
        ''' the DataRow constructor.
        ''' </summary>
        Public Sub New(ByVal sReport As String)
            sReportClassName = sReport
        End Sub

        Public Sub New(ByVal rowReport As DataRow)
            ' The NomeClasse and Stato-style columns must exist in the row or the indexer throws.
            ' A null NomeClasse yields an empty class name through DBNull.ToString.
            Me.New(rowReport("NomeClasse").ToString)
            ' Each null text column is mapped to String.Empty, so the properties never return
            ' Nothing when built from a row.
            sReportObject = If(rowReport.IsNull("Oggetto"), String.Empty, rowReport("Oggetto").ToString)
            ' AndAlso short-circuits so CBool never receives DBNull. A null Override reads as
            ' False.
            boReportOverride = Not rowReport.IsNull("Override") AndAlso CBool(rowReport("Override"))
            sReportTitle = If(rowReport.IsNull("Titolo"), String.Empty, rowReport("Titolo").ToString)
            sReportDescription = If(rowReport.IsNull("Descrizione"), String.Empty, rowReport("Descrizione").ToString)
            sReportLocalisation = If(rowReport.IsNull("Localizzazione"), String.Empty, rowReport("Localizzazione").ToString)
            sRecordSelectionFormula = If(rowReport.IsNull("RecordSelectionFormula"), String.Empty, rowReport("RecordSelectionFormula").ToString)
        End Sub

    End Class

End Namespace
