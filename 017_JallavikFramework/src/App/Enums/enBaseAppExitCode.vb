Namespace Jallavik.Framework.App.Enums

    ''' <summary>
    ''' Provides a standard enumeration for severals app's exit codes
    ''' </summary>
    Public Enum enBaseAppExitCode

        ''' <summary>
        ''' No error occurred when closing the app
        ''' </summary>
        OK = 0

        ''' <summary>
        ''' An initialisation error occurred when starting the app
        ''' and prevented it to start
        ''' </summary>
        InitError = 2

        ''' <summary>
        ''' An error on database connection occurred and the app closed
        ''' </summary>
        DatabaseConnectionError = 3

        ''' <summary>
        ''' An error occurred while attempting to load, save 
        ''' or reset global configuration
        ''' </summary>
        GlobalConfigurationError = 4

        ''' <summary>
        ''' An error occurred while attempting to activate
        ''' the license
        ''' </summary>
        LicenseActivationError = 5

        ''' <summary>
        ''' An error occurred while attempting to fix the
        ''' database structure
        ''' </summary>
        DatabaseAutofixError = 6

        ''' <summary>
        ''' An error occurred while attempting to login
        ''' to the application
        ''' </summary>
        LoginError = 7

        ''' <summary>
        ''' Unsupported parameters passed on initialization
        ''' </summary>
        UnsupportedParametersError = 255
    End Enum

End Namespace
