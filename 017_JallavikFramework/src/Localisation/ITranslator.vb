' Contract for a translator that returns words, with a second GetWord overload taking a maximum
' length, stores words through SetWord and translates from an input to an output locale.
Namespace Jallavik.Framework.Localisation

    Public Interface ITranslator

#Region " PROPERTIES "

        Property Canceled As Boolean

        ReadOnly Property LastException As Exception

#End Region

#Region " METHODS "

        Function GetWord(ByVal sOriginalWord As String) As String
        Function GetWord(ByVal sOriginalWord As String, ByVal iMaxLen As Integer) As String
        Sub SetWord(ByVal sNewWord As String)
        Function Translate(ByVal sLocaleIN As String, ByVal sLocaleOUT As String) As Boolean

#End Region

    End Interface

End Namespace
