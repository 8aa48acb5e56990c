' The machinery program's pages name it in this part's namespace;
' the same class as 001's tagBsDivContainer (the ADR pages' Bootstrap library).
Imports Enums = Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Namespace Base
''' <summary>Creates a bootstrap container DIV in a web page. This is a navajo div with added bootstrap properties</summary>
Public Class tagBsDivContainer
    Inherits Framework.UI.Navajo.Base.tagDiv

#Region "CONSTRUCTOR"
    ''' <summary>
    ''' Each shorter overload passes empty strings for the missing class, id and style, and Nothing
    ''' for missing attributes. All of them end in the six-argument constructor, which alone calls
    ''' the base tagDiv.
    ''' </summary>
    Sub New(ByVal byContainer As Enums.enBsDivContainerClass, ByRef cParentTagNEW As INavajoTag)
        Me.New(byContainer, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
    End Sub
    Sub New(ByVal byContainer As Enums.enBsDivContainerClass, ByRef cParentTagNEW As INavajoTag, sClassNEW As String)
        Me.New(byContainer, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
    End Sub
    Sub New(ByVal byContainer As Enums.enBsDivContainerClass, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String)
        Me.New(byContainer, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
    End Sub
    Sub New(ByVal byContainer As Enums.enBsDivContainerClass, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
        Me.New(byContainer, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
    End Sub
    ''' <summary>
    ''' The attribute overloads keep the same defaults and pass the attribute array on to the full
    ''' constructor.
    ''' </summary>
    Sub New(ByVal byContainer As Enums.enBsDivContainerClass, ByRef cParentTagNEW As INavajoTag, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(byContainer, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Sub New(ByVal byContainer As Enums.enBsDivContainerClass, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(byContainer, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Sub New(ByVal byContainer As Enums.enBsDivContainerClass, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(byContainer, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
    End Sub
    Sub New(ByVal byContainer As Enums.enBsDivContainerClass, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW() As clNavajoTagAttribute)
        ' The class string depends on the container value. Zero (Nothing for an enum) gives a
        ' space followed by sClassNEW as given, untrimmed. Any other value gives its enum name
        ' with underscores turned into hyphens, then a space and the trimmed sClassNEW, with
        ' trailing blanks cut: a member named a_b with class "x" yields "a-b x", and with an empty
        ' class yields "a-b". In that branch sClassNEW must not be Nothing, since Trim is called
        ' on it.
        MyBase.New(cParentTagNEW, If(byContainer = Nothing, String.Format(" {0}", sClassNEW), String.Format("{0} {1}", byContainer.ToString().Replace("_"c, "-"c), sClassNEW.Trim()).TrimEnd()), sIDNEW, sStyleNEW, cAttributesNEW)
    End Sub
#End Region

End Class
End Namespace
