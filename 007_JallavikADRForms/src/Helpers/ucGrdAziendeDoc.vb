' Specialises ucGrdAziende for Doc and adds no members; ToolboxItem(True) lists it in the designer
' toolbox, while Friend keeps it inside this assembly.
Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.Utility
Imports Jallavik.ADR.Core.UI.Grid
Imports Jallavik.ADR.Entities.Main

Namespace Helpers

    <ToolboxItem(True)> _
    Friend Class ucGrdAziendeDoc
        Inherits ucGrdAziende(Of Doc)

#Region " Members "

#End Region

#Region " Properties "

#End Region

#Region " Methods "

#End Region

    End Class

End Namespace
