' Seeds the Main.adrman database with fixed lookup rows (mansioni, container types, special
' events, container defects, units of measure and vehicle types) plus one version record. Each
' lookup set uses AddOrUpdate keyed on GUID: a row whose GUID already exists has its other columns
' overwritten with the values here, and an unknown GUID is inserted. IT and EN rows share an ID
' (Speditore and Sender are both ID 1), so ID cannot be the match key. Container types point at
' units through GUID_TipoUM, using the GUIDs of the litro and chilogrammo rows seeded in TipoUM.
#If Not NOORM Then

Imports System.Data.Entity
Imports System.Data.Entity.Migrations

Namespace Migrations

    ''' <summary>
    ''' Migrations configuration for the Main.adrman context. The EF migration tools locate it
    ''' without it being Public, so Friend is enough. The whole file sits inside #If Not NOORM, so a
    ''' build with NOORM defined has no migrations configuration and no seed data at all.
    ''' </summary>
    Friend NotInheritable Class Configuration
        Inherits DbMigrationsConfiguration(Of Main.adrman)

        ''' <summary>
        ''' Parameterless constructor, so the migration tooling can create this configuration
        ''' itself. The setting it applies holds for every migrate-and-seed run that uses this
        ''' class.
        ''' </summary>
        Public Sub New()
            ' With automatic migrations off, EF6 does not work out schema changes from the model
            ' by itself. Every model change needs an explicit code-based migration. Migrating
            ' while the model differs from the last migration stops with an exception instead of
            ' silently altering tables.
            AutomaticMigrationsEnabled = False
        End Sub

        ''' <summary>
        ''' Runs every time the database is migrated to the latest version, even when no migration
        ''' is pending, so everything here has to be safe to repeat. The migrator saves all rows
        ''' queued here in one SaveChanges call after this method returns, so one rejected row stops
        ''' every table in this method from being written on that run.
        ''' </summary>
        Protected Overrides Sub Seed(context As Main.adrman)
            'MANSIONE
            context.TipoMansione.AddOrUpdate(Function(e) e.GUID,
                New Main.TipoMansione() With {.GUID = New Guid("24c60e6f-4c01-4eb9-bfdf-67f00705c4df"), .Stato = "ABI", .ID = 5, .DS = "Stocking", .Localizzazione = "EN"},
                New Main.TipoMansione() With {.GUID = New Guid("425b7200-4179-4944-a114-509aa37173cc"), .Stato = "ABI", .ID = 1, .DS = "Sender", .Localizzazione = "EN"},
                New Main.TipoMansione() With {.GUID = New Guid("4666e7e3-c274-4f25-addf-02898110edc4"), .Stato = "ABI", .ID = 3, .DS = "Receiver", .Localizzazione = "EN"},
                New Main.TipoMansione() With {.GUID = New Guid("4974d829-f57f-4365-9d91-c4e0b98fd586"), .Stato = "ABI", .ID = 6, .DS = "Riempitore", .Localizzazione = "IT"},
                New Main.TipoMansione() With {.GUID = New Guid("56df7e27-8cd7-4166-b8f8-6e8021bdf7d9"), .Stato = "ABI", .ID = 7, .DS = "Gestore di un contenitore-cisterna o di una cisterna mobile", .Localizzazione = "IT"},
                New Main.TipoMansione() With {.GUID = New Guid("5e175c6b-0dd2-4c2c-b3e5-355ecd3b1a9c"), .Stato = "ABI", .ID = 4, .DS = "Loader", .Localizzazione = "EN"},
                New Main.TipoMansione() With {.GUID = New Guid("6144a617-238d-4626-b877-6b937b978736"), .Stato = "ABI", .ID = 3, .DS = "Destinatario", .Localizzazione = "IT"},
                New Main.TipoMansione() With {.GUID = New Guid("6fcd2709-f158-4a66-aa92-1ccc36a2fe72"), .Stato = "ABI", .ID = 8, .DS = "Scaricatore", .Localizzazione = "IT"},
                New Main.TipoMansione() With {.GUID = New Guid("70cb538a-cc63-423a-b401-55b6947baeee"), .Stato = "ABI", .ID = 8, .DS = "Unloader", .Localizzazione = "EN"},
                New Main.TipoMansione() With {.GUID = New Guid("76d4e55c-f9e7-4fbf-926e-e5ab927e1e01"), .Stato = "ABI", .ID = 6, .DS = "Filler", .Localizzazione = "EN"},
                New Main.TipoMansione() With {.GUID = New Guid("7b7b084b-3a25-448a-8cf5-0ebf36ce0624"), .Stato = "ABI", .ID = 7, .DS = "Gestore di un contenitore-cisterna o di una cisterna mobile", .Localizzazione = "IT"},
                New Main.TipoMansione() With {.GUID = New Guid("8dcae9c8-587f-4813-8d96-d612aa76fc2c"), .Stato = "ABI", .ID = 2, .DS = "Trasportatore", .Localizzazione = "IT"},
                New Main.TipoMansione() With {.GUID = New Guid("958dfc27-1a21-4269-949b-cadaada831b4"), .Stato = "ABI", .ID = 4, .DS = "Caricatore", .Localizzazione = "IT"},
                New Main.TipoMansione() With {.GUID = New Guid("a0f1cc02-07ad-4622-974a-f6635388c108"), .Stato = "ABI", .ID = 1, .DS = "Speditore", .Localizzazione = "IT"},
                New Main.TipoMansione() With {.GUID = New Guid("a320d6c0-0a77-4f82-b63c-75646f549cb0"), .Stato = "ABI", .ID = 5, .DS = "Imballatore", .Localizzazione = "IT"},
                New Main.TipoMansione() With {.GUID = New Guid("bc0f6a09-58a9-4eae-82e4-f670c04e35f2"), .Stato = "ABI", .ID = 2, .DS = "Carrier", .Localizzazione = "EN"}
            )

            'TIPO CONTENITORE
            context.TipoContenitore.AddOrUpdate(Function(e) e.GUID,
                New Main.TipoContenitore() With {.GUID = New Guid("0808934e-6caf-4514-bece-d419b98464f9"), .Stato = "ABI", .ID = 23, .DS = "Fusto", .Note = "Fusto: imballaggio cilindrico a fondo piatto o convesso, di metallo, cartone, materia plastica, legno compensato o altro materiale appropriato. Questa definizione comprende gli imballaggi aventi altre forme, per esempio gli imballaggi a sezione circolare con la parte superiore conica o gli imballaggi a forma di secchio. Non rientrano in questa definizione i ""barili di legno"" e le ""taniche"".", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("16942246-e5d5-4ebe-a2fe-0883bdb62e49"), .Stato = "ABI", .ID = 14, .DS = "Container cisterna", .Tipo = "RIX", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("1fbeca78-1991-4eaf-90c0-e18f7cf93ca1"), .Stato = "ABI", .ID = 3, .DS = "Grande imballaggio", .Tipo = "RIX", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("23eeef08-f901-4a57-965d-a7cee4782794"), .Stato = "ABI", .ID = 12, .DS = "Cisterna smontabile", .Tipo = "RIX", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("2f6b6470-9924-4f2b-848d-6c70eebdfa2a"), .Stato = "ABI", .ID = 2, .DS = "IBC", .Tipo = "RIX", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("3687c7b9-4838-41ab-b42e-6eadd0e104dd"), .Stato = "ABI", .ID = 27, .DS = "Cartuccia di gas in plastica o vetro", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("39f2749d-fff7-4474-a570-5ca398792674"), .Stato = "ABI", .ID = 4, .DS = "Fusto in acciaio con coperchio amovibile", .Note = "Fusto: imballaggio cilindrico a fondo piatto o convesso, di metallo, cartone, materia plastica, legno compensato o altro materiale appropriato. Questa definizione comprende gli imballaggi aventi altre forme, per esempio gli imballaggi a sezione circolare con la parte superiore conica o gli imballaggi a forma di secchio. Non rientrano in questa definizione i ""barili di legno"" e le ""taniche"".", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("3bfd61fb-9dac-45ad-afcd-aa57bcd188fc"), .Stato = "ABI", .ID = 16, .DS = "IBC", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("3c33d70f-0a38-47b9-a60b-320b2bae3485"), .Stato = "ABI", .ID = 6, .DS = "Veicolo", .Tipo = "RIX", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("3d38bb70-1d21-428c-9e3a-502b6a33187e"), .Stato = "ABI", .ID = 9, .DS = "Cassa in legno compensato", .Note = "Cassa: imballaggio a pareti intere, rettangolari o poligonali, di metallo, di legno naturale, di legno compensato, di legno ricostituito, di cartone, di plastica o di altro materiale appropriato. Possono essere praticate piccole aperture per la manipolazione o l'apertura, o per rispondere ai criteri di classificazione, a condizione di non compromettere l'integrità dell'imballaggio durante il trasporto.", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("3f05c416-d2ab-4aa8-bba0-44c3819c3f37"), .Stato = "ABI", .ID = 15, .DS = "CGEM", .Tipo = "RIX", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("3f7d8cf4-0f61-4541-829b-5ab5c9d4f0bd"), .Stato = "ABI", .ID = 8, .DS = "Tanica in plastica con coperchio amovibile", .Note = "Tanica: un imballaggio di metallo o di materia plastica, di sezione rettangolare o poligonale, munito di una o più aperture.", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("40f2266a-004c-4694-8f00-ab3660933fd8"), .Stato = "ABI", .ID = 5, .DS = "Fusto in plastica con coperchio non amovibile", .Note = "Fusto: imballaggio cilindrico a fondo piatto o convesso, di metallo, cartone, materia plastica, legno compensato o altro materiale appropriato. Questa definizione comprende gli imballaggi aventi altre forme, per esempio gli imballaggi a sezione circolare con la parte superiore conica o gli imballaggi a forma di secchio. Non rientrano in questa definizione i ""barili di legno"" e le ""taniche"".", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("429cef5b-e969-401e-8a89-63c4e2ae8316"), .Stato = "ABI", .ID = 26, .DS = "Cartuccia di gas in metallo", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("4d82adf4-5ebe-4b62-874f-91397922eb08"), .Stato = "ABI", .ID = 15, .DS = "Imballaggio di soccorso in plastica", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("60f8b138-8d14-4c7d-b25d-676d27d52338"), .Stato = "ABI", .ID = 4, .DS = "Piccolo container", .Tipo = "RIX", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("63258c97-9852-4c04-9dd7-592e628d1225"), .Stato = "ABI", .ID = 7, .DS = "Carro-cisterna", .Tipo = "RIX", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("6f7abc9a-c95b-4c6a-8f74-1581244ad70c"), .Stato = "ABI", .ID = 17, .DS = "IBC composito con recipiente interno in plastica per liquidi", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("7145b0d9-a650-43f1-842f-08f528d99a22"), .Stato = "ABI", .ID = 9, .DS = "Carro-batteria", .Tipo = "RIX", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("72cfd556-92a7-49ed-86a7-7fe5ff83787f"), .Stato = "ABI", .ID = 29, .DS = "Aerosol in plastica o vetro", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("7b3d1abc-544e-4d27-84e9-35e75784b03c"), .Stato = "ABI", .ID = 21, .DS = "Bombola", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("7b6de14b-b1bc-48f6-8e20-894db8f03b68"), .Stato = "ABI", .ID = 28, .DS = "Aerosol in metallo", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("7c710084-7ef1-4e3f-8bd3-4f37616122f1"), .Stato = "ABI", .ID = 12, .DS = "Cassa in plastica rigida", .Note = "Cassa: imballaggio a pareti intere, rettangolari o poligonali, di metallo, di legno naturale, di legno compensato, di legno ricostituito, di cartone, di plastica o di altro materiale appropriato. Possono essere praticate piccole aperture per la manipolazione o l'apertura, o per rispondere ai criteri di classificazione, a condizione di non compromettere l'integrità dell'imballaggio durante il trasporto.", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("7cb21a91-17eb-475f-bf64-020669eb47c0"), .Stato = "ABI", .ID = 18, .DS = "IBC flessibile in tessuto di plastica con rivestimento interno", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("7e62e422-2b26-4060-98dc-5a2dd81a501d"), .Stato = "ABI", .ID = 1, .DS = "Imballaggi semplici", .Note = "Imballaggio: uno o più recipienti e ogni altro elemento o materiale necessario per permettere ai recipienti di svolgere la loro funzione di contenimento e ogni altra funzione di sicurezza.", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("856c3798-8317-42c9-8207-6cae3fd4e66f"), .Stato = "ABI", .ID = 20, .DS = "Recipienti a pressione", .Note = "Recipiente a pressione: termine generico relativo a una bombola, un tubo, un fusto a pressione, un recipiente criogenico chiuso, un dispositivo di stoccaggio con idruro metallico, un pacco di bombole o un recipiente a pressione di soccorso.", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("94d9e1e5-021f-439f-9cef-8d00f7f42bd6"), .Stato = "ABI", .ID = 22, .DS = "Tubo", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("9627ce1b-ffec-42e7-b904-3f5e5e20efb7"), .Stato = "ABI", .ID = 13, .DS = "Grande container", .Tipo = "RIX", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("97186ade-c2ad-4594-b3b1-a179ba29cfec"), .Stato = "ABI", .ID = 25, .DS = "Recipiente criogenico", .Note = "Recipiente criogenico: un recipiente a pressione trasportabile isolato termicamente per il trasporto di gas liquefatti refrigerati di capacità in acqua non superiore a 1000 litri.", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("97b223c5-e015-4fda-b8d1-e20eae459401"), .Stato = "ABI", .ID = 13, .DS = "Fusto in cartone", .Note = "Fusto: imballaggio cilindrico a fondo piatto o convesso, di metallo, cartone, materia plastica, legno compensato o altro materiale appropriato. Questa definizione comprende gli imballaggi aventi altre forme, per esempio gli imballaggi a sezione circolare con la parte superiore conica o gli imballaggi a forma di secchio. Non rientrano in questa definizione i ""barili di legno"" e le ""taniche"".", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("9b5ce80d-bcfb-4c76-8f90-8890c875abe3"), .Stato = "ABI", .ID = 6, .DS = "Fusto in plastica con coperchio amovibile", .Note = "Fusto: imballaggio cilindrico a fondo piatto o convesso, di metallo, cartone, materia plastica, legno compensato o altro materiale appropriato. Questa definizione comprende gli imballaggi aventi altre forme, per esempio gli imballaggi a sezione circolare con la parte superiore conica o gli imballaggi a forma di secchio. Non rientrano in questa definizione i ""barili di legno"" e le ""taniche"".", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("9b942982-01d0-490c-b793-3112f2a770a7"), .Stato = "ABI", .ID = 24, .DS = "Pacco di bombole", .Note = "Pacco di bombole: insieme di bombole, collegate tra loro con un tubo collettore e trasportate come un insieme indissociabile. Il contenuto totale in acqua non può superare 3000 l; per i pacchi destinati al trasporto di gas tossici della classe 2 (gruppi inizianti con la lettera T in conformità alla 2.2.2.1.3), questa capacità è ridotta a 1000 l.", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("9f32d741-c61a-4188-ba57-8f42e3488543"), .Stato = "ABI", .ID = 11, .DS = "Carro con cisterna amovibile", .Tipo = "RIX", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("aee1fe4a-dbfc-49b6-8ea2-b54ee3a27c4e"), .Stato = "ABI", .ID = 14, .DS = "Imballaggio metallico leggero di acciaio con coperchio non amovibile", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("b2d05e07-1db0-488a-b48c-847d9e01af1b"), .Stato = "ABI", .ID = 8, .DS = "Veicolo-cisterna", .Tipo = "RIX", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("b93a850c-f56d-419f-9670-916838ca0008"), .Stato = "ABI", .ID = 5, .DS = "Carro", .Tipo = "RIX", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("c4fb38e7-7bf4-46e4-9182-85a1bc292d99"), .Stato = "ABI", .ID = 7, .DS = "Tanica in plastica con coperchio non amovibile", .Note = "Tanica: un imballaggio di metallo o di materia plastica, di sezione rettangolare o poligonale, munito di una o più aperture.", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("c67a9989-4d5f-4a48-8a9a-9fd83cdde6a0"), .Stato = "ABI", .ID = 2, .DS = "Imballaggi combinati", .Note = "Imballaggio combinato: combinazione di imballaggi destinata al trasporto, costituita da uno o più imballaggi interni sistemati in un imballaggio esterno come prescritto a 4.1.1.5. NOTA: Il termine ""imballaggio interno"" relativo a un imballaggio combinato non deve essere confuso con il termine ""recipiente interno"" relativo a un imballaggio composito.", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("cefbd368-39dc-49f1-85ed-b9cf4dcf29c3"), .Stato = "ABI", .ID = 10, .DS = "Cassa/scatola in cartone", .Note = "Cassa: imballaggio a pareti intere, rettangolari o poligonali, di metallo, di legno naturale, di legno compensato, di legno ricostituito, di cartone, di plastica o di altro materiale appropriato. Possono essere praticate piccole aperture per la manipolazione o l'apertura, o per rispondere ai criteri di classificazione, a condizione di non compromettere l'integrità dell'imballaggio durante il trasporto.", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("db8327ed-d667-4efc-b7c6-a545743db9ad"), .Stato = "ABI", .ID = 11, .DS = "Sacco in tessuto di plastica resistente all'acqua", .Note = "Sacco: imballaggio morbido di carta, di pellicola di materia plastica, di materia tessile, di tessuto o d'altro materiale appropriato.", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("dd32f118-f7bb-479c-a385-3cbcc05006d5"), .Stato = "ABI", .ID = 10, .DS = "Veicolo-batteria", .Tipo = "RIX", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("debf9c1d-8f2d-4a65-a90c-ffa8c1c29b24"), .Stato = "ABI", .ID = 19, .DS = "Grande imballaggio", .Note = "Grande imballaggio: un imballaggio consistente in un imballaggio esterno contenente degli oggetti o degli imballaggi interni e che: a) concepito per una movimentazione meccanica; b) ha una massa netta superiore a 400 kg o un capacità superiore a 450 litri, ma il cui volume non supera 3 metri cubi.", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("fc85738e-deed-4bae-a0c5-b6f30fab065e"), .Stato = "ABI", .ID = 3, .DS = "Fusto in acciaio con coperchio non amovibile", .Note = "Fusto: imballaggio cilindrico a fondo piatto o convesso, di metallo, cartone, materia plastica, legno compensato o altro materiale appropriato. Questa definizione comprende gli imballaggi aventi altre forme, per esempio gli imballaggi a sezione circolare con la parte superiore conica o gli imballaggi a forma di secchio. Non rientrano in questa definizione i ""barili di legno"" e le ""taniche"".", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("ffb9b86e-5c88-4fc9-b381-b9f80e3e66a3"), .Stato = "ABI", .ID = 1, .DS = "Imballaggio", .Tipo = "RIX", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("97186ade-c2ad-4594-b3b1-a179ba29cfed"), .Stato = "ABI", .ID = 30, .DS = "Recipiente criogenico aperto", .Note = "Recipiente criogenico aperto: un recipiente trasportabile, isolato termicamente, per il trasporto di gas liquefatti refrigerati, mantenuto alla pressione atmosferica tramite ventilazione continua del gas liquefatto refrigerato.", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("97186ade-c2ad-4594-b3b1-a179ba29cfee"), .Stato = "ABI", .ID = 31, .DS = "Recipiente criogenico chiuso", .Note = "Recipiente criogenico chiuso: un recipiente a pressione isolato termicamente per il trasporto di gas liquefatti refrigerati di capacità in acqua non superiore a 1000 litri.", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("3f05c416-d2ab-4aa8-bba0-44c3819c3f38"), .Stato = "ABI", .ID = 16, .DS = "Cisterna mobile", .Tipo = "RIX", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT"},
                New Main.TipoContenitore() With {.GUID = New Guid("ffb9b86e-5c88-4fc9-b381-b9f80e3e66a4"), .Stato = "ABI", .ID = 17, .DS = "MEMU", .Tipo = "RIX", .GUID_TipoUM = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Localizzazione = "IT", .Note = "(ADR 2023)"},
                New Main.TipoContenitore() With {.GUID = New Guid("3f05c416-d2ab-4aa8-bba0-44c3819c3f39"), .Stato = "ABI", .ID = 18, .DS = "Contenitore-cisterna extra-large", .Tipo = "RIX", .GUID_TipoUM = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Localizzazione = "IT", .Note = "(ADR 2023)"}
            )

            'TIPO COLLO EVENTO PARTICOLARE
            context.TipoEventoParticolare.AddOrUpdate(Function(e) e.GUID,
                New Main.TipoEventoParticolare() With {.GUID = New Guid("159c127a-3ce2-404f-a336-3bfd279b127a"), .Stato = "ABI", .ID = 3, .DS = "Ticket", .Localizzazione = "EN"},
                New Main.TipoEventoParticolare() With {.GUID = New Guid("24ab0d86-8058-4a64-a6ff-1ed07dbe1194"), .Stato = "ABI", .ID = 2, .DS = "Incidente", .Localizzazione = "IT"},
                New Main.TipoEventoParticolare() With {.GUID = New Guid("535ea6ca-6f3b-4d3d-b28c-d1673f3aeea1"), .Stato = "ABI", .ID = 1, .DS = "Emergenza", .Localizzazione = "IT"},
                New Main.TipoEventoParticolare() With {.GUID = New Guid("6a29ea62-d804-4b43-9d1c-29c55d95b53f"), .Stato = "ABI", .ID = 1, .DS = "Emergency", .Localizzazione = "EN"},
                New Main.TipoEventoParticolare() With {.GUID = New Guid("73c259ce-38bb-41b0-ad6e-97846a498681"), .Stato = "ABI", .ID = 3, .DS = "Sanzione", .Localizzazione = "IT"},
                New Main.TipoEventoParticolare() With {.GUID = New Guid("f97436f9-0762-469e-a487-ca927a9fb552"), .Stato = "ABI", .ID = 2, .DS = "Accident", .Localizzazione = "EN"}
            )

            'TIPO COLLO DIFETTO
            context.TipoContenitoreDifetto.AddOrUpdate(Function(e) e.GUID,
                New Main.TipoContenitoreDifetto() With {.GUID = New Guid("159c127a-3ce2-404f-a336-3bfd279b127a"), .Stato = "ABI", .ID = 1, .DS = "Loss", .Localizzazione = "EN"},
                New Main.TipoContenitoreDifetto() With {.GUID = New Guid("24ab0d86-8058-4a64-a6ff-1ed07dbe1194"), .Stato = "ABI", .ID = 2, .DS = "Incendio", .Localizzazione = "IT"},
                New Main.TipoContenitoreDifetto() With {.GUID = New Guid("535ea6ca-6f3b-4d3d-b28c-d1673f3aeea1"), .Stato = "ABI", .ID = 3, .DS = "Esplosione", .Localizzazione = "IT"},
                New Main.TipoContenitoreDifetto() With {.GUID = New Guid("6a29ea62-d804-4b43-9d1c-29c55d95b53f"), .Stato = "ABI", .ID = 3, .DS = "Explosion", .Localizzazione = "EN"},
                New Main.TipoContenitoreDifetto() With {.GUID = New Guid("73c259ce-38bb-41b0-ad6e-97846a498681"), .Stato = "ABI", .ID = 1, .DS = "Perdita", .Localizzazione = "IT"},
                New Main.TipoContenitoreDifetto() With {.GUID = New Guid("7c951db4-c471-445f-b342-5d4d9a4ee314"), .Stato = "ABI", .ID = 4, .DS = "Difetto strutturale", .Localizzazione = "IT"},
                New Main.TipoContenitoreDifetto() With {.GUID = New Guid("c92cdf1f-72d7-4ebd-8220-5b8fefe3bf6c"), .Stato = "ABI", .ID = 4, .DS = "Structural defect", .Localizzazione = "EN"},
                New Main.TipoContenitoreDifetto() With {.GUID = New Guid("f97436f9-0762-469e-a487-ca927a9fb552"), .Stato = "ABI", .ID = 2, .DS = "Fire", .Localizzazione = "EN"}
            )

            'TIPO U/M
            context.TipoUM.AddOrUpdate(Function(e) e.GUID,
                New Main.TipoUM() With {.GUID = New Guid("125ab3dd-f778-47a0-b934-9e473e2cec78"), .Stato = "ABI", .CI = "bar", .DS = "bar", .FattoreConversione = 0.001D, .GruppoDS = "Pressione", .Localizzazione = "IT"},
                New Main.TipoUM() With {.GUID = New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7"), .Stato = "ABI", .CI = "kg", .DS = "chilogrammo", .FattoreConversione = 0.001D, .GruppoDS = "Massa", .Localizzazione = "IT"},
                New Main.TipoUM() With {.GUID = New Guid("39b52055-f057-4a3d-b94b-d2f289f91a96"), .Stato = "BLO", .CI = "dal", .DS = "decalitre", .FattoreConversione = 0.01D, .GruppoDS = "Capacity", .Localizzazione = "EN"},
                New Main.TipoUM() With {.GUID = New Guid("4c354f3c-dced-4aa6-b70c-9ac70f3587bf"), .Stato = "ABI", .CI = "l", .DS = "litre", .FattoreConversione = 0.001D, .GruppoDS = "Capacity", .Localizzazione = "EN"},
                New Main.TipoUM() With {.GUID = New Guid("531576cb-7b9a-4fe4-ac7e-953151a9c72d"), .Stato = "ABI", .CI = "kg", .DS = "kilogram", .FattoreConversione = 0.001D, .GruppoDS = "Mass", .Localizzazione = "EN"},
                New Main.TipoUM() With {.GUID = New Guid("5a30505a-5cd7-49f9-8b82-17cff3cddf25"), .Stato = "BLO", .CI = "mag", .DS = "miriagrammo", .FattoreConversione = 0.01D, .GruppoDS = "Massa", .Localizzazione = "IT"},
                New Main.TipoUM() With {.GUID = New Guid("628794a1-42ac-4262-a405-eff11c970bd6"), .Stato = "BLO", .CI = "t", .DS = "tonne", .FattoreConversione = 1D, .GruppoDS = "Mass", .Localizzazione = "EN"},
                New Main.TipoUM() With {.GUID = New Guid("66c9a1b5-1b01-4575-a2cb-b299f578072f"), .Stato = "BLO", .CI = "kl", .DS = "kilolitre", .FattoreConversione = 1D, .GruppoDS = "Capacity", .Localizzazione = "EN"},
                New Main.TipoUM() With {.GUID = New Guid("66d25daf-0e17-401e-ac7b-80d554768145"), .Stato = "BLO", .CI = "hl", .DS = "hectolitre", .FattoreConversione = 0.1D, .GruppoDS = "Capacity", .Localizzazione = "EN"},
                New Main.TipoUM() With {.GUID = New Guid("674e0569-05b6-43bb-9214-45e827373b53"), .Stato = "ABI", .CI = "kg/l", .DS = "kilograms per litre", .FattoreConversione = 0.001D, .GruppoDS = "Density", .Localizzazione = "EN"},
                New Main.TipoUM() With {.GUID = New Guid("6756ffa8-5dd0-4d25-9b51-2f214564f730"), .Stato = "BLO", .CI = "t", .DS = "tonnellata", .FattoreConversione = 1D, .GruppoDS = "Massa", .Localizzazione = "IT"},
                New Main.TipoUM() With {.GUID = New Guid("709690d5-a1a5-4d5b-9e88-b742514adbab"), .Stato = "BLO", .CI = "hl", .DS = "ettolitro", .FattoreConversione = 0.1D, .GruppoDS = "Capacità", .Localizzazione = "IT"},
                New Main.TipoUM() With {.GUID = New Guid("7fbd8c77-ca69-46ad-bbe6-eb80188d5baf"), .Stato = "BLO", .CI = "q", .DS = "quintale", .FattoreConversione = 0.1D, .GruppoDS = "Massa", .Localizzazione = "IT"},
                New Main.TipoUM() With {.GUID = New Guid("912ffa9c-a52d-420c-97fe-acc157ab01ce"), .Stato = "BLO", .CI = "mag", .DS = "myriagram", .FattoreConversione = 0.01D, .GruppoDS = "Mass", .Localizzazione = "EN"},
                New Main.TipoUM() With {.GUID = New Guid("96d352a3-193d-4640-8c7b-1710d4bdb29c"), .Stato = "BLO", .CI = "q", .DS = "quintal", .FattoreConversione = 0.1D, .GruppoDS = "Mass", .Localizzazione = "EN"},
                New Main.TipoUM() With {.GUID = New Guid("a3a29032-0e4d-4b89-943c-37b80e9d4adc"), .Stato = "ABI", .CI = "bar", .DS = "bar", .FattoreConversione = 0.001D, .GruppoDS = "Pressure", .Localizzazione = "EN"},
                New Main.TipoUM() With {.GUID = New Guid("ab4c5044-2e50-4855-9ae3-02ef8e376a47"), .Stato = "BLO", .CI = "dal", .DS = "decalitro", .FattoreConversione = 0.01D, .GruppoDS = "Capacità", .Localizzazione = "IT"},
                New Main.TipoUM() With {.GUID = New Guid("b255fb65-5f29-4a7a-8b62-b4a69773f632"), .Stato = "BLO", .CI = "kl", .DS = "chilolitro", .FattoreConversione = 1D, .GruppoDS = "Capacità", .Localizzazione = "IT"},
                New Main.TipoUM() With {.GUID = New Guid("cb97731d-b224-4c76-b711-b711349ad229"), .Stato = "ABI", .CI = "l", .DS = "litro", .FattoreConversione = 0.001D, .GruppoDS = "Capacità", .Localizzazione = "IT"},
                New Main.TipoUM() With {.GUID = New Guid("f8756bf1-3ad9-4be8-bd68-1515c86f4d67"), .Stato = "ABI", .CI = "kg/l", .DS = "chilogrammi per litro", .FattoreConversione = 0.001D, .GruppoDS = "Densità", .Localizzazione = "IT"}
            )

            'TIPO VEICOLO
            context.TipoVeicolo.AddOrUpdate(Function(e) e.GUID,
                New Main.TipoVeicolo() With {.GUID = New Guid("04832479-d9fd-4436-99d7-7a6b53469c87"), .Stato = "ABI", .ID = 23, .DS = "Semi-rimorchio", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("048d6df6-fc51-4bfc-af31-8a44df0be606"), .Stato = "ABI", .ID = 3, .DS = "Cisterna smontabile", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("16942246-e5d5-4ebe-a2fe-0883bdb62e49"), .Stato = "ABI", .ID = 5, .DS = "Container cisterna", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("192e550b-c7d1-4de0-85d4-03362f5fc807"), .Stato = "ABI", .ID = 17, .DS = "Veicolo EX/III", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("21df94a8-0110-4052-82cf-aa0dbada6a0e"), .Stato = "ABI", .ID = 12, .DS = "Veicolo scoperto", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("2fcd5f58-3e73-4e29-96e3-680a9aa92d86"), .Stato = "ABI", .ID = 19, .DS = "Veicolo AT", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("3ac1b1c4-45dd-4c45-b47c-6d5c19b7588c"), .Stato = "ABI", .ID = 20, .DS = "Autocarro", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("3b6b0f20-f9c5-4658-8f44-c6923d0cd771"), .Stato = "ABI", .ID = 22, .DS = "Rimorchio", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("3cbcbc7f-e397-4643-9ae3-76a70d94d13c"), .Stato = "ABI", .ID = 21, .DS = "Motrice", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("3f05c416-d2ab-4aa8-bba0-44c3819c3f37"), .Stato = "ABI", .ID = 7, .DS = "CGEM", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("4112762f-794a-497c-bcf0-deea799ec888"), .Stato = "ABI", .ID = 15, .DS = "Container telonati", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("6ac652bc-4728-4111-b3e4-70eae7dd9115"), .Stato = "ABI", .ID = 18, .DS = "Veicolo FL", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("7529465b-43e5-4265-b332-fd37356fa33b"), .Stato = "ABI", .ID = 11, .DS = "Veicolo telonato", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("84a4f967-cdbc-43b4-b578-11ae451f7028"), .Stato = "ABI", .ID = 14, .DS = "Container chiusi", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("86427e38-cbfb-49f6-8864-fcfe118b20ba"), .Stato = "ABI", .ID = 2, .DS = "Cisterna fissa", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("9b5ce80d-bcfb-4c76-8f90-8890c875abe3"), .Stato = "ABI", .ID = 1, .DS = "Veicoli cisterna", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("aa1c4eff-a09a-4474-b3d6-abba1b646d59"), .Stato = "ABI", .ID = 13, .DS = "Veicolo chiuso", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("c67a9989-4d5f-4a48-8a9a-9fd83cdde6a0"), .Stato = "ABI", .ID = 8, .DS = "Container BK1", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("cf93ee33-e091-4c59-8dfd-dc02d7ffa126"), .Stato = "ABI", .ID = 16, .DS = "Veicolo EX/II", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("dd32f118-f7bb-479c-a385-3cbcc05006d5"), .Stato = "ABI", .ID = 6, .DS = "Veicolo batteria", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("e49b5144-5388-48a6-8a1f-d96c75070c6a"), .Stato = "ABI", .ID = 10, .DS = "Container BK3", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("fc85738e-deed-4bae-a0c5-b6f30fab065e"), .Stato = "ABI", .ID = 4, .DS = "Cisterna mobile", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("ffb9b86e-5c88-4fc9-b381-b9f80e3e66a3"), .Stato = "ABI", .ID = 9, .DS = "Container BK2", .Localizzazione = "IT"},
                New Main.TipoVeicolo() With {.GUID = New Guid("16942246-e5d5-4ebe-a2fe-0883bdb62e4a"), .Stato = "ABI", .ID = 24, .DS = "Container cisterna extra-large", .Localizzazione = "IT"}
            )

            '*******************
            'DATI SULLA VERSIONE
            '*******************
            context.fraVersione.AddOrUpdate(Function(e) e.ID, New Main.fraVersione() With {.ID = 1, .Primario = 2019, .Secondario = 10, .Revisione = 0, .Prodotto = "ADRMAN193", .CI = "Versione 2019.10", .DS = "Prima versione", .dtCreazione = CDate("2019-10-10")})
        End Sub

    End Class

End Namespace

#End If
