' Declares two settable localisation strings and a read-only icon key string that a tree node can
' expose.
Imports Aga.Controls.Tree

Namespace Core.UI.Tree.Interfaces
  Public Interface INodeLocalisationSupport
    Property Localisation As String
    Property LocalisationDS As String
    ReadOnly Property LocalisationIconKey As String
  End Interface
End Namespace
