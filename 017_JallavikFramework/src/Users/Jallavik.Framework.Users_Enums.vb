' Missing type of the first commit, written from its callers in this part.
Namespace Jallavik.Framework.Users

    ''' <summary>
    ''' Value of one authorization: not applied, allowed or denied. Stored as a byte
    ''' (clAutorizzazioneUtente packs it in its byte array).
    ''' </summary>
    Public Enum enValoreAutorizzazione As Byte
        NonApplicato = 0
        Consenti = 1
        Nega = 2
        ' Other names 010's lists and report manager use: the highest value grants everything
        Nessuno = NonApplicato
        Neutral = NonApplicato
        Lettura = Consenti
        Tutto = 255
        Superuser = Tutto
        ' Other names 005 uses for the same values
        Nessuna = NonApplicato
        Concedi = Consenti
        LetturaScrittura = Consenti
        Negato = Nega
        Vietata = Nega
        Tutte = Tutto
        Totale = Tutto
        All = Tutto
        COMPLETA = Tutto
        ''' <summary>Granted with restrictions (CEMApp gives it to the temporary user for one authorization).</summary>
        FX = 3
    End Enum

    ''' <summary>
    ''' The answer to a request for an elevated (another user's) authorization. The callers compare
    ''' with &gt;= (mdiMain: granted is &gt;= Concessa), so the grants stand above the refusal.
    ''' </summary>
    Public Enum enAutorizzazioneElevata As Byte
        NonApplicato = 0
        Nega = 1
        Consenti = 2
        ConsentiQuestaSessione = 3
        ConsentiUnaVolta = 4
        ' Other names 005 uses for the same answers
        Annullato = NonApplicato
        Nessuna = NonApplicato
        Negata = Nega
        RichiestaNegata = Nega
        Utente = Nega
        Concessa = Consenti
        ConcessaPerUnaSola = ConsentiUnaVolta
    End Enum

    ''' <summary>
    ''' User roles, in increasing order of rights (code compares them with &gt;=).
    ''' </summary>
    Public Enum enRuoliUtente As Byte
        Ospite = 0
        Utente = 1
        Tecnico = 2
        Progettista = 3
        Config_1 = 4
        Config_2 = 5
        Configuratore = 6
        Amministratore = 7
        Sistema = 255
        Operatore = Utente
        ' Other names 005 uses for the same roles
        Nessuno = Ospite
        Guest = Ospite
        Cliente = Ospite
        Consulente = Tecnico
        TESTER = Tecnico
        Developer = Progettista
        SuperVisor = Configuratore
        Administrative = Amministratore
        SuperUser = Sistema
        SuperAdministrator = Sistema
    End Enum

    ''' <summary>
    ''' Kind of access an authorization grants.
    ''' </summary>
    Public Enum enTipoAccesso As Byte
        ReadOnlyAccess = 1
        WriteOnlyAccess = 2
        ReadWriteAccess = 3
        Admin = 4
        Lettura = ReadOnlyAccess
        Scrittura = WriteOnlyAccess
        LettraScrit = ReadWriteAccess
        Amministr = Admin
        ' Other names 005's windows use: the access a window needs to read, to create or to delete
        Nessuno = 0
        Read = ReadOnlyAccess
        [New] = WriteOnlyAccess
        Delete = Admin
        ' Other names ADR's archive tree uses: no access, and full read and write access
        [Nothing] = Nessuno
        WriteReadComplete = ReadWriteAccess
    End Enum

    ''' <summary>
    ''' Constraint attached to an authorization.
    ''' </summary>
    Public Enum enVincoliAutorizzazione As Byte
        NessunVincolo = 0
    End Enum

    Public Delegate Sub RequestUserAuthorizationCancelEventHandler(Of T As EventArgs)(ByVal sender As Object, ByVal e As T)

    Public Delegate Sub ChangingConfigurationCancelEventHandler(Of T As EventArgs)(ByVal sender As Object, ByVal e As T)

    ''' <summary>
    ''' A window or control whose use needs an authorization of the user: the form manager asks it
    ''' for the minimum authorization before opening it, and it enables its controls from the user's.
    ''' </summary>
    Public Interface IUserSupportInterface
        Sub AbilitaControlli()
        ReadOnly Property AutorizzazioneMinimaRichiesta() As clAutorizzazioneUtente
        Property AutorizzazioneUtente() As clAutorizzazioneUtente
        Function GeneraMostraErrore() As enAutorizzazioneElevata
        Function ControllaCondizioni() As Boolean
    End Interface

End Namespace

Namespace Jallavik.Framework.Users

    ''' <summary>
    ''' Access level of an authorization, in increasing order (callers compare with &gt;=); the values
    ''' match enTipoAccesso.
    ''' </summary>
    Public Enum enTipoAccessoAutorizzazione As Byte
        Nessuno = 0
        Sola_Lettura = 1
        Sola_Scrittura = 2
        Lettura_Scrittura = 3
        Amministrazione = 4
        Read = Sola_Lettura
        [ReadOnly] = Sola_Lettura
    End Enum

    ''' <summary>Numbers (IDs in the authorization library of clUtente) of the authorizations the framework asks for.</summary>
    Public Enum enAutorizzazioni As Integer
        ModificaRuoloUtente = 1
        IMP_Utenti_Get = 2
        UdATitolaritaCI = 3
        UdAPersonalizzazione = 4
        UdACreazioneModificaStampa = 5
    End Enum

End Namespace
