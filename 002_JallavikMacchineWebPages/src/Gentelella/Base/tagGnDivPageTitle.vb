' Builds a page-title block: a div with class page-title containing a title_left div, whose h3
' shows the header text with an optional small subtitle inside it, plus a title_right div that is
' created only on first access. The constructor stores the header and small text in the fields and
' then calls proInit, which builds the first set of tags. After that, the Header and Small setters
' edit those same tags in place instead of rebuilding them. Both setters share the tagHHeader and
' tagFSmall fields, and Small only has an effect while an h3 exists.
Imports Jallavik.Framework.UI

Namespace Gentelella.Base
    Public Class tagGnDivPageTitle
        Inherits Navajo.Base.tagDiv

#Region " PROPERTIES "

        Private sHeader As String

        ''' <summary>
        ''' A non-empty value builds the h3 on first use, along with a small tag for any stored
        ''' Small text, or rewrites the h3's text. An empty value removes the h3 and drops both tag
        ''' references, but sSmall keeps its text, so a later header brings the subtitle back.
        ''' </summary>
        Public Property Header As String
            Get
                Return sHeader

            End Get

            Set(ByVal value As String)
                ' VB string equality treats Nothing and an empty string as equal, so switching
                ' between them does nothing.
                If sHeader = value Then Return

                sHeader = value

                If Not String.IsNullOrEmpty(sHeader) Then
                    If tagHHeader Is Nothing Then
                        tagHHeader = New Navajo.Base.tagH(3)
                        tagHHeader.Tags.Append(sHeader)

                        If Not String.IsNullOrEmpty(sSmall) Then
                            tagFSmall = New Navajo.Base.tagF(Navajo.Core.Enums.enFStyle.Small)
                            tagFSmall.Tags.Append(sSmall)

                            tagHHeader.Tags.Add(tagFSmall)

                        End If

                        ' TitleLeft returns the div that proInit created; it only builds and
                        ' inserts a new one when that field is Nothing.
                        TitleLeft.Tags.Add(tagHHeader)

                    Else
                        ' The header text is the h3's first child. That child is replaced, and a
                        ' small tag already inside the h3 is put back after it.
                        tagHHeader.Tags.RemoveAt(0)
                        If tagFSmall IsNot Nothing Then tagHHeader.Tags.Remove(tagFSmall)
                        tagHHeader.Tags.Append(sHeader)
                        If tagFSmall IsNot Nothing Then tagHHeader.Tags.Add(tagFSmall)

                    End If

                Else
                    ' Checking the field rather than the TitleLeft property avoids creating an
                    ' empty title_left div only to remove something from it.
                    If tagHHeader IsNot Nothing AndAlso tagDivTitleLeft IsNot Nothing Then
                        TitleLeft.Tags.Remove(tagHHeader)

                        tagHHeader = Nothing
                        tagFSmall = Nothing

                    End If

                End If

            End Set

        End Property

        Private sSmall As String

        Public Property Small As String
            Get
                Return sSmall

            End Get

            Set(ByVal value As String)
                ' With no h3 the value is ignored entirely and sSmall keeps its old text, so set
                ' Header first.
                If sSmall = value OrElse tagHHeader Is Nothing Then Return

                sSmall = value

                If Not String.IsNullOrEmpty(sSmall) Then
                    If tagFSmall Is Nothing Then
                        tagFSmall = New Navajo.Base.tagF(Navajo.Core.Enums.enFStyle.Small)
                        tagFSmall.Tags.Append(sSmall)

                        tagHHeader.Tags.Add(tagFSmall)

                    Else
                        tagFSmall.Tags.RemoveAt(0)
                        tagFSmall.Tags.Append(sSmall)

                    End If

                Else
                    If tagFSmall IsNot Nothing Then
                        tagHHeader.Tags.Remove(tagFSmall)

                        tagFSmall = Nothing

                    End If

                End If

            End Set

        End Property

        Private tagDivTitleRight As Navajo.Base.tagDiv

        ''' <summary>
        ''' Created on first access and appended to the page-title children, so it follows
        ''' title_left, which proInit always adds.
        ''' </summary>
        Public Overridable ReadOnly Property TitleRight As Navajo.Base.tagDiv
            Get
                If tagDivTitleRight Is Nothing Then
                    tagDivTitleRight = New Navajo.Base.tagDiv("title_right")

                    Me.Tags.Add(tagDivTitleRight)

                End If

                Return tagDivTitleRight

            End Get

        End Property

        Private tagDivTitleLeft As Navajo.Base.tagDiv

        Protected Overridable ReadOnly Property TitleLeft As Navajo.Base.tagDiv
            Get
                If tagDivTitleLeft Is Nothing Then
                    tagDivTitleLeft = New Navajo.Base.tagDiv("title_left")

                    Me.Tags.Insert(0, tagDivTitleLeft)

                End If

                Return tagDivTitleLeft

            End Get

        End Property

        Private tagHHeader As Navajo.Base.tagH

        Private tagFSmall As Navajo.Base.tagF

#End Region

#Region " INITIALIZER "

        ''' <summary>
        ''' Always creates title_left, even with no header, so later Header assignments have a
        ''' container. The small tag is built only when an h3 exists to hold it. For example, Header
        ''' "Users" with Small "list" gives an h3 containing "Users" followed by the small tag.
        ''' </summary>
        Protected Sub proInit()
            tagDivTitleLeft = New Navajo.Base.tagDiv("title_left")

            If Not String.IsNullOrEmpty(Header) Then
                tagHHeader = New Navajo.Base.tagH(3)
                tagHHeader.Tags.Append(Header)

                tagDivTitleLeft.Tags.Add(tagHHeader)

            End If

            If Not String.IsNullOrEmpty(Small) AndAlso Not String.IsNullOrEmpty(Header) Then
                tagFSmall = New Navajo.Base.tagF(Navajo.Core.Enums.enFStyle.Small)
                tagFSmall.Tags.Append(Small)

                tagHHeader.Tags.Add(tagFSmall)

            End If

            Me.Tags.Add(tagDivTitleLeft)

        End Sub

#End Region

#Region " NEW "

        Public Sub New(ByRef cParentTagNEW As Navajo.Core.Interfaces.INavajoTag, ByVal sHeaderNEW As String)

            MyClass.New(cParentTagNEW, sHeaderNEW, String.Empty)

        End Sub

        ''' <summary>
        ''' The fields are written directly instead of through the setters, so proInit builds the
        ''' first tags rather than the setters.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As Navajo.Core.Interfaces.INavajoTag, ByVal sHeaderNEW As String, ByVal sSmallNEW As String)
            MyBase.New(cParentTagNEW, "page-title")

            'PROPERTIES
            tagDivTitleLeft = Nothing
            tagDivTitleRight = Nothing

            tagHHeader = Nothing
            tagFSmall = Nothing

            '================================================================================================
            sHeader = sHeaderNEW
            sSmall = sSmallNEW

            proInit()

        End Sub

#End Region

    End Class

End Namespace
