' Builds an x_panel div with an x_title bar and an x_content body. The title bar holds an h2
' header, optionally containing a small subtitle, followed by a clearfix div; callers put their
' own tags into XContent. A PanelID, when given, becomes the panel's id and also yields derived
' ids for the header and subtitle. The constructor stores PanelID, header and small text in the
' fields, proInit then builds the tags, and afterwards the Header and Small setters edit them in
' place. Dispose releases the content div.
Imports Jallavik.Framework.UI
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums

Namespace Gentelella.Base
    Public Class tagGnDivXPanel
        Inherits Navajo.Base.tagDiv

#Region " PROPERTIES "

        Private sHeader As String

        ''' <summary>
        ''' A non-empty value builds the h2 on first use or rewrites its text. An empty value
        ''' removes the h2 and drops the small tag too, while sSmall keeps its text for when a
        ''' header returns. With PanelID "sales", a new h2 gets the id "sales-h".
        ''' </summary>
        Public Property Header As String
            Get
                Return sHeader

            End Get

            Set(ByVal value As String)
                If sHeader = value Then Return

                sHeader = value

                If Not String.IsNullOrEmpty(sHeader) Then
                    If tagHHeader Is Nothing Then
                        tagHHeader = If(String.IsNullOrEmpty(PanelID),
                            New Navajo.Base.tagH(2),
                            New Navajo.Base.tagH(2, String.Empty, PanelID & "-h"))

                        tagHHeader.Tags.Append(sHeader)

                        If Not String.IsNullOrEmpty(sSmall) Then
                            tagFSmall = priNewSmall()

                            tagHHeader.Tags.Add(tagFSmall)

                        End If

                        XTitle.Tags.Insert(0, tagHHeader)

                    Else
                        ' The header text is the h2's first child. Only that child is replaced, so
                        ' a small tag already inside the h2 stays there, after the text.
                        tagHHeader.Tags.RemoveAt(0)
                        If tagFSmall IsNot Nothing Then tagHHeader.Tags.Remove(tagFSmall)
                        tagHHeader.Tags.Append(sHeader)
                        If tagFSmall IsNot Nothing Then tagHHeader.Tags.Add(tagFSmall)

                    End If

                Else
                    ' Checking the field avoids creating a title bar only to remove something from
                    ' it.
                    If tagHHeader IsNot Nothing AndAlso tagDivXTitle IsNot Nothing Then
                        XTitle.Tags.Remove(tagHHeader)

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
                ' Ignored while there is no h2, and in that case sSmall is not updated either.
                If sSmall = value OrElse tagHHeader Is Nothing Then Return

                ' Must be stored before priNewSmall runs, because it reads sSmall rather than the
                ' argument.
                sSmall = value

                If Not String.IsNullOrEmpty(sSmall) Then
                    If tagFSmall Is Nothing Then
                        tagFSmall = priNewSmall()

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

        Private tagDivXContent As Navajo.Base.tagDiv

        ''' <summary>
        ''' proInit creates this div, so the getter normally returns it; it only builds and appends
        ''' a new one when the field is Nothing.
        ''' </summary>
        Public Overridable ReadOnly Property XContent As Navajo.Base.tagDiv
            Get
                If tagDivXContent Is Nothing Then
                    tagDivXContent = New Navajo.Base.tagDiv("x_content")

                    Me.Tags.Add(tagDivXContent)

                End If

                Return tagDivXContent

            End Get

        End Property

        Private sPanelID As String
        Private disposedValue As Boolean

        ''' <summary>
        ''' Read only when the h2 or small tag is created, so changing it later leaves existing ids
        ''' unchanged.
        ''' </summary>
        Public Overridable Property PanelID As String
            Get
                Return sPanelID
            End Get

            Protected Set(ByVal value As String)
                sPanelID = value

            End Set

        End Property

        Private tagDivXTitle As Navajo.Base.tagDiv

        Protected Overridable ReadOnly Property XTitle As Navajo.Base.tagDiv
            Get
                If tagDivXTitle Is Nothing Then
                    tagDivXTitle = New Navajo.Base.tagDiv("x_title")

                    Me.Tags.Insert(0, tagDivXTitle)

                End If

                Return tagDivXTitle

            End Get

        End Property

        Private tagHHeader As Navajo.Base.tagH

        Private tagFSmall As Navajo.Base.tagF

#End Region

#Region " INITIALIZER "

        ''' <summary>The small tag of the subtitle, holding Small; without a PanelID it has no id.</summary>
        Private Function priNewSmall() As Navajo.Base.tagF
            Dim tagSmall As Navajo.Base.tagF = If(String.IsNullOrEmpty(PanelID),
                New Navajo.Base.tagF(Navajo.Core.Enums.enFStyle.Small),
                New Navajo.Base.tagF(Navajo.Core.Enums.enFStyle.Small, String.Empty, PanelID & "-small"))

            tagSmall.Tags.Append(sSmall)

            Return tagSmall

        End Function

        Protected Sub proInit()
            tagDivXTitle = New Navajo.Base.tagDiv("x_title")

            If Not String.IsNullOrEmpty(Header) Then
                tagHHeader = If(String.IsNullOrEmpty(PanelID),
                    New Navajo.Base.tagH(2),
                    New Navajo.Base.tagH(2, String.Empty, PanelID & "-h"))

                tagHHeader.Tags.Append(Header)

                tagDivXTitle.Tags.Add(tagHHeader)

            End If

            ' The subtitle needs the h2 to sit in, so it is built only when both texts are
            ' present.
            If Not String.IsNullOrEmpty(Small) AndAlso Not String.IsNullOrEmpty(Header) Then
                tagFSmall = priNewSmall()

                tagHHeader.Tags.Add(tagFSmall)

            End If

            ' The clearfix follows the header. A header added later through the Header setter goes
            ' before it.
            tagDivXTitle.Tags.Append("<div class=""clearfix""></div>", Navajo.Core.Enums.enStringContent.Clean)

            ' x_title is added to the panel here. x_content, created next, is given Me in its
            ' constructor instead of being added to Me.Tags.
            Me.Tags.Add(tagDivXTitle)

            'CREATES THE DIV WHICH HOLDS THE CONTENT WITHIN THIS PANEL
            tagDivXContent = New Navajo.Base.tagDiv(Me, "x_content")

        End Sub

#End Region

#Region " DISPOSABLE "

        ''' <summary>
        ''' Disposes the content div only on the first call and ignores any exception from it. It
        ''' then marks the panel disposed, whatever the value of disposing, and lets the base class
        ''' finish.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If Not disposedValue Then
                    If tagDivXContent IsNot Nothing Then
                        tagDivXContent.Dispose()

                    End If

                End If

            Catch ex As Exception
                'DO NOTHING

            End Try

            disposedValue = True

            MyBase.Dispose(disposing)

        End Sub

#End Region

#Region " NEW "

        Public Sub New(ByRef cParentTagNEW As Navajo.Core.Interfaces.INavajoTag, ByVal sHeaderNEW As String)

            MyClass.New(cParentTagNEW, sHeaderNEW, String.Empty, String.Empty)

        End Sub

        Public Sub New(ByRef cParentTagNEW As Navajo.Core.Interfaces.INavajoTag, ByVal sHeaderNEW As String, ByVal sSmallNEW As String)

            MyClass.New(cParentTagNEW, sHeaderNEW, sSmallNEW, String.Empty)

        End Sub

        Public Sub New(ByRef cParentTagNEW As Navajo.Core.Interfaces.INavajoTag, ByVal sHeaderNEW As String, ByVal sSmallNEW As String, ByVal sPanelIDNEW As String)
            ' The panel id goes to the base div and is kept in sPanelID before proInit, so the
            ' derived header and subtitle ids are available when the tags are built.
            MyBase.New(cParentTagNEW, "x_panel", sPanelIDNEW)

            'PROPERTIES
            tagDivXTitle = Nothing
            tagDivXContent = Nothing

            tagHHeader = Nothing
            tagFSmall = Nothing

            '========================================================================================
            sPanelID = sPanelIDNEW

            sHeader = sHeaderNEW
            sSmall = sSmallNEW

            proInit()

        End Sub

#End Region

    End Class

End Namespace
