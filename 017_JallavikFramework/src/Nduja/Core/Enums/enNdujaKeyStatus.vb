Namespace Jallavik.Framework.Nduja.Core.Enums

    ''' <summary>
    ''' Definizione degli stati del License Key
    ''' </summary>
    Public Enum enNdujaKeyStatus As Byte
        ''' <summary>
        ''' La chiave è classica
        ''' </summary>
        OKClassic = 0

        ''' <summary>
        ''' La chiave è stata rinnovata
        ''' </summary>
        OKRenewed = 1

        ''' <summary>
        ''' La chiave è scaduta
        ''' </summary>
        Expired = 3

        ''' <summary>
        ''' La chiave è stata revocata
        ''' </summary>
        Revoked = 128

        ''' <summary>
        ''' La chiave è stata revocata e l'applicazione termina
        ''' </summary>
        RevokedAndExit = 129

        ''' <summary>
        ''' Il License Key non è stato trovato
        ''' </summary>
        NotFound = 252

        ''' <summary>
        ''' A Web Service Error occur
        ''' </summary>
        WebServiceError = 253

        ''' <summary>
        ''' C'è stata un'eccezione
        ''' </summary>
        Exception = 254

        ''' <summary>
        ''' Stato incognito
        ''' </summary>
        Unknown = 255
        Valid = OKClassic
        ' First status that the licence windows handle (the ones below it are valid licences)
        GUIBase = Expired
        ' Other names 010's licence windows use (below ID_KEY_IS_ALMOST_OVER the key is valid)
        ID_KEY_IS_RENEWED = OKRenewed
        ID_KEY_IS_ALMOST_OVER = 2
        ID_KEY_IS_MISSING_NEED_ACTIVATION = NotFound
        ID_ALFRED_SOFTWARE_ERROR = WebServiceError

        ' 005's main window: a status up to this one (valid, renewed, almost over) lets the key be refreshed

        CanBeRefreshed = ID_KEY_IS_ALMOST_OVER
        ' Other name ADR's main window uses when it has no status to report
        NotAvailable = Unknown

    End Enum

End Namespace
