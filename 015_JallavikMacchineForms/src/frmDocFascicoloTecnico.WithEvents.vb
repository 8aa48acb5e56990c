' Declares the form's WithEvents fields, a data list view and two tool forms, whose events this
' class's Handles clauses can receive.
Imports Jallavik.Framework
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Sharp
Imports Jallavik.Macchine.Core

Partial Public Class frmDocFascicoloTecnico
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc
    Implements Jallavik.Framework.UI.Menu.ISupportsEdit

#Region "Members"

    Private WithEvents grdPro As Jallavik.Framework.UI.List.ucDataListView
    Private WithEvents frmTool As frmToolAggiungi
    Private WithEvents frmMod As frmToolFT

#End Region

End Class
