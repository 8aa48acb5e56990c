Imports Jallavik.Framework
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Controls
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Web.Pages.Core.Interfaces

Namespace Core

''' <summary>
''' Gestisce un documento corrispondente al record di ReportCtrl e il relativo insieme di report da inviare in stampa.
''' </summary>
Public Class clPrintDocument
    ''' <summary>
    ''' Ultimo messaggio di errore generato da questo oggetto
    ''' </summary>
    Private sLastErrorLog As String = String.Empty
    ''' <summary>
    ''' Restituisce l'ultimo messaggio generato da questo oggetto e lo azzera
    ''' </summary>
    ''' <returns>Valore attuale del/dei messaggio/i di errore</returns>
    Public Function GetAndClearLastErrorLog() As String
        ' Read and reset: a second call with no new error in between returns an empty string, so
        ' each message is handed out once.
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
        ' A null or empty argument leaves the stored message unchanged, so this call cannot clear
        ' it; only GetAndClearLastErrorLog resets it.
        If Not String.IsNullOrEmpty(sLastErrorLogNew) Then
            sLastErrorLog = sLastErrorLogNew
        End If
        'get
        Return sLastErrorLog
    End Function
#Region "Collections & Ownership properties"
    ''' <summary>
    ''' Oggetto responsabile del job principale di stampa
    ''' </summary>
    Public Overridable Property Parent As clPrintMachinery
        Get
            Return cParent
        End Get
        Protected Set(value As clPrintMachinery)
            cParent = value
        End Set
    End Property
    Private cParent As clPrintMachinery
    ''' <summary>
    ''' Collezione dei report associati a questo record di ReportCtrl
    ''' </summary>
    Public Overridable ReadOnly Property Reports As clPrintReportCollection
        Get
            ' Created on first access with this document as owner, so Reports never returns
            ' Nothing even though the field stays Nothing until then.
            If colReports Is Nothing Then colReports = New clPrintReportCollection(Me)
            'get
            Return colReports
        End Get
    End Property
    ''' <summary>
    ''' Collezione dei report associati a questo record di ReportCtrl
    ''' </summary>
    Private colReports As clPrintReportCollection = Nothing
    ''' <summary>
    ''' Classe che fornisce i metodi di stampa dei reports e gestisce la configurazione dei report.
    ''' </summary>
    Public Overridable Property ReportManager As absReportMan
        Get
            Return cReportManager
        End Get
        Set(value As absReportMan)
            cReportManager = value
        End Set
    End Property
    Private cReportManager As absReportMan
#End Region 'Collections & Ownership properties
#Region "Report state properties"
    ''' <summary>
    ''' Parametri di apertura del documento
    ''' </summary>
    Public Overridable Property Parameters As OpenDocFormEventArgs
        Get
            Return cParameters
        End Get
        Protected Set(value As OpenDocFormEventArgs)
            cParameters = value
        End Set
    End Property
    Private cParameters As OpenDocFormEventArgs
    ''' <summary>
    ''' Momento in cui è stata tracciata l'ultima visualizzazione del record di ReportCtrl in background
    ''' </summary>
    Public Overridable Property LastSync As DateTime
        Get
            Return dtLastSync
        End Get
        Set(value As DateTime)
            dtLastSync = value
        End Set
    End Property
    Private dtLastSync As DateTime
    ''' <summary>
    ''' Nominativo completo descrittivo dell'oggetto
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
    ''' Elenco delle note di scadenza da stampare sotto forma di righe di HTML
    ''' </summary>
    Public Overridable Property HtmlNotes As List(Of String)
        Get
            Return lisHtmlNotes
        End Get
        Set(value As List(Of String))
            lisHtmlNotes = value
        End Set
    End Property
    Private lisHtmlNotes As List(Of String)
    ''' <summary>
    ''' Ordine predefinito nella finestra di preview, calcolato per tenere insieme tutti i report di uno stesso Titolo
    ''' </summary>
    Public Overridable Property DefaultOrder As Integer
        Get
            Return iDefaultOrder
        End Get
        Set(value As Integer)
            iDefaultOrder = value
        End Set
    End Property
    Private iDefaultOrder As Integer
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
#End Region 'Report state properties
#Region "Contructor"
    ''' <summary>
    ''' Crea una nuova istanza di clPrintDocument associata ai dati di stampa specificati
    ''' </summary>
    ''' <param name="cParametersNEW">Parametri di apertura del documento</param>
    Public Sub New(ByVal cParametersNEW As OpenDocFormEventArgs)
        Me.New(cParametersNEW, Nothing)
    End Sub
    ''' <summary>
    ''' Crea una nuova istanza di clPrintDocument associata ai dati di stampa specificati
    ''' </summary>
    ''' <param name="cParametersNEW">Parametri di apertura del documento</param>
    ''' <param name="cParentNEW">Responsabile del documento</param>
    Public Sub New(ByVal cParametersNEW As OpenDocFormEventArgs, ByVal cParentNEW As clPrintMachinery)
        ' Takes the parent's LastSync so that a document added during the current sync already
        ' counts in CountLastSync and ReportCount. Without a parent it starts at Date.MinValue and
        ' matches no sync.
        cParameters = cParametersNEW
        cParent = cParentNEW
        dtLastSync = If(cParent Is Nothing, Date.MinValue, cParent.LastSync)
        sFullName = String.Empty
        ' HtmlNotes starts as Nothing, not as an empty list, so readers must check it before
        ' iterating.
        lisHtmlNotes = Nothing
        iDefaultOrder = 0
        iQueueOrder = 0
    End Sub
#End Region 'Contructor
End Class 'clPrintDocument
''' <summary>
''' Collezione di Documenti associati a una macchina di stampa
''' </summary>
Public Class clPrintDocumentCollection
    Implements ICollection(Of clPrintDocument)
#Region "Ownership properties"
    ''' <summary>
    ''' Oggetto responsabile del job principale di stampa
    ''' </summary>
    Public Overridable Property Parent As clPrintMachinery
        Get
            Return cParent
        End Get
        Protected Set(value As clPrintMachinery)
            cParent = value
        End Set
    End Property
    Private cParent As clPrintMachinery
#End Region 'Ownership properties
#Region "Collection properties"
    ''' <summary>
    ''' Restituisce gli elementi attualmente presenti nella collezione corrente
    ''' </summary>
    Public Overridable ReadOnly Property Count As Integer Implements ICollection(Of clPrintDocument).Count
        Get
            ' Zero both before the first insert and after Clear, because the dictionary is created
            ' lazily and dropped by Clear.
            Return If(Me.dicInternal Is Nothing, 0, Me.dicInternal.Count)
        End Get
    End Property
    ''' <summary>
    ''' Restituisce gli elementi che sono stati visualizzati nell'ultimo ciclo di sincronizzazione
    ''' </summary>
    Public Overridable ReadOnly Property CountLastSync As Integer
        Get
            Dim iCountAct As Integer = Me.Count
            If iCountAct > 0 Then
                iCountAct = 0
                For Each macActual In Me
                    ' Only documents whose LastSync exactly equals the parent's are counted, so a
                    ' value copied from the parent matches and any other value, however close,
                    ' does not. With no Parent the count is zero even when the collection holds
                    ' documents.
                    If macActual IsNot Nothing AndAlso Me.Parent IsNot Nothing AndAlso macActual.LastSync = Me.Parent.LastSync Then
                        iCountAct += 1
                    End If
                Next macActual
            End If
            Return iCountAct
        End Get
    End Property
    ''' <summary>
    ''' Restituisce un valore false se la collezione non è in sola lettura
    ''' </summary>
    Public Overridable ReadOnly Property IsReadOnly As Boolean Implements ICollection(Of clPrintDocument).IsReadOnly
        Get
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Keyed by the GUID given here, which need not equal the document's Parameters.ObjectGUID used
    ''' by Add, Contains and Remove(item). The getter returns Nothing for a missing key, and setting
    ''' Nothing removes the key.
    ''' </summary>
    Default Public Overridable Property Item(ByVal gGuid As Guid) As clPrintDocument
        Get
            'valore nullo nel caso in cui non sia presente
            Dim result As clPrintDocument = Nothing
            'cerca la chiave corrispondente
            If Me.dicInternal IsNot Nothing Then
                If Not Me.dicInternal.TryGetValue(gGuid, result) Then result = Nothing
            End If
            'restituisce l'oggetto trovato
            Return result
        End Get
        Set(ByVal value As clPrintDocument)
            If Me.dicInternal Is Nothing Then
                If value IsNot Nothing Then
                    'crea una nuova collezione e inserisce la prima istanza
                    Me.dicInternal = New Dictionary(Of Guid, clPrintDocument) From {
                        {gGuid, value}
                    }
                End If
            Else
                ' Remove then Add replaces an existing entry, whereas Add(item) keeps the first
                ' document stored for a GUID.
                If Me.dicInternal.ContainsKey(gGuid) Then
                    'Disassocia l'elemento corrente
                    Me.dicInternal.Remove(gGuid)
                End If
                If value IsNot Nothing Then
                    'associa il nuovo elemento
                    Me.dicInternal.Add(gGuid, value)
                End If
            End If
        End Set
    End Property

#End Region 'Collection properties
#Region "Collection methods"
    ''' <summary>
    ''' Crea e aggiunge un nuovo Documento con i dati specificati alla collezione corrente
    ''' </summary>
    ''' <param name="args">Argomenti iniziali da usare nel costruttore del documento da aggiungere alla lista</param>
    Public Sub Add(ByVal args As OpenDocFormEventArgs)
        If args IsNot Nothing Then
            ' The new document gets this collection's Parent as owner and so copies its LastSync.
            Dim reportNew As New clPrintDocument(args, Parent)
            Me.Add(reportNew)
        End If
    End Sub
    ''' <summary>
    ''' Aggiunge un Documento alla collezione corrente
    ''' </summary>
    ''' <param name="item">Documento da aggiungere alla collezione corrente</param>
    Public Sub Add(ByVal item As clPrintDocument) Implements ICollection(Of clPrintDocument).Add
        If item IsNot Nothing Then
            If Me.dicInternal Is Nothing Then
                'crea una nuova collezione e inserisce la prima istanza
                Me.dicInternal = New Dictionary(Of Guid, clPrintDocument) From {
                        {item.Parameters.ObjectGUID, item}
                    }
            Else
                ' Keyed by Parameters.ObjectGUID; a second document with the same GUID is ignored
                ' without notice and the first one stays.
                If Not Me.Contains(item) Then Me.dicInternal.Add(item.Parameters.ObjectGUID, item)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rimuove tutti gli elementi dalla collezione corrente
    ''' </summary>
    Public Sub Clear() Implements ICollection(Of clPrintDocument).Clear
        If Me.dicInternal IsNot Nothing Then Me.dicInternal.Clear()
        Me.dicInternal = Nothing 'evita problemi di memory overflow dovuti ad un memory leak interno del Dictionary
    End Sub
    ''' <summary>
    ''' Copia gli elementi contenuti in questa lista nell'array destinazione
    ''' </summary>
    ''' <param name="array">Array destinazione</param>
    ''' <param name="arrayIndex">Indice iniziale dell'array destinazione da cui fare partire la copia</param>
    Public Sub CopyTo(ByVal array() As clPrintDocument, ByVal arrayIndex As Integer) Implements ICollection(Of clPrintDocument).CopyTo
        ' Copies nothing, without raising, when the array is null or empty, the index is negative,
        ' the collection is empty or the room left is too small. Example: length 5 and index 3
        ' leave room for 2 documents; with 3 documents nothing is copied.
        If array IsNot Nothing AndAlso array.Length > 0 AndAlso Me.dicInternal IsNot Nothing AndAlso arrayIndex >= 0 AndAlso array.Length - arrayIndex >= Me.dicInternal.Count Then
            Me.dicInternal.Values.CopyTo(array, arrayIndex)
        End If
    End Sub
    ''' <summary>
    ''' Restituisce un valore true se la collezione corrente contiene l'elemento specificato
    ''' </summary>
    ''' <param name="item">Elemento cercato</param>
    Public Function Contains(ByVal item As clPrintDocument) As Boolean Implements ICollection(Of clPrintDocument).Contains
        Return If(item Is Nothing, False, Contains(item.Parameters.ObjectGUID))
    End Function
    ''' <summary>
    ''' Restituisce un valore true se la collezione corrente contiene il valore GUID specificato
    ''' </summary>
    ''' <param name="args">Argomenti associati all'elemento cercato</param>
    Public Function Contains(ByVal args As OpenDocFormEventArgs) As Boolean
        Return If(args Is Nothing, False, Contains(args.ObjectGUID))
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
    Public Function GetEnumerator() As IEnumerator(Of clPrintDocument) Implements IEnumerable(Of clPrintDocument).GetEnumerator
        ' An empty enumerator before the first insert lets For Each run over a collection that has
        ' no dictionary yet.
        Return If(Me.dicInternal IsNot Nothing, Me.dicInternal.Values.GetEnumerator(), Enumerable.Empty(Of clPrintDocument)().GetEnumerator())
    End Function
    ''' <summary>
    ''' Rimuove dalla collezione corrente un oggetto Documento se questo esiste
    ''' </summary>
    ''' <param name="item">Elemento da rimuovere</param>
    Public Function Remove(ByVal item As clPrintDocument) As Boolean Implements ICollection(Of clPrintDocument).Remove
        Return If(item Is Nothing, False, Me.Remove(item.Parameters.ObjectGUID))
    End Function
    ''' <summary>
    ''' Rimuove dalla collezione corrente un oggetto Documento identificato dagli argomenti specificati
    ''' </summary>
    ''' <param name="args">Argomenti iniziali da usare nel costruttore del documento da rimuovere dalla lista</param>
    Public Function Remove(ByVal args As OpenDocFormEventArgs) As Boolean
        Return If(args Is Nothing, False, Me.Remove(args.ObjectGUID))
    End Function

    ''' <summary>
    ''' Rimuove dalla collezione corrente un oggetto Documento identificato dal valore GUID specificato
    ''' </summary>
    ''' <param name="gGuid">Valore GUID associato all'elemento da rimuovere</param>
    Public Function Remove(ByVal gGuid As Guid) As Boolean
        Dim result As Boolean = False
        ' Returns False when the GUID is absent or nothing was ever added.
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
    ''' Lista interna contenente l'insieme di Documenti da stampare
    ''' </summary>
    Private dicInternal As Dictionary(Of Guid, clPrintDocument) = Nothing
#End Region 'Collection methods
#Region "Collection constructors"
    ''' <summary>
    ''' Crea una nuova collezione non inizializzata, responsabile delle istanze create
    ''' </summary>
    ''' <param name="cParentNEW">Oggetto responsabile di questa collezione</param>
    Public Sub New(ByVal cParentNEW As clPrintMachinery)
        ' The collection starts with no dictionary; it is created by the first Add or indexer
        ' write.
        cParent = cParentNEW
    End Sub
#End Region 'Collection constructors
End Class 'clPrintDocumentCollection
End Namespace
