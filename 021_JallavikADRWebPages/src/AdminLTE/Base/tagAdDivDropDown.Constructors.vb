' The constructors of tagAdDivDropDown that its other constructors and the top navigation bar
' call.
Imports Jallavik.ADR.Web.Core.Bootstrap.Core.Events
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Namespace AdminLTE.Base

    Partial Public Class tagAdDivDropDown(Of T)

        ''' <summary>
        ''' A drop down not yet placed under a parent tag.
        ''' </summary>
        Public Sub New(ByVal deleValueProviderNEW As BsTagValueProviderEventHandler(Of T),
                       ByVal sClassNEW As String,
                       ByVal sIDNEW As String)
            Me.New(deleValueProviderNEW, Nothing, sClassNEW, sIDNEW, String.Empty, Nothing)
        End Sub

        ''' <summary>
        ''' Every other constructor ends here.
        ''' </summary>
        Public Sub New(ByVal deleValueProviderNEW As BsTagValueProviderEventHandler(Of T),
                       ByRef cParentTagNEW As INavajoTag,
                       ByVal sClassNEW As String,
                       ByVal sIDNEW As String,
                       ByVal sStyleNEW As String,
                       ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
            Me.ValueProvider = deleValueProviderNEW
        End Sub

    End Class

End Namespace
