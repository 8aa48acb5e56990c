' Constructors of the table tags (tagTr, tagTd, tagTh): the forms the pages build rows and cells with,
' in the constructor family of absTagGlobalAttributes that every other tag repeats.
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Namespace Navajo.Base.Tables

    Partial Public Class tagTr

        ''' <summary>
        ''' Each shorter constructor fills the omitted trailing arguments with String.Empty for
        ''' class, id and style and Nothing for attributes. For example, tagTr(parent) builds the
        ''' same row as tagTr(parent, "", "", "", Nothing). A row's parent can be any INavajoTag,
        ''' such as a tbody made with tagTElement.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As INavajoTag)
            MyBase.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub

        ''' <summary>
        ''' Arguments are positional in the order class, id, style. To set only an id, the class
        ''' must be passed as an empty string, as in tagTr(parent, "", "row1").
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
        End Sub

        ''' <summary>
        ''' The full form passes the attribute array to the base constructor unchanged; every other
        ''' tagTr constructor ends here with defaults.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
        End Sub

    End Class

    Partial Public Class tagTd

        ''' <summary>
        ''' A cell's parent is typed tagTr, not INavajoTag, so a td can only be built under a row
        ''' and attaching it elsewhere fails at compile time.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As tagTr)
            MyBase.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As tagTr, ByVal sClassNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As tagTr, ByVal sClassNEW As String, ByVal sIDNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As tagTr, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
        End Sub

        ''' <summary>
        ''' Full form; the shorter tagTd constructors are this one with empty class, id and style
        ''' and Nothing for attributes.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As tagTr, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
        End Sub

        ''' <summary>
        ''' A cell spanning colspan columns (the colspan attribute joins the given ones).
        ''' </summary>
        Public Sub New(ByVal colspan As Int32, ByRef cParentTagNEW As tagTr, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            ' AttributeMixer joins the caller's attributes with a new colspan attribute. For
            ' example, colspan 3 with an align attribute yields both align and colspan="3". The
            ' leading Int32 parameter keeps this overload apart from the string-first forms.
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW,
                       absTagGlobalAttributes.AttributeMixer(cAttributesNEW, New clNavajoTagAttribute("colspan", colspan)))
        End Sub

        ''' <summary>
        ''' A cell spanning colspan columns and rowspan rows.
        ''' </summary>
        Public Sub New(ByVal colspan As Int32, ByVal rowspan As Int32, ByRef cParentTagNEW As tagTr, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            ' rowspan follows colspan in the mixed attributes. For example, (2, 3, row, ...) gives
            ' a cell with colspan 2 and rowspan 3.
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW,
                       absTagGlobalAttributes.AttributeMixer(cAttributesNEW, New clNavajoTagAttribute("colspan", colspan), New clNavajoTagAttribute("rowspan", rowspan)))
        End Sub

    End Class

    Partial Public Class tagTh

        ''' <summary>
        ''' tagTh repeats tagTd's constructor set exactly, with a tagTr parent and the same
        ''' defaults, so header and data cells are built the same way.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As tagTr)
            MyBase.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As tagTr, ByVal sClassNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As tagTr, ByVal sClassNEW As String, ByVal sIDNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As tagTr, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As tagTr, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
        End Sub

        ''' <summary>
        ''' A header cell spanning colspan columns (the colspan attribute joins the given ones).
        ''' </summary>
        Public Sub New(ByVal colspan As Int32, ByRef cParentTagNEW As tagTr, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            ' Same mixing as tagTd: the colspan attribute is added to cAttributesNEW before the
            ' base constructor sees it.
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW,
                       absTagGlobalAttributes.AttributeMixer(cAttributesNEW, New clNavajoTagAttribute("colspan", colspan)))
        End Sub

        ''' <summary>
        ''' A header cell spanning colspan columns and rowspan rows.
        ''' </summary>
        Public Sub New(ByVal colspan As Int32, ByVal rowspan As Int32, ByRef cParentTagNEW As tagTr, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            ' colspan and then rowspan are added to the given attributes, as in tagTd's matching
            ' constructor.
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW,
                       absTagGlobalAttributes.AttributeMixer(cAttributesNEW, New clNavajoTagAttribute("colspan", colspan), New clNavajoTagAttribute("rowspan", rowspan)))
        End Sub

    End Class

End Namespace
