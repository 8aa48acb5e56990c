Namespace Jallavik.Framework.Nduja.Core.Enums

    ''' <summary>
    ''' Rappresenta une enumerazione del behaviour da seguire
    ''' dopo un check messaggio
    ''' </summary>
    Public Enum enNdujaUserFeedbackAfterMessage As Byte
        ''' <summary>
        ''' Continua ad utilizzare la licenza applicativa
        ''' </summary>
        ContinueUseSoftware = 0

        ''' <summary>
        ''' Start del wizard di activation in questo caso
        ''' </summary>
        StartActivationWizard = 128

        ''' <summary>
        ''' Valore standard eccezione invalidoperation
        ''' </summary>
        InvalidOperationException = 254

        ''' <summary>
        ''' Sconosciuto
        ''' </summary>
        Unknown = 255
        ' Other names 010's licence windows use; 128 stops the program (the caller closes it)
        [Continue] = ContinueUseSoftware
        UterUseNotRegistered = ContinueUseSoftware
        NotSet = 1
        Activate = StartActivationWizard
        AbortClick = StartActivationWizard
        [Nothing] = StartActivationWizard
        InvalidOperation = InvalidOperationException
        Exception = Unknown
    End Enum

End Namespace
