Imports Jallavik.Framework.UI
Namespace Global.Jallavik.Framework.Enums

	Namespace BaseASyncCreate
		''' <summary>
		''' Negative members are waiting, skipped or deleting states; zero and above are active
		''' stages rising to eEnd at 100000. Listing order is not numeric order: eWaitingCreateTable
		''' (-4) sorts below eWaitingCreateDatabase (-3). Any ordering or range test must use the
		''' values, not the order the members are declared in.
		''' </summary>
		Public Enum ECreateDataStatus
			''' <summary>
			''' In attesa di scaricare il database dal server
			''' </summary>
			eWaitingCreateDatabase = -3

			''' <summary>
			''' In attesa di creare le tabelle
			''' </summary>
			eWaitingCreateTable = -4

			''' <summary>
			''' In attesa di effettuare l'inserimento dei dati
			''' </summary>
			eWaitingDataImport = -1

			''' <summary>
			''' Operazione annullata, utilizzabile nel caso in cui il client abbia già il database e quindi non serva scaricarlo
			''' </summary>
			eJumpCreateDatabase = -10

			''' <summary>
			''' Operazione annullata, utilizzabile nel caso in cui il client abbia già le tabelle e quindi non serva crearle
			''' </summary>
			eJumpCreateTable = -11

			''' <summary>
			''' Operazione annullata, utilizzabile nel caso in cui il client abbia già i dati e quindi non serva inserirli di nuovo
			''' </summary>
			eJumpCreateData = -2

			''' <summary>
			''' In corso di download del database dal server, impossibile annullare
			''' </summary>
			eCreatingDatabase = 0

			''' <summary>
			''' In corso di creazione database vuoto in locale
			''' </summary>
			eCreatedEmptyDatabase = 1

			''' <summary>
			''' In corso di creazione delle tabelle
			''' </summary>
			eCreatingTables = 2

			''' <summary>
			''' In corso di caricamento delle tabelle Utente e Permessi
			''' </summary>
			eLoadUsersPermissions = 3

			''' <summary>
			''' In attesa di inserire gli utenti e permessi
			''' </summary>
			eWaitingInsertUsersPermissions = 4

			''' <summary>
			''' In corso di inserimento degli utenti e permessi
			''' </summary>
			eInserterUsersPermissions = 5

			''' <summary>
			''' Utenti e permessi caricati, in attesa del caricamento dati
			''' </summary>
			eInsertedUsersPermissions = 6

			''' <summary>
			''' Caricamento dei dati nel database vuoto
			''' </summary>
			eInsertData = 10000

			''' <summary>
			''' Caricamento terminato
			''' </summary>
			eEnd = 100000


			''' <summary>
			''' In caso di cancellazione Token
			''' </summary>
			eDeleting = -300
		End Enum

	End Namespace

End Namespace
