Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Web.Core
Imports Jallavik.Macchine.Web.Core.Bootstrap.Components
Imports Jallavik.Macchine.Web.Pages.Core
Imports Jallavik.Macchine.Web.Pages.Core.Enums
Imports Jallavik.Macchine.Web.Pages.Core.Interfaces

Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports Jallavik.Framework.Users



Namespace UI.Managers


''' <summary>
''' Gestisce la stampa delle quantita e delle informazioni
''' </summary>
''' <remarks></remarks>
Public MustInherit Class absPrintEngineManager
 Implements IDisposable


 ' Constants
 Public Const PRINT_ENGINE As String = "print.engine" '<- Also Used As BackgroundWorker Task Name
 Public Const PRINT_ENGINE_COUNT As String = "print.engine.count" '<- BackgroundWorker Progress Reporting Constant
 Public Const PRINT_ENGINE_BANNER_MASK As String = "print.engine.{0}.banner" '<- BackgroundWorker Progress Reporting Constant
 Public Const PRINT_ENGINE_PROGRESS_MASK As String = "print.engine.{0}.progress" '<- BackgroundWorker Progress Reporting Constant
 Public Const PRINT_ENGINE_CONTENT_MASK As String = "print.engine.{0}.content" '<- BackgroundWorker Progress Reporting Constant
 Public Const PRINT_ENGINE_SELECTION_MAC As String = "print.engine.{0}.selected.machinery"
 Public Const PRINT_ENGINE_SELECTION_JOB As String = "print.engine.{0}.selected.job"
 Public Const PRINT_ENGINE_GUID_SELECTED_ROW_GUID_REPORT As String = "print.engine.{0}.selected.row.{1}.report"


#Region " Objects "

 Private cInternalEngine As clPrintEngine = Nothing

#End Region

#Region " Methods "

 ''' <summary>
 ''' Genera il layer relativo alle macchine della selezione
 ''' </summary>
 ''' <param name="cParent">Contenitore di riferimento</param>
 ''' <param name="cSelection">Lista macchine selezionate</param>
 ''' <returns>Numero di macchine inserite all'interno della tabella</returns>
 ''' <remarks></remarks>
 Public MustOverride Function GenerateSelectionTable(ByRef cParent As INavajoTag, ByRef cSelection As clPrintMachinery, ByRef rowCurrent As cemfuDataSet.MacchinaRow) As Integer


 ''' <summary>
 ''' Genera il layer relativo al lavoro nella sua interezza
 ''' </summary>
 ''' <param name="cParent">Contenitore di riferimento</param>
 ''' <param name="cSelection">Lavoro selezionato</param>
 ''' <returns>Numero di macchine inserite all'interno della tabella</returns>
 ''' <remarks></remarks>
 Public MustOverride Function GenerateSelectionTable(ByRef cParent As INavajoTag, ByRef cSelection As clPrintJob, ByRef dsDataSource As cemfuDataSet) As Integer

 ''' <summary>
 ''' Genera la coda di lavoro
 ''' </summary>
 ''' <param name="cParent">Contenitore di riferimento</param>
 ''' <param name="cSelection">Lavoro selezionato</param>
 ''' <returns>Esito</returns>
 ''' <remarks></remarks>
 Public MustOverride Function GenerateQueueTable(ByRef cParent As INavajoTag, ByRef cSelection As ISupportPrintReportQueue) As Integer


 ''' <summary>
 ''' Genera il banner relativo lo stato dell'elaborazione
 ''' </summary>
 ''' <param name="cSelection">Dati utili</param>
 ''' <returns>TAG che contiene il banner</returns>
 ''' <remarks></remarks>
 Public MustOverride Function GeneratePrintBannerState(ByRef cSelection As clPrintMachinery) As tagBsDivAlert


 ''' <summary>
 ''' Genera il banner relativo lo stato dell'elaborazione
 ''' </summary>
 ''' <param name="cSelection">Dati utili</param>
 ''' <returns>TAG che contiene il banner</returns>
 ''' <remarks></remarks>
 Public MustOverride Function GeneratePrintBannerState(ByRef cSelection As clPrintJob) As tagBsDivAlert


 ''' <summary>
 ''' Genera la progress della coda di lavoro
 ''' </summary>
 ''' <param name="cParent">Contenitore di riferimento</param>
 ''' <returns>VERO se la tabella e' andata a buon fine</returns>
 ''' <remarks></remarks>
 Public MustOverride Function GenerateQueueProgressBar(ByRef cParent As INavajoTag) As Boolean


 ''' <summary>
 ''' Genera il banner relativo gli errori di elaborazione
 ''' </summary>
 ''' <param name="cSelection">Dati utili</param>
 ''' <returns>TAG che contiene il banner</returns>
 ''' <remarks></remarks>
 Public MustOverride Function GeneratePrintBannerErrors(ByRef cSelection As clPrintMachinery) As Dictionary(Of String, tagBsDivAlert)


 ''' <summary>
 ''' Genera il banner relativo gli errori di elaborazione
 ''' </summary>
 ''' <param name="cSelection">Dati utili</param>
 ''' <returns>TAG che contiene il banner</returns>
 ''' <remarks></remarks>
 Public MustOverride Function GeneratePrintBannerErrors(ByRef cSelection As clPrintJob) As Dictionary(Of String, tagBsDivAlert)

#End Region

#Region " Constructors "

 ''' <summary>
 ''' Crea una nuova istanza di gestione della stampa report
 ''' </summary>
 ''' <remarks></remarks>
 Protected Sub New(ByRef cParentNEW As clNavajoFakeWebServer, ByRef cPageNEW As INavigationEvents)
  '
  cParent = cParentNEW
  cPage = cPageNEW
  '
  boCanPrint = True
  boCanExport = True
  lisAllowedExportFormat = Nothing
  boCanSaveOnDatabase = False
  '
 End Sub


#End Region

#Region " Properties & Events "

 ''' <summary>
 ''' Engine di stampa
 ''' </summary>
 ''' <value></value>
 ''' <returns></returns>
 ''' <remarks></remarks>
 Public Overridable Property Engine As clPrintEngine
  Get

   '
   If (cInternalEngine Is Nothing) Then
    cInternalEngine = CType(Parent.Library(PRINT_ENGINE), clPrintEngine)
   End If
   Return cInternalEngine
   '
  End Get
  Protected Set(ByVal value As clPrintEngine)
   '
   cInternalEngine = value
   Parent.Library(PRINT_ENGINE) = cInternalEngine
   '
  End Set
 End Property

 Private cParent As clNavajoFakeWebServer
 ''' <summary>
 ''' Elemento surrogato contenitore nella quale sono inserite le istanze che gestiscono la navigazione
 ''' </summary>
 ''' <value></value>
 ''' <returns></returns>
 ''' <remarks></remarks>
 Public Overridable Property Parent As clNavajoFakeWebServer
  Get
   Return cParent
  End Get
  Protected Set(ByVal value As clNavajoFakeWebServer)
   cParent = value
  End Set
 End Property

 Private cPage As INavigationEvents
 ''' <summary>
 ''' Pagina di riferimento della quale questo modulo fa parte integrante
 ''' </summary>
 ''' <value></value>
 ''' <returns></returns>
 ''' <remarks></remarks>
 Public Overridable Property Page As INavigationEvents
  Get
   Return cPage
  End Get
  Set(ByVal value As INavigationEvents)
   cPage = value
  End Set
 End Property

#Region " Access Privileges Flags "

 Dim boCanPrint As Boolean
 ''' <summary>
 ''' VERO se l'utente ha accesso al sistema di stampa
 ''' </summary>
 ''' <value></value>
 ''' <returns></returns>
 ''' <remarks></remarks>
Public Overridable Property CanPrint() As Boolean
  Get
   Return boCanPrint
  End Get
  Set(value As Boolean)
   boCanPrint = value
  End Set
 End Property

 Dim boCanExport As Boolean
 ''' <summary>
 ''' VERO se l'utente ha accesso al sistema di esportazione
 ''' </summary>
 ''' <value></value>
 ''' <returns></returns>
 ''' <remarks></remarks>
Public Overridable Property CanExport() As Boolean
  Get
   Return boCanExport
  End Get
  Set(value As Boolean)
   boCanExport = value
  End Set
 End Property

 Dim lisAllowedExportFormat As List(Of ExportFormatType)
 ''' <summary>
 ''' VERO se l'utente ha accesso al sistema il formato dell'esportazione
 ''' </summary>
 ''' <value></value>
 ''' <returns></returns>
 ''' <remarks></remarks>
Default Public Overridable Property IsAllowedExportFormat(ByVal iFormatType As ExportFormatType) As Boolean
  Get
   Dim boResult As Boolean = Me.CanExport Or Me.CanSaveOnDatabase
   If (boResult _
    AndAlso
    lisAllowedExportFormat IsNot Nothing _
    AndAlso
    lisAllowedExportFormat.Count > 0
   ) Then
    boResult = lisAllowedExportFormat.Contains(iFormatType)
   End If
   Return boResult
  End Get
  Set(value As Boolean)
   If (value) Then
    If (lisAllowedExportFormat Is Nothing) Then
     lisAllowedExportFormat = New List(Of ExportFormatType) From {iFormatType}
    Else
     If (Not (lisAllowedExportFormat.Contains(iFormatType))) Then
      lisAllowedExportFormat.Add(iFormatType)
     End If
    End If
   Else
    If (lisAllowedExportFormat IsNot Nothing _
     AndAlso
     lisAllowedExportFormat.Contains(iFormatType)
    ) Then
     lisAllowedExportFormat.Remove(iFormatType)
    End If
   End If
  End Set
 End Property

 Dim boCanSaveOnDatabase As Boolean
 ''' <summary>
 ''' VERO se l'utente ha accesso al sistema di salvataggio su database
 ''' </summary>
 ''' <value></value>
 ''' <returns></returns>
 ''' <remarks></remarks>
Public Overridable Property CanSaveOnDatabase() As Boolean
  Get
   Return boCanSaveOnDatabase
  End Get
  Set(value As Boolean)
   boCanSaveOnDatabase = value
  End Set
 End Property

#End Region

#End Region

#Region " Code "

#Region " Job Methods "

#Region " Print Jobs "

 ''' <summary>
 ''' Avvia la stampa del lavoro
 ''' </summary>
 ''' <param name="cJob">Lavoro di riferimento</param>
 ''' <returns>VERO se il processo e' andato a buon fine</returns>
 ''' <remarks></remarks>
Public Overridable Function StartPrintJob(ByVal cJob As clPrintJob) As Boolean
  '
  Dim boResult As Boolean = False
  '
  Try
   '
   If (cJob IsNot Nothing) Then
    '
    If (Engine Is Nothing) Then
     Engine = New clPrintEngine
    End If
    Engine.CurrentJob = cJob
    '
    Using prnDialog As New PrintDialog
     prnDialog.AllowCurrentPage = False
     prnDialog.AllowPrintToFile = False
     prnDialog.AllowSelection = False
     prnDialog.AllowSomePages = False '<- Stampa tutto!
     prnDialog.ShowNetwork = True
     prnDialog.UseEXDialog = True '<- Attiva la finestra di dialogo embeddeed
     If (prnDialog.ShowDialog() = DialogResult.OK) Then
      If (prnDialog.PrinterSettings IsNot Nothing) Then
       For Each cMachinery As clPrintMachinery In cJob.Machineries
        cMachinery.PrintSettings = prnDialog.PrinterSettings
       Next
       boResult = proStartCurrentJob(enPrintReportOperations.Print)
      End If
     End If
    End Using
    '
   End If
   '
  Catch ex As Exception
   '
   boResult = False
   BaseApp.Current.GlobalLogger.Append("PrintEngine", ex)
   '
  End Try
  '
  Return boResult
  '
 End Function

 ''' <summary>
 ''' Avvia la stampa del lavoro
 ''' </summary>
 ''' <param name="cMachinery">Lavoro di riferimento</param>
 ''' <returns>VERO se il processo e' andato a buon fine</returns>
 ''' <remarks></remarks>
Public Overridable Function StartPrintJob(ByVal cMachinery As clPrintMachinery) As Boolean
  '
  Dim boResult As Boolean = False
  '
  Try
   '
   Dim boContinueOperation As Boolean = True
   '
   If (cMachinery IsNot Nothing) Then
    '
    If (Engine Is Nothing) Then
     Engine = New clPrintEngine
    End If
    Engine.CurrentJob = New clPrintJob(Guid.NewGuid)
    Engine.CurrentJob.Machineries.Add(cMachinery)
    '
   Else
    '
    boContinueOperation = False
    '
   End If
   '
   If (boContinueOperation) Then
    '
    Using prnDialog As New PrintDialog
     prnDialog.AllowCurrentPage = False
     prnDialog.AllowPrintToFile = False
     prnDialog.AllowSelection = False
     prnDialog.AllowSomePages = False '<- Stampa tutto!
     prnDialog.ShowNetwork = True
     prnDialog.UseEXDialog = True '<- Attiva la finestra di dialogo embeddeed
     If (prnDialog.ShowDialog() = DialogResult.OK) Then
      If (prnDialog.PrinterSettings IsNot Nothing) Then
       cMachinery.PrintSettings = prnDialog.PrinterSettings
       boResult = proStartCurrentJob(enPrintReportOperations.Print)
      End If
     End If
    End Using
    '
   End If
   '
  Catch ex As Exception
   '
   boResult = False
   BaseApp.Current.GlobalLogger.Append("PrintEngine", ex)
   '
  End Try
  '
  Return boResult
  '
 End Function

#End Region

#Region " Export Jobs "

 ''' <summary>
 ''' Avvia l'esportazione su file del lavoro
 ''' </summary>
 ''' <param name="cJob">Lavoro di riferimento</param>
 ''' <returns>VERO se il processo e' andato a buon fine</returns>
 ''' <remarks></remarks>
Public Overridable Function StartExportJob(ByVal cJob As clPrintJob) As Boolean
  Return Me.StartExportJob(cJob, enPrintReportOperations.None)
 End Function

 ''' <summary>
 ''' Avvia l'esportazione su file del lavoro
 ''' </summary>
 ''' <param name="cJob">Lavoro di riferimento</param>
 ''' <param name="iAdditionalOperation">Operazione aggiuntiva. Used only to merge or split multi reporting</param>
 ''' <returns>VERO se il processo e' andato a buon fine</returns>
 ''' <remarks></remarks>
Public Overridable Function StartExportJob(ByVal cJob As clPrintJob, ByVal iAdditionalOperation As enPrintReportOperations) As Boolean
  '
  Dim boResult As Boolean = False
  '
  Try
   '
   If (cJob IsNot Nothing) Then
    '
    Dim tskOperation As enPrintReportOperations = enPrintReportOperations.Export
    If (iAdditionalOperation <> enPrintReportOperations.None) Then
     '
     tskOperation = tskOperation Or iAdditionalOperation
     '
    End If
    '
    If (Me.Engine Is Nothing) Then
     Me.Engine = New clPrintEngine
    End If
    Me.Engine.CurrentJob = cJob
    '
    Using frmDialog As New FolderBrowserDialog
     Dim strExportFormat As String = BaseApp.GetString(cJob.ExportFileFormat.ToString)
     frmDialog.Description = BaseApp.GetStringFormat("Seleziona la cartella dove esportare i file in formato {0}", strExportFormat)
     frmDialog.SelectedPath = cJob.ExportFolder
     frmDialog.ShowNewFolderButton = True

     If (frmDialog.ShowDialog() = DialogResult.OK) Then
      If (Not (String.IsNullOrEmpty(frmDialog.SelectedPath))) Then '<- Seleziona solo se ho ottenuto un valore
       '
       Dim strLastExportFolder As String = String.Empty
       Dim evExportDone As EventHandler(Of EventArgs(Of enPrintReportState)) = Nothing
       cJob.ExportFolder = frmDialog.SelectedPath
       clUtente.CurrentUser.Configurazione("CEM4230300.absPrintEngineManager.StartExportJob.SelectedPath.Default") = cJob.ExportFolder
       '
       For Each cMachinery As clPrintMachinery In cJob.Machineries
        cMachinery.ExportFolder = cJob.ExportFolder
        cMachinery.ExportSubFolder = String.Empty
        cMachinery.ExportFileFormat = cJob.ExportFileFormat
        strLastExportFolder = cMachinery.ExportSubFolder
       Next
       evExportDone = New EventHandler(Of EventArgs(Of enPrintReportState))(Sub(ByVal sender As Object, ByVal e As EventArgs(Of enPrintReportState))
                                                                             RemoveHandler Me.Engine.JobEnded, evExportDone
                                                                             If (e.Value = enPrintReportState.Ended _
                                                                              Or
                                                                              e.Value = enPrintReportState.EndedWithErrors
                                                                             ) Then
                                                                              Dim strLastExportDirectory As String = IO.Path.Combine(cJob.ExportFolder, strLastExportFolder)
                                                                              If (IO.Directory.Exists(strLastExportDirectory)) Then
                                                                               BaseApp.OpenURL(strLastExportDirectory)
                                                                              End If
                                                                             End If
                                                                            End Sub)
       AddHandler Me.Engine.JobEnded, evExportDone '<-  Accodo l'handler di gestione evento
       boResult = proStartCurrentJob(tskOperation)
       '
      End If
     End If
    End Using
    '
   End If
   '
  Catch ex As Exception
   '
   boResult = False
   BaseApp.Current.GlobalLogger.Append("PrintEngine", ex)
   '
  End Try
  '
  Return boResult
  '
 End Function

 ''' <summary>
 ''' Avvia l'esportazione su file del lavoro
 ''' </summary>
 ''' <param name="cMachinery">Lavoro di riferimento</param>
 ''' <returns>VERO se il processo e' andato a buon fine</returns>
 ''' <remarks></remarks>
Public Overridable Function StartExportJob(ByVal cMachinery As clPrintMachinery) As Boolean
  Return Me.StartExportJob(cMachinery, enPrintReportOperations.None)
 End Function

 ''' <summary>
 ''' Avvia l'esportazione su file del lavoro
 ''' </summary>
 ''' <param name="cMachinery">Macchina di riferimento</param>
 ''' <param name="iAdditionalOperation">Operazione aggiuntiva. Used only to merge or split multi reporting</param>
 ''' <returns>VERO se il processo e' andato a buon fine</returns>
 ''' <remarks></remarks>
Public Overridable Function StartExportJob(ByVal cMachinery As clPrintMachinery, ByVal iAdditionalOperation As enPrintReportOperations) As Boolean
  '
  Dim boResult As Boolean = False
  '
  Try
   '
   Dim boContinueOperation As Boolean = True
   '
   If (cMachinery IsNot Nothing) Then
    '
    If (Me.Engine Is Nothing) Then
     Me.Engine = New clPrintEngine
    End If
    Me.Engine.CurrentJob = New clPrintJob(Guid.NewGuid)
    Me.Engine.CurrentJob.Machineries.Add(cMachinery)
    '
   Else
    '
    boContinueOperation = False
    '
   End If
   '
   If (boContinueOperation) Then
    '
    Dim strExportFormat As String = BaseApp.GetString(cMachinery.ExportFileFormat.ToString)
    boContinueOperation = False
    If (iAdditionalOperation = enPrintReportOperations.Merge) Then
     Dim strFilter As String = String.Format("{0} (*{1})|*{2}", strExportFormat, cMachinery.ExportFileExtension.ToUpperInvariant, cMachinery.ExportFileExtension)
     Using frmDialogFile As New SaveFileDialog
      frmDialogFile.Title = BaseApp.GetStringFormat("Seleziona il percorso dove esportare il file in formato {0}", strExportFormat)
      frmDialogFile.InitialDirectory = cMachinery.ExportFolder
      frmDialogFile.Filter = strFilter
      If (frmDialogFile.ShowDialog() = DialogResult.OK) Then
       If (Not (String.IsNullOrEmpty(frmDialogFile.FileName))) Then '<- Seleziona solo se ho ottenuto un valore
        cMachinery.ExportFileName = frmDialogFile.FileName
        cMachinery.ExportFolder = TempFiles.AddFolder
        cMachinery.ExportSubFolder = String.Empty
        clUtente.CurrentUser.Configurazione("CEM4230300.absPrintEngineManager.StartExportJob.SelectedPath.Default") = IO.Path.GetDirectoryName(cMachinery.ExportFileName)
        boContinueOperation = True
       End If
      End If
     End Using
    Else
     Using frmDialog As New FolderBrowserDialog
      frmDialog.Description = BaseApp.GetStringFormat("Seleziona la cartella dove esportare i file in formato {0}", strExportFormat)
      frmDialog.SelectedPath = cMachinery.ExportFolder
      frmDialog.ShowNewFolderButton = True
      If (frmDialog.ShowDialog() = DialogResult.OK) Then
       If (Not (String.IsNullOrEmpty(frmDialog.SelectedPath))) Then '<- Seleziona solo se ho ottenuto un valore
        '
        cMachinery.ExportFolder = frmDialog.SelectedPath
        cMachinery.ExportSubFolder = String.Empty '<- Il sistema andra' a leggere dal report senza user interaction
        clUtente.CurrentUser.Configurazione("CEM4230300.absPrintEngineManager.StartExportJob.SelectedPath.Default") = cMachinery.ExportFolder
        boContinueOperation = True
        '
       End If
      End If
     End Using
    End If
    '
    If (boContinueOperation) Then
     '
     Dim evExportDone As EventHandler(Of EventArgs(Of enPrintReportState)) = Nothing
     Dim iOperation As enPrintReportOperations = enPrintReportOperations.Export
     If (iAdditionalOperation <> enPrintReportOperations.None) Then
      '
      iOperation = iOperation Or iAdditionalOperation
      '
     End If
     evExportDone = New EventHandler(Of EventArgs(Of enPrintReportState))(Sub(ByVal sender As Object, ByVal e As EventArgs(Of enPrintReportState))
                                                                           RemoveHandler Me.Engine.JobEnded, evExportDone
                                                                           If (e.Value = enPrintReportState.Ended _
                                                                            Or
                                                                            e.Value = enPrintReportState.EndedWithErrors
                                                                           ) Then
                                                                            Dim strLastExportDirectory As String = cMachinery.ExportFileName
                                                                            If (String.IsNullOrEmpty(strLastExportDirectory)) Then
                                                                             strLastExportDirectory = IO.Path.Combine(cMachinery.ExportFolder, cMachinery.ExportSubFolder)
                                                                            Else
                                                                             strLastExportDirectory = IO.Path.GetDirectoryName(strLastExportDirectory)
                                                                            End If
                                                                            If (Not (String.IsNullOrEmpty(strLastExportDirectory)) AndAlso
                                                                             IO.Directory.Exists(strLastExportDirectory)) Then
                                                                             BaseApp.OpenURL(strLastExportDirectory)
                                                                            End If
                                                                           End If
                                                                          End Sub)
     AddHandler Me.Engine.JobEnded, evExportDone '<-  Accodo l'handler di gestione evento
     boResult = proStartCurrentJob(iOperation)
     '
    End If
    '
   End If
   '
  Catch ex As Exception
   '
   boResult = False
   BaseApp.Current.GlobalLogger.Append("PrintEngine", ex)
   '
  End Try
  '
  Return boResult
  '
 End Function

#End Region

#End Region


#Region " Queue Methods "

#Region " Rebuild "

 Public Function RebuildPrintReportQueueOperation(ByVal iCurrentOperation As enPrintReportOperations) As Integer
  '
  Dim intResult As Integer = 0
  '
  Dim cEng As clPrintEngine = Me.Engine
  If (cEng IsNot Nothing) Then
   Dim cJob As clPrintJob = cEng.CurrentJob
   If (cJob.Machineries.Count = 1) Then
    Dim cMac As clPrintMachinery = cJob.Machineries.First
    If (cMac.Parent Is Nothing) Then '<- Solo la macchina
     intResult = Me.RebuildPrintReportQueueOperation(cMac, iCurrentOperation)
    Else '<- Il lavoro con la macchina
     intResult = Me.RebuildPrintReportQueueOperation(cJob, iCurrentOperation)
    End If
   ElseIf (cJob.Machineries.Count > 0) Then '<- Il lavoro
    intResult = Me.RebuildPrintReportQueueOperation(cJob, iCurrentOperation)
   End If
  End If
  '
  Return intResult
  '
 End Function

 Public Function RebuildPrintReportQueueOperation(ByVal cJob As clPrintJob, ByVal iCurrentOperation As enPrintReportOperations) As Integer

  Dim intResult As Integer = 0

  Dim cEng As clPrintEngine = Me.Engine
  Try
   '
   If (cJob Is Nothing) Then
    If (cEng IsNot Nothing) Then
     cEng.CurrentJob = Nothing
    End If
    Exit Try
   End If

   If (cEng Is Nothing) Then
    cEng = New clPrintEngine
   End If
   If (cEng.CurrentJob IsNot cJob) Then '<-  Eseguo l'assegnazione quando a seguito dell'istruzione "If(cEng IsNot Nothing)" ho acceduto ad una istanza differente di "clPrintEngine" come ad esempio "New" o altra istanza "Engine"
    cEng.CurrentJob = cJob
   End If
   '
   '
   intResult = cEng.RebuildPrintReportQueueOperationState(iCurrentOperation, enPrintReportState.InQueue)
   '
  Catch ex As Exception

   intResult = -1
   BaseApp.Current.GlobalLogger.Append("PrintEngine", ex)

  Finally

   Me.Engine = cEng

  End Try

  Return intResult

 End Function

 Public Function RebuildPrintReportQueueOperation(ByVal cMachinery As clPrintMachinery, ByVal iCurrentOperation As enPrintReportOperations) As Integer
  '
  Dim intResult As Integer = 0
  '
  Dim cEng As clPrintEngine = Me.Engine
  Try
   '
   If (cMachinery Is Nothing) Then
    '
    If (cMachinery IsNot Nothing AndAlso cEng IsNot Nothing) Then
     Dim cJob As clPrintJob = cEng.CurrentJob
     If (cJob.Machineries.Contains(cMachinery)) Then
      cJob.Machineries.Remove(cMachinery)
      intResult = cEng.RebuildPrintReportQueueOperationState(cMachinery, iCurrentOperation, enPrintReportState.InQueue)
     End If
    End If
    '
   Else
    '
    If (cEng Is Nothing) Then
     cEng = New clPrintEngine
     '
     cEng.CurrentJob.Machineries.Add(cMachinery)
     '
    Else
     '
     Dim cJob As clPrintJob = cEng.CurrentJob
     If (Not cJob.Machineries.Contains(cMachinery)) Then
      cJob.Machineries.Add(cMachinery)
     End If
     '
    End If
    '
    intResult = cEng.RebuildPrintReportQueueOperationState(cMachinery, iCurrentOperation, enPrintReportState.InQueue)
    '
   End If
   '
  Catch ex As Exception

   intResult = -1
   BaseApp.Current.GlobalLogger.Append("PrintEngine", ex)

  Finally

   Me.Engine = cEng

  End Try

  Return intResult

 End Function

#End Region

#Region " Gets "

 ''' <summary>
 ''' Restituisce il numero di documenti e report caricati
 ''' </summary>
 ''' <returns>Report Detail Row</returns>
 ''' <remarks></remarks>
 Public Overridable Function GetStatsString(ByVal cSelection As clPrintJob) As String
  '
  Dim sbResult As System.Text.StringBuilder = Nothing
  '
  If (cSelection IsNot Nothing _
   AndAlso
   cSelection.Machineries.Count > 0
  ) Then
   '
   Dim intCountMac As Integer = 0
   Dim intCountDoc As Integer = 0
   Dim intCountRep As Integer = 0
   '
   For Each cMac As clPrintMachinery In cSelection.Machineries
    If (cMac.LastSync = cSelection.LastSync) Then
     intCountMac += 1
     If (cMac.Documents.Count > 0) Then
      For Each cDoc As clPrintDocument In cMac.Documents
       If (cDoc.LastSync = cSelection.LastSync) Then
        intCountDoc += 1
        If (cDoc.Reports.Count > 0) Then
         For Each cRep As clPrintReport In cDoc.Reports
          intCountRep += 1
         Next
        End If
       End If
      Next
     End If
    End If
   Next
   '
   If (intCountMac = 1) Then
    sbResult = New System.Text.StringBuilder(BaseApp.GetString("Una macchina"))
   Else
    sbResult = New System.Text.StringBuilder(BaseApp.GetStringFormat("{0} macchine", intCountMac))
   End If
   If (intCountDoc = 1) Then
    sbResult.Append(", ")
    sbResult.Append(BaseApp.GetString("Un documento").ToLowerInvariant)
   ElseIf (intCountDoc > 0) Then
    sbResult.Append(", ")
    sbResult.Append(BaseApp.GetStringFormat("{0} documenti", intCountDoc))
   End If
   If (intCountRep = 1) Then
    sbResult.Append(", ")
    sbResult.Append(BaseApp.GetString("Un report").ToLowerInvariant)
   ElseIf (intCountRep > 0) Then
    sbResult.Append(", ")
    sbResult.Append(BaseApp.GetStringFormat("{0} report", intCountRep))
   End If
   '
  End If
  '
  If (sbResult IsNot Nothing) Then
   Return sbResult.ToString
  Else
   Return String.Empty
  End If
  '
 End Function

#End Region

#End Region

 ''' <summary>
 ''' Controlla che ci sia un processo in esecuzione e lo avvia
 ''' </summary>
 ''' <param name="iCurrentOperation">Operazione da rieseguire</param>
 ''' <returns></returns>
 ''' <remarks></remarks>
Protected Overridable Function proStartCurrentJob(ByVal iCurrentOperation As enPrintReportOperations) As Boolean
  '
  Dim boResult As Boolean = False
  '
  If (RebuildPrintReportQueueOperation(iCurrentOperation) > 0) Then
   '
   If (Page IsNot Nothing _
    AndAlso
    TypeOf Page Is INavajoPage
   ) Then
    '
    Dim cNavajo As INavajoPage = CType(Page, INavajoPage)
    '
    AddHandler Page.Navigating, AddressOf Page_Navigating
    cNavajo.Init() '<- Refresh the page loading all properties values
    Parent.Navigate(cNavajo)
    '
   Else
    '
    Parent.ReloadCurrentPage()
    Page_Navigating(Me, Nothing) '<- Chiama l'evento sulle procedure come se fosse la pagina
    '
   End If
   boResult = True
   '
  Else
   '
   boResult = False
   '
  End If
  '
  Return boResult
  '
 End Function

 ''' <summary>
 ''' Restituisce i parametri e il tipo della pagina corrente
 ''' </summary>
 ''' <returns> ID ed il tipo della pagina corrente</returns>
 ''' <remarks></remarks>
Protected Overridable Function proGetCurrentPrintPageParametersAndType() As Tuple(Of Guid, Type)
  '
  Dim Result As New Tuple(Of Guid, Type)(Guid.Empty, Nothing)
  '
  Try
   '
   Dim uriURL As System.Uri = Me.Parent.Chronology.CurrentURL
   If (uriURL IsNot Nothing _
    AndAlso
    Not (String.IsNullOrEmpty(uriURL.Query))
   ) Then
    Dim strPageName As String = uriURL.LocalPath
    Dim typPage As Type = Nothing
    '
    ' Pagina di stampa della macchina
    If (strPageName = "/home/mac/print.html") Then
     typPage = GetType(clPrintMachinery) '<- E' un modo per non creare codice fortemente accoppiato
    End If
    '
    ' Pagina di stampa del lavoro
    If (strPageName = "/home/admin/legacy.html") Then
     typPage = GetType(clPrintJob) '<- E' un modo per non creare codice fortemente accoppiato
    End If

    If (typPage IsNot Nothing) Then
     Dim colQuery As Dictionary(Of String, String) = Me.Parent.GetURLQueryParameters(uriURL.Query)
     If (colQuery IsNot Nothing) Then
      If (colQuery.ContainsKey("GUID") = True) Then
       Result = New Tuple(Of Guid, Type)(Guid.Parse(colQuery.Item("GUID").ToString), typPage)
      End If
     End If
    End If
   End If
   '
  Catch ex As Exception
   Result = New Tuple(Of Guid, Type)(Guid.Empty, Nothing)
  End Try

  Return Result

 End Function

#End Region

#Region " Event Handlers "

 ''' <summary>
 ''' Processa l'esecuzione di un report
 ''' </summary>
 ''' <param name="sender">Chiamante</param>
 ''' <param name="e">Parametri passati</param>
 ''' <remarks></remarks>
 Protected Sub report_Add(ByVal sender As clNavajoFakeWebServer, ByVal e As NavigatingDelegateCancelEventArgs(Of clPrintMachinery))
  '
  If (Me IsNot Nothing _
   AndAlso
   e.Value IsNot Nothing
  ) Then
   '
   Dim strGUIDDoc As String = e.Parameters("gGUID")
   If (clPrintEngine.ChooseReport(e.Value.Documents(Guid.Parse(strGUIDDoc)))) Then
    '
    If (e.Value.Parent IsNot Nothing) Then
     RebuildPrintReportQueueOperation(e.Value.Parent, enPrintReportOperations.Print)
    Else
     RebuildPrintReportQueueOperation(e.Value, enPrintReportOperations.Print)
    End If
    '
    '
    sender.ReloadCurrentPage()
    '
   End If
   '
  End If
  '
 End Sub

 ''' <summary>
 ''' Processa l'eliminazione report
 ''' </summary>
 ''' <param name="sender">Chiamante</param>
 ''' <param name="e">Parametri passati</param>
 ''' <remarks></remarks>
 Protected Sub report_Del(ByVal sender As clNavajoFakeWebServer, ByVal e As NavigatingDelegateCancelEventArgs(Of clPrintMachinery))
  '
  If (Me IsNot Nothing _
   AndAlso
   e.Value IsNot Nothing
  ) Then
   '
   '
   Dim strGUIDDoc As String = e.Parameters("gGUID")

   Dim cDoc As clPrintDocument = e.Value.Documents(Guid.Parse(strGUIDDoc))
   If (cDoc IsNot Nothing) Then
    '
    Dim strGUIDDocRep As String = e.Parameters("gGUIDReport")
    If (cDoc.Reports.Remove(Guid.Parse(strGUIDDocRep))) Then
     '
     '
     If (e.Value.Parent IsNot Nothing) Then
      RebuildPrintReportQueueOperation(e.Value.Parent, enPrintReportOperations.Print)
     Else
      RebuildPrintReportQueueOperation(e.Value, enPrintReportOperations.Print)
     End If
     '
     ' Aggiorno il contenuto dello schermo
     sender.ReloadCurrentPage()
     '
    End If
    '
   End If
   '
  End If
  '
 End Sub

 ''' <summary>
 ''' Processa l'apertura file report
 ''' </summary>
 ''' <param name="sender">Chiamante</param>
 ''' <param name="e">Parametri passati</param>
 ''' <remarks></remarks>
 Protected Sub report_Open(ByVal sender As clNavajoFakeWebServer, ByVal e As NavigatingDelegateCancelEventArgs(Of clPrintMachinery))
  '
  If (Me IsNot Nothing _
   AndAlso
   e.Value IsNot Nothing
  ) Then
   '
   Dim strGUIDDoc As String = e.Parameters("gGUID")
   Dim cDoc As clPrintDocument = e.Value.Documents(Guid.Parse(strGUIDDoc))
   Try
    '
    If (Not (clPrintEngine.Open(cDoc))) Then
     sender.ReloadCurrentPage()
    End If
    e.Cancel = False
    '
   Catch ex As Exception
    '
    e.Cancel = True
    '
   End Try
   '
  End If
  '
 End Sub

 ''' <summary>
 ''' Processa l'esecuzione preview di un report
 ''' </summary>
 ''' <param name="sender">Chiamante</param>
 ''' <param name="e">Parametri passati</param>
 ''' <remarks></remarks>
 Protected Sub report_Preview(ByVal sender As clNavajoFakeWebServer, ByVal e As NavigatingDelegateCancelEventArgs(Of clPrintMachinery))
  '
  If (Me IsNot Nothing _
   AndAlso
   e.Value IsNot Nothing
  ) Then
   '
   Dim strGUIDDoc As String = e.Parameters("gGUID")
   Dim strGUIDDocRep As String = e.Parameters("gGUIDReport")
   Dim cDoc As clPrintDocument = e.Value.Documents(Guid.Parse(strGUIDDoc))
   Dim cDocRep As clPrintReport = If(cDoc Is Nothing, Nothing, cDoc.Reports(Guid.Parse(strGUIDDocRep)))
   '
   Try
    If Not (clPrintEngine.PrintPreview(cDocRep)) Then '<- Lancia la preview: se ritorna FALSO significa che qualcosa non funziona
     '
     sender.ReloadCurrentPage() '<- Ricarica la pagina e le banca dati
     '
     '
    End If
    e.Cancel = False
    '
   Catch ex As Exception
    e.Cancel = True
   End Try
   '
  End If
  '
 End Sub

 ''' <summary>
 ''' Processa la stampa multipla
 ''' </summary>
 ''' <param name="sender">Chiamante</param>
 ''' <param name="e">Parametri passati</param>
 ''' <remarks></remarks>
 Protected Sub report_Print(ByVal sender As clNavajoFakeWebServer, ByVal e As NavigatingDelegateCancelEventArgs(Of ISupportPrintReportQueue))
  '
  If (Me IsNot Nothing _
   AndAlso
   e.Value IsNot Nothing
  ) Then
   '
   If (TypeOf e.Value Is clPrintMachinery) Then
    ' Gestisco le singole macchine (1 to n)
    Me.StartPrintJob(CType(e.Value, clPrintMachinery))
    sender.ReloadCurrentPage()
    '
   ElseIf (TypeOf e.Value Is clPrintJob) Then
    ' Gestisco il lavoro (n to n)
    Me.StartPrintJob(CType(e.Value, clPrintJob))
    sender.ReloadCurrentPage()
    '
   End If
   '
  End If
  '
 End Sub

 ''' <summary>
 ''' Processa l'esportazione multipla
 ''' </summary>
 ''' <param name="sender">Chiamante</param>
 ''' <param name="e">Parametri passati</param>
 ''' <remarks></remarks>
 Protected Sub report_Export(ByVal sender As clNavajoFakeWebServer, ByVal e As NavigatingDelegateCancelEventArgs(Of ISupportPrintReportQueue))
  '
  If (Me IsNot Nothing _
   AndAlso
   e.Value IsNot Nothing
  ) Then
   '
   Dim strAdditionalOperation As String = e.Parameters("AdditionalOperation")
   Dim iAdditionalOperation As enPrintReportOperations = enPrintReportOperations.None
   If (strAdditionalOperation = enPrintReportOperations.Merge.ToString) Then
    iAdditionalOperation = enPrintReportOperations.Merge
   ElseIf (strAdditionalOperation = enPrintReportOperations.SaveToDB.ToString) Then
    iAdditionalOperation = enPrintReportOperations.SaveToDB
   End If

   If (TypeOf e.Value Is clPrintMachinery) Then
    ' Gestisco le singole macchine (1 to n)
    Me.StartExportJob(CType(e.Value, clPrintMachinery), iAdditionalOperation)
    sender.ReloadCurrentPage()
    '
   ElseIf (TypeOf e.Value Is clPrintJob) Then
    ' Gestisco il lavoro (n to n)
    Me.StartExportJob(CType(e.Value, clPrintJob), iAdditionalOperation)
    sender.ReloadCurrentPage()
    '
   End If
   '
  End If
  '
 End Sub

 ''' <summary>
 ''' Processa l'esportazione multipla
 ''' </summary>
 ''' <param name="sender">Chiamante</param>
 ''' <param name="e">Parametri passati</param>
 ''' <remarks></remarks>
 Protected Sub report_Export_FormatType(ByVal sender As clNavajoFakeWebServer, ByVal e As NavigatingDelegateCancelEventArgs(Of ISupportPrintReportQueue))
  '
  If (Me IsNot Nothing _
   AndAlso
   e.Value IsNot Nothing
  ) Then
   '
   Dim iFormatType As ExportFormatType = CType(e.Parameters("iFormatType"), ExportFormatType)
   Dim iCurrnetFormatType As ExportFormatType = Nothing
   If (TypeOf e.Value Is clPrintMachinery) Then
    ' Gestisco le singole macchine (1 to n)
    iCurrnetFormatType = CType(e.Value, clPrintMachinery).ExportFileFormat
   ElseIf (TypeOf e.Value Is clPrintJob) Then
    ' Gestisco il lavoro (n to n)
    iCurrnetFormatType = CType(e.Value, clPrintJob).ExportFileFormat
   End If
   If (iFormatType <> iCurrnetFormatType) Then
    If (TypeOf e.Value Is clPrintMachinery) Then
     CType(e.Value, clPrintMachinery).ExportFileFormat = CType(iFormatType, ExportFormatType)
    ElseIf (TypeOf e.Value Is clPrintJob) Then
     CType(e.Value, clPrintJob).ExportFileFormat = CType(iFormatType, ExportFormatType)
    End If
    sender.ReloadCurrentPage()
   End If
   '
  End If
  '
 End Sub

 ''' <summary>
 ''' Processa la selezione multipla di report della coda
 ''' </summary>
 ''' <param name="sender">Chiamante</param>
 ''' <param name="e">Parametri passati</param>
 ''' <remarks></remarks>
 Protected Sub report_Default(ByVal sender As clNavajoFakeWebServer, ByVal e As NavigatingDelegateCancelEventArgs(Of ISupportPrintReportQueue))
  '
  If (Me IsNot Nothing _
   AndAlso
   e.Value IsNot Nothing _
   AndAlso
   TypeOf e.Value Is clPrintMachinery
  ) Then
   '
   Dim cMachinery As clPrintMachinery = CType(e.Value, clPrintMachinery)
   Dim intChangedNumber As Integer = 0
   Dim enuDocuments As IEnumerable(Of clPrintDocument) = cMachinery.Documents
   If (enuDocuments IsNot Nothing _
    AndAlso
    enuDocuments.Count > 0
   ) Then
    For Each cDocument As clPrintDocument In enuDocuments
     intChangedNumber += clPrintEngine.ChooseReportDefault(cDocument)
    Next
    If (intChangedNumber > 0) Then
     If (cMachinery.Parent IsNot Nothing) Then
      RebuildPrintReportQueueOperation(cMachinery.Parent, enPrintReportOperations.Print)
     Else
      RebuildPrintReportQueueOperation(cMachinery, enPrintReportOperations.Print)
     End If
     sender.ReloadCurrentPage()
    End If
   End If
   '
  End If
  '
 End Sub

 ''' <summary>
 ''' Processa la selezione multipla di report della coda
 ''' </summary>
 ''' <param name="sender">Chiamante</param>
 ''' <param name="e">Parametri passati</param>
 ''' <remarks></remarks>
 Protected Sub report_Clear(ByVal sender As clNavajoFakeWebServer, ByVal e As NavigatingDelegateCancelEventArgs(Of ISupportPrintReportQueue))
  '
  If (Me IsNot Nothing _
   AndAlso
   e.Value IsNot Nothing
  ) Then
   '
   Dim intChangedNumber As Integer = 0
   Dim enuDocuments As IEnumerable(Of clPrintDocument) = Nothing
   If (TypeOf e.Value Is clPrintMachinery) Then
    enuDocuments = CType(e.Value, clPrintMachinery).Documents
   ElseIf (TypeOf e.Value Is clPrintJob) Then
    enuDocuments = CType(e.Value, clPrintJob).Machineries.SelectMany(Function(mac As clPrintMachinery) mac.Documents)
   End If
   If (enuDocuments IsNot Nothing _
    AndAlso
    enuDocuments.Count > 0
   ) Then
    For Each cDocument As clPrintDocument In enuDocuments
     Dim cnt As Integer = cDocument.Reports.Count
     '
     ' Rimuove solo i report associati al documento senza rimuovere il documento
     If (cnt > 0) Then
      cDocument.Reports.Clear()
      intChangedNumber += cnt
     End If
    Next
   End If
   If (intChangedNumber > 0) Then
    e.Value.CurrentState = enPrintReportState.None
    e.Value.CurrentOperation = enPrintReportOperations.None
    e.Value.PrintReportQueue = Nothing
    '
    ' Aggiorno il contenuto dello schermo
    sender.ReloadCurrentPage()
    '
   End If
   '
  End If
  '
 End Sub

#Region " Print Engine Page Handler "

 ''' <summary>
 ''' Processa il comando per la creazione di un task print engine nella pagina di riferimento
 ''' </summary>
 ''' <param name="sender">Chiamante</param>
 ''' <param name="e">Parametri passati</param>
 ''' <remarks></remarks>
 Protected Overridable Sub Page_Navigating(ByVal sender As Object, ByVal e As CancelEventArgs(Of String))
  '
  If (sender Is Parent _
   OrElse
   sender Is Page _
      OrElse
      sender Is Me
  ) Then
   '
   If (sender Is Parent) Then
    RemoveHandler Parent.Navigating, AddressOf Page_Navigating
   End If
   If (sender Is Page) Then
    RemoveHandler Page.Navigating, AddressOf Page_Navigating
   End If
   '
   If (Parent.BackgroundTasks.Task(PRINT_ENGINE) Is Nothing) Then
    ' Creazione della procedura parallela per la stampa
    Dim evWorker As New System.ComponentModel.DoWorkEventHandler(AddressOf PrintJob_DoWork)
    Dim evWorkerProgress As New System.ComponentModel.ProgressChangedEventHandler(Sub(ByVal sender2 As Object, ByVal e2 As ProgressChangedEventArgs)
                                                                                    '
                                                                                    Select Case (e2.ProgressPercentage)
                                                                                     Case 6
                                                                                      Dim cParam As Tuple(Of Guid, Type) = Me.proGetCurrentPrintPageParametersAndType
                                                                                      Dim strContainer As String = String.Format(absPrintEngineManager.PRINT_ENGINE_BANNER_MASK, cParam.Item1.ToString)
                                                                                      Dim strHtml As String = If(e2.UserState Is Nothing, String.Empty, e2.UserState.ToString)
                                                                                      Parent.OnRefreshingNodeOuterHTML(strContainer, strHtml)
                                                                                      System.Windows.Forms.Application.DoEvents()
                                                                                     Case 2
                                                                                      Dim cParam As Tuple(Of Guid, Type) = Me.proGetCurrentPrintPageParametersAndType
                                                                                      Dim strContainer As String = String.Format(absPrintEngineManager.PRINT_ENGINE_PROGRESS_MASK, cParam.Item1.ToString)
                                                                                      Dim strHtml As String = If(e2.UserState Is Nothing, String.Empty, e2.UserState.ToString)
                                                                                      Parent.OnRefreshingNodeInnerHTML(strContainer, strHtml)
                                                                                      System.Windows.Forms.Application.DoEvents()

                                                                                     Case 0
                                                                                      Dim strHtml As String = If(e2.UserState Is Nothing, String.Empty, e2.UserState.ToString)
                                                                                      Parent.OnRefreshingNodeInnerHTML(absPrintEngineManager.PRINT_ENGINE_COUNT, strHtml)
                                                                                      System.Windows.Forms.Application.DoEvents()

                                                                                     Case 8
                                                                                      Dim cParam As Tuple(Of Guid, Type) = Me.proGetCurrentPrintPageParametersAndType
                                                                                      Dim strContainer As String = String.Format(absPrintEngineManager.PRINT_ENGINE_CONTENT_MASK, cParam.Item1.ToString)
                                                                                      Dim strHtml As String = If(e2.UserState Is Nothing, String.Empty, e2.UserState.ToString)
                                                                                      Parent.OnRefreshingNodeInnerHTML(strContainer, strHtml)
                                                                                      System.Windows.Forms.Application.DoEvents()
                                                                                    End Select
                                                                                    '
                                                                                   End Sub)
    Dim evWorkerCompleted As New System.ComponentModel.RunWorkerCompletedEventHandler(Sub(ByVal sender3 As Object, ByVal e3 As RunWorkerCompletedEventArgs)
                                                                                      If (Not (e3.Cancelled) AndAlso
                                                                                       e3.Result IsNot Nothing AndAlso
                                                                                       IsNumeric(e3.Result)
                                                                                      ) Then
                                                                                       Dim enuResult As enPrintReportState = CType(CInt(e3.Result), enPrintReportState)
                                                                                       Engine.OnJobEnded(enuResult)
                                                                                      End If
                                                                                     End Sub)
    Dim bwInstance As BackgroundWorker = Parent.BackgroundTasks.AddTask(absPrintEngineManager.PRINT_ENGINE,
                         evWorker,
                         evWorkerProgress,
                         evWorkerCompleted)
    bwInstance.RunWorkerAsync(Engine)
    '
   End If
  End If
  '
 End Sub

 ''' <summary>
 ''' Esegue l'handler routine per l'elaborazione della coda report di stampa
 ''' </summary>
 ''' <remarks></remarks>
 Protected Overridable Sub PrintJob_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
  '
  Dim bwSender As System.ComponentModel.BackgroundWorker = CType(sender, BackgroundWorker)

  If ((Not (e.Argument Is Nothing)) AndAlso (TypeOf e.Argument Is clPrintEngine)) Then
   Dim clEng As clPrintEngine = CType(e.Argument, clPrintEngine)
   Try
    Dim enuQueueState As enPrintReportState = enPrintReportState.None
    Dim intNextCode As Integer = 0
    AddHandler clEng.QueueStateChanged, AddressOf PrintEngine_QueueStateChanged
    AddHandler clEng.QueueCountChanged, AddressOf PrintEngine_QueueCountChanged
    AddHandler clEng.ReportStateChanged, AddressOf PrintEngine_ReportStateChanged
    enuQueueState = clEng.DeQueue(intNextCode)
    '
    e.Result = clEng.OnJobEnding(enuQueueState) '<- Assegno il risultato di ritorno
    Return
    '
   Catch ex As Exception
    '
    BaseApp.Current.GlobalLogger.Append("PrintEngine", ex)
    e.Result = CInt(enPrintReportState.EndedWithErrors)
    Return
    '
   Finally
    '
    RemoveHandler clEng.ReportStateChanged, AddressOf PrintEngine_ReportStateChanged
    RemoveHandler clEng.QueueCountChanged, AddressOf PrintEngine_QueueCountChanged
    RemoveHandler clEng.QueueStateChanged, AddressOf PrintEngine_QueueStateChanged
    '
    Dim paramCurrentPrintens As Tuple(Of Guid, Type) = proGetCurrentPrintPageParametersAndType()
    If (paramCurrentPrintens.Item1 <> Guid.Empty) Then

     ' Reload Forzato dello schermo dopo ogni evento asincrono notificato dal print engine

     Parent.ReloadCurrentPage()

    End If
    '
   End Try

  End If

  e.Cancel = True

 End Sub

 ''' <summary>
 ''' Processa un evento relativo la modifica alla coda di stampa con lo stato relativo del documento
 ''' </summary>
 ''' <param name="sender"></param>
 ''' <param name="e"></param>
 ''' <remarks></remarks>
 Private Sub PrintEngine_QueueStateChanged(ByVal sender As Object, ByVal e As CancelEventArgs(Of ISupportPrintReportQueue))
  If (sender IsNot Nothing _
   AndAlso
   TypeOf sender Is clPrintEngine _
   AndAlso
   e.Value IsNot Nothing
  ) Then
   '
   Dim cEng As clPrintEngine = CType(sender, clPrintEngine)
   Try
    Dim bwSender As System.ComponentModel.BackgroundWorker = Parent.BackgroundTasks.Task(PRINT_ENGINE)
    If (bwSender IsNot Nothing _
     AndAlso
     Not (bwSender.CancellationPending)
    ) Then
     Dim guidPage As Guid = proGetCurrentPrintPageParametersAndType.Item1
     If (guidPage <> Guid.Empty
     ) Then
      Dim guidChassis As Guid = Guid.Empty
      If (TypeOf e.Value Is clPrintMachinery) Then
       guidChassis = CType(e.Value, clPrintMachinery).MachineryGuid
      ElseIf (TypeOf e.Value Is clPrintJob) Then
       guidChassis = CType(e.Value, clPrintJob).JobGuid
      End If
      If (guidChassis = guidPage
      ) Then
       '
       Dim cBsAlert As tagBsDivAlert = Nothing
       If (TypeOf e.Value Is clPrintMachinery) Then
        cBsAlert = GeneratePrintBannerState(CType(e.Value, clPrintMachinery))
       ElseIf (TypeOf e.Value Is clPrintJob) Then
        cBsAlert = GeneratePrintBannerState(CType(e.Value, clPrintJob))
       End If

       If (cBsAlert IsNot Nothing) Then
        bwSender.ReportProgress(6, CType(cBsAlert, absTag).HTML)
       Else
        bwSender.ReportProgress(6, String.Empty)
       End If

      End If

     End If
    End If
   Catch ex As Exception
   End Try
  End If
  '
 End Sub

 ''' <summary>
 ''' Processa un evento relativo la modifica alla coda di stampa con lo stato relativo del report
 ''' </summary>
 ''' <param name="sender"></param>
 ''' <param name="e"></param>
 ''' <remarks></remarks>
 Private Sub PrintEngine_ReportStateChanged(ByVal sender As Object, ByVal e As CancelEventArgs(Of clPrintReport))
  If (sender IsNot Nothing _
   AndAlso
   TypeOf sender Is clPrintEngine _
   AndAlso
   e.Value IsNot Nothing
  ) Then
   '
   Dim cEng As clPrintEngine = CType(sender, clPrintEngine)
   Try
    Dim bwSender As System.ComponentModel.BackgroundWorker = Parent.BackgroundTasks.Task(PRINT_ENGINE)
    If (bwSender IsNot Nothing _
     AndAlso
     Not (bwSender.CancellationPending)
    ) Then
     Dim guidPage As Guid = proGetCurrentPrintPageParametersAndType.Item1
     If (guidPage <> Guid.Empty
     ) Then
      Dim cDad As ISupportPrintReportQueue = Nothing
      Dim strHTML As New System.Text.StringBuilder(1024)
      If (guidPage = cEng.CurrentJob.JobGuid
      ) Then
       cDad = cEng.CurrentJob
      ElseIf (guidPage = e.Value.Parent.Parent.MachineryGuid
      ) Then
       cDad = e.Value.Parent.Parent
      End If
      '
      If (cDad IsNot Nothing) Then
       Using cDiv As New clNavajoTagContainer(strHTML)
        GenerateQueueTable(cDiv, cDad)
       End Using
       bwSender.ReportProgress(8, strHTML.ToString)
      End If
      '
     End If
    End If
   Catch ex As Exception
   End Try
  End If
  '
 End Sub

 ''' <summary>
 ''' Processa un evento relativo la modifica alla coda di stampa con il numero complessivo dei report da elaborare
 ''' </summary>
 ''' <param name="sender"></param>
 ''' <param name="e"></param>
 ''' <remarks></remarks>
 Private Sub PrintEngine_QueueCountChanged(ByVal sender As Object, ByVal e As EventArgs)
  If (Not (sender Is Nothing) _
   AndAlso
   TypeOf (sender) Is clPrintEngine
  ) Then
   Dim cEng As clPrintEngine = CType(sender, clPrintEngine)
   Try
    Dim bwSender As System.ComponentModel.BackgroundWorker = Parent.BackgroundTasks.Task(PRINT_ENGINE)
    If (bwSender IsNot Nothing _
     AndAlso
     Not (bwSender.CancellationPending)
    ) Then
     Dim paramCurrentPrint As Tuple(Of Guid, Type) = proGetCurrentPrintPageParametersAndType()
     If (paramCurrentPrint.Item1 <> Guid.Empty
     ) Then

      Dim sbHTML As New System.Text.StringBuilder(1024)

      If (paramCurrentPrint.Item2 Is GetType(clPrintMachinery)) Then '<- Ok, siamo nella giusta pagina...
       Dim strSidebar As String = String.Format("/home/mac:SidebarMenu:{0}", paramCurrentPrint.Item1.ToString)
       Dim cBsMacSB As Integer = cEng.QueueCount
       bwSender.ReportProgress(0, cBsMacSB)
       Parent.Library(strSidebar) = Nothing
      End If

      Using cDiv As New clNavajoTagContainer(sbHTML)
       GenerateQueueProgressBar(cDiv)
      End Using
      bwSender.ReportProgress(2, sbHTML.ToString)

     End If

    End If
   Catch ex As Exception
   End Try
  End If
 End Sub

#End Region

#End Region

#Region " Dispose Management "

 Private disposedValue As Boolean = False        ' Per rilevare chiamate ridondanti

 ''' <summary>
 ''' Libera le risorse occupate
 ''' </summary>
 ''' <param name="disposing">Indica se liberare o no le risorse gestite</param>
 ''' <remarks></remarks>
 Protected Overridable Sub Dispose(ByVal disposing As Boolean)
  If Not Me.disposedValue Then
  End If
  Me.disposedValue = True
 End Sub

 ''' <summary>
 ''' Procedura di Dispose
 ''' </summary>
 ''' <remarks>Libera le risorse occupate</remarks>
 Public Sub Dispose() Implements IDisposable.Dispose
  Dispose(True)
 End Sub

#End Region

End Class

End Namespace
