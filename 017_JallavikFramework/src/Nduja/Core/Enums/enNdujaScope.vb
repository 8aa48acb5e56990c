Namespace Jallavik.Framework.Nduja.Core.Enums

    ''' <summary>
    ''' This enum defines the scope for certain 
    ''' operations of the Nduja client library
    ''' </summary>
    <Flags()> Public Enum enNdujaScope As Byte

        ''' <summary>
        ''' No scope, every activity disabled
        ''' </summary>
        None = 0

        ''' <summary>
        ''' This scope allows the application to activate
        ''' Nduja client library on device
        ''' </summary>
        Activation = 1

        ''' <summary>
        ''' This scope allows the application to check
        ''' if the current license is still active with
        ''' Nduja web service
        ''' </summary>
        CheckStatus = 2

        ''' <summary>
        ''' This scope allows the application to check
        ''' if there are updates or newer versions
        ''' </summary>
        CheckUpdates = 4

        ''' <summary>
        ''' This scope allows the application to perform every 
        ''' kind of supported activities
        ''' </summary>
        All = CheckUpdates Or CheckStatus Or Activation
        User = 8
        ProductUpdate = CheckUpdates
        ''' <summary>The licence windows (the user's answers)</summary>
        GUI = 16

    End Enum

End Namespace
