Imports Jallavik.Framework.Core.Log


Namespace Jallavik.Framework.Core.Log

    ''' <summary>
    ''' Extended listener interface dedicated to display
    ''' a progress bar
    ''' </summary>
    Public Interface IGlobalLoggerExtendedProgressBarListener
        Inherits IGlobalLoggerExtendedListener, IProgressBarLogReceiver

    End Interface

End Namespace
