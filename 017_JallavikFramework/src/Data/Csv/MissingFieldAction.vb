Namespace Jallavik.Framework.Data.Csv

    ''' <summary>
    ''' Indica il comportamento da adottare quando altri campi vengono trovati 
    ''' durante la lettura del file ma non erano previsti nell'intestazione
    ''' </summary>
    Public Enum MissingFieldAction
        ''' <summary>
        ''' Genera un ParseException ignorando il resto della riga.
        ''' </summary>
        ParseError = 0

        ''' <summary>
        ''' Se possibile, inserisce una stringa vuota al posto del valore del dato non identificato
        ''' </summary>
        ReplaceByEmpty = 1

        ''' <summary>
        ''' L'assegnazione dei dati vede in fallimento di default il dato specificato
        ''' </summary>
        ReplaceByNull = 2
    End Enum

End Namespace
