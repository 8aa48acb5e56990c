Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI.Reports.Events

Imports System.IO

Namespace Core
''' <summary>
''' Singolo report da inviare in stampa.
''' </summary>
Public Class clPrintReport
    Inherits PrepareDataForReportCancelEventArgs
    ''' <summary>
    ''' Ultimo messaggio di errore generato da questo oggetto
    ''' </summary>
    Private sLastErrorLog As String = String.Empty
    ''' <summary>
    ''' Restituisce l'ultimo messaggio generato da questo oggetto e lo azzera
    ''' </summary>
    ''' <returns>Valore attuale del/dei messaggio/i di errore</returns>
    Public Function GetAndClearLastErrorLog() As String
        ' Read and reset: each message is returned once, then later calls give an empty string.
        Dim sResult As String = String.Empty
        'restituisce il messaggio attuale
        If Not String.IsNullOrEmpty(sLastErrorLog) Then
            sResult = sLastErrorLog
            'svuota il messaggio che era già stato letto
            sLastErrorLog = String.Empty
        End If
        'get
        Return sResult
    End Function
    ''' <summary>
    ''' Restituisce l'ultimo messaggio generato da questo oggetto
    ''' </summary>
    ''' <param name="sLastErrorLogNew">Sostituisce il messaggio di errore attuale con il contenuto specificato</param>
    ''' <returns>Valore attuale del messaggio di errore</returns>
    Public Function GetAndSetLastErrorLog(ByVal sLastErrorLogNew As String) As String
        ' A null or empty argument leaves the stored message unchanged; only
        ' GetAndClearLastErrorLog resets it.
        If Not String.IsNullOrEmpty(sLastErrorLogNew) Then
            sLastErrorLog = sLastErrorLogNew
        End If
        'get
        Return sLastErrorLog
    End Function
#Region "Collections & Ownership properties"
    ''' <summary>
    ''' Dettaglio di ReportCtrl dal database
    ''' </summary>
    Public Overridable Property ReportTarget As DataRow
        Get
            Return rowReportTarget
        End Get
        Protected Set(value As DataRow)
            rowReportTarget = value
        End Set
    End Property
    ''' <summary>
    ''' Dettaglio di ReportCtrl dal database
    ''' </summary>
    Private rowReportTarget As DataRow
    ''' <summary>
    ''' Documento responsabile di questo report
    ''' </summary>
    Public Overridable Property Parent As clPrintDocument
        Get
            Return cParent
        End Get
        Protected Set(value As clPrintDocument)
            cParent = value
        End Set
    End Property
    Private cParent As clPrintDocument
#End Region 'Collections & Ownership properties
#Region "Report state properties"
    ''' <summary>
    ''' GUID iniziale che identifica il report corrente
    ''' </summary>
    Public Overridable Property ReportGuid As Guid
        Get
            Return gReportGuid
        End Get
        Set(value As Guid)
            gReportGuid = value
        End Set
    End Property
    Private gReportGuid As Guid
    ''' <summary>
    ''' Espressione completa con la personalizzazione dell'utente della solo sezione di selezione delle condizioni, da formattare come 'RecordSelector'
    ''' </summary>
    Public Overridable Property RecordSelectionFormulaUser As String
        Get
            Return sRecordSelectionFormulaUser
        End Get
        Set(value As String)
            sRecordSelectionFormulaUser = value
        End Set
    End Property
    Private sRecordSelectionFormulaUser As String
    ''' <summary>
    ''' Stato di questo report rispetto al flusso di processamento
    ''' </summary>
    Public Overridable Property CurrentState As Enums.enPrintReportState
        Get
            Return iCurrentState
        End Get
        Set(value As Enums.enPrintReportState)
            iCurrentState = value
        End Set
    End Property
    Private iCurrentState As Enums.enPrintReportState
    ''' <summary>
    ''' Ultima operazione da effettuare con il seguente oggetto al prossimo ciclo
    ''' </summary>
    Public Overridable Property CurrentOperation As Enums.enPrintReportOperations
        Get
            Return iCurrentOperation
        End Get
        Set(value As Enums.enPrintReportOperations)
            If iCurrentOperation <> value Then
                iCurrentOperation = value
                ' Switching to any operation other than Merge or SaveToDB clears ExportFileName,
                ' so an exported path survives only into those steps. Setting the current
                ' operation again clears nothing, and ExportDefaultFileName is never cleared here.
                If iCurrentOperation <> Enums.enPrintReportOperations.Merge AndAlso
                    iCurrentOperation <> Enums.enPrintReportOperations.SaveToDB Then
                    'azzera il nome del file esportato
                    sExportFileName = String.Empty
                End If
            End If
        End Set
    End Property
    Private iCurrentOperation As Enums.enPrintReportOperations
    ''' <summary>
    ''' Ordine di stampa nella coda descritta dal database
    ''' </summary>
    Public Overridable Property QueueOrder As Integer
        Get
            Return iQueueOrder
        End Get
        Set(value As Integer)
            iQueueOrder = value
        End Set
    End Property
    Private iQueueOrder As Integer
#Region "State machine helper properties"
    ''' <summary>
    ''' Restituisce un valore true se lo stato attuale indica un record processabile
    ''' </summary>
    Public Overridable ReadOnly Property IsProcessable As Boolean
        Get
            Return CurrentState >= Enums.enPrintReportState.None AndAlso
                    CurrentState <= Enums.enPrintReportState.Aborting
        End Get
    End Property
    ''' <summary>
    ''' Nome completo del file esportato
    ''' </summary>
    Public Overridable Property ExportFileName As String
        Get
            Return sExportFileName
        End Get
        Set(value As String)
            sExportFileName = value
        End Set
    End Property
    Private sExportFileName As String
    Public Overridable Property ExportDefaultFileName As String
        Get
            Return sExportDefaultFileName
        End Get
        Set(value As String)
            sExportDefaultFileName = value
        End Set
    End Property
    Private sExportDefaultFileName As String
    ''' <summary>
    ''' Arguments are document QueueOrder, report QueueOrder and extension: 3, 12 and ".pdf" give
    ''' "0003-0012.pdf". Values above 9999 keep all their digits, and a negative value gets a
    ''' leading minus sign.
    ''' </summary>
    Public Const DEFAULT_FILENAME_MASK As String = "{0:0000}-{1:0000}{2}"
    Public Overridable ReadOnly Property ReportTitleShort As String
        Get
            Dim result As String = Me.ReportTitle
            ' Drops the last parenthesised part: "Titolo (A)" becomes "Titolo". A "(" at position
            ' 0 or as the last character leaves the title unchanged.
            Dim iPos As Integer = result.LastIndexOf("("c)
            If iPos > 0 AndAlso iPos < result.Length - 1 Then
                result = result.Substring(0, iPos).Trim
            End If
            Return result
        End Get
    End Property
#End Region 'State machine helper properties
#End Region 'Report state properties
#Region "Export file names"
    ''' <summary>
    ''' Calcola il nome del file di esportazione relativo alla cartella di esportazione
    ''' </summary>
    ''' <returns>Nome del file di esportazione relativo</returns>
    Public Function SetExportDefaultFileNameRelative() As String
        Dim sResult As String = String.Empty
        ' Parent.Parent is the machinery. Without a document or a machinery the name stays empty,
        ' because the extension comes from the machinery.
        Dim cMachinery As clPrintMachinery = If(Parent Is Nothing, Nothing, Parent.Parent)
        If cMachinery IsNot Nothing Then
            Dim sExtension As String = cMachinery.ExportFileExtension
            ' Uses both QueueOrder values as they are at call time; later changes are not
            ' reflected until this is called again.
            sResult = String.Format(DEFAULT_FILENAME_MASK, Parent.QueueOrder, QueueOrder, sExtension)
        End If
        ExportDefaultFileName = sResult
        Return ExportDefaultFileName
    End Function
    ''' <summary>
    ''' Calcola il percorso completo del file di esportazione
    ''' </summary>
    ''' <returns>Percorso completo del file di esportazione</returns>
    Public Function SetExportFileNameAbsolute() As String
        Dim sResult As String = String.Empty
        Dim cMachinery As clPrintMachinery = If(Parent Is Nothing, Nothing, Parent.Parent)
        ' Computed only when empty, so an existing default name is reused even if either
        ' QueueOrder has changed since.
        If String.IsNullOrEmpty(ExportDefaultFileName) Then
            SetExportDefaultFileNameRelative()
        End If
        If cMachinery IsNot Nothing Then
            ' Builds folder, subfolder and name, for example Documents, a yyyyMMdd-HHmmss folder
            ' and "0003-0012.pdf". Reading ExportFolder and ExportSubFolder may apply their
            ' defaults.
            sResult = Path.Combine(cMachinery.ExportFolder, cMachinery.ExportSubFolder, ExportDefaultFileName)
        Else
            ' Without a machinery the result is only the relative name, which may be empty.
            sResult = ExportDefaultFileName
        End If
        ExportFileName = sResult
        Return ExportFileName
    End Function
#End Region 'Export file names
#Region "Contructor"
    ''' <summary>
    ''' Crea una nuova istanza di clPrintreport associata ai dati di stampa specificati
    ''' </summary>
    ''' <param name="rowReportTargetNEW">Riga di dataset che descrive il report</param>
    Public Sub New(ByVal rowReportTargetNEW As DataRow)
        Me.New(rowReportTargetNEW, Nothing)
    End Sub
    ''' <summary>
    ''' Crea una nuova istanza di clPrintreport associata ai dati di stampa specificati
    ''' </summary>
    ''' <param name="rowReportTargetNEW">Riga di dataset che descrive il report</param>
    ''' <param name="cParentNEW">Responsabile del documento</param>
    Public Sub New(ByVal rowReportTargetNEW As DataRow, ByVal cParentNEW As clPrintDocument)
        MyBase.New(rowReportTargetNEW)
        rowReportTarget = rowReportTargetNEW
        cParent = cParentNEW
        ' Reports are keyed by this GUID in clPrintReportCollection. Every row with a null Titolo
        ' gets Guid.Empty, so only the first such report enters a collection.
        gReportGuid = If(rowReportTargetNEW.IsNull("Titolo"), Guid.Empty, StringExtensions.CreateGuid(rowReportTargetNEW("Titolo").ToString))
        sRecordSelectionFormulaUser = String.Empty
        iCurrentState = Enums.enPrintReportState.None
        iCurrentOperation = Enums.enPrintReportOperations.None
        iQueueOrder = 0
        sExportFileName = String.Empty
        sExportDefaultFileName = String.Empty
    End Sub
#End Region 'Contructor
End Class 'clPrintReport
''' <summary>
''' Collezione di Report da includere in un documento
''' </summary>
Public Class clPrintReportCollection
    Implements ICollection(Of clPrintReport)
#Region "Ownership properties"
    ''' <summary>
    ''' Documento responsabile del job principale
    ''' </summary>
    Public Overridable Property Parent As clPrintDocument
        Get
            Return cParent
        End Get
        Protected Set(value As clPrintDocument)
            cParent = value
        End Set
    End Property
    Private cParent As clPrintDocument
#End Region 'Ownership properties
#Region "Collection properties"
    ''' <summary>
    ''' Restituisce gli elementi attualmente presenti nella collezione corrente
    ''' </summary>
    Public Overridable ReadOnly Property Count As Integer Implements ICollection(Of clPrintReport).Count
        Get
            Return If(Me.dicInternal Is Nothing, 0, Me.dicInternal.Count)
        End Get
    End Property
    ''' <summary>
    ''' Restituisce o imposta la quantità massima di elementi gestibiti da questa collezione
    ''' </summary>
    Public Overridable Property CountLimit As Integer
        Get
            Return iCountLimit
        End Get
        Set(value As Integer)
            iCountLimit = value
        End Set
    End Property
    Private iCountLimit As Integer
    ''' <summary>
    ''' Restituisce un valore true se la quantità massima di elementi è nulla o negativa
    ''' </summary>
    Public Overridable ReadOnly Property IsReadOnly As Boolean Implements ICollection(Of clPrintReport).IsReadOnly
        Get
            ' True only when the limit is zero or negative; the constructor sets Integer.MaxValue, so a
            ' new collection reports False.
            Return CountLimit <= 0
        End Get
    End Property
    ''' <summary>
    ''' Restituisce l'elemento identificato dal GUID specificato
    ''' </summary>
    ''' <param name="gGuid">GUID dell'elemento da cercare e restituire</param>
    Default Public Overridable Property Item(ByVal gGuid As Guid) As clPrintReport
        Get
            'valore nullo nel caso in cui non sia presente
            Dim result As clPrintReport = Nothing
            'cerca la chiave corrispondente
            If Me.dicInternal IsNot Nothing Then
                If Not Me.dicInternal.TryGetValue(gGuid, result) Then result = Nothing
            End If
            'restituisce l'oggetto trovato
            Return result
        End Get
        Set(value As clPrintReport)
            ' Writes only when IsReadOnly is False, that is when CountLimit is positive, as the
            ' Add methods do.
            If Not Me.IsReadOnly Then
                If Me.dicInternal Is Nothing Then
                    If value IsNot Nothing Then
                        'crea una nuova collezione e inserisce la prima istanza
                        Me.dicInternal = New Dictionary(Of Guid, clPrintReport) From {
                            {gGuid, value}
                        }
                    End If
                Else
                    If Me.dicInternal.ContainsKey(gGuid) Then
                        'Disassocia l'elemento corrente
                        Me.dicInternal.Remove(gGuid)
                    End If
                    If value IsNot Nothing Then
                        'associa il nuovo elemento
                        Me.dicInternal.Add(gGuid, value)
                    End If
                End If
            End If
        End Set
    End Property
#End Region 'Collection properties
#Region "Collection methods"
    ''' <summary>
    ''' Crea e aggiunge un nuovo report con i dati specificati alla collezione corrente
    ''' </summary>
    ''' <param name="row">Riga di dataset contenente il record da cui creare l'elemento</param>
    Public Sub Add(ByVal row As DataRow)
        ' The limit is checked before building the report, so no object is created once the
        ' collection is full.
        If row IsNot Nothing AndAlso Me.Count < Me.CountLimit Then
            Dim reportNew As New clPrintReport(row, Me.Parent)
            Me.Add(reportNew)
        End If
    End Sub
    ''' <summary>
    ''' Aggiunge un report alla collezione corrente
    ''' </summary>
    ''' <param name="item">Report da aggiungere alla collezione corrente</param>
    Public Sub Add(ByVal item As clPrintReport) Implements ICollection(Of clPrintReport).Add
        ' The first report for a ReportGuid is kept; duplicates and anything beyond CountLimit are
        ' dropped without notice.
        If item IsNot Nothing AndAlso Me.Count < Me.CountLimit Then
            If Me.dicInternal Is Nothing Then
                'crea una nuova collezione e inserisce la prima istanza
                Me.dicInternal = New Dictionary(Of Guid, clPrintReport) From {
                    {item.ReportGuid, item}
                }
            Else
                If Not Me.Contains(item) Then Me.dicInternal.Add(item.ReportGuid, item)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Crea e aggiunge un nuovo report con i dati specificati alla collezione corrente rimuovendo il report più vecchio
    ''' </summary>
    ''' <param name="row">Riga di dataset contenente il record da cui creare l'elemento</param>
    Public Sub Push(ByVal row As DataRow)
        'rimuove l'elemento più vecchio, se presente nella lista
        If Me.dicInternal IsNot Nothing Then
            ' Drops the first entry the dictionary enumerates and then adds the row, so a full
            ' collection stays at its limit. The removal also happens when the row is Nothing or
            ' already present, and then the count goes down by one.
            Dim oldest As KeyValuePair(Of Guid, clPrintReport)
            For Each item As KeyValuePair(Of Guid, clPrintReport) In Me.dicInternal
                oldest = item
                Exit For
            Next item
            Me.dicInternal.Remove(oldest.Key)
            Me.dicInternal = New Dictionary(Of Guid, clPrintReport)(Me.dicInternal)
        End If
        'aggiunge il nuovo elemento
        Me.Add(row)
    End Sub
    ''' <summary>
    ''' Rimuove tutti gli elementi dalla collezione corrente
    ''' </summary>
    Public Sub Clear() Implements ICollection(Of clPrintReport).Clear
        If Me.dicInternal IsNot Nothing Then Me.dicInternal.Clear()
        Me.dicInternal = Nothing 'evita problemi di memory overflow dovuti ad un memory leak interno del Dictionary
    End Sub
    ''' <summary>
    ''' Copia gli elementi contenuti in questa lista nell'array destinazione
    ''' </summary>
    ''' <param name="array">Array destinazione</param>
    ''' <param name="arrayIndex">Indice iniziale dell'array destinazione da cui fare partire la copia</param>
    Public Sub CopyTo(ByVal array() As clPrintReport, ByVal arrayIndex As Integer) Implements ICollection(Of clPrintReport).CopyTo
        ' Copies nothing, without raising, when the array is null or empty, the index is negative,
        ' the collection is empty or the room left is too small.
        If array IsNot Nothing AndAlso array.Length > 0 AndAlso Me.dicInternal IsNot Nothing AndAlso arrayIndex >= 0 AndAlso array.Length - arrayIndex >= Me.dicInternal.Count Then
            Me.dicInternal.Values.CopyTo(array, arrayIndex)
        End If
    End Sub
    ''' <summary>
    ''' Restituisce un valore true se la collezione corrente contiene l'elemento specificato
    ''' </summary>
    ''' <param name="item">Elemento cercato</param>
    Public Function Contains(ByVal item As clPrintReport) As Boolean Implements ICollection(Of clPrintReport).Contains
        Return If(item Is Nothing, False, Me.Contains(item.ReportGuid))
    End Function
    ''' <summary>
    ''' Restituisce un valore true se la collezione corrente contiene il valore GUID specificato
    ''' </summary>
    ''' <param name="row">Riga di dataset contenente il record da cui ricavare l'identificativo cercato</param>
    Public Function Contains(ByVal row As DataRow) As Boolean
        If row IsNot Nothing Then
            ' Derives the key from Titolo as the constructor does, so a report is found only if
            ' CreateGuid returns the same value for the same Titolo text.
            Dim gGuid As Guid = StringExtensions.CreateGuid(row.Item("Titolo").ToString)
            Return Me.Contains(gGuid)
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Restituisce un valore true se la collezione corrente contiene il valore GUID specificato
    ''' </summary>
    ''' <param name="gGuid">Valore GUID associato all'elemento cercato</param>
    Public Function Contains(ByVal gGuid As Guid) As Boolean
        Return If(Me.dicInternal Is Nothing, False, Me.dicInternal.ContainsKey(gGuid))
    End Function
    ''' <summary>
    ''' Restituisce un iteratore sugli elementi contenuti nella collezione corrente
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator(Of clPrintReport) Implements IEnumerable(Of clPrintReport).GetEnumerator
        ' An empty enumerator before the first insert lets For Each run safely over an unused
        ' collection.
        Return If(Me.dicInternal IsNot Nothing, Me.dicInternal.Values.GetEnumerator(), Enumerable.Empty(Of clPrintReport)().GetEnumerator())
    End Function
    ''' <summary>
    ''' Rimuove dalla collezione corrente un oggetto report se questo esiste
    ''' </summary>
    ''' <param name="item">Elemento da rimuovere</param>
    Public Function Remove(ByVal item As clPrintReport) As Boolean Implements ICollection(Of clPrintReport).Remove
        Return If(item Is Nothing, False, Me.Remove(item.ReportGuid))
    End Function
    ''' <summary>
    ''' Rimuove dalla collezione corrente un oggetto report se questo esiste
    ''' </summary>
    ''' <param name="row">Riga di dataset contenente il record da cui ricavare l'identificativo da rimuovere</param>
    Public Function Remove(ByVal row As DataRow) As Boolean
        If row IsNot Nothing Then
            Dim gGuid As Guid = StringExtensions.CreateGuid(row.Item("Titolo").ToString)
            Return Me.Remove(gGuid)
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Rimuove dalla collezione corrente un oggetto report identificato dal valore GUID specificato
    ''' </summary>
    ''' <param name="gGuid">Valore GUID associato all'elemento da rimuovere</param>
    Public Function Remove(ByVal gGuid As Guid) As Boolean
        Dim result As Boolean = False
        If Me.dicInternal IsNot Nothing AndAlso Me.dicInternal.ContainsKey(gGuid) Then result = Me.dicInternal.Remove(gGuid)
        Return result
    End Function
    ''' <summary>
    ''' Restituisce un iteratore sugli elementi contenuti nella collezione corrente
    ''' </summary>
    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Me.GetEnumerator()
    End Function
    ''' <summary>
    ''' Lista interna contenente l'insieme di report da inviare in stampa
    ''' </summary>
    Private dicInternal As Dictionary(Of Guid, clPrintReport) = Nothing
#End Region 'Collection methods
#Region "Collection constructors"
    ''' <summary>
    ''' Crea una nuova collezione responsabile di Report
    ''' </summary>
    ''' <param name="cParentNEW">Oggetto responsabile di questa collezione</param>
    Public Sub New(ByVal cParentNEW As clPrintDocument)
        cParent = cParentNEW
        ' Integer.MaxValue leaves no practical limit on Add.
        iCountLimit = Integer.MaxValue 'qta illimitata
    End Sub
#End Region 'Collection constructors
End Class 'clPrintReportCollection
End Namespace
