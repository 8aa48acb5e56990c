' Constructor of absPage, called by absPage.New, which gives every page its html element's
' attributes.
Namespace Navajo.Pages

    Partial Public MustInherit Class absPage

        ''' <summary>
        ''' A page (the root html tag, with no parent) with the given attributes.
        ''' </summary>
        Protected Sub New(ByVal ParamArray cAttributesNEW() As Core.clNavajoTagAttribute)
            MyBase.New(Nothing, cAttributesNEW)
        End Sub

    End Class

End Namespace
