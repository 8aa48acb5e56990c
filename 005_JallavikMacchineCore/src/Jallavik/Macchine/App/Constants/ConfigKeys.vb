Imports Jallavik.Macchine.Core
Namespace Global.Jallavik.Macchine.App.Constants

    ''' <summary>
    ''' Labels of the directives and regulation. The private constructor leaves only constants.
    ''' Every member except DIR_DEFAULT has a counterpart with the same name in ConfigGlobalValues.
    ''' </summary>
    Public Class ConfigGlobalKeys

        ''' <summary>
        ''' There is no matching identifier in ConfigGlobalValues for this label.
        ''' </summary>
        Public Const DIR_DEFAULT As String = "Direttiva"
        ''' <summary>
        ''' This directive has a single label. Unlike 2006/42, there is no separate EC spelling.
        ''' </summary>
        Public Const DIR_98_37_CE As String = "98/37/CE"
        Public Const DIR_2006_42_CE As String = "2006/42/CE"
        ''' <summary>
        ''' "CE" and "EC" are separate strings, each with its own identifier. A lookup must match
        ''' the exact text, because the two spellings are not treated as one.
        ''' </summary>
        Public Const DIR_2006_42_EC As String = "2006/42/EC"
        ''' <summary>
        ''' Same regulation number in two languages. Each language label has its own identifier.
        ''' </summary>
        Public Const MAC_REG_IT As String = "Regolamento (UE) 2023/1230"
        Public Const MAC_REG_EN As String = "Regulation (EU) 2023/1230"

        '' RESERVED ----------------------------------------------------------

        Private Sub New()
        End Sub

    End Class

    ''' <summary>
    ''' Fixed identifiers paired with ConfigGlobalKeys by member name. Adding a label there needs a
    ''' value here under the same name if the pairing is to hold.
    ''' </summary>
    Public Class ConfigGlobalValues

        ''' <summary>
        ''' These strings act as identifiers. Keep each one exactly as it is, since nothing in this
        ''' file derives them.
        ''' </summary>
        Public Const DIR_98_37_CE As String = "d2b152f0-f6e7-44db-ac36-d1d35eb460cc"
        Public Const DIR_2006_42_CE As String = "e4dec147-5484-4515-8c5a-f87bd4d7ea0d"
        Public Const DIR_2006_42_EC As String = "68e00512-d3bb-457c-8f78-44461c2a1fd9"
        Public Const MAC_REG_IT As String = "77bbe233-8712-4df3-a6c3-51dcc13f7584"
        Public Const MAC_REG_EN As String = "667bfa31-48fb-4840-be94-d14c49b4b961"

        '' RESERVED ----------------------------------------------------------

        Private Sub New()
        End Sub

    End Class

    ''' <summary>
    ''' Key names for rows of UtenteConfigurazione. The INSERT examples put the key in the second
    ''' column and the value in the third. Several keys share a leading code (CEM41C, CEM476,
    ''' CEM4221100, CEM4261100), so only the full string is unique; a new key must differ after the
    ''' prefix, not only in it.
    ''' </summary>
    Public Class AboutConfigKeys

        ''' <summary>Valore relativo al logo dell'utente connesso alla procedura.</summary>
        ''' <remarks>Valori ammessi:
        ''' <list type="bullet">
        ''' <item><description><see cref="AboutConfigValues.USER_AVATAR_FORBIDDEN">AboutValues.USER_AVATAR_FORBIDDEN</see>: L'utente non visualizza nessuna immagine di profilo.</description></item>
        ''' </list></remarks>
        Public Const USER_AVATAR As String = "CEM419.Utente.Logo"


        ''' <summary>
        ''' Shares the CEM41C prefix with IMAGES_MAX_BYTE. The two keys differ only after the first
        ''' dot.
        ''' </summary>
        Public Const PROFILES_LDAP As String = "CEM41C.Utente.LDAP.Profili"

        ''' <summary>Dimensione massima di un allegato di tipo immagini nella 
        ''' scheda [Valutazione dei Rischi].</summary>
        ''' <remarks>valori ammessi: Numero positivo maggiore di 10000 e minore di 10000000, 
        ''' che imposta la dimensione massima in byte di un allegato di tipo immagini, quando inserito nella 
        ''' scheda [Valutazione dei Rischi].</remarks>
        ''' <example>
        ''' INSERT INTO UtenteConfigurazione VALUES ('{0}', 'CEM41C.docFTASSchedaVR.Immagini.Max.Byte', '1000000')
        ''' </example>
        Public Const IMAGES_MAX_BYTE As String = "CEM41C.docFTASSchedaVR.Immagini.Max.Byte"

        ''' <summary>Contiene le opzioni di Condivisione del File System.</summary>
        Public Const PROFILES_FS As String = "CEM441.fraBLOB.Files.Sharing"

        ''' <summary>Contiene la libreria di temi, le impostazioni 
        ''' personalizzate del tema scelto dall'utente corrente.</summary>
        ''' <remarks>Valori ammessi:
        ''' <list type="bullet">
        ''' <item><description>Libreria dei temi: File contenuto nella directory <c>Resources\Jallavik.Theme</c>. Si compone di nome, versione e la parola "ThemeManager" a seguire.</description></item>
        ''' <item><description>Personalizzazione tema corrente: Oggetto <see cref="clThemeCustom">clThemeCustom</see> serializzato in ambiente .NET come XML, quindi convertito in Binario e salvato nella tabella UtenteConfigurazione del database Global. Il Tema selezionato è nella tabella UtenteOpzione e la chiave è SystemTheme.</description></item>
        ''' </list></remarks>
        Public Const THEME_LIBRARY As String = "CEM447.ThemeManager.Custom.Table"

        ''' <summary>Contiene l'ultimo tema personalizzato impostato dall'utente corrente.</summary>
        ''' <remarks>Valori ammessi:
        ''' <list type="bullet">
        ''' <item><description>Personalizzazione tema corrente: Oggetto <see cref="clThemeCustom">clThemeCustom</see> serializzato in ambiente .NET come XML, quindi convertito in Binario e salvato nella tabella UtenteConfigurazione del database Global.</description></item>
        ''' </list></remarks>
        Public Const THEME_CUSTOM As String = "CEM447.ThemeManager.Custom.Theme"

        ''' <summary>Contiene il nome pubblico del prodotto presentato all'utente.</summary>
        ''' <remarks>Valori ammessi:
        ''' <list type="bullet">
        ''' <item><description>PublicName: Nome pubblico del prodotto. Sostituisce il nome del prodotto in tutte le form destinate all'utente. Il Nome preferenziale si inserisce sulla tabella di Configurazione alla chiave CEM463.BaseApp.Current.PublicName (Importate nel database assieme alle utenze). Il valore di default è CEM.</description></item>
        ''' </list></remarks>
        ''' <example>
        ''' INSERT INTO UtenteConfigurazione VALUES ('{0}', 'CEM463.BaseApp.Current.PublicName', 'CEM')
        ''' </example>
        Public Const PUBLIC_NAME As String = "CEM463.BaseApp.Current.PublicName"

        ''' <summary>Contiene la chiave per specificare se alcune voci di menù siano abilitate oppure no.</summary>
        ''' <remarks>Valori ammessi:
        ''' <list type="bullet">
        ''' <item><description>TYP_GPS: Classe della periferica GPS che verrà utilizzata nella Form Visita Rischi di CEM per raccogliere i dati sulle coordinate, velocità ecc.</description></item>
        ''' <item><description>ExpImp.System.Config: Visibilità delle voci [Importa] o [Esporta] dal form [Integrazione Sistema...] disponibile in Utente >> Manutenzione >> [Integrazione Sistema]. Si possono combinare più valori separati da un punto e virgola (;). Esempi: ";" OR "EXP;" OR "IMP;" OR "EXP,IMP"</description></item>
        ''' </list>
        ''' </remarks>
        Public Const EXPIMP As String = "CEM464.ExpImp.System.Config"

        ''' <summary>Nasconde l'opzione Mostra Pagine Aggiuntive [Mostra nella vista in Word].</summary>
        ''' <remarks>Valori ammessi:
        ''' <list type="bullet">
        ''' 
        ''' <item><description>1: ( 1 = Disabilitato ). Siano presenti sulla form [Fascicolo Tecnico] >> [Schede+Allegati] >> Selezionando un allegato (Immagine) >> Pulsante [Dettaglio...] >> Form [Allegato ...] >>
        ''' Toolbar >> Pulsante [Aggiungi] >> Dat Sub Menu azzerare l'elenco "Mostra nella Vista in Word"</description></item>
        ''' 
        ''' <item><description>1: ( 0 = Disabilitato ). Siano presenti sulla form [Fascicolo Tecnico] >> [Schede+Allegati] >> Selezionando un allegato (Immagine) >> Pulsante [Dettaglio...] >> Form [Allegato ...] >>
        ''' Toolbar >> Pulsante [Aggiungi] >> Dat Sub Menu azzerare l'elenco completo.</description></item>
        ''' 
        ''' </list></remarks>
        Public Const IMAGES_HIDDEN As String = "CEM468.docFTASSchedaVR.Immagini.NascondiAllegati"


        ''' <summary>Contiene la configurazione dei parametri per l'utilizzo della classe dedicata al 
        ''' logging globale della procedura.</summary>
        ''' <remarks>
        ''' Alla riga della tabella [UtenteConfigurazione] deve essere associata la chiave di configurazione.
        ''' Il valore prevede una serie di coppie chiave=valore separate da punti e virgola (dove
        ''' &lt;SEVERITY1&gt; e &lt;SEVERITY2&gt; possono assumere uno qualsiasi dei valori
        ''' dichiarati in <see cref="enGlobalLoggerSeverity"></see>):
        ''' <code>
        ''' ConsoleTreshold=&lt;SEVERITY1&gt;;FileTreshold=&lt;SEVERITY2&gt;
        ''' </code>
        ''' </remarks>
        ''' <example>
        ''' <code>
        ''' INSERT INTO UtenteConfigurazione VALUES ('{0}', 'CEM470.GlobalLogger.Config', 'ConsoleTreshold=Debug;FileTreshold=Information')
        ''' </code>
        ''' </example>
        Public Const GLOBALLOGGER As String = "CEM470.GlobalLogger.Config"

        ''' <summary>Contiene le chiavi di abilitazione o disabilitazione di alcune funzioni di sviluppo.</summary>
        ''' <remarks>Valori ammessi:
        ''' <list type="bullet">
        ''' <item><description>CEM</description></item>
        ''' <item><description>docFTVR.SCX</description></item>
        ''' <item><description>docFTVRSchedaVR.APS</description></item>
        ''' <item><description>docFTVRSchedaVR.APS.PDF</description></item>
        ''' <item><description>docFTVRSchedaVR.APS.TMPL</description></item>
        ''' <item><description>docFTVRSchedaVR.APS.TMPL.ADV</description></item>
        ''' <item><description>HOME0</description></item>
        ''' <item><description>HOME1</description></item>
        ''' <item><description>HOME2</description></item>
        ''' <item><description>HOME3</description></item>
        ''' <item><description>LEGACY.EXP</description></item>
        ''' <item><description>LEGACY.IMP</description></item>
        ''' <item><description>frmProFascicoloTecnico.Tipo</description></item>
        ''' </list>
        ''' </remarks>
        Public Const DEBUG_FEATURES As String = "CEM475.System.Debug.Features"

        ''' <summary>Contiene la chiave per la modalità di sincronizzazione VR1.</summary>
        Public Const VR1_SYNC_MODE As String = "CEM476.docFTVR.VR1.Sync.Mode"

        ''' <summary>Contiene la chiave per la modalità di sincronizzazione VR2.</summary>
        Public Const VR2_SYNC_MODE As String = "CEM476.docFTVR.VR2.Sync.Mode"

        ''' <summary>Contiene il Numero massimo di immagini che è possibile inserire
        ''' in una scheda [Valutazione dei Rischi].</summary>
        Public Const IMAGES_MAX_COUNT As String = "CEM48B.docFTVRSchedaARCampo.Immagini.Max.Count"

        ''' <summary>Contiene il sistema di visualizzazione dei Tip di controllo, ad esempio
        ''' quelli che compaiono guardando le pagine informative di JallaVik Evolution.</summary>
        Public Const TIP_VERBOSITY As String = "CEM48D.View.TipVerbosity"

        ''' <summary>Contiene l'informazione sulla privacy.</summary>
        Public Const USER_PRIVACY As String = "CEM4180500.Utente.Privacy.Ok"

        ''' <summary>Se specificato come 1 allora non ricalcola la posizione dei controlli
        ''' sulla cella durante la modifica del valore.</summary>
        Public Const EDITOR_NO_REPOSITION As String = "CEM4221100.Editor.RepositionEditingControlOnValueChange.False"

        ''' <summary>Contiene l'ultimo gruppo selezionato.</summary>
        Public Const USER_GROUP_INDEX As String = "CEM4221100.frmLogin.GlobalDefaultColumnGroupIndex"

        ''' <summary>Percorso selezionato per l'export dei rapporti/report in batch.</summary>
        Public Const SELECTED_PATH_MASS_EXPORT As String = "CEM4230300.absPrintEngineManager.StartExportJob.SelectedPath.Default"

        ''' <summary>Contiene la chiave del Demo del Updater.</summary>
        Public Const UPDATER_DEMO_KEY As String = "CEM4261100.Updater.System.Config"

        ''' <summary>Contiene l'indirizzo del server di aggiornamento.</summary>
        Public Const UPDATER_ENDPOINT_ADDRESS As String = "CEM4261100.Updater.EndpointAddress"

        ''' <summary>Contiene il token di accesso dell'utente.</summary>
        Public Const UPDATER_ACCESS_TOKEN As String = "CEM4261100.Updater.AccessToken"

        ''' <summary>Contiene l'id dell'utente.</summary>
        Public Const UPDATER_USER_ID As String = "CEM4261100.Updater.UserId"

        '' PROHIBITED ----------------------------------------------------------

        Private Sub New()

        End Sub

    End Class


    ''' <summary>
    ''' Definisce i possibili valori della configurazione delle variabili 
    ''' di sistema della applicazione.
    ''' </summary>
    Public Class AboutConfigValues

        ''' <summary>Valore relativo al logo dell'utente connesso alla procedura.</summary>
        Public Const USER_AVATAR_FORBIDDEN As String = "FORBIDDEN"
        ''' <summary>
        ''' Values read from the EXPIMP setting. Per its remarks, that setting can combine several
        ''' of them in one string, so the code reading it may find more than one of these at once.
        ''' </summary>
        Public Const EXPIMP_ALL As String = "ALL"
        Public Const EXPIMP_EXP As String = "EXP"
        Public Const EXPIMP_IMP As String = "IMP"
        ''' <summary>Valore riservato alla funzionalità che consente l'attivazione della scheda [SCX]
        ''' nella valutazione dei rischi.</summary>
        Public Const DEBUG_FEATURES_SCX As String = "docFTVR.SCX"

        ''' <summary>Valore riservato alla funzionalità che consente l'attivazione della modalità 
        ''' serie dello sviluppo della aree di Home.</summary>
        Public Const DEBUG_FEATURES_HOME0 As String = "HOME0"
        ''' <summary>
        ''' Each of these strings also appears word for word in the DEBUG_FEATURES remarks. Keep the
        ''' two in step when renaming.
        ''' </summary>
        Public Const DEBUG_FEATURES_HOME1 As String = "HOME1"
        Public Const DEBUG_FEATURES_HOME2 As String = "HOME2"
        Public Const DEBUG_FEATURES_HOME3 As String = "HOME3"

        ''' <summary>
        ''' Legacy export and import switches. Like the HOME values, the strings must equal the
        ''' entries listed under DEBUG_FEATURES.
        ''' </summary>
        Public Const DEBUG_FEATURES_LEGACY_EXP As String = "LEGACY.EXP"
        Public Const DEBUG_FEATURES_LEGACY_IMP As String = "LEGACY.IMP"

        ''' <summary>
        ''' The only feature value here named after a form rather than an area code. It matches the
        ''' last entry of the DEBUG_FEATURES list.
        ''' </summary>
        Public Const DEBUG_FEATURES_FT_TIPO As String = "frmProFascicoloTecnico.Tipo"

        ''' <summary>Restituisce il flag Privacy GDPR.</summary>
        Public Const PRIVACY_GDPR As String = "UE2016/679;"

        ''' <summary>Sincronizzazione in Foreground.</summary>
        Public Const SYNC_MODE_FG As String = "FOREGROUND"

        ''' <summary>Sincronizzazione in Background.</summary>
        Public Const SYNC_MODE_BG As String = "BACKGROUND"

        '' RESERVED ----------------------------------------------------------

        Private Sub New()
        End Sub

    End Class

    ''' <summary>
    ''' Key names used during system import. MESSAGE_CHECKVERSION, MESSAGE_EXECUTE and
    ''' MESSAGE_EXECUTE_FINALLY share the CEM464 prefix with EXPIMP in AboutConfigKeys, so the full
    ''' string, not the prefix, must stay unique across both classes.
    ''' </summary>
    Public Class ImportConfigKeys

        ''' <summary>Messaggio di importazione del database nella fase iniziale.</summary>
        Public Const MESSAGE_CHECKVERSION As String = "CEM464.import:config.CheckVersion.Message"

        ''' <summary>Messaggio di importazione del database nella fase esecutiva.</summary>
        Public Const MESSAGE_EXECUTE As String = "CEM464.import:config.Execute.Message"

        ''' <summary>Messaggio di completamento della importazione della nuova versione.</summary>
        Public Const MESSAGE_EXECUTE_FINALLY As String = "CEM464.import:config.Execute.Finally.Message"

        ''' <summary>Contiene il Database di destinazione del processo di integrazione del Sistema.</summary>
        Public Const DATABASE_INTERNAL_CODE As String = "CEM471.import:config.DatabaseInternalCode"

        ''' <summary>Eseguire il controllo versione Framework.</summary>
        Public Const MESSAGE_CHECKLEGACY As String = "CEM4230500.import:config.CheckLegacy.Message"

        '' RESERVED ----------------------------------------------------------

        Private Sub New()

        End Sub

    End Class

End Namespace
