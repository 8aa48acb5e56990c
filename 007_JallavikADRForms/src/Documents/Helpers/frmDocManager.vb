' Binds frmDocAdr to the general EntityBase type instead of one specific entity, together with
' adrman, and adds no members, so all behaviour is inherited.
Imports Jallavik.ADR.Core
Imports Jallavik.ADR.Core.WinManager
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Forms

Namespace Documents.Helpers

    Public Class frmDocManager
        Inherits frmDocAdr(Of EntityBase, adrman)

#Region " Members "

#End Region

#Region " Properties "

#End Region

#Region " Methods "


#End Region

    End Class


End Namespace
