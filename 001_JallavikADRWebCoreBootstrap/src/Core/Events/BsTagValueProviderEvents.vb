' Used by tagBsSpanBadge here and the ADR pages' tagAdDivDropDown and tagTopNavbar.
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Namespace Core.Events

    ''' <summary>
    ''' Asks for the value a tag shows when it renders: the handler sets e.Value, or e.Cancel to
    ''' show nothing.
    ''' </summary>
    Public Delegate Sub BsTagValueProviderEventHandler(Of T)(ByVal sender As INavajoTag, ByVal e As CancelEventArgs(Of T))

    ''' <summary>
    ''' The arguments of a value provider that may also change the tag's class, id and style: they
    ''' start as the tag's own, and the tag takes them back when the value is given.
    ''' </summary>
    Public Class BsTagValueProviderCancelEventArgs(Of T)
        Inherits CancelEventArgs(Of T)
        Implements INavajoGlobalAttributes

        Public Property [class] As String Implements INavajoGlobalAttributes.class
        Public Property id As String Implements INavajoGlobalAttributes.id
        Public Property style As String Implements INavajoGlobalAttributes.style

        Public Sub New(ByVal cTag As INavajoGlobalAttributes)
            MyBase.New()
            If cTag IsNot Nothing Then
                Me.class = cTag.class
                Me.id = cTag.id
                Me.style = cTag.style
            End If
        End Sub
    End Class

End Namespace
