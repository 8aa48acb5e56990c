Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Controls
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Web.Pages.Core.Interfaces

Imports System.Drawing.Printing
Imports System.IO

Namespace Core
''' <summary>
''' Definizione di un insieme di report da inviare in stampa.
''' </summary>
Public Class clPrintMachinery
    Implements ISupportPrintReportQueue
#Region "Collections & Ownership properties"
    ''' <summary>
    ''' Oggetto responsabile di questa macchina di stampa
    ''' </summary>
    Public Overridable Property Parent As clPrintJob
        Get
            Return cParent
        End Get
        Protected Set(value As clPrintJob)
            cParent = value
        End Set
    End Property
    Private cParent As clPrintJob
    ''' <summary>
    ''' GUID iniziale che identifica la macchina di stampa corrente
    ''' </summary>
    Public Overridable Property MachineryGuid As Guid
        Get
            Return gMachineryGuid
        End Get
        Protected Set(value As Guid)
            gMachineryGuid = value
        End Set
    End Property
    Private gMachineryGuid As Guid
#End Region 'Collections & Ownership properties
#Region "Report state properties"
    ''' <summary>
    ''' Nominativo descrittivo della macchina di stampa
    ''' </summary>
    Public Overridable Property FullName As String
        Get
            Return sFullName
        End Get
        Set(value As String)
            sFullName = value
        End Set
    End Property
    Private sFullName As String
    ''' <summary>
    ''' Momento in cui è stata visualizzata l'ultima sincronizzazione automatica del record di ReportCtrl corrente
    ''' </summary>
    Public Overridable Property LastSync As DateTime
        Get
            Return dtLastSync
        End Get
        Set(value As DateTime)
            If dtLastSync <> value Then
                dtLastSync = value
            End If
        End Set
    End Property
    Private dtLastSync As DateTime
    ''' <summary>
    ''' Collezione dei documenti associati a questa macchina di stampa
    ''' </summary>
    Public Overridable ReadOnly Property Documents As clPrintDocumentCollection
        Get
            If colDocuments Is Nothing Then colDocuments = New clPrintDocumentCollection(Me)
            'get
            Return colDocuments
        End Get
    End Property
    Public Overridable ReadOnly Property ReportCount As Integer
        Get
            ' Reads the field rather than Documents, so asking for the count never creates the
            ' collection. Only reports of documents whose LastSync equals this object's are
            ' counted, that is those seen in the current sync.
            Dim iResult As Integer = 0
            If colDocuments IsNot Nothing AndAlso colDocuments.Count > 0 Then
                For Each docPrint In colDocuments
                    If docPrint.LastSync = LastSync Then iResult += docPrint.Reports.Count
                Next docPrint
            End If
            Return iResult
        End Get
    End Property

    Public Overridable Property ExportFileName As String
        Get
            Return sExportFileName
        End Get
        Set(value As String)
            sExportFileName = value
        End Set
    End Property
    Private sExportFileName As String
    Public Overridable Property ExportFileFormat As ExportFormatType
        Get
            Return iExportFileFormat
        End Get
        Set(value As ExportFormatType)
            iExportFileFormat = value
        End Set
    End Property
    Private iExportFileFormat As ExportFormatType
    Public Overridable ReadOnly Property ExportFileExtension As String
        Get
            Dim result As String
            ' The extension includes its dot. Formats not listed give an empty string, so default
            ' file names then have no extension.
            Select Case ExportFileFormat
                Case ExportFormatType.CrystalReport
                    result = ".rpt"
                Case ExportFormatType.Excel, ExportFormatType.ExcelRecord
                    result = ".xls"
                Case ExportFormatType.HTML40, ExportFormatType.HTML32
                    result = ".htm"
                Case ExportFormatType.PortableDocFormat
                    result = ".pdf"
                Case ExportFormatType.RichText
                    result = ".rtf"
                Case ExportFormatType.WordForWindows
                    result = ".doc"
                Case Else
                    result = ""
            End Select
            Return result
        End Get
    End Property
    Public Overridable Property ExportFolder As String
        Get
            Dim result As String
            ' With no folder set, the user's configured default is used only if it exists on disk,
            ' otherwise the Personal folder of the current user. The fallback is not stored, so
            ' each read evaluates it again.
            If String.IsNullOrEmpty(sExportFolder) Then
                Dim sDefault As String = clUtente.CurrentUser.Configurazione("CEM4230300.absPrintEngineManager.StartExportJob.SelectedPath.Default")
                If Not String.IsNullOrEmpty(sDefault) AndAlso System.IO.Directory.Exists(sDefault) Then
                    result = sDefault
                Else
                    result = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                End If
            Else
                result = sExportFolder
            End If
            Return result
        End Get
        Set(value As String)
            sExportFolder = value
        End Set
    End Property
    Private sExportFolder As String
    Public Overridable Property ExportSubFolder As String
        Get
            Dim result As String
            If String.IsNullOrEmpty(sExportSubFolder) Then
                ' The default subfolder follows LastSync: yyyyMMdd-HHmmss gives 8 date digits, a
                ' dash and 6 time digits on the 24-hour clock, so changing LastSync moves where
                ' later exports go.
                result = String.Format(DEFAULT_FOLDER_MASK, LastSync)
            Else
                result = sExportSubFolder
            End If
            Return result
        End Get
        Set(value As String)
            sExportSubFolder = value
        End Set
    End Property
    Private sExportSubFolder As String
    Public Const DEFAULT_FOLDER_MASK As String = "{0:yyyyMMdd-HHmmss}"

    ''' <summary>
    ''' Impostazioni di stampa utilizzate per creare questo documento
    ''' </summary>
    Public Overridable Property PrintSettings As PrinterSettings
        Get
            Return cPrintSettings
        End Get
        Set(value As PrinterSettings)
            cPrintSettings = value
        End Set
    End Property
    Private cPrintSettings As PrinterSettings
#End Region 'Report state properties
#Region "Collections"
    ''' <summary>
    ''' Collezione dei documenti da inviare in stampa
    ''' </summary>
    Private colDocuments As clPrintDocumentCollection
#End Region 'Collections
#Region "Contructors"
    Public Sub New(ByVal gMachineryGuidNEW As Guid)
        Me.New(gMachineryGuidNEW, Nothing)
    End Sub
    ''' <summary>
    ''' Crea una nuova istanza di clPrintMachinery associata ai dati di stampa specificati
    ''' </summary>
    ''' <param name="gMachineryGuidNEW">GUID iniziale che identifica la macchina di stampa corrente</param>
    ''' <param name="cParentNEW">Responsabile della macchina di stampa</param>
    Public Sub New(ByVal gMachineryGuidNEW As Guid, cParentNEW As clPrintJob)
        cParent = cParentNEW
        gMachineryGuid = gMachineryGuidNEW
        'impostazione di stato iniziale
        sFullName = String.Empty
        ' Documents created with this machinery as parent copy this timestamp as their LastSync.
        dtLastSync = Now
        colDocuments = Nothing
        iCurrentState = Enums.enPrintReportState.None
        iCurrentOperation = Enums.enPrintReportOperations.None
        quPrintReportQueue = Nothing
        sExportFileName = String.Empty
        iExportFileFormat = ExportFormatType.PortableDocFormat
        sExportFolder = String.Empty
        sExportSubFolder = String.Empty
    End Sub
#End Region 'Contructors
#Region "State machine properties"
    ''' <summary>
    ''' Stato del record attualmente processato dal core di stampa
    ''' </summary>
    Public Overridable Property CurrentState As Enums.enPrintReportState Implements ISupportPrintReportQueue.CurrentState
        Get
            Return iCurrentState
        End Get
        Set(value As Enums.enPrintReportState)
            iCurrentState = value
        End Set
    End Property
    Private iCurrentState As Enums.enPrintReportState
    ''' <summary>
    ''' Ultima operazione da effettuare dal core di stampa sul record
    ''' </summary>
    Public Overridable Property CurrentOperation As Enums.enPrintReportOperations Implements ISupportPrintReportQueue.CurrentOperation
        Get
            Return iCurrentOperation
        End Get
        Set(value As Enums.enPrintReportOperations)
            iCurrentOperation = value
        End Set
    End Property
    Private iCurrentOperation As Enums.enPrintReportOperations
    ''' <summary>
    ''' Coda dei record da processare, ordinata in base al valore di sort
    ''' </summary>
    Public Overridable Property PrintReportQueue As Queue(Of clPrintReport) Implements ISupportPrintReportQueue.PrintReportQueue
        Get
            Return quPrintReportQueue
        End Get
        Set(value As Queue(Of clPrintReport))
            ' The old queue is emptied before being replaced, so any other holder of that same
            ' queue sees it empty afterwards. Assigning the same instance keeps its contents;
            ' assigning Nothing empties the old queue and drops it.
            If value IsNot quPrintReportQueue Then
                If quPrintReportQueue IsNot Nothing Then quPrintReportQueue.Clear()
                quPrintReportQueue = value
            End If
        End Set
    End Property
    Private quPrintReportQueue As Queue(Of clPrintReport)
#Region "State machine helper properties"
    ''' <summary>
    ''' Restituisce un valore true se lo stato attuale indica un record processabile
    ''' </summary>
    Public Overridable ReadOnly Property IsProcessable As Boolean Implements ISupportPrintReportQueue.IsProcessable
        Get
            ' The inclusive range relies on the numeric order of enPrintReportState: every state
            ' from None to Aborting counts as processable.
            Return CurrentState >= Enums.enPrintReportState.None AndAlso
                    CurrentState <= Enums.enPrintReportState.Aborting
        End Get
    End Property
    ''' <summary>
    ''' Restituisce un valore true se lo stato attuale non permette modifiche ai campi sul database
    ''' </summary>
    Public Overridable ReadOnly Property IsReadOnly As Boolean Implements ISupportPrintReportQueue.IsReadOnly
        Get
            ' Operations up to UserSelection never lock the record; for later operations it stays
            ' read-only until the state reaches Ended or beyond.
            Return If(CurrentOperation <= Enums.enPrintReportOperations.UserSelection, False,
                   If(CurrentState < Enums.enPrintReportState.Ended, True, False))
        End Get
    End Property
#End Region 'State machine helper properties
#End Region 'State machine properties
End Class 'clPrintMachinery
End Namespace
