Namespace Jallavik.Framework.App

    ''' <summary>
    ''' Implemented by windows that show their own controls in the title area.
    ''' </summary>
    Public Interface IAppWinStyle

#Region " PROPERTIES "

        ''' <summary>
        ''' Custom controls displayed at the app's right title
        ''' </summary>
        ReadOnly Property TitleControls As Control()

#End Region

    End Interface

End Namespace
