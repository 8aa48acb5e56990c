Namespace Jallavik.Framework.App

    ''' <summary>
    ''' Adds an image on the top right to the title controls.
    ''' </summary>
    Public Interface IAppWinStyleWithGadgets
        Inherits IAppWinStyle

#Region " PROPERTIES "

        ''' <summary>
        ''' Image for the barber bar on the app's top right
        ''' </summary>
        Property BarberBar As Image

#End Region

    End Interface

End Namespace
