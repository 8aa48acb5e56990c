' Used by the machinery program's top
' navigation bar, side menu and search engine manager, whose badges show counts.
Imports System.Text
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Events

Namespace Components

    ''' <summary>
    ''' A Bootstrap badge: a span of class "badge" (then the caller's classes) whose text is asked
    ''' of its value provider each time it renders. A badge with child tags shows them instead, and
    ''' one whose provider cancels or gives Nothing is empty.
    ''' </summary>
    Public Class tagBsSpanBadge(Of T)
        Inherits tagSpan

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

        ''' <summary>The value changes between renders, so the badge is never cached.</summary>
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
                If OnValueProviding() Then sbSource.Append(CleanText(LastValue.ToString))
                Return True
            End If
            Return MyBase.proAppendInnerHTML(sbSource)
        End Function

        Public Sub New(ByVal deleValueProviderNEW As BsTagValueProviderEventHandler(Of T), ByRef cParentTagNEW As INavajoTag)
            Me.New(deleValueProviderNEW, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal deleValueProviderNEW As BsTagValueProviderEventHandler(Of T), ByVal sClassNEW As String, ByVal sIDNEW As String)
            Me.New(deleValueProviderNEW, Nothing, sClassNEW, sIDNEW, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal deleValueProviderNEW As BsTagValueProviderEventHandler(Of T), ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, $"badge {sClassNEW}".TrimEnd, sIDNEW, sStyleNEW, cAttributesNEW)
            deleValueProvider = deleValueProviderNEW
        End Sub

    End Class

End Namespace
