Imports System.ComponentModel

Namespace Jallavik.Framework.Nduja.Legacy


    ''' <summary>
    ''' Definizione degli stati del License Key
    ''' 09/12/2019 - Transtional type for Nduja migration (Wasabi support)
    ''' </summary>
    <Obsolete("Tipo enumerato transitorio per supporto Wasabi: sarà rimosso nelle versioni future")>
    Public Enum enWasabiKeyStatus As Byte
        ''' <summary>
        ''' [Wasabi Read-Only Support] La chiave è classica
        ''' </summary>
        OKClassic = 0

        ''' <summary>
        ''' [Wasabi Read-Only Support] La chiave è classica e validata con server WebService
        ''' </summary>
        OKServer = 1

        ''' <summary>
        ''' [Wasabi Read-Only Support] La chiave è classica e validata in modalià demo
        ''' </summary>
        OKDemo = 2

        ''' <summary>
        ''' [Wasabi Read-Only Support] La chiave è scaduta
        ''' </summary>
        Expired = 3

        ''' <summary>
        ''' [Wasabi Read-Only Support] La chiave è stata revocata
        ''' </summary>
        Revoked = 128

        ''' <summary>
        ''' [Wasabi Read-Only Support] Il License Key non è stato trovato
        ''' </summary>
        NotFound = 129

        ''' <summary>
        ''' [Wasabi Read-Only Support] C'è stata un'eccezione
        ''' </summary>
        Exception = 254

        ''' <summary>
        ''' [Wasabi Read-Only Support] Stato incognito
        ''' </summary>
        Unknown = 255
        ' First status that the licence windows handle (the ones below it are valid keys)
        GUIBase = Expired
        ' Other names 010's older licence window uses
        OK = OKClassic
        AHS_EMPTY = 130
        Unpublished = 131

    End Enum

End Namespace
