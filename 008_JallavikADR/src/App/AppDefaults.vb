Namespace App
  ''' <summary>
  ''' Enumerazione delle funzionalità del gestionale.
  ''' </summary>
  ''' <remarks></remarks>
  <Flags()>
  Public Enum enAppAvailableFeatures As Integer
    ''' <summary>
    ''' Flags values are powers of two so features combine with Or; Base is zero and so means no
    ''' optional feature.
    ''' </summary>
    Base = 0
    AdrDataFull = 1 ' [INUSATO] Verifica presenza modulo limitato/network (per update da rete).
    AdrDataFullUpdates = 2 ' Fornisce automaticamente le novità, verifica disponibilità per gli aggiornamenti.
    Manager = 4 ' Gestione base dati del gestionale (solo locale).
  End Enum

  Public Enum enLabelSize As Integer
    Normal = 0
    Row = 1
    NormalRetina = 2
    RowRetina = 3
  End Enum
End Namespace
