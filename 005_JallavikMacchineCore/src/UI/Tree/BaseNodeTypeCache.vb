' Keeps one shared, lazily created map from BaseNodeInfoAttribute keys to node Type values. The
' dictionary itself is created only on the first AddType and is dropped again by Clear, so IsEmpty
' and GetCache have to cope with it being Nothing.
Imports Jallavik.Framework

Namespace UI.Tree

    ''' <summary>
    ''' Implementazione Cache per i tipi dei nodi.
    ''' </summary>
    Public Class BaseNodeTypeCache

#Region " Constructors "

        ''' <summary>
        ''' Backing field for TypesCache; it stays Nothing until that property is first read.
        ''' </summary>
        Private Shared cTypes As BaseNodeTypeCache

#End Region

#Region " Properties "

        Public Shared ReadOnly Property TypesCache() As BaseNodeTypeCache
            Get

                ' The first read builds the instance and every later read returns that same
                ' object.
                If (cTypes Is Nothing) Then
                    cTypes = New BaseNodeTypeCache()
                End If

                Return cTypes
            End Get
        End Property

#End Region

#Region " Fields "

        Private dicCache As Dictionary(Of BaseNodeInfoAttribute, Type)

#End Region

#Region " Eventi "


#End Region

#Region " Metodi "

        Private boEmpty As Boolean = True

        Public ReadOnly Property IsEmpty() As Boolean
            Get

                ' Before the first AddType, and again after Clear, there is no dictionary, so the
                ' cache reports empty without consulting boEmpty.
                If (dicCache Is Nothing) Then
                    Return True
                Else
                    Return boEmpty
                End If

            End Get
        End Property

        Public Sub Clear()

            ' The whole dictionary is released rather than emptied, so a dictionary obtained
            ' earlier from GetCache keeps its entries.
            dicCache = Nothing

            boEmpty = True

        End Sub

        Public Sub AddType(ByVal attrKey As BaseNodeInfoAttribute, ByVal tType As Type)

            If (dicCache Is Nothing) Then
                dicCache = New Dictionary(Of BaseNodeInfoAttribute, Type)
            End If

            ' A repeated key overwrites the stored Type instead of throwing as Dictionary.Add
            ' would, and boEmpty needs no change because an entry already existed.
            If (dicCache.ContainsKey(attrKey)) Then
                dicCache(attrKey) = tType
            Else
                dicCache.Add(attrKey, tType)
                boEmpty = False
            End If

        End Sub

        ''' <summary>
        ''' Returns the live dictionary rather than a copy, and Nothing when nothing has been added
        ''' since construction or the last Clear.
        ''' </summary>
        Public Function GetCache() As Dictionary(Of BaseNodeInfoAttribute, Type)
            Return dicCache
        End Function

#End Region

        Public Sub New()
            dicCache = Nothing
        End Sub
    End Class


End Namespace
