Imports Jallavik.Framework.Core.Log


Namespace Jallavik.Framework.Core.Log

    ''' <summary>
    ''' Simply listener interface: most loggers 
    ''' that only add text to a text control 
    ''' implement it
    ''' </summary>
    Public Interface IGlobalLoggerSimplyListener
        Inherits IGlobalLoggerListener

#Region " PROPERTIES "

        ''' <summary>
        ''' Flag that enables the formatting of the 
        ''' message as specified in the string's mask
        ''' </summary>
        ReadOnly Property ApplyFormatMask As Boolean

#End Region

    End Interface

End Namespace
