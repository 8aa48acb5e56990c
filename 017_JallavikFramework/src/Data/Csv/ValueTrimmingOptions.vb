Namespace Jallavik.Framework.Data.Csv

    ''' <summary>
    ''' Indica come dovrebbero essere trattati gli spazi bianchi presenti nei valori
    ''' delle colonne quando viene eseguito il parsing
    ''' </summary>
    <Flags()> Public Enum ValueTrimmingOptions
        ''' <summary>
        ''' Nessun trimming effettuato
        ''' </summary>
        None = 0

        ''' <summary>
        ''' Gli spazi bianchi vengono rimossi dai valori senza virgolettature
        ''' </summary>
        UnquotedOnly = 1

        ''' <summary>
        ''' Gli spazi bianchi vengono rimossi dai valori con virgolettature
        ''' </summary>
        QuotedOnly = 2

        ''' <summary>
        ''' Vengono rimossi gli spazi bianchi
        ''' </summary>
        All = &H3
    End Enum

End Namespace
