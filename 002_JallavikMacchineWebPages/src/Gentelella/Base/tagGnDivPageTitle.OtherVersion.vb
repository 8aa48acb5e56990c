Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums

Namespace Gentelella.Base

    ''' <summary>
    ''' Gentelella page-title div. It holds a title_left part with an h3 and an optional small
    ''' subtitle, plus a title_right part created on demand.
    ''' </summary>
    Public Class tagGnDivPageTitle
        Inherits tagDiv

        ''' <summary>
        ''' Corrisponde alla testata della pagina (h3)
        ''' </summary>
        Public Overloads Property Header() As String
            Get
                Return sHeader

            End Get
            Set(ByVal value As String)
                ' The text is the h3's first child, with the small tag after it. A new value
                ' replaces only that first child, and an empty value removes the whole h3,
                ' subtitle included.
                If sHeader <> value Then
                    sHeader = value

                    If Not String.IsNullOrEmpty(sHeader) Then

                        If tagHHeader Is Nothing Then
                            tagHHeader = New tagH(3)
                            tagHHeader.Tags.Append(sHeader, enStringContent.Text)
                            If Not String.IsNullOrEmpty(sSmall) Then
                                tagFSmall = New tagF(enFStyle.Small)
                                tagFSmall.Tags.Append(sSmall, enStringContent.Text)
                                tagHHeader.Tags.Add(tagFSmall)
                            End If
                            TitleLeft.Tags.Add(tagHHeader)

                        Else
                            ' Index 0 is the header text, because proInit and the branch above
                            ' always append the text before any small tag, which is put back after it.
                            tagHHeader.Tags.RemoveAt(0)
                            If tagFSmall IsNot Nothing Then tagHHeader.Tags.Remove(tagFSmall)
                            tagHHeader.Tags.Append(sHeader, enStringContent.Text)
                            If tagFSmall IsNot Nothing Then tagHHeader.Tags.Add(tagFSmall)

                        End If

                    Else
                        ' Tests the field rather than TitleLeft, so clearing the header never
                        ' creates an empty title_left.
                        If tagHHeader IsNot Nothing AndAlso tagDivTitleLeft IsNot Nothing Then
                            TitleLeft.Tags.Remove(tagHHeader)
                            tagHHeader = Nothing
                            tagFSmall = Nothing
                            sSmall = String.Empty

                        End If

                    End If

                End If
            End Set
        End Property

        ''' <summary>
        ''' Corrisponde al sottotitolo della pagina (small), mostrato nella testata
        ''' </summary>
        Public Overloads Property Small() As String
            Get
                Return sSmall

            End Get
            Set(ByVal value As String)
                ' Without an h3, the new value is dropped and not stored, so Header must be set
                ' before Small.
                If sSmall <> value AndAlso Not tagHHeader Is Nothing Then
                    sSmall = value

                    If Not String.IsNullOrEmpty(sSmall) Then

                        If tagFSmall Is Nothing Then
                            tagFSmall = New tagF(enFStyle.Small)
                            tagFSmall.Tags.Append(sSmall, enStringContent.Text)
                            tagHHeader.Tags.Add(tagFSmall)

                        Else
                            ' Index 0 is the subtitle text, the only child the tagF receives here.
                            tagFSmall.Tags.RemoveAt(0)
                            tagFSmall.Tags.Append(sSmall, enStringContent.Text)

                        End If

                    Else
                        If tagFSmall IsNot Nothing Then
                            tagHHeader.Tags.Remove(tagFSmall)
                            tagFSmall = Nothing

                        End If

                    End If

                End If
            End Set
        End Property

        ''' <summary>
        ''' Corresponds to page's title right part, containing the links and other objects and descriptions. <c>&lt;div class="title_right"&gt;</c>
        ''' </summary>
        Public Overridable ReadOnly Property TitleRight() As tagDiv
            Get
                ' Appended, so it follows title_left.
                If tagDivTitleRight Is Nothing Then
                    tagDivTitleRight = New tagDiv("title_right")
                    Tags.Add(tagDivTitleRight)
                End If

                Return tagDivTitleRight

            End Get
        End Property

        ''' <summary>
        ''' Corresponds to page's title left part, containing the links and other objects and descriptions. <c>&lt;div class="title_left"&gt;</c>
        ''' </summary>
        Protected Overridable ReadOnly Property TitleLeft() As tagDiv
            Get
                ' Inserted at index 0 so the left part comes before title_right even when it is
                ' created later.
                If tagDivTitleLeft Is Nothing Then
                    tagDivTitleLeft = New tagDiv("title_left")
                    Tags.Insert(0, tagDivTitleLeft)
                End If

                Return tagDivTitleLeft

            End Get
        End Property

        Protected tagDivTitleLeft As tagDiv = Nothing
        Protected tagDivTitleRight As tagDiv = Nothing

        Protected tagHHeader As tagH = Nothing
        Protected tagFSmall As tagF = Nothing

        ''' <summary>
        ''' Builds the parts straight from the fields. A subtitle is added only together with a
        ''' header, since it lives inside the h3.
        ''' </summary>
        Protected Sub proInit()
            tagDivTitleLeft = New tagDiv("title_left")

            If Not String.IsNullOrEmpty(Me.Header) Then
                tagHHeader = New tagH(3)
                tagHHeader.Tags.Append(Me.Header, enStringContent.Text)
                tagDivTitleLeft.Tags.Add(tagHHeader)
            End If

            If Not String.IsNullOrEmpty(Me.Small) AndAlso Not String.IsNullOrEmpty(Me.Header) Then
                tagFSmall = New tagF(enFStyle.Small)
                tagFSmall.Tags.Append(Me.Small, enStringContent.Text)
                tagHHeader.Tags.Add(tagFSmall)
            End If

            Tags.Add(tagDivTitleLeft)

        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnDivPageTitle"/>) that inherits a specific parent tag
        ''' </summary>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        ''' <param name="sHeaderNEW">Page's header</param> 
        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sHeaderNEW As String)
            MyClass.New(cParentTagNEW, sHeaderNEW, String.Empty)

        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnDivPageTitle"/>) that inherits a specific parent tag
        ''' </summary>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        ''' <param name="sHeaderNEW">Page's header</param> 
        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sHeaderNEW As String, ByVal sSmallNEW As String)
            MyBase.New(cParentTagNEW, "page-title")

            ' The fields are set directly, not through the properties. The setters would create
            ' title_left via TitleLeft, and proInit would then add a second one.
            sHeader = sHeaderNEW
            sSmall = sSmallNEW

            proInit()

        End Sub

    End Class

End Namespace
