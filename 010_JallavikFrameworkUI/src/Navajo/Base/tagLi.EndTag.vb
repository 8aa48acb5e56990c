' Members of the list item that 016's tagBsLiTab uses: whether the item writes its end tag, which HTML
' lets a list item leave out.
Namespace Navajo.Base

    Partial Public Class tagLi

        ''' <summary>Whether the end tag of the element is written.</summary>
        Public Enum EndTagType As Byte
            ''' <summary>The end tag is always written</summary>
            Required = 0
            ''' <summary>The end tag is left out, as HTML allows for a list item</summary>
            [Optional] = 1
        End Enum

        ''' <summary>Whether this item writes its end tag (Required unless set).</summary>
        Public Property EndTag As EndTagType = EndTagType.Required

        Protected Overrides Function proAppendTagEnd(ByRef sbSource As Text.StringBuilder) As Boolean
            If EndTag = EndTagType.Optional Then Return True
            Return MyBase.proAppendTagEnd(sbSource)
        End Function

    End Class

End Namespace
