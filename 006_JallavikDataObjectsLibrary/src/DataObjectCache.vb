''' <summary>
''' Classe che implementa una semplice cache per le strutture predefinite dei DataObjects.
''' Viene utilizzata per velocizzare le sessioni di lavoro evitando di rileggere le strutture dei dataobjects
''' ad ogni riavvio della fabbrica.
''' La cache dei metadati va utilizzata con cautela, infrequentemente e manualmente perchè le strutture possono cambiare col codice.
''' Lo scopo della cache è quello di creare dataobjects dinamici a run time.
''' </summary>
Public Class DataObjectCache

#Region " Props & Vars "

    ''' <summary>
    ''' Keys map to a single type here, while dicCacheList lets one key collect several distinct
    ''' types.
    ''' </summary>
    Private dicCache As Dictionary(Of String, Type)
    Private dicCacheList As Dictionary(Of String, List(Of Type))
    ''' <summary>
    ''' Two shared instances are kept: one for data object types and one for companion types. Each
    ''' is created on first access.
    ''' </summary>
    Private Shared cObjects As DataObjectCache
    Private Shared cCompanions As DataObjectCache
    Private boEmpty As Boolean = True

    Public Shared ReadOnly Property ObjectsCache() As DataObjectCache
        Get
            If cObjects Is Nothing Then
                cObjects = New DataObjectCache
            End If
            Return cObjects
        End Get
    End Property

    Public Shared ReadOnly Property CompanionsCache() As DataObjectCache
        Get
            If cCompanions Is Nothing Then
                cCompanions = New DataObjectCache
            End If
            Return cCompanions
        End Get
    End Property

    ''' <summary>
    ''' Both dictionaries being Nothing means nothing was ever added, or Clear ran. Otherwise the
    ''' flag decides, and only Clear resets it to True.
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            If dicCache Is Nothing And dicCacheList Is Nothing Then
                Return True
            End If
            Return boEmpty
        End Get

    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Clear drops both dictionaries, so the next Add creates new ones. Dictionaries already handed
    ''' out by GetCache still hold the old entries.
    ''' </summary>
    Sub Clear()
        dicCache = Nothing
        dicCacheList = Nothing
        boEmpty = True
    End Sub
    ''' <summary>
    ''' A key that already exists is overwritten, so the last type added under it wins.
    ''' </summary>
    Sub AddType(ByVal sKey As String, ByVal tType As Type)
        If dicCache Is Nothing Then
            dicCache = New Dictionary(Of String, Type) From {{sKey, tType}}
            boEmpty = False
        ElseIf dicCache.ContainsKey(sKey) Then
            dicCache(sKey) = tType
        Else
            dicCache.Add(sKey, tType)
            boEmpty = False
        End If
    End Sub

#Region "Lists"
    ''' <summary>
    ''' A type already in a key's list is skipped, so each list keeps distinct types in the order
    ''' they were added.
    ''' </summary>
    Sub AddTypeList(ByVal sKey As String, ByVal tType As Type)
        If dicCacheList Is Nothing Then
            dicCacheList = New Dictionary(Of String, List(Of Type))
        End If
        If dicCacheList.ContainsKey(sKey) Then
            If Not dicCacheList(sKey).Contains(tType) Then
                dicCacheList(sKey).Add(tType)
            End If
        Else
            dicCacheList.Add(sKey, New List(Of Type))
            dicCacheList(sKey).Add(tType)
            boEmpty = False
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Returns the live dictionary, so changes made by the caller change the cache. Returns Nothing
    ''' before the first AddType and after Clear.
    ''' </summary>
    Public Function GetCache() As Dictionary(Of String, Type)
        Return Me.dicCache
    End Function

    Public Function GetCacheList() As Dictionary(Of String, List(Of Type))
        Return Me.dicCacheList
    End Function

#End Region


    ''' <summary>
    ''' Both maps start as Nothing, so IsEmpty is True until something is added.
    ''' </summary>
    Sub New()
        dicCache = Nothing
        dicCacheList = Nothing
    End Sub
End Class
