' Closes the generic form base frmProAdr over eleven entity types, giving each a named non-generic
' class paired with adrman.
Imports Jallavik.ADR.Core.WinManager
Imports Jallavik.ADR.Entities.Main

Namespace Properties.Helpers
''' <summary>
''' Adds no members, so all behavior comes from frmProAdr; a new entity form repeats this pattern.
''' </summary>
Public Class frmProAzienda
Inherits frmProAdr(Of Azienda, adrman)
End Class

Public Class frmProConsulente
Inherits frmProAdr(Of Consulente, adrman)
End Class

Public Class frmProContenitore
Inherits frmProAdr(Of Contenitore, adrman)
End Class

Public Class frmProControlloInterno
Inherits frmProAdr(Of ControlloInterno, adrman)
End Class

Public Class frmProDipendente
Inherits frmProAdr(Of Dipendente, adrman)
End Class

Public Class frmProDipendenteFormazione
Inherits frmProAdr(Of DipendenteFormazione, adrman)
End Class

Public Class frmProDoc
Inherits frmProAdr(Of Doc, adrman)
End Class

Public Class frmProEventoParticolare
Inherits frmProAdr(Of EventoParticolare, adrman)
End Class

Public Class frmProMisuraSicurezza
Inherits frmProAdr(Of MisuraSicurezza, adrman)
End Class

Public Class frmProTrasporto
Inherits frmProAdr(Of Trasporto, adrman)
End Class

''' <summary>
''' Every sibling shares adrman; changing one's second argument gives it a distinct base type.
''' </summary>
Public Class frmProVeicolo
Inherits frmProAdr(Of Veicolo, adrman)
End Class
End Namespace
