' The fields that the members of ViewExample.vb's two tags use and that file does not declare.
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base

Namespace UI.Controls

    Partial Public Class tagDivHomeEmptyJumbotron

        Private iCountAzienda As Integer
        Private iCountProgetto As Integer
        Private iCountMacchina As Integer

        ''' <summary>The page server, which builds the jumbotron's links.</summary>
        Private cEngine As clNavajoFakeWebServer

    End Class

    Partial Public Class tagDivMenuProfileQuickInfo

        Private cUser As clUtente
        ''' <summary>The page server, which writes the avatar out through its resources.</summary>
        Private cEngine As clNavajoFakeWebServer

        Private sGreetings As String
        Private sHeader As String
        Private sSmall As String
        Private sImageSrc As String

        Private tagDivProfilePic As tagDiv
        Private tagDivProfileInfo As tagDiv
        Private tagImgIcon As tagBsImg
        Private tagSpanGreetings As tagSpan
        Private tagHHeader As tagH
        Private tagSpanSmall As tagSpan

    End Class

End Namespace
