' Binds frmDocAdr to fraImportExportLog and adrman with no members of its own, so all behaviour is
' inherited.
Imports Jallavik.ADR.Core
Imports Jallavik.ADR.Core.WinManager
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Forms

Namespace Documents.Helpers

    Public Class frmDocGlobalLogger
        Inherits frmDocAdr(Of fraImportExportLog, adrman)

    End Class


End Namespace
