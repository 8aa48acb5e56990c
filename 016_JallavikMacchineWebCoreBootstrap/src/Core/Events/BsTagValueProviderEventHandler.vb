Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces


Namespace Core.Events

    ''' <summary>
    ''' Questo tipo di eventi sono eventi che permettono di inviare come parametro un valore che può 
    ''' essere preso da qualche sorgente (es. valore di un campo database) nel caso non venga definito
    ''' dall'esterno dell'evento. In generale se il valore è già stato definito nel programma che usa il tag NAVAJO 
    ''' questo non sovrascrace il valore inviato dall'esterno. 
    ''' ES: se vengono assegnate informazioni da un database in un campo del tag NAVAJO e poi queste non variano
    ''' da parte dell'utilizzatore finale, nle caso non vengano riassegnate dall'utilizzatore finale l'evento interviene autonomamente
    ''' nella valorizzazione di tale campo. <para />
    ''' N.B. Le sorgenti dalle quali prendere i dati, devono essere "agnostiche" nel senso che si creino degli oggetti
    ''' tramite i quali l'utilizzare non sa se stia prendendo i dati da sessioni da XML oppure da Database).
    ''' </summary>
    Public Delegate Sub BsTagValueProviderEventHandler(Of T)(ByVal sender As INavajoTag, ByVal e As CancelEventArgs(Of T))

End Namespace
