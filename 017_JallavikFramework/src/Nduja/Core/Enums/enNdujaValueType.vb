Namespace Jallavik.Framework.Nduja.Core.Enums

    ''' <summary>
    ''' Rappresenta una enumerazione dei vari stati in cui si trova una licenza
    ''' </summary>
    Public Enum enNdujaValueType As Byte
        ''' <summary>
        ''' Type value not specified
        ''' </summary>
        None = 0

        ''' <summary>
        ''' Risultato check dello stato valutato come DataRow
        ''' </summary>
        LicenseRow = 1

        ''' <summary>
        ''' Nemero pianificazione
        ''' </summary>
        PurchaseAccessCode = 2

        ''' <summary>
        ''' Rappresenta l'hash valido come UID di licenza
        ''' </summary>
        LicenseKey = 3

        ''' <summary>
        ''' Rappresnta lo stato in stringa check Nduja
        ''' </summary>
        LicenseState = 4

        ''' <summary>
        ''' Valore descrizione dello stato check nduja
        ''' Locale. Qual'ora la descrizione non fosse presente
        ''' il campo sarà costituito da String.empty
        ''' </summary>
        LicenseStateLocale = 5

        ''' <summary>
        ''' Ultimo stato di licenza registrato dell'applicazione-device
        ''' </summary>
        LicenseLastState = 6

        ''' <summary>
        ''' Rappresenat il tipo di licenza applicativa PRO/Ridotta/PREMIUM
        ''' </summary>
        LicenseType = 7

        ''' <summary>
        ''' Rappresenat il tipo di licenza applicativa PRO/Ridotta/PREMIUM
        ''' </summary>
        LicenseTypeLocale = 8

        ''' <summary>
        ''' Gioorni validità licenza
        ''' </summary>
        LicenseValidityDays

        ''' <summary>
        ''' Giorni "grazia" prima della scadenza
        ''' </summary>
        LicensePendingDays

        ''' <summary>
        ''' Rappresenat la versione valida di prodotto con la licenza chiave
        ''' </summary>
        LicenseProductVersion

        ''' <summary>
        ''' Data di inizio licenza
        ''' </summary>
        LicenseStartedAt

        ''' <summary>
        ''' Data di scadenza licenza
        ''' </summary>
        LicenseExpiredAt

        ''' <summary>
        ''' Data di attivazione della licenza
        ''' </summary>
        LicenseActivatedAt

        ''' <summary>
        ''' Descrizione dettagliata della licenza
        ''' </summary>
        LicenseDetailedDescription

        ''' <summary>
        ''' Rappresenta la stringa per la lingua corrente
        ''' </summary>
        ProductCode

        ''' <summary>
        ''' Rappresenta la stringa per la lingua corrente
        ''' </summary>
        ProductBuildDate

        ''' <summary>
        ''' Data inizio periodo Demo do gnir client web hashcode
        ''' </summary>
        DemoStartDate

        ''' <summary>
        ''' Data fine periodo Demo do gnir client web hashcode
        ''' </summary>
        DemoEndDate

        ''' <summary>
        ''' Rappresenta lo userRow loggato in Nduja in caso di Online
        ''' </summary>
        NdujaUser


        ''' <summary>
        ''' Rappresenta lo userRow loggato in Nduja in caso di Online
        ''' </summary>
        NdujaUserId

        ''' <summary>
        ''' Rappresenta lo userRow access token
        ''' </summary>
        NdujaUserAccessToken

        ''' <summary>
        ''' Rappresenta lo userRow username
        ''' </summary>
        NdujaUserUsername

        ''' <summary>
        ''' Rappresenta la versione Nduja
        ''' </summary>
        NdujaVersion

        ''' <summary>
        ''' Rappresenta lo scope corrente negli ZZZ_*
        ''' </summary>
        NdujaCurrentScope
        GeneralMacAddress = 30
        IDInstallazione = 31
        CustomProperty = 32
        ACTIVATION_STEP = 33
        TargetName = 34
        ' Other names the callers use for the same values
        ActiveScope = NdujaCurrentScope
        QueryLicense = LicenseRow
        LICENSE = LicenseRow
        LICENSE_KEY = LicenseKey
        LICENSE_VALIDITY_DAYS = LicenseValidityDays
        LICENSE_PENDING_DAYS = LicensePendingDays
        LICENSE_STARTED_AT = LicenseStartedAt
        LICENSE_EXPIRED_AT = LicenseExpiredAt
        LicenseStartDate = LicenseStartedAt
        LicenseEndDate = LicenseExpiredAt
        LicenseGraceDays = LicensePendingDays
        LicenseDescription = LicenseDetailedDescription
        ProductActivationCode = PurchaseAccessCode
        PRODUCT_KEY = ProductCode
        PRODUCT_BUILD_DATE = ProductBuildDate
        DEMO_START = DemoStartDate
        DEMO_LIMIT = DemoEndDate

        ''' <summary>
        ''' Default action
        ''' </summary>
        [Default] = &HFF
        ' Other names 010's licence windows use
        LICENSE_LINKED = 35
        Header = 36
        NoSnipCode = 37
        TapeTo = 38
        ActivatedLicense = LicenseRow
        ActivationStatus = LicenseState
        RenewalStatus = LicenseLastState
        LICENSE_KEY_ACCESSO = PurchaseAccessCode
        LICENSE_NUMBER = LicenseKey
        LICENSE_TYPE = LicenseType
        STATE = LicenseStateLocale
        NOTES = LicenseDetailedDescription
        NDJ_VERSION = NdujaVersion
        OFFER_START_DATE = LicenseStartedAt
        OFFER_END_DATE = LicenseExpiredAt
        RENEW_DAYS = LicensePendingDays
        PRODUCT_NUMBER = ProductCode
        TRIAL_START_DATE = DemoStartDate
        TRIAL_END_DATE = DemoEndDate
        Username = NdujaUserUsername
        ' Other names 005 uses
        CodiceNdujaDiVersione = NdujaVersion
        stringa_versione = LicenseProductVersion
        data_rilascio = ProductBuildDate
        ' Other name ADR uses for the product version of the licence
        ADRVersion = LicenseProductVersion
    End Enum

End Namespace
