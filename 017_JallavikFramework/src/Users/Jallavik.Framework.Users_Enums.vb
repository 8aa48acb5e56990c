Namespace Jallavik.Framework.Users

    ''' <summary>
    ''' Value of one authorization: not applied, allowed or denied. Stored as a byte
    ''' (clAutorizzazioneUtente packs it in its byte array).
    ''' </summary>
    Public Enum enValoreAutorizzazione As Byte
        NonApplicato = 0
        Consenti = 1
        Nega = 2
        Tutto = 255
        ''' <summary>Granted with restrictions (CEMApp gives it to the temporary user for one authorization).</summary>
        FX = 3
    End Enum

    ''' <summary>
    ''' The answer to a request for an elevated (another user's) authorization. The callers compare
    ''' with &gt;= (mdiMain: granted is &gt;= Consenti), so the grants stand above the refusal.
    ''' </summary>
    Public Enum enAutorizzazioneElevata As Byte
        NonApplicato = 0
        Nega = 1
        Consenti = 2
        ConsentiQuestaSessione = 3
        ConsentiUnaVolta = 4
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
        Amministratore = 10
        Sistema = 255
    End Enum

    ''' <summary>
    ''' Kind of access an authorization grants.
    ''' </summary>
    Public Enum enTipoAccesso As Byte
        ReadOnlyAccess = 1
        WriteOnlyAccess = 2
        ReadWriteAccess = 3
        Admin = 4
        Nessuno = 0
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
    End Enum

    ''' <summary>Numbers (IDs in the authorization library of clUtente) of the authorizations the framework asks for.</summary>
    Public Enum enAutorizzazioni As Integer
        ModificaRuoloUtente = 1
        IMP_Utenti_Get = 2
        ' The technical-file documents' numbers (frmDocDF asks by these names what its sibling DF3 asks by number)
        UdATitolaritaCI = 12354
        UdAPersonalizzazione = 12374
        UdACreazioneModificaStampa = 12305
    End Enum

    ''' <summary>
    ''' Numbers (IDs in the authorization library of clUtente) of the machinery program's authorizations that 015's
    ''' declaration of conformity names. Viewing and editing follow the numbers the other technical-file documents
    ''' ask for (12354 restricted users' view, 12374 their edit, 12305 the technical file); the print, publish and
    ''' translation numbers follow the report pairs of the program (11134 preview, 11135 print).
    ''' </summary>
    Public Enum enAutUtenteMacchina As Integer
        Fascicolo_Tecnico_Visualizza = 12305
        Documento_DC_Visualizza = 12354
        Documento_DC_Modifica = 12374
        Documento_DC_Stampa = 12334
        Allegato_Pubblica_per_Stampa = 12335
        Localizzazione_Esportazione_Modifica_Bing = 12384
        Localizzazione_Esportazione_Modifica_Tutte = 12385
    End Enum

    ''' <summary>
    ''' Numbers (IDs in the authorization library of clUtente) of the authorizations whose GUID lists 002's machinery list
    ''' filters by. Both numbers are assigned here: they are the ones 002's sibling pages and tiles read for the same lists
    ''' (11274 the companies, matched to Progetto.GUIDP_Azienda; 11174 the projects, matched to Macchina.GUIDP_Progetto).
    ''' </summary>
    Public Enum enAutorizzazione As Integer
        ClientiCaricareModuloMacchine = 11274
        ConsulentiModificareMacchinaDiRiferimento = 11174
    End Enum

End Namespace
