Option Explicit On
Option Infer Off
Option Strict On

Imports System.Data

Namespace Reports.Events
    ''' <summary>
    ''' Rappresenta lEvento personalizzato richiesto per preparare l'insieme di dati
    ''' </summary>
    Public Class PrepareDataForReportCancelEventArgs
        Inherits System.ComponentModel.CancelEventArgs

#Region "Private Fields"

        ''' <summary>
        ''' Valore di <see cref="ReportClassName">ReportClassName</see>
        ''' </summary>
        Private sReportClassName As String

        ''' <summary>
        ''' Valore di <see cref="ReportObject">ReportObject</see>
        ''' </summary>
        Private sReportObject As String

        ''' <summary>
        ''' Valore di <see cref="ReportOverride">ReportOverride</see>
        ''' </summary>
        Private boReportOverride As Boolean

        ''' <summary>
        ''' Valore di <see cref="ReportTitle">ReportTitle</see>
        ''' </summary>
        Private sReportTitle As String

        ''' <summary>
        ''' Valore di <see cref="ReportDescription">ReportDescription</see>
        ''' </summary>
        Private sReportDescription As String

        ''' <summary>
        ''' Valore di <see cref="ReportLocalisation">ReportLocalisation</see>
        ''' </summary>
        Private sReportLocalisation As String

        ''' <summary>
        ''' Valore di <see cref="RecordSelectionFormula">RecordSelectionFormula</see>
        ''' </summary>
        Private sRecordSelectionFormula As String

        ''' <summary>
        ''' Valore di <see cref="ReportDefaultFileName">ReportDefaultFileName</see>
        ''' </summary>
        Private sReportDefaultFileName As String

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Nome della classe di estrazione dati
        ''' </summary>
        Public Overridable Property ReportClassName() As String
            Get
                Return sReportClassName
            End Get
            Set(ByVal value As String)
                sReportClassName = value
            End Set
        End Property

        ''' <summary>
        ''' Nome dell'oggetto su cui si andrà ad estrarre
        ''' </summary>
        ''' <remarks>
        ''' E' possibili usare <c>[KRPT]</c> per indicare il <c>Report Manager</c>
        ''' </remarks>
        Public Overridable Property ReportObject() As String
            Get
                Return sReportObject
            End Get
            Protected Set(ByVal value As String)
                sReportObject = value
            End Set
        End Property

        ''' <summary>
        ''' <c>True</c> se il report è interessato da un'espansione
        ''' </summary>
        Public Overridable Property ReportOverride() As Boolean
            Get
                Return boReportOverride
            End Get
            Protected Set(ByVal value As Boolean)
                boReportOverride = value
            End Set
        End Property

        ''' <summary>
        ''' Titolo del report in oggetto
        ''' </summary>
        Public Overridable Property ReportTitle() As String
            Get
                Return sReportTitle
            End Get
            Protected Set(ByVal value As String)
                sReportTitle = value
            End Set
        End Property

        ''' <summary>
        ''' Descrizione del report in oggetto
        ''' </summary>
        Public Overridable Property ReportDescription() As String
            Get
                Return sReportDescription
            End Get
            Protected Set(ByVal value As String)
                sReportDescription = value
            End Set
        End Property

        ''' <summary>
        ''' Localizzazione (gerarchica) del report nel report manager
        ''' </summary>
        Public Overridable Property ReportLocalisation() As String
            Get
                Return sReportLocalisation
            End Get
            Protected Set(ByVal value As String)
                sReportLocalisation = value
            End Set
        End Property

        ''' <summary>
        ''' Fbn che seleziona i dati da estrarre
        ''' </summary>
        Public Overridable Property RecordSelectionFormula() As String
            Get
                Return sRecordSelectionFormula
            End Get
            Protected Set(ByVal value As String)
                sRecordSelectionFormula = value
            End Set
        End Property

        ''' <summary>
        ''' Nome del file delle personalizzazioni
        ''' </summary>
        Public Overridable Property ReportDefaultFileName() As String
            Get
                Return sReportDefaultFileName
            End Get
            Set(ByVal value As String)
                sReportDefaultFileName = value
            End Set
        End Property

#End Region


#Region "Internal Constructors"

        ''' <summary>
        ''' Costruttore di default
        ''' </summary>
        ''' <remarks>
        ''' Non può essere accessibile al'utente
        ''' Uso solo interno per instanziaer ed usare poi.
        ''' </remarks>
        Protected Sub New()
            '
            ' creazione libera con TUTTI i parametri torna Nothing
            '
            sReportClassName = String.Empty
            ' ReportDefaultFileName is not assigned here. After this constructor, or the
            ' class-name one, it reads Nothing while every other string reads empty.
            sReportObject = String.Empty
            boReportOverride = False
            sReportTitle = String.Empty
            sReportDescription = String.Empty
            sReportLocalisation = String.Empty
            sRecordSelectionFormula = String.Empty
        End Sub


        ''' <summary>
        ''' Costruttore di utilizzo base in creazione
        ''' </summary>
        ''' <param name="sReportClassNameNEW">Nome della classe di estrazione dati da preparare</param>
        ''' <remarks>
        ''' Questo costruttore può essere solo <c>Friend (Interno)</c>
        ''' <b>Non può essere accessibile all'utente</b>
        ''' </remarks>
        Public Sub New(ByVal sReportClassNameNEW As String)
            ' Only the class name is set. Object, title, description, localisation and formula
            ' stay empty, and ReportOverride stays False.
            Me.New()
            '
            ' creazione base
            '
            sReportClassName = sReportClassNameNEW
        End Sub


        ''' <summary>
        ''' Costruttore che accetta i dati preparati per il report
        ''' </summary>
        ''' <param name="rowReportTargetNEW">Dizionario Report Manager, Report da preparare</param>
        ''' <remarks>
        ''' Questo costruttore può essere solo <c>Friend (Interno)</c>
        ''' Il parametro {rowReportTargetNEW} è dichiarato <c>ByVal</c> perchè la riga è di riferimento
        ''' e quindi sarà modificata con conseguenze immediate
        ''' Inizializza una nuova istanza della classe <see cref="PrepareDataForReportCancelEventArgs">PrepareDataForReportCancelEventArgs</see>
        ''' basandosi su un dizionario automatico
        ''' <b>Non può essere accessibile all'utente</b>
        ''' </remarks>
        Public Sub New(ByVal rowReportTargetNEW As DataRow)
            ' Defaults are applied first, then each column of the row. A Nothing row throws
            ' NullReferenceException and a missing column throws ArgumentException. The row must
            ' therefore come from a table that has all eight columns read below.
            Me.New()
            '
            ' creazione base
            '
            sReportClassName = rowReportTargetNEW("NomeClasse").ToString()
            ' Optional columns map DBNull to an empty string, so no property holds DBNull text.
            ' NomeClasse above has no such check, but DBNull.ToString also yields an empty string.
            sReportObject = If(rowReportTargetNEW.IsNull("Oggetto"), String.Empty, rowReportTargetNEW("Oggetto").ToString())
            ' AndAlso keeps CBool from running on DBNull, which would throw InvalidCastException,
            ' so a DBNull Override reads as False. A non-null value that cannot convert to Boolean
            ' still throws.
            boReportOverride = Not rowReportTargetNEW.IsNull("Override") AndAlso CBool(rowReportTargetNEW("Override"))
            sReportTitle = If(rowReportTargetNEW.IsNull("Titolo"), String.Empty, rowReportTargetNEW("Titolo").ToString())
            sReportDescription = If(rowReportTargetNEW.IsNull("Descrizione"), String.Empty, rowReportTargetNEW("Descrizione").ToString())
            ' This is the only constructor that sets ReportDefaultFileName.
            sReportDefaultFileName = If(rowReportTargetNEW.IsNull("DefaultFileName"), String.Empty, rowReportTargetNEW("DefaultFileName").ToString())
            sRecordSelectionFormula = If(rowReportTargetNEW.IsNull("RecordSelectionFormula"), String.Empty, rowReportTargetNEW("RecordSelectionFormula").ToString())
            sReportLocalisation = If(rowReportTargetNEW.IsNull("Localizzazione"), String.Empty, rowReportTargetNEW("Localizzazione").ToString())
        End Sub


#End Region

    End Class
End Namespace
