' Members of the archive panel that frmPanelArchivio.ContextAndFolders.vb calls: the documents of
' one kind and the transports of a company, which the Documenti and Eventi archives list under a company's folders.
' Deleted items (state "DEL") are left out, as the panel does for the companies. The transports are read untracked:
' they are change-tracking proxies, which Delete (Edit > Elimina) attaches to a context of its own to mark them deleted.
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.Data.Entities

Namespace Core

    Partial Public Class frmPanelArchivio

        Protected Overridable Function proGetDocuments(cContextSync As adrman, sTipo As String, gGuidAzienda As Guid) As EntityBase()
            Return (From doc In cContextSync.Doc
                    Where doc.GUIDP_Azienda = gGuidAzienda AndAlso doc.Tipo = sTipo AndAlso If(doc.Stato Is Nothing, String.Empty, doc.Stato) <> "DEL"
                    Order By doc.CI
                    Select doc).ToArray()
        End Function

        Protected Overridable Function proGetTrasporti(cContextSync As adrman, gGuidAzienda As Guid) As EntityBase()
            Return (From tra In cContextSync.Trasporto.AsNoTracking()
                    Where tra.GUIDP_Azienda = gGuidAzienda AndAlso If(tra.Stato Is Nothing, String.Empty, tra.Stato) <> "DEL"
                    Order By tra.CI
                    Select tra).ToArray()
        End Function

    End Class

End Namespace
