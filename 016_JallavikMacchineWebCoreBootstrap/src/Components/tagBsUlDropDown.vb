' Used by the machinery program's top
' navigation bar, whose news and user menus are filled when they render.
Imports System.Text
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Events

Namespace Components

    ''' <summary>
    ''' The list of a Bootstrap drop-down menu whose items are asked of its value provider each
    ''' time it renders: a tag collection is written item by item, any other value as text. A list
    ''' with child tags shows them instead.
    ''' </summary>
    Public Class tagBsUlDropDown(Of T)
        Inherits tagUl

        Private deleValueProvider As BsTagValueProviderEventHandler(Of T)

        ''' <summary>The value given by the last render.</summary>
        Public Property LastValue As T

        Public Property ValueProvider As BsTagValueProviderEventHandler(Of T)
            Get
                Return deleValueProvider
            End Get
            Set(value As BsTagValueProviderEventHandler(Of T))
                deleValueProvider = value
                HTML = String.Empty
            End Set
        End Property

        ''' <summary>The items change between renders, so the list is never cached.</summary>
        Public Overrides Property RenderMode As enTagRenderMode
            Get
                Return enTagRenderMode.Dynamic
            End Get
            Set(value As enTagRenderMode)
                MyBase.RenderMode = enTagRenderMode.Dynamic
            End Set
        End Property

        ''' <summary>
        ''' Calls the provider; True when it gave a value.
        ''' </summary>
        Protected Function OnValueProviding() As Boolean
            Dim boRet As Boolean = False
            LastValue = Nothing
            If deleValueProvider IsNot Nothing Then
                Dim e As New CancelEventArgs(Of T)()
                e.Cancel = False
                deleValueProvider.Invoke(Me, e)
                boRet = Not e.Cancel AndAlso e.Value IsNot Nothing
                If boRet Then LastValue = e.Value
            End If
            Return boRet
        End Function

        Protected Overrides Function proAppendInnerHTML(ByRef sbSource As StringBuilder) As Boolean
            If sbSource IsNot Nothing AndAlso (Tags Is Nothing OrElse Tags.Count = 0) Then
                If OnValueProviding() Then
                    If TypeOf LastValue Is INavajoTagCollection Then
                        For Each oItem As Object In DirectCast(LastValue, INavajoTagCollection)
                            If TypeOf oItem Is INavajoTag Then
                                sbSource.Append(DirectCast(oItem, INavajoTag).HTML)
                            ElseIf oItem IsNot Nothing Then
                                proAppendInnerLine(sbSource, oItem.ToString)
                            End If
                        Next
                    Else
                        proAppendInnerLine(sbSource, LastValue.ToString)
                    End If
                End If
                Return True
            End If
            Return MyBase.proAppendInnerHTML(sbSource)
        End Function

        Public Sub New(ByVal deleValueProviderNEW As BsTagValueProviderEventHandler(Of T), ByVal sClassNEW As String)
            Me.New(deleValueProviderNEW, Nothing, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal deleValueProviderNEW As BsTagValueProviderEventHandler(Of T), ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal ParamArray cAttributesNEW() As clNavajoTagAttribute)
            Me.New(deleValueProviderNEW, Nothing, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByVal deleValueProviderNEW As BsTagValueProviderEventHandler(Of T), ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
            deleValueProvider = deleValueProviderNEW
        End Sub

    End Class

End Namespace
