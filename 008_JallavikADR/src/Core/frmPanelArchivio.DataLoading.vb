' Loads the records linked to a document node in the archive tree from an Entity Framework
' context. The node's Tipo code picks the table. Rows are filtered by the node's GUID, ordered by
' Localizzazione and returned as EntityBase instances with their Doc eagerly loaded.
Imports System
Imports System.Collections.Generic
Imports System.Data.Entity
Imports System.Linq
Imports Jallavik.ADR.Core.UI.PropertyGrid
Imports Jallavik.ADR.Resources.Localization
Imports Jallavik.Framework.Utility
Imports Jallavik.ADR.Core.UI.Tree.Nodes
Imports Jallavik.ADR.Core.UI.Tree.Events
Imports Jallavik.ADR.Entities
Imports Aga.Controls.Tree
Imports Jallavik.ADR.Core.UI.ModelTrees.ModelTreeViewArchivio
Imports Jallavik.Framework.UI.Controls

Namespace Core
Partial Public Class frmPanelArchivio
    Inherits Jallavik.Framework.UI.DockingSuite.Docking.DockContent

    Protected Overridable Function proGetDocumentsLocalisation(cContextSync As Entities.Main.adrman, nParent As Core.UI.Tree.Nodes.NodeDoc) As Framework.Data.Entities.EntityBase()

        ' If nParent, its Current or Tipo is Nothing, no listed code matches, so the Case Else
        ' branch returns Nothing.
        Select Case nParent?.Current?.Tipo
            Case "RAI", "RAA", "RAX"
                ' ToArray runs the query right away, so cContextSync must still be open when this
                ' is called.
                Return (From relazione In cContextSync.DocRelazione.Include(Function(d) d.Doc) Where relazione.GUIDP_Doc = nParent.Current.GUID Order By relazione.Localizzazione Select relazione).ToArray

            Case "RIX"
                Return (From relazione In cContextSync.DocRelazioneIncidente.Include(Function(d) d.Doc) Where relazione.GUIDP_Doc = nParent.Current.GUID Order By relazione.Localizzazione Select relazione).ToArray

            Case "PRX"
                Return (From procedura In cContextSync.DocProcedura.Include(Function(d) d.Doc) Where procedura.GUIDP_Doc = nParent.Current.GUID Order By procedura.Localizzazione Select procedura).ToArray

            Case "CALVIVAN", "ONU"
                ' This query is deferred until the List constructor below enumerates it.
                Dim tRet1 = (From scheda In cContextSync.DocScheda.Include(Function(d) d.Doc) Where scheda.GUIDP_Doc = nParent.Current.GUID Order By scheda.Localizzazione Select scheda)
                Dim oTry = New List(Of Framework.Data.Entities.EntityBase)(tRet1)
                Dim tRet2 = (From ricerca In cContextSync.DocRicerca.Include(Function(d) d.Doc) Where ricerca.GUIDP_Doc = nParent.Current.GUID Order By ricerca.Localizzazione Select ricerca)
                ' Schede come first, then ricerche, and each group is sorted separately. Schede
                ' with Localizzazione "B" and ricerche with "A" come back as B then A.
                oTry.AddRange(tRet2)

                Return oTry.ToArray

            Case "CLA"
                Return (From ricerca In cContextSync.DocRicerca.Include(Function(d) d.Doc) Where ricerca.GUIDP_Doc = nParent.Current.GUID Order By ricerca.Localizzazione Select ricerca).ToArray

            Case "ESE"
                ' Ordine breaks ties among esenzioni that share a Localizzazione.
                Return (From esenzione In cContextSync.DocEsenzione.Include(Function(d) d.Doc) Where esenzione.GUIDP_Doc = nParent.Current.GUID Order By esenzione.Localizzazione, esenzione.Ordine Select esenzione).ToArray

            Case Else
                'Ritorno Null Non so come gestire storico e così via!!!!!!!
                Return Nothing
        End Select

    End Function

    Private Sub model_DataLoading(sender As ITreeModel, e As BaseTreeModelDataLoadingCancelEventArgs)

    End Sub

End Class
End Namespace
