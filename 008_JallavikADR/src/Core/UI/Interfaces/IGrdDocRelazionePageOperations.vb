Namespace Core.UI.Interfaces
  ''' <summary>
  ''' Row operations of a grid page. SetDefaultRows must keep values the user has already entered,
  ''' and each method reports through its Boolean whether it did anything.
  ''' </summary>
  Public Interface IGrdDocRelazionePageOperations
#Region "Righe"
    ''' <summary>
    ''' Crea una nuova riga da inserire nella griglia.
    ''' </summary>
    ''' <returns>Vero se la riga è stata creata.</returns>
    ''' <remarks></remarks>
    Function NewRow() As Boolean

    ''' <summary>
    ''' Rimuove la riga attualmente selezionata.
    ''' </summary>
    ''' <returns>Vero se la riga è stata rimossa correttamente.</returns>
    ''' <remarks></remarks>
    Function RemoveRow() As Boolean

    ''' <summary>
    ''' Inserisce i valori predefiniti nella griglia, senza sovrascrivere dati già inseriti.
    ''' </summary>
    ''' <returns>Vero se valori predefiniti sono stati inseriti.</returns>
    ''' <remarks></remarks>
    Function SetDefaultRows() As Boolean
#End Region
  End Interface
End Namespace
