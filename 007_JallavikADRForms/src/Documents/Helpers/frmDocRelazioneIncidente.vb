' Closes frmDocAdr over DocRelazioneIncidente and adrman without adding members, so all behaviour
' comes from the base; its regions are empty.
Imports Jallavik.ADR.Core
Imports Jallavik.ADR.Core.WinManager
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Forms

Namespace Documents.Helpers

    Public Class frmDocRelazioneIncidente
        Inherits frmDocAdr(Of DocRelazioneIncidente, adrman)

#Region " Members "

#End Region

#Region " Properties "

#End Region

#Region " Methods "

#End Region

    End Class


End Namespace
