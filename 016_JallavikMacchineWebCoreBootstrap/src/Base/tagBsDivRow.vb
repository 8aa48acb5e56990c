' The machinery program's pages name it in this part's namespace;
' the same class as 001's tagBsDivRow (the ADR pages' Bootstrap library).
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core

Namespace Base
''' <summary>Creates a bootstrap Row DIV inside a bootstrap container in a web page. This is a navajo div with added bootstrap properties</summary>
Public Class tagBsDivRow
    Inherits Framework.UI.Navajo.Base.tagDiv

#Region "CONSTRUCTOR"
    ''' <summary>
    ''' The parent is typed as tagBsDivContainer, so a row can only be created under a container.
    ''' The overloads forward to the last one with empty strings and Nothing.
    ''' </summary>
    Sub New(ByRef cParentTagNEW As tagBsDivContainer)
        Me.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
    End Sub
    Sub New(ByRef cParentTagNEW As tagBsDivContainer, sClassNEW As String)
        Me.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
    End Sub
    Sub New(ByRef cParentTagNEW As tagBsDivContainer, sClassNEW As String, sIDNEW As String)
        Me.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
    End Sub
    Sub New(ByRef cParentTagNEW As tagBsDivContainer, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
        Me.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
    End Sub
    Sub New(ByRef cParentTagNEW As tagBsDivContainer, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Sub New(ByRef cParentTagNEW As tagBsDivContainer, sClassNEW As String, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Sub New(ByRef cParentTagNEW As tagBsDivContainer, sClassNEW As String, sIDNEW As String, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
    End Sub
    Sub New(ByRef cParentTagNEW As tagBsDivContainer, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW() As clNavajoTagAttribute)
        ' The class becomes " row " plus the trimmed sClassNEW, e.g. " row pad", or " row " when
        ' sClassNEW is empty. The outer spaces are kept as built. sClassNEW must not be Nothing,
        ' since Trim is called on it.
        MyBase.New(cParentTagNEW, String.Format("{0} {1}", " row", sClassNEW.Trim()), sIDNEW, sStyleNEW, cAttributesNEW)
    End Sub
#End Region

End Class
End Namespace
