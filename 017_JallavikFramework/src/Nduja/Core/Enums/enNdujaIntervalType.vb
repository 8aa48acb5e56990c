Namespace Jallavik.Framework.Nduja.Core.Enums

    ''' <summary>
    ''' Enumerazione dei vari stati in cui si trova una licenza
    ''' </summary>
    Public Enum enNdujaIntervalType As Byte
        ''' <summary>
        ''' Nessun tipo di invterval di licenza
        ''' </summary>
        None = 0

        ''' <summary>
        ''' Intervallo di licenza demo
        ''' </summary>
        Demo

        ''' <summary>
        ''' Intervallo di licenza validato
        ''' </summary>
        Valid

        ''' <summary>
        ''' Intervallo "tempo di grazia" licenza
        ''' </summary>
        Pending

        ''' <summary>
        ''' Intervallo default
        ''' </summary>
        [Default] = &HFF
        ActivationDate = Valid
        DemoDate = Demo
        DemoTime = Demo
        RenewDate = Pending
        ' Other names 010's licence windows use
        ActivedLicence = Valid
        Expiry = Valid
        Solari = Valid
        Lavorativi = Demo
        Grace = Pending
        Reminder = Pending
        SolariGrace = Pending
        ' Other name ADR uses for the days left of the demo
        Days = Demo
    End Enum

End Namespace
