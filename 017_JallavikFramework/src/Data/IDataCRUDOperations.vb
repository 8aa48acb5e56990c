Namespace Jallavik.Framework.Data

    ''' <summary>
    ''' Contract for an item bound to a database record. Init binds it for display, NewItem prepares
    ''' an insert, Sync realigns it with the database and UpdateItem saves changes, each returning a
    ''' Boolean. The is* flags expose the resulting state, and isDel stays true once the item has
    ''' been deleted.
    ''' </summary>
    Public Interface IDataCRUDOperations

#Region " PROPERTIES "

        ''' <summary>
        ''' Questa proprietaà restituisce TRUE se l'associazione del 
        ''' record è stata correttamente effettuata
        ''' </summary>
        ReadOnly Property isInit() As Boolean

        ''' <summary>
        ''' Questa proprietà restituisce TRUE se l'item è stato inizializzato
        ''' per essere inserito
        ''' </summary>
        ReadOnly Property isNew() As Boolean

        ''' <summary>
        ''' Questa proprieta è TRUE se l'item è allineato con il database
        ''' </summary>
        ReadOnly Property isSync() As Boolean

        ''' <summary>
        ''' Proprietà che restituisce TRUE se il dato è stato modificato
        ''' </summary>
        ReadOnly Property isModi() As Boolean

        ''' <summary>
        ''' True if the item has ever been deleted
        ''' </summary>
        ReadOnly Property isDel() As Boolean


#End Region

#Region " METHODS "

        ''' <summary>
        ''' Questo metodo viene chiamato quando si desidera inizializzare 
        ''' il controllo per visualizzare i dati
        ''' </summary>
        Function Init() As Boolean

        ''' <summary>
        ''' Questo metodo viene chiamato quando si desidera inizializzare
        ''' il controllo per inserire un nuovo dato
        ''' </summary>
        Function NewItem() As Boolean

        ''' <summary>
        ''' Metodo che allinea gli oggetti con il database
        ''' </summary>
        Function Sync() As Boolean

        ''' <summary>
        ''' Permette di effettuare l'update dei dati
        ''' </summary>
        Function UpdateItem() As Boolean

#End Region

    End Interface

End Namespace
