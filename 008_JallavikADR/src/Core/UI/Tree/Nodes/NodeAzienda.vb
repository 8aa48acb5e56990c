' Tree node for an Azienda entity that appears under the ANAGRAFICA, EVENTI and DOCUMENTI groups.
' It gets its text and phone suffix either from the entity in Sync or from a data reader row in
' Load, and in both cases the base implementation runs first. proInitFolders adds the fixed child
' folders that fit the parent's group, each built with this node's GUID. The three constructors
' pass their argument straight to the generic base.
Imports Jallavik.ADR.Core.Reports.Interfaces
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Models
Imports System.Data.Common
Imports System.Runtime.CompilerServices

Namespace Core.UI.Tree.Nodes
  ''' <summary>
  ''' Each attribute pairs this node with one parent group. These are the attribute keys of the kind
  ''' BaseNodeTypeCache maps to types.
  ''' </summary>
  <BaseNodeInfo("Azienda", "ANAGRAFICA")>
  <BaseNodeInfo("Azienda", "EVENTI")>
  <BaseNodeInfo("Azienda", "DOCUMENTI")>
  Public Class NodeAzienda
    Inherits BaseNode(Of Azienda)
    '========================================================================================================================================
    Public Overrides ReadOnly Property GroupName As String
      Get
        ' Reported as this node's group, while proInitFolders switches on the parent's group
        ' instead.
        Return "Azienda"
      End Get
    End Property
    Public Overrides ReadOnly Property IconIndex As Integer
      Get
        If Current Is Nothing Then
          ' Without an entity a fixed index is used. Otherwise the entity supplies its own index.
          Return 54
        Else
          Return Current.GetIconIndex
        End If
      End Get
    End Property
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Overrides ReadOnly Property SupportedEditOperations As enEditMenuState
      Get
        ' Allows all six edit operations on this node.
        Return enEditMenuState.CutEnabled Or enEditMenuState.CopyEnabled Or enEditMenuState.PasteEnabled Or enEditMenuState.DeleteEnabled Or enEditMenuState.UndoEnabled Or enEditMenuState.RedoEnabled
      End Get
    End Property
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Overrides Function Sync(ByVal entry As Azienda) As Boolean
      ' The base sync must succeed first, and a failure leaves the text untouched.
      If Not MyBase.Sync(entry) Then Return False
      '-- title
      Dim sTitle As String

      sTitle = entry.NomeImpresa

      ' The text is assigned only when it differs, so an unchanged name causes no update.
      If sTitle <> Me.Text Then Me.Text = sTitle
      ' A missing phone becomes an empty string, which then skips the parentheses.
      Me.MoreData = If(String.IsNullOrEmpty(entry.Tel), String.Empty, entry.Tel)
      '-- assign and clean UltimaModifica
      If Not String.IsNullOrEmpty(MoreData) Then MoreData = $"({MoreData})"
      ' Sync resets the timestamp, whereas Load reads it from the dtModifica column.
      UltimaModifica = Date.MinValue
      Return True
    End Function 'Sync
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Overrides Function Load(ByVal rdr As DbDataReader) As Boolean
      ' The base load runs first, and the row must provide the NomeImpresa, GUID, Tel and
      ' dtModifica columns.
      If Not MyBase.Load(rdr) Then Return False
      '-- title
      Dim sTitle As String = rdr("NomeImpresa").ToString

      If sTitle <> Me.Text Then Me.Text = sTitle
      Me.GUID = rdr("GUID")
      '--
      Me.MoreData = BaseApp.NotNull(Of Object)(rdr("Tel"), String.Empty)
      If Not String.IsNullOrEmpty(MoreData) Then MoreData = $"({MoreData})"
      ' Date.MinValue is the fallback passed for the dtModifica column.
      Me.UltimaModifica = BaseApp.NotNull(Of Object)(rdr("dtModifica"), Date.MinValue)
      Return True
    End Function 'Load
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Protected Overridable Function proInitFolders(nParent As BaseNode) As Boolean
      Dim boEsito As Boolean = False
      Try
        ' A missing parent adds nothing and returns False.
        If nParent Is Nothing Then
        ElseIf nParent.GroupName = "ANAGRAFICA" Then
          '-- dipendenti
          AddChild(New NodeFolder("Dipendente", "Dipendenti", Me.GUID))
          '-- contenitori
          AddChild(New NodeFolder("Contenitore", "Contenitori", Me.GUID))
          '-- consulenti
          AddChild(New NodeFolder("Consulente", "Consulenti", Me.GUID))
          ' Each folder is built with this node's GUID, which ties it to this company.
          boEsito = True
        ElseIf nParent.GroupName = "EVENTI" Then
          ' EVENTI gets four event folders instead of the registry folders.
          AddChild(New NodeFolder("ControlloInterno", "Controlli interni", Me.GUID))
          AddChild(New NodeFolder("EventoParticolare", "Eventi particolari", Me.GUID))
          AddChild(New NodeFolder("MisuraSicurezza", "Misure di sicurezza", Me.GUID))
          AddChild(New NodeFolder("Trasporto", "Trasporti", Me.GUID))
          boEsito = True
        ElseIf nParent.GroupName = "DOCUMENTI" Then
          '-- dipendenti
          AddChild(New NodeFolder("Dipendente", "Dipendenti", Me.GUID))
          '-- contenitori
          AddChild(New NodeFolder("Contenitore", "Contenitori", Me.GUID))
          '-- consulenti
          AddChild(New NodeFolder("Consulente", "Consulenti", Me.GUID))

          ' DOCUMENTI repeats the three ANAGRAFICA folders and adds a Trasporti folder.
          AddChild(New NodeFolder("Trasporto", "Trasporti", Me.GUID))
          boEsito = True
        End If
      Catch ex As Exception
        ' On an exception the result is False, but any folders added before the failure stay
        ' attached.
        boEsito = False
      End Try
      Return boEsito
    End Function 'proInitFolders
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub New()
      ' Builds a node with no entity, so IconIndex returns the fixed index.
      MyBase.New
    End Sub 'New
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub New(cCurrentNEW As Azienda)
      MyBase.New(cCurrentNEW)
    End Sub 'New
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub New(ByVal rdr As DbDataReader)
      MyBase.New(rdr)
    End Sub 'New
    '--------------------------------------------------------------------------------------------------------------------------------------------

  End Class 'NodeAzienda
  '========================================================================================================================================

End Namespace 'Jallavik.ADR.Core.UI.Tree.Nodes
