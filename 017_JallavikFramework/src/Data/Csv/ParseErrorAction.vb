Namespace Jallavik.Framework.Data.Csv

    ''' <summary>
    ''' Indica il comportamento da adottare al verificarsi di errori
    ''' durante la lettura di un file CSV
    ''' </summary>
    Public Enum ParseErrorAction
        ''' <summary>
        ''' Genera un evento che passa l'information agli handlers
        ''' </summary>
        [RaiseEvent] = 0

        ''' <summary>
        ''' Ignora l'errore e passa alla riga successiva se esiste
        ''' </summary>
        AdvanceToNextLine = 1

        ''' <summary>
        ''' Genera un'eccezione
        ''' </summary>
        ThrowException = 2
    End Enum

End Namespace
