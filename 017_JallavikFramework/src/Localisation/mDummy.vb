' The localised texts the designers refer to (the report type form's designer names
' its texts here).
Namespace Jallavik.Framework.Localisation

    Public Module mDummy

        ''' <summary>Text of a link to a help page, in the program's language.</summary>
        Public ReadOnly Property Link_3 As String
            Get
                Return App.BaseApp.GetString("Link_3")
            End Get
        End Property

    End Module

End Namespace
