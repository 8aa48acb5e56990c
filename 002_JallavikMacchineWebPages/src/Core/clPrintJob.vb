' A print or export job, holding the machineries whose documents it prints; used by the print engine, its
' managers and the print pages.
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Web.Pages.Core.Enums
Imports Jallavik.Macchine.Web.Pages.Core.Interfaces

Namespace Core

''' <summary>
''' A job of the print engine: the machineries to print or export, the job's place in the engine's
''' state machine, and where and how it exports.
''' </summary>
Public Class clPrintJob
    Implements ISupportPrintReportQueue

    ''' <summary>The engine that runs the job; it sets itself when the job becomes its current one.</summary>
    Public Overridable Property Parent As clPrintEngine

    Public Overridable ReadOnly Property JobGuid As Guid

    Public Overridable Property FullName As String = String.Empty

    ''' <summary>The time of the last sync; Date.MinValue turns the sync filter off.</summary>
    Public Overridable Property LastSync As DateTime = Now

    ''' <summary>The machineries of the job, by their GUID.</summary>
    Public Overridable ReadOnly Property Machineries As New clPrintMachineryCollection()

    ''' <summary>The reports of the job: those of its machineries' documents seen in their last sync.</summary>
    Public Overridable ReadOnly Property ReportCount As Integer
        Get
            Dim iResult As Integer = 0
            For Each cMachinery As clPrintMachinery In Machineries
                iResult += cMachinery.ReportCount
            Next
            Return iResult
        End Get
    End Property

    Public Overridable Property ExportFileFormat As ExportFormatType = ExportFormatType.PortableDocFormat

    Private sExportFolder As String = String.Empty
    ''' <summary>
    ''' The export folder; when none is set, the user's default export folder if it exists, else the
    ''' user's documents (as clPrintMachinery.ExportFolder).
    ''' </summary>
    Public Overridable Property ExportFolder As String
        Get
            If String.IsNullOrEmpty(sExportFolder) Then
                Dim sDefault As String = clUtente.CurrentUser.Configurazione("CEM4230300.absPrintEngineManager.StartExportJob.SelectedPath.Default")
                Return If(Not String.IsNullOrEmpty(sDefault) AndAlso System.IO.Directory.Exists(sDefault), sDefault, Environment.GetFolderPath(Environment.SpecialFolder.Personal))
            End If
            Return sExportFolder
        End Get
        Set(value As String)
            sExportFolder = value
        End Set
    End Property

    ''' <summary>Called by the engine when the job is about to end; it may change the final state.</summary>
    Public Overridable Property JobEndingDelegate As EventHandler(Of CancelEventArgs(Of enPrintReportState))

    ''' <summary>Called by the engine when the job has ended.</summary>
    Public Overridable Property JobEndedDelegate As EventHandler(Of EventArgs(Of enPrintReportState))

    Public Overridable Property CurrentState As enPrintReportState = enPrintReportState.None Implements ISupportPrintReportQueue.CurrentState

    Public Overridable Property CurrentOperation As enPrintReportOperations = enPrintReportOperations.None Implements ISupportPrintReportQueue.CurrentOperation

    Private quPrintReportQueue As Queue(Of clPrintReport)
    ''' <summary>The reports still to process; a new queue empties the old one.</summary>
    Public Overridable Property PrintReportQueue As Queue(Of clPrintReport) Implements ISupportPrintReportQueue.PrintReportQueue
        Get
            Return quPrintReportQueue
        End Get
        Set(value As Queue(Of clPrintReport))
            If value IsNot quPrintReportQueue Then
                If quPrintReportQueue IsNot Nothing Then quPrintReportQueue.Clear()
                quPrintReportQueue = value
            End If
        End Set
    End Property

    ''' <summary>True in the states from None to Aborting, as for a machinery.</summary>
    Public Overridable ReadOnly Property IsProcessable As Boolean Implements ISupportPrintReportQueue.IsProcessable
        Get
            Return CurrentState >= enPrintReportState.None AndAlso CurrentState <= enPrintReportState.Aborting
        End Get
    End Property

    ''' <summary>True while an operation after UserSelection has not yet ended, as for a machinery.</summary>
    Public Overridable ReadOnly Property IsReadOnly As Boolean Implements ISupportPrintReportQueue.IsReadOnly
        Get
            Return CurrentOperation > enPrintReportOperations.UserSelection AndAlso CurrentState < enPrintReportState.Ended
        End Get
    End Property

    Public Sub New(ByVal gJobGuidNEW As Guid)
        Me.New(gJobGuidNEW, Nothing)
    End Sub

    Public Sub New(ByVal gJobGuidNEW As Guid, ByVal cParentNEW As clPrintEngine)
        JobGuid = gJobGuidNEW
        Parent = cParentNEW
    End Sub

End Class

''' <summary>
''' The machineries of a print job, one for each machinery GUID; the indexer gives Nothing for a GUID
''' that is not there.
''' </summary>
Public Class clPrintMachineryCollection
    Inherits System.Collections.ObjectModel.KeyedCollection(Of Guid, clPrintMachinery)

    Default Public Overloads ReadOnly Property Item(ByVal gGuid As Guid) As clPrintMachinery
        Get
            Dim result As clPrintMachinery = Nothing
            If Dictionary IsNot Nothing Then Dictionary.TryGetValue(gGuid, result) Else result = Me.FirstOrDefault(Function(m) m.MachineryGuid = gGuid)
            Return result
        End Get
    End Property

    ''' <summary>Adds the machinery unless one with its GUID is already there.</summary>
    Public Overloads Sub Add(ByVal item As clPrintMachinery)
        If item IsNot Nothing AndAlso Not Contains(item.MachineryGuid) Then MyBase.Add(item)
    End Sub

    Protected Overrides Function GetKeyForItem(ByVal item As clPrintMachinery) As Guid
        Return item.MachineryGuid
    End Function

End Class

End Namespace
