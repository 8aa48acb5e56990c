' Holds one shared map from node-info attributes to node types, which callers fill with AddType
' and read back as a whole through GetCache. The map is created on the first AddType and thrown
' away by Clear, so GetCache returns Nothing until something is added. IsEmpty reports True
' whenever the map is missing, so it stays in step with GetCache.
Imports Jallavik.ADR.Core.Reports.Interfaces
Imports Jallavik.ADR.Core.Reports.Models
Imports Jallavik.ADR.Core.UI.Tree.Models
Imports Jallavik.ADR.Core.UI.Tree.Nodes
Imports Jallavik.ADR.Core.UI.Tree.UserControls
Imports Jallavik.ADR.Datasets.Models
Imports Jallavik.ADR.Entities
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Controls
Imports Jallavik.Framework.UI.Models
Imports Jallavik.Framework.UI.Tree

Namespace Core.UI.Tree
  '=============================================================================
  Public Class BaseNodeTypeCache
    '--------------------------------------------------------------------------------    
    Private dicCache As Dictionary(Of BaseNodeInfoAttribute, Type)
    ''' <summary>
    ''' Shared by every caller through TypesCache. It is created on first access and never replaced
    ''' after that.
    ''' </summary>
    Private Shared cTypes As BaseNodeTypeCache
    Private boEmpty As Boolean = True
    '--------------------------------------------------------------------------------    
    Public Shared ReadOnly Property TypesCache As BaseNodeTypeCache
      Get
        ' The instance is created on the first read. Clear empties the map but keeps this same
        ' instance.
        If cTypes Is Nothing Then cTypes = New BaseNodeTypeCache
        Return cTypes
      End Get
    End Property 'TypesCache
    '--------------------------------------------------------------------------------    
    Public ReadOnly Property IsEmpty As Boolean
      Get
        ' After Clear the map is Nothing, so this check already answers True before boEmpty is
        ' looked at.
        If dicCache Is Nothing Then Return True
        Return boEmpty
      End Get
    End Property 'IsEmpty
    '--------------------------------------------------------------------------------    
    Public Sub Clear()
      dicCache = Nothing
      boEmpty = True
    End Sub 'Clear
    '--------------------------------------------------------------------------------    
    Public Sub AddType(attrKey As BaseNodeInfoAttribute, tType As Type)
      If dicCache Is Nothing Then dicCache = New Dictionary(Of BaseNodeInfoAttribute, Type)
      ' A duplicate key replaces the stored type, so the last AddType for an attribute wins. The
      ' map already holds an entry, so boEmpty is left alone.
      If dicCache.ContainsKey(attrKey) Then
        dicCache(attrKey) = tType
        Exit Sub
      End If
      '-- add
      dicCache.Add(attrKey, tType)
      ' This only changes on a real insert, and only Clear sets it back to True.
      boEmpty = False
    End Sub 'AddType
    '--------------------------------------------------------------------------------    
    Public Function GetCache() As Dictionary(Of BaseNodeInfoAttribute, Type)
      ' This is the live dictionary, not a copy, and it is Nothing before the first AddType or
      ' after Clear.
      Return dicCache
    End Function 'GetCache
    '--------------------------------------------------------------------------------    
  End Class 'BaseNodeTypeCache
  '=============================================================================
End Namespace 'Jallavik.ADR.Core.UI.Tree
