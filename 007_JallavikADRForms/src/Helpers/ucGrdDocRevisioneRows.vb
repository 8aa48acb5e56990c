' Specialises ucGrdDocRows for Doc and DocRevisione with an empty body, so all behaviour is
' inherited; ToolboxItem(True) lists it in the designer toolbox.
Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.Utility
Imports Jallavik.ADR.Core.UI.Grid
Imports Jallavik.ADR.Entities.Main

Namespace Helpers

    <ToolboxItem(True)> _
    Friend Class ucGrdDocRevisioneRows
        Inherits ucGrdDocRows(Of Doc, DocRevisione)

    End Class


End Namespace
