' Specialises ucGrdTrasportoRows for Trasporto and TrasportoRiga and adds nothing, so all
' behaviour is inherited; ToolboxItem(True) lists it in the designer toolbox.
Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.Utility
Imports Jallavik.ADR.Core.UI.Grid
Imports Jallavik.ADR.Entities.Main

Namespace Helpers

    <ToolboxItem(True)> _
    Friend Class ucGrdTraportoRigaRows
        Inherits ucGrdTrasportoRows(Of Trasporto, TrasportoRiga)

#Region " Methods "

#End Region

    End Class

End Namespace
