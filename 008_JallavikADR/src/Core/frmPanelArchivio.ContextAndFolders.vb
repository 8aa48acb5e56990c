' Lazily supplies the panel's database context and builds the virtual folders shown beneath each
' company node of the archive tree. The factory is created on first read from the connection
' registered under ConnectionKey, and the context is then created from that factory on first read.
' MustDisposeContext records whether the panel created the current context, so replacing it
' disposes only a context the panel owns. proGetAziendaFolders picks child entities by archive
' type: fixed folder entries beneath a company node, and database rows once a particular folder is
' expanded. For the combined archive type it merges the results of the three single-type calls.
Imports System.ComponentModel
Imports Jallavik.ADR.App
Imports Jallavik.ADR.Core.UI.Tree
Imports Jallavik.ADR.Core.UI.Tree.Nodes
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.Entities

Namespace Core

  Partial Public Class frmPanelArchivio
    Inherits Jallavik.Framework.UI.DockingSuite.Docking.DockContent
    Implements Jallavik.Framework.UI.Menu.ISupportContextMenuClick, Jallavik.Framework.UI.Menu.ISupportsEdit

#Region "Properties"

    <Browsable(False)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property DbContextFactory As Jallavik.Framework.Data.Entities.DbContextFactory(Of adrman)
      Get
        ' ConnectionKey must resolve to a registered connection by the first read, because the
        ' factory is built only once and then reused.
        If cDbContextFactory Is Nothing Then
          Me.cDbContextFactory = New adrmanDbContextFactory(BaseApp.Current.ConnectionMan(ConnectionKey))
        End If
        Return cDbContextFactory
      End Get
      Protected Set(value As Jallavik.Framework.Data.Entities.DbContextFactory(Of adrman))
        cDbContextFactory = value
      End Set
    End Property

    <Browsable(False)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property Context As adrman
      Get
        If cContext Is Nothing Then
          ' A context made here belongs to the panel, so the flag is raised to let a later
          ' replacement dispose it.
          cContext = DbContextFactory.Create()
          MustDisposeContext = True
        End If
        Return cContext
      End Get
      Protected Set(value As adrman)
        ' Assigning the same instance does nothing, so the live context is never disposed under
        ' itself. An owned context is disposed and the flag cleared, so a context assigned from
        ' outside is never disposed by a later replacement. After Nothing is assigned, the next
        ' read creates a fresh owned context.
        If cContext IsNot value Then
          If cContext IsNot Nothing AndAlso MustDisposeContext Then
            cContext.Dispose()
            MustDisposeContext = False
          End If
          cContext = value
        End If
      End Set
    End Property

    <Browsable(False)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected Overridable Property MustDisposeContext As Boolean
      Get
        Return boMustDisposeContext
      End Get
      Set(value As Boolean)
        boMustDisposeContext = value
      End Set
    End Property

#End Region

#Region "Functions"

    Protected Overridable Function proGetAziendaFolders(cContextSync As adrman, nParent As BaseNode) As EntityBase()
      ' Uses the panel's current ArchiveType.
      Return proGetAziendaFolders(cContextSync, nParent, ArchiveType)
    End Function

    Protected Overridable Function proGetAziendaFolders(cContextSync As adrman, nParent As BaseNode, iArchive As frmPanelArchivio.enArchiveType) As EntityBase()
      Dim arResult As EntityBase()
      Select Case iArchive
        Case frmPanelArchivio.enArchiveType.Anagrafica
          If TypeOf nParent Is NodeAzienda Then
            ' Of the four company folders only the Dipendenti entry sets IsLeaf to False, and only
            ' a folder whose GroupName is Dipendenti is answered with rows below.
            arResult = New EntityBase() {
              New NodeFolder.FolderEntity("Dipendenti", "Dipendenti", nParent.GUID) With {.IsLeaf = False},
              New NodeFolder.FolderEntity("Contenitore", "Imballaggi ADR", nParent.GUID),
              New NodeFolder.FolderEntity("Consulente", "Consulenti", nParent.GUID),
              New NodeFolder.FolderEntity("Veicolo", "Veicoli", nParent.GUID)}
          ElseIf TypeOf nParent Is NodeFolder AndAlso nParent.GroupName = "Dipendenti" Then
            ' The folder was created with the company GUID as its parent, so GUIDParent here is
            ' the company whose employees are loaded.
            arResult = proGetDipendenti(cContextSync, nParent.GUIDParent)
          Else
            ' Nothing rather than an empty array is returned here, which is why the Tutti branch
            ' wraps this call in If.
            arResult = Nothing
          End If

        Case frmPanelArchivio.enArchiveType.Documenti
          ' Unlike the other branches, this one always yields an array, possibly empty, so its
          ' result is added without a Nothing guard.
          Dim lstItems As New List(Of EntityBase)(30)
          If TypeOf nParent Is NodeAzienda Then
            ' The three report folders appear only when the Manager feature flag is enabled; the
            ' Documenti folder is always added.
            If BaseApp(Of ADRApp).Current.EnabledFeatures.HasFlag(enAppAvailableFeatures.Manager) Then
              lstItems.Add(New NodeFolder.FolderEntity(String.Empty, "Relazioni ADR", nParent.GUID) With {.IsLeaf = False, .Tag = "RA"})
              lstItems.Add(New NodeFolder.FolderEntity(String.Empty, "Relazioni incidente", nParent.GUID) With {.IsLeaf = False, .Tag = "RIX"})
              lstItems.Add(New NodeFolder.FolderEntity(String.Empty, "Procedure", nParent.GUID) With {.IsLeaf = False, .Tag = "PRX"})
            End If
            lstItems.Add(New NodeFolder.FolderEntity(String.Empty, "Documenti", nParent.GUID) With {.IsLeaf = False, .Tag = "DOC"})
          ElseIf TypeOf nParent Is NodeFolder AndAlso nParent.Tag IsNot Nothing Then
            Dim strTag As String = nParent.Tag.ToString()
            Select Case strTag
              Case "RA"
                ' Subfolders take nParent.GUIDParent, so they carry the company GUID rather than
                ' the folder's own GUID. The document query below relies on receiving that company
                ' GUID.
                lstItems.Add(New NodeFolder.FolderEntity(String.Empty, "Relazioni iniziali ADR", nParent.GUIDParent) With {.IsLeaf = False, .Tag = "RAI"})
                lstItems.Add(New NodeFolder.FolderEntity(String.Empty, "Relazioni annuali ADR", nParent.GUIDParent) With {.IsLeaf = False, .Tag = "RAA"})
                lstItems.Add(New NodeFolder.FolderEntity(String.Empty, "Relazioni straordinarie ADR", nParent.GUIDParent) With {.IsLeaf = False, .Tag = "RAX"})
              Case "DOC"
                lstItems.Add(New NodeFolder.FolderEntity(String.Empty, "Schede rifiuto", nParent.GUIDParent) With {.IsLeaf = False, .Tag = "CALVIVAN", .IconIndex = 78})
                lstItems.Add(New NodeFolder.FolderEntity(String.Empty, "Schede materia", nParent.GUIDParent) With {.IsLeaf = False, .Tag = "ONU", .IconIndex = 79})
                lstItems.Add(New NodeFolder.FolderEntity(String.Empty, "Calcoli esenzione", nParent.GUIDParent) With {.IsLeaf = False, .Tag = "ESE", .IconIndex = 81})
                lstItems.Add(New NodeFolder.FolderEntity(String.Empty, "Classificazioni", nParent.GUIDParent) With {.IsLeaf = False, .Tag = "CLA", .IconIndex = 80})
              Case Else
                ' Any other tag goes straight to the document query along with the company GUID.
                ' These tags include the leaf tags such as RAI or CALVIVAN and the top-level RIX
                ' and PRX.
                lstItems.AddRange(proGetDocuments(cContextSync, strTag, nParent.GUIDParent))
            End Select
          End If
          arResult = lstItems.ToArray()

        Case frmPanelArchivio.enArchiveType.Eventi
          If TypeOf nParent Is NodeAzienda Then
            arResult = New EntityBase() {
              New NodeFolder.FolderEntity("ControlloInterno", "Controlli documentali", nParent.GUID),
              New NodeFolder.FolderEntity("EventoParticolare", "Eventi particolari", nParent.GUID),
              New NodeFolder.FolderEntity("MisuraSicurezza", "Misure di sicurezza", nParent.GUID),
              New NodeFolder.FolderEntity("Trasporti", "Trasporti", nParent.GUID) With {.IsLeaf = False}}
          ElseIf TypeOf nParent Is NodeFolder AndAlso nParent.GroupName = "Trasporti" Then
            arResult = proGetTrasporti(cContextSync, nParent.GUIDParent)
          Else
            arResult = Nothing
          End If

        Case frmPanelArchivio.enArchiveType.Tutti
          Dim lstAll As New List(Of EntityBase)(30)
          ' Results keep the order Anagrafica, Documenti, Eventi. Each recursive call names an
          ' explicit type, so Tutti never recurses into itself.
          lstAll.AddRange(If(proGetAziendaFolders(cContextSync, nParent, frmPanelArchivio.enArchiveType.Anagrafica), New EntityBase() {}))
          lstAll.AddRange(proGetAziendaFolders(cContextSync, nParent, frmPanelArchivio.enArchiveType.Documenti))
          lstAll.AddRange(If(proGetAziendaFolders(cContextSync, nParent, frmPanelArchivio.enArchiveType.Eventi), New EntityBase() {}))
          arResult = lstAll.ToArray()

        Case Else
          arResult = Nothing
      End Select
      Return arResult
    End Function

    Protected Overridable Function proGetDipendenti(cContextSync As adrman, gAziendaGUID As Guid) As EntityBase()
      ' An employee whose Stato is Nothing counts as an empty string and is kept; only rows marked
      ' DEL are excluded. The join keeps employees linked to the given company, and a null Cognome
      ' sorts as empty, so those rows come first.
      Dim query = From dipendente In cContextSync.Dipendente
                  Where If(dipendente.Stato Is Nothing, String.Empty, dipendente.Stato) <> "DEL"
                  Join rel In cContextSync.relAziendaDipendente On dipendente.GUID Equals rel.GUIDP_Entita
                  Where rel.GUIDP_Azienda = gAziendaGUID
                  Order By If(dipendente.Cognome Is Nothing, String.Empty, dipendente.Cognome)
                  Select dipendente
      ' The query runs against cContextSync only at ToArray.
      Return query.ToArray()
    End Function

#End Region

  End Class

End Namespace
