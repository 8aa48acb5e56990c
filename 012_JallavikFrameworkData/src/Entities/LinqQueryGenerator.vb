Imports System.Data.Entity

Namespace Entities


    ''' <summary>
    ''' Classe base per la generazione di un insieme di query linq che varia in funzione del servicer e dal metodo di generazione e/o dai parametri passati. Viene usata dalle classi di servizio per determinare una migrazione o una lista di oggetti. 
    ''' </summary>
    ''' <typeparam name="TContext">Definisce il tipo di oggetto del servicer su cui lavora la classe.</typeparam>
    ''' <remarks>La classe si occupa infine anche di gestire i parametri/filtri che devono essere usati quando generate le query.</remarks>
    Public MustInherit Class LinqQueryGenerator(Of TContext As DbContext)


        ''' <summary>
        ''' Rappresenta il contesto padre che governa questa serie di query.
        ''' </summary>
        Public Overridable Property Parent() As TContext
            Get
                Return cParent
            End Get
            Protected Set(value As TContext)
                cParent = value
            End Set
        End Property
        Private cParent As TContext

        ''' <summary>
        ''' Rappresenta i parametri da considerare durante la creazione dei risultati della query. Ad esempio la stringa di fraZona o il campo di ordinamento, eventuali filtri ecc...
        ''' </summary>
        ''' <remarks>Questa proprietà non deve essere null (nothing). Un dizionario istanziato ma senza contenuto non è inteso come "nessun parametro" ma come "errore nel codice, la responsabilità di non valorizzare il dizionario è del chiamante". Non va preinizializzato alla creazione ma lasciato vuoto. Sarà l'implementazione della classe che lo inizializzerà eventualmente e lo popolerà con gli eventuali valori predefiniti.</remarks>
        Public Overridable Property Parameters() As Dictionary(Of String, Object)
            Get
                Return dicPara
            End Get
            Set(value As Dictionary(Of String, Object))
                dicPara = value
            End Set
        End Property
        Private dicPara As Dictionary(Of String, Object)

        ''' <summary>
        ''' Rappresenta il nome a cui è associata la query e l'insieme dei parametri. Serve quindi per definire insiemi di parametri e query differenti come ad esempio definire i tipi di utente da estrarre nella funzionalità di "Gestione Utenti". Nel caso di "Gestione Utenti" infatti verranno inserite delle lettere che ad esse verranno associate delle query specifiche (ad es. estrai solo gli amministratori, estrai solo gli operatori ecc...).
        ''' </summary>
        ''' <remarks>I nomi è consigliabile usare delle descrizioni statiche e riconducibili quindi alla pagina che deve estrarre determinate categorie di utenti e NON legarlo ad oggetti volatili, come ad esempio un codice di qualche tabella o quant'altro. Nel progetto attuale la natura delle string viene stabilita con delle costanti definite in Constant_QueryNames.</remarks>
        Public Overridable Property Name() As String
            Get
                Return sName
            End Get
            Set(value As String)
                sName = value
            End Set
        End Property
        Private sName As String

        ''' <summary>
        ''' Rappresenta la descrizione di cosa fa la query.
        ''' </summary>
        ''' <remarks>Non si pensa verrà usato ne nella compilazione ne nell'utilizzo della classe. Essendo per le Query generate a framework è servita per documentare il funzionamento e per far capire il senso e ogni qualvolta si inserisce una nuova query è cosa buona e giusta inserire una descrizione di quel che fa.</remarks>
        Public Overridable Property Description() As String
            Get
                Return sDescription
            End Get
            Set(value As String)
                sDescription = value
            End Set
        End Property
        Private sDescription As String


        ''' <summary>
        ''' Rappresenta il metodo principale di lavoro della classe. Toccherà alle classi che ereditano generare le query in funzione dei parametri e generare quindi le diverse query per il passo <paramref name="sQueryName"/> e per l'insieme di parametri <paramref name="dicQueryParameters"/>.
        ''' </summary>
        ''' <returns>L'oggetto di lavoro è un oggetto <b>Sealed</b> quindi un oggetto non variabile che entra già inizializzato (unico)</returns>
        Public MustOverride Function GenerateQueries() As List(Of IEnumerable)

        ''' <summary>
        ''' Rappresenta un sovraccarico della funzione.
        ''' </summary>
        ''' <remarks>La funzione genera le query supponendo che l'insieme di parametri sia quello già caricato nella proprietà <see cref="Parameters"/> e le query con chiave <paramref name="sQueryName"/>.</remarks>
        Public Overridable Function GenerateQueries(sQueryName As String) As List(Of IEnumerable)
            ' Parameters is left as the caller set it (Nothing if it was never set), so the
            ' implementation generates with the caller's parameters.
            Me.Name = sQueryName
            ' Name keeps the value set here, so a later call to the parameterless overload reuses
            ' it.
            Return GenerateQueries()
        End Function

        ''' <summary>
        ''' Rappresenta un sovraccarico della funzione.
        ''' </summary>
        ''' <remarks>La funzione genera le query supponendo che l'insieme <paramref name="dicQueryParameters"/> di parametri sia quelli associati alle query <paramref name="sQueryName"/>.</remarks>
        Public Overridable Function GenerateQueries(sQueryName As String, dicQueryParameters As Dictionary(Of String, Object)) As List(Of IEnumerable)
            Me.Name = sQueryName
            ' The caller's dictionary reference is stored, not a copy. Changes made by the caller
            ' or by the implementation affect the same dictionary.
            Me.Parameters = dicQueryParameters
            Return GenerateQueries()
        End Function


        ''' <summary>
        ''' Parameters starts as Nothing and Name as empty. Following the remarks above, Nothing
        ''' means "not yet initialised", not "no parameters".
        ''' </summary>
        Protected Sub New(cParentNEW As TContext)
            Me.cParent = cParentNEW
            Me.dicPara = Nothing
            Me.sName = String.Empty
        End Sub

    End Class


End Namespace
