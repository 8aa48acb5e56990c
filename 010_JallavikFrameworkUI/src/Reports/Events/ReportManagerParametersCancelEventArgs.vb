Option Explicit On
Option Infer Off
Option Strict On

Imports System.Data
Imports System.Windows.Forms
Imports Jallavik.Framework.Core.Log

Namespace Reports.Events
    ''' <summary>
    ''' Rappresenta l'evento da attivare prima di personalizzare le impostazioni di estrazione dati table driven
    ''' </summary>
    Public Class ReportManagerParametersCancelEventArgs
        Inherits System.ComponentModel.CancelEventArgs

#Region "Private Fields"

        ''' <summary>
        ''' Valore di <see cref="ReportTarget">ReportTarget</see>
        ''' </summary>
        Private rowReportTarget As DataRow

        ''' <summary>
        ''' Valore di <see cref="ReportClassName">ReportClassName</see>
        ''' </summary>
        Private sReportClassName As String


        ''' <summary>
        ''' Valore di <see cref="ReportTitle">ReportTitle</see>
        ''' </summary>
        Private sReportTitle As String

        ''' <summary>
        ''' Valore di <see cref="DataSetSource">DataSetSource</see>
        ''' </summary>
        Private dsDataSetSource As DataSet

        ''' <summary>
        ''' Valore di <see cref="ButtonToPress">ButtonToPress</see>
        ''' </summary>
        Private iButtonToPress As enMsgBoxResult

        ''' <summary>
        ''' Valore di <see cref="RecordSelectionFormulaUser">RecordSelectionFormulaUser</see>
        ''' </summary>
        Private sRecordSelectionFormulaUser As String

        ''' <summary>
        ''' Valore di <see cref="FormParent">FormParent</see>
        ''' </summary>
        Private frmFormParent As Form


        ''' <summary>
        ''' Valore di <see cref="ExportFileName">ExportFileName</see>
        ''' </summary>
        Private sExportFileName As String

        ''' <summary>
        ''' Valore di <see cref="ExportFileFormat">ExportFileFormat</see>
        ''' </summary>
        Private iExportFileFormat As Enums.ExportFormatType

        ''' <summary>
        ''' Valore di <see cref="ExportDefaultFileName">ExportDefaultFileName</see>
        ''' </summary>
        Private sExportDefaultFileName As String

        ''' <summary>
        ''' Valore di <see cref="PrintNumberOfCopies">PrintNumberOfCopies</see>
        ''' </summary>
        Private iPrintNumberOfCopies As Integer

        ''' <summary>
        ''' Valore di <see cref="PrintIsCollated">PrintIsCollated</see>
        ''' </summary>
        Private boPrintIsCollated As Boolean
        ''' <summary>
        ''' Valore di <see cref="PrintNumberOfStartPage">PrintNumberOfStartPage</see>
        ''' </summary>
        Private iPrintNumberOfStartPage As Integer

        ''' <summary>
        ''' Valore di <see cref="PrintNumberOfEndPage">PrintNumberOfEndPage</see>
        ''' </summary>
        Private iPrintNumberOfEndPage As Integer
        ''' <summary>
        ''' Valore di <see cref="PrintSettings">PrintSettings</see>
        ''' </summary>
        Private cPrintSettings As Drawing.Printing.PrinterSettings

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Report in oggetto con tutte le informazioni usate per preparare il set di dati
        ''' </summary>
        Public Overridable Property ReportTarget() As DataRow
            Get
                Return rowReportTarget
            End Get
            Friend Set(ByVal value As DataRow)
                ' The setter is Friend, so outside this assembly the row can only be supplied
                ' through the constructors. Replacing the row clears the class-name and
                ' default-file-name overrides, so both getters fall back to the new row. An
                ' explicit title set earlier is kept and still takes precedence.
                rowReportTarget = value
                sReportClassName = String.Empty
                sExportDefaultFileName = String.Empty
            End Set
        End Property

        ''' <summary>
        ''' Nome univocamente identificativo della classe di estrazione dati
        ''' </summary>
        ''' <remarks>
        ''' Questa proprietà è proxy di <see cref="ReportTarget">ReportTarget.NomeClasse</see>
        ''' Solo se non non contiene caratteri validi (ad esempio è nulla o vuota)
        ''' allora viene restituito il valore di <see cref="ReportTarget">ReportTarget.NomeClasse</see>
        ''' </remarks>
        Public Overridable Property ReportClassName() As String
            Get
                ' Order of precedence is the explicit name, then the row's NomeClasse column, then
                ' an empty string. Example: with no explicit name and NomeClasse = "Orders", the
                ' result is "Orders". A DBNull column gives an empty string through ToString. A
                ' row without that column throws ArgumentException.
                Return If(Not String.IsNullOrEmpty(sReportClassName), sReportClassName, If(ReportTarget IsNot Nothing, ReportTarget("NomeClasse").ToString(), String.Empty))
            End Get
            Set(ByVal value As String)
                ' A new class name clears the explicit title and default file name. The title then
                ' derives again and, when the row has no Titolo, follows this new name.
                sReportClassName = value
                sReportTitle = String.Empty
                sExportDefaultFileName = String.Empty
            End Set
        End Property


        ''' <summary>
        ''' Titolo del report da visualizzare all'utente
        ''' </summary>
        ''' <remarks>
        ''' Questa proprietà è proxy di <see cref="ReportTarget">ReportTarget.Titolo</see>.
        ''' Solo se non non contiene caratteri validi (ad esempio è nulla o vuota)
        ''' allora viene restituito il valore di <see cref="ReportClassName">ReportClassName</see>
        ''' </remarks>
        Public Overridable Property ReportTitle() As String
            Get
                ' Order of precedence is the explicit title, then the row's Titolo when it is not
                ' DBNull, then ReportClassName, which may itself be empty. Example: with no
                ' explicit title, Titolo DBNull and an explicit class name "Orders", the result is
                ' "Orders".
                Return If(Not String.IsNullOrEmpty(sReportTitle), sReportTitle, If(ReportTarget IsNot Nothing, If(ReportTarget.IsNull("Titolo"), ReportClassName, ReportTarget("Titolo").ToString()), ReportClassName))
            End Get
            Protected Set(ByVal value As String)
                ' Only derived classes can set an explicit title; handlers otherwise see the
                ' derived value.
                sReportTitle = value
            End Set
        End Property

        ''' <summary>
        ''' Insieme di dati recuperati dal database e pronti per la stampa o edit finale
        ''' </summary>
        Public Overridable Property DataSetSource() As DataSet
            Get
                Return dsDataSetSource
            End Get
            Set(ByVal value As DataSet)
                dsDataSetSource = value
            End Set
        End Property


        ''' <summary>
        ''' Bottone cliccato dall'operatore
        ''' </summary>
        Public Overridable Property ButtonToPress() As enMsgBoxResult
            Get
                Return iButtonToPress
            End Get
            Set(ByVal value As enMsgBoxResult)
                iButtonToPress = value
            End Set
        End Property

        ''' <summary>
        ''' Formula personalizzata inserita dall'utente per filtrare ulteriormente i dati oltre la normale formula automatica
        ''' </summary>
        Public Overridable Property RecordSelectionFormulaUser() As String
            Get
                Return sRecordSelectionFormulaUser
            End Get
            Set(ByVal value As String)
                sRecordSelectionFormulaUser = value
            End Set
        End Property

        ''' <summary>
        ''' Form del report da cui si è partiti col processo di Report Service
        ''' </summary>
        Public Overridable Property FormParent() As Form
            Get
                Return frmFormParent
            End Get
            Set(ByVal value As Form)
                frmFormParent = value
            End Set
        End Property


        ''' <summary>
        ''' Nome del file (di sistema, con path e estensione) in cui esportare i dati
        ''' </summary>
        ''' <remarks>
        ''' Il formato scelto potrebbe essere in contrasto con l'estensione del file:
        ''' dovrà visualizzare all'utente un messaggio
        ''' </remarks>
        Public Overridable Property ExportFileName() As String
            Get
                Return sExportFileName
            End Get
            Set(ByVal value As String)
                sExportFileName = value
            End Set
        End Property

        ''' <summary>
        ''' Formato scelto per l'esportazione con fucina assoluta su <b>Excel, Xml</b>.
        ''' </summary>
        Public Overridable Property ExportFileFormat() As Enums.ExportFormatType
            Get
                Return iExportFileFormat
            End Get
            Set(ByVal value As Enums.ExportFormatType)
                iExportFileFormat = value
            End Set
        End Property

        ''' <summary>
        ''' Nome del file (senza path nè estensione) di esportazione da proporre all'utente
        ''' </summary>
        ''' <remarks>
        ''' <para>
        ''' Questa proprietà è proxy di <see cref="ReportTarget">ReportTarget.DefaultFileName</see>.
        ''' Solo se non non contiene caratteri validi (ad esempio è nulla o vuota)
        ''' allora dovrà essere proposto uno standard Jallavik
        ''' </para>
        ''' <para>
        ''' Ovviamente lo standard per la nomenclatura è <c>AAAAMMGG_hhmmss</c> dove<br />
        ''' <c>AAAA</c> anno - <c>MM</c> mese - <c>GG</c> giorno<br />
        ''' <c>hh</c> ora - <c>mm</c> minuti - <c>ss</c> secondi
        ''' </para>
        ''' </remarks>
        Public Overridable Property ExportDefaultFileName() As String
            Get
                ' Order of precedence is the explicit name, then the row's DefaultFileName when it
                ' is not DBNull, otherwise an empty string. Nothing here builds a timestamped
                ' name, so an empty result is left to the caller.
                Return If(Not String.IsNullOrEmpty(sExportDefaultFileName), sExportDefaultFileName, If(ReportTarget IsNot Nothing, If(ReportTarget.IsNull("DefaultFileName"), String.Empty, ReportTarget("DefaultFileName").ToString()), String.Empty))
            End Get
            Set(ByVal value As String)
                sExportDefaultFileName = value
            End Set
        End Property


        ''' <summary>
        ''' Numero di copie da stampare per il report da sistemare nell'anteprima
        ''' </summary>
        Public Overridable Property PrintNumberOfCopies() As Integer
            Get
                Return iPrintNumberOfCopies
            End Get
            Set(ByVal value As Integer)
                iPrintNumberOfCopies = value
            End Set
        End Property

        ''' <summary>
        ''' <c>True</c> per cambiare le proprietà di ordine copie nella stampa<br />
        ''' a fine quando deve generare la stampa del report
        ''' </summary>
        Public Overridable Property PrintIsCollated() As Boolean
            Get
                Return boPrintIsCollated
            End Get
            Set(ByVal value As Boolean)
                boPrintIsCollated = value
            End Set
        End Property
        ''' <summary>
        ''' Pagina di inizo dal quale stampare il report. 
        ''' </summary>
        Public Overridable Property PrintNumberOfStartPage() As Integer
            Get
                Return iPrintNumberOfStartPage
            End Get
            Set(ByVal value As Integer)
                iPrintNumberOfStartPage = value
            End Set
        End Property
        ''' <summary>
        ''' Pagina finale dove fermarsi a stampare il report.
        ''' </summary>
        Public Overridable Property PrintNumberOfEndPage() As Integer
            Get
                Return iPrintNumberOfEndPage
            End Get
            Set(ByVal value As Integer)
                iPrintNumberOfEndPage = value
            End Set
        End Property


        ''' <summary>
        ''' Rappresenta le impostazioni di stampa definite
        ''' </summary>
        Public Overridable Property PrintSettings() As Drawing.Printing.PrinterSettings
            Get
                Return cPrintSettings
            End Get
            Set(ByVal value As Drawing.Printing.PrinterSettings)
                cPrintSettings = value
            End Set
        End Property


#End Region

#Region "Constructors"
        ''' <summary>
        ''' Costruttore di default con tutti i parametri inizializzati a <c>Nothing/Nullo</c>
        ''' </summary>
        ''' <remarks>
        ''' <b>Non può essere accessibile all'utente</b>
        ''' </remarks>
        Protected Friend Sub New()
            MyBase.New()
            '
            ' creazione libera con TUTTI i parametri torna Nothing
            '
            rowReportTarget = Nothing
            ' These start empty rather than Nothing so that the ReportClassName, ReportTitle and
            ' ExportDefaultFileName getters fall through to the row or to each other.
            sReportClassName = String.Empty
            sReportTitle = String.Empty
            dsDataSetSource = Nothing

            sRecordSelectionFormulaUser = String.Empty
            ' None: the messages that the report's preparation shows (EventMan.Display(ButtonToPress)) ask the user; a
            ' caller that runs unattended sets the answer.
            iButtonToPress = enMsgBoxResult.None
            frmFormParent = Nothing

            sExportFileName = String.Empty
            ' Stays NoFormat until a handler or caller chooses an export format.
            iExportFileFormat = Framework.UI.Reports.Enums.ExportFormatType.NoFormat
            sExportDefaultFileName = String.Empty

            ' Print defaults are one collated copy and pages from 1 up to Int32.MaxValue, which
            ' covers every page from the first with no upper limit.
            iPrintNumberOfCopies = 1
            boPrintIsCollated = True
            iPrintNumberOfStartPage = 1
            iPrintNumberOfEndPage = Int32.MaxValue

            ' There are no printer settings by default, so consumers must check PrintSettings for
            ' Nothing before using it.
            cPrintSettings = Nothing
        End Sub

        ''' <summary>
        ''' Costruttore che accetta i dati preparati per il report, senza dati temporanei
        ''' </summary>
        ''' <param name="sReportClassNameNEW">Nome della classe di estrazione</param>
        ''' <remarks>
        ''' Questo costruttore può essere solo <c>Friend (Interno)</c>
        ''' <b>Non può essere accessibile all'utente</b>
        ''' </remarks>
        Protected Sub New(ByVal sReportClassNameNEW As String)
            '
            ' NOTA BENE: 
            ' questa MAI valorizzata in quanto torna come valore in uscita
            '
            Me.New(sReportClassNameNEW, Nothing, Nothing)
        End Sub


        ''' <summary>
        ''' Costruttore che accetta i dati preparati per il report
        ''' </summary>
        ''' <param name="sReportClassNameNEW">Nome della classe di estrazione</param>
        ''' <param name="frmFormParentNEW">Form del report da cui si è partiti</param>
        ''' <remarks>
        ''' Questo costruttore può essere solo <c>Friend (Interno)</c>
        ''' <b>Non può essere accessibile all'utente</b>
        ''' </remarks>
        Protected Sub New(ByVal sReportClassNameNEW As String, ByVal frmFormParentNEW As Form)
            '
            ' NOTA BENE: 
            ' questa MAI valorizzata in quanto torna come valore in uscita
            '
            Me.New(sReportClassNameNEW, Nothing, frmFormParentNEW)
        End Sub


        ''' <summary>
        ''' Costruttore che accetta i dati preparati per il report
        ''' </summary>
        ''' <param name="sReportClassNameNEW">Nome della classe di estrazione</param>
        ''' <param name="dsDataSetSourceNEW">Insieme di dati preparati nell'evento di preparazione</param>
        ''' <remarks>
        ''' Questo costruttore può essere solo <c>Friend (Interno)</c>
        ''' <b>Non può essere accessibile all'utente</b>
        ''' </remarks>
        Protected Sub New(ByVal sReportClassNameNEW As String, ByVal dsDataSetSourceNEW As DataSet)
            '
            ' NOTA BENE: 
            ' questa MAI valorizzata in quanto torna come valore in uscita
            '
            Me.New(sReportClassNameNEW, dsDataSetSourceNEW, Nothing)
        End Sub


        ''' <summary>
        ''' Costruttore che accetta i dati preparati per il report
        ''' </summary>
        ''' <param name="sReportClassNameNEW">Nome della classe di estrazione</param>
        ''' <param name="dsDataSetSourceNEW">Insieme di dati preparati nell'evento di preparazione</param>
        ''' <param name="frmFormParentNEW">Form del report da cui si è partiti</param>
        ''' <remarks>
        ''' Questo costruttore può essere solo <c>Friend (Interno)</c>
        ''' <b>Non può essere accessibile all'utente</b>
        ''' </remarks>
        Protected Sub New(ByVal sReportClassNameNEW As String, ByVal dsDataSetSourceNEW As DataSet, ByVal frmFormParentNEW As Form)
            ' Defaults are applied first, then the three given values. ReportTarget stays Nothing,
            ' so ReportClassName returns exactly the given name (or an empty string for Nothing)
            ' and ReportTitle falls back to it.
            Me.New()
            '
            ' NOTA BENE: 
            ' questa MAI valorizzata in quanto torna come valore in uscita
            '
            sReportClassName = sReportClassNameNEW
            frmFormParent = frmFormParentNEW
            dsDataSetSource = dsDataSetSourceNEW
        End Sub


        ''' <summary>
        ''' Costruttore che accetta i dati preparati per il report
        ''' </summary>
        ''' <param name="rowReportTargetNEW">Dizionario Report Manager, Report da preparare</param>
        ''' <remarks>
        ''' Questo costruttore può essere solo <c>Friend (Interno)</c>
        ''' <b>Non può essere accessibile all'utente</b>
        ''' </remarks>
        Public Sub New(ByVal rowReportTargetNEW As DataRow)
            '
            ' NOTA BENE: 
            ' questa MAI valorizzata in quanto torna come valore in uscita
            '
            Me.New(rowReportTargetNEW, Nothing, Nothing)
        End Sub


        ''' <summary>
        ''' Costruttore che accetta i dati preparati per il report
        ''' </summary>
        ''' <param name="rowReportTargetNEW">Dizionario Report Manager, Report da preparare</param>
        ''' <param name="frmFormParentNEW">Form del report da cui si è partiti</param>
        ''' <remarks>
        ''' Questo costruttore può essere solo <c>Friend (Interno)</c>
        ''' <b>Non può essere accessibile all'utente</b>
        ''' </remarks>
        Public Sub New(ByVal rowReportTargetNEW As DataRow, ByVal frmFormParentNEW As Form)
            '
            ' NOTA BENE: 
            ' questa MAI valorizzata in quanto torna come valore in uscita
            '
            Me.New(rowReportTargetNEW, Nothing, frmFormParentNEW)
        End Sub


        ''' <summary>
        ''' Costruttore che accetta i dati preparati per il report
        ''' </summary>
        ''' <param name="rowReportTargetNEW">Dizionario Report Manager, Report da preparare</param>
        ''' <param name="dsDataSetSourceNEW">Insieme di dati preparati nell'evento di preparazione</param>
        ''' <remarks>
        ''' Questo costruttore può essere solo <c>Friend (Interno)</c>
        ''' <b>Non può essere accessibile all'utente</b>
        ''' </remarks>
        Public Sub New(ByVal rowReportTargetNEW As DataRow, ByVal dsDataSetSourceNEW As DataSet)
            '
            ' NOTA BENE: 
            ' questa MAI valorizzata in quanto torna come valore in uscita
            '
            Me.New(rowReportTargetNEW, dsDataSetSourceNEW, Nothing)
        End Sub


        ''' <summary>
        ''' Costruttore che accetta i dati preparati per il report
        ''' </summary>
        ''' <param name="rowReportTargetNEW">Dizionario Report Manager, Report da preparare</param>
        ''' <param name="dsDataSetSourceNEW">Insieme di dati preparati nell'evento di preparazione</param>
        ''' <param name="frmFormParentNEW">Form del report da cui si è partiti</param>
        ''' <remarks>
        ''' Questo costruttore può essere solo <c>Friend (Interno)</c>
        ''' <b>Non può essere accessibile all'utente</b>
        ''' </remarks>
        Public Sub New(ByVal rowReportTargetNEW As DataRow, ByVal dsDataSetSourceNEW As DataSet, ByVal frmFormParentNEW As Form)
            ' Defaults are applied first, then the given values. The row is stored in the field
            ' directly rather than through the ReportTarget setter. Because the defaults already
            ' left both overrides empty, the outcome is the same and the getters read from the
            ' row. A Nothing row makes them all return empty strings.
            Me.New()
            '
            ' NOTA BENE: 
            ' questa MAI valorizzata in quanto torna come valore in uscita
            '
            rowReportTarget = rowReportTargetNEW
            frmFormParent = frmFormParentNEW
            dsDataSetSource = dsDataSetSourceNEW
        End Sub

#End Region

    End Class
End Namespace
