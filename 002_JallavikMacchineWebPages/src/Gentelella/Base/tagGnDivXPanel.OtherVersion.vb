' Builds a panel div holding a title div and a content div, and keeps an h2 heading with an
' optional small subtitle inside the title in step with Header and Small. The constructor stores
' both texts and calls proInit, which builds the title (h2, subtitle, clearfix marker) and creates
' the content div. The setters then edit that same tree in place. Small acts only while an h2
' exists, because the subtitle lives inside it.
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums

Namespace Gentelella.Base

    Public Class tagGnDivXPanel
        Inherits tagDiv

        ''' <summary>
        ''' Corrisponde alla testata del pannello (h2)
        ''' </summary>
        Public Overloads Property Header() As String
            Get
                Return sHeader

            End Get
            Set(ByVal value As String)
                ' VB string comparison treats Nothing and an empty string as equal, so switching
                ' between them changes nothing here.
                If sHeader <> value Then
                    sHeader = value

                    If Not String.IsNullOrEmpty(sHeader) Then

                        ' No h2 exists yet when the panel was built with an empty header, so one
                        ' is made and inserted at index 0, ahead of the clearfix marker that
                        ' proInit appended.
                        If tagHHeader Is Nothing Then
                            tagHHeader = New tagH(2)
                            tagHHeader.Tags.Append(sHeader, enStringContent.Text)
                            XTitle.Tags.Insert(0, tagHHeader)

                        Else
                            ' Index 0 is the header text, because it is always appended first.
                            ' After the append the children are [subtitle, text], so the subtitle
                            ' is removed and added again to give [text, subtitle].
                            tagHHeader.Tags.RemoveAt(0)
                            tagHHeader.Tags.Append(sHeader, enStringContent.Text)
                            If tagFSmall IsNot Nothing Then
                                tagHHeader.Tags.Remove(tagFSmall)
                                tagHHeader.Tags.Add(tagFSmall)
                            End If

                        End If

                    Else
                        ' Clearing the header drops the h2 together with its subtitle and forgets
                        ' the subtitle text, so a later header shows no subtitle until Small is
                        ' set again.
                        If tagHHeader IsNot Nothing AndAlso tagDivXTitle IsNot Nothing Then
                            XTitle.Tags.Remove(tagHHeader)
                            tagHHeader = Nothing
                            tagFSmall = Nothing
                            sSmall = Nothing

                        End If
                    End If

                End If
            End Set
        End Property

        ''' <summary>
        ''' Sotto-Titolo del pannello, deve essere brevissimo (sarà visualizzato a fianco del titolo)
        ''' </summary>
        Public Overloads Property Small() As String
            Get
                Return sSmall

            End Get
            Set(ByVal value As String)
                ' While there is no h2, a new subtitle is ignored and sSmall keeps its old value.
                If sSmall <> value AndAlso Not tagHHeader Is Nothing Then
                    sSmall = value

                    If Not String.IsNullOrEmpty(sSmall) Then

                        If tagFSmall Is Nothing Then
                            tagFSmall = New tagF(enFStyle.Small)
                            tagFSmall.Tags.Append(sSmall, enStringContent.Text)
                            tagHHeader.Tags.Add(tagFSmall)

                        Else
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
        ''' Corresponds to the panel's content part. <c>&lt;div class="x_content"&gt;</c>
        ''' </summary>
        Public Overridable ReadOnly Property XContent() As tagDiv
            Get
                ' Created and appended only when the field is still Nothing.
                If tagDivXContent Is Nothing Then
                    tagDivXContent = New tagDiv("x_content")
                    Tags.Add(tagDivXContent)
                End If

                Return tagDivXContent

            End Get
        End Property

        ''' <summary>
        ''' Corresponds to the panel's title part. <c>&lt;div class="x_title"&gt;</c>
        ''' </summary>
        Protected Overridable ReadOnly Property XTitle() As tagDiv
            Get
                ' proInit already assigns this field, so after construction the insert at index 0
                ' runs only if the field is Nothing.
                If tagDivXTitle Is Nothing Then
                    tagDivXTitle = New tagDiv("x_title")
                    Tags.Insert(0, tagDivXTitle)
                End If

                Return tagDivXTitle

            End Get
        End Property

        Protected tagDivXTitle As tagDiv = Nothing
        Protected tagDivXContent As tagDiv = Nothing

        ''' <summary>
        ''' The h2 and its subtitle tag, each Nothing whenever its text is empty.
        ''' </summary>
        Protected tagHHeader As tagH = Nothing
        Protected tagFSmall As tagF = Nothing

        Protected Sub proInit()

            tagDivXTitle = New tagDiv("x_title")


            If Not String.IsNullOrEmpty(Me.Header) Then
                tagHHeader = New tagH(2)
                tagHHeader.Tags.Append(Me.Header, enStringContent.Text)
                tagDivXTitle.Tags.Add(tagHHeader)
            End If

            ' The subtitle goes inside the h2, so it is built only when there is a header.
            If Not String.IsNullOrEmpty(Me.Small) AndAlso Not String.IsNullOrEmpty(Me.Header) Then
                tagFSmall = New tagF(enFStyle.Small)
                tagFSmall.Tags.Append(Me.Small, enStringContent.Text)
                tagHHeader.Tags.Add(tagFSmall)
            End If
            tagDivXTitle.Tags.Append("<div class=""clearfix""></div>", enStringContent.HTML)
            Tags.Add(tagDivXTitle)

            ' Assigning the field here means XContent returns this div instead of creating and
            ' appending another one.
            tagDivXContent = New tagDiv(Me, "x_content")

        End Sub

        Protected Overrides Sub Dispose(Optional ByVal disposing As Boolean = True)
            Try
                ' Any exception from disposing the content div is caught, so the flag is still set
                ' and the base dispose still runs.
                If (Not Me.disposedValue AndAlso tagDivXContent IsNot Nothing) Then
                    tagDivXContent.Dispose()
                End If

            Catch ex As Exception
                'do nothing

            End Try
            Me.disposedValue = True
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnDivXPanel"/>) that inherits a specific parent tag
        ''' </summary>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        ''' <param name="sHeaderNEW">Page's header</param> 
        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sHeaderNEW As String)
            MyClass.New(cParentTagNEW, sHeaderNEW, String.Empty)

        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnDivXPanel"/>) that inherits a specific parent tag
        ''' </summary>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        ''' <param name="sHeaderNEW">Page's header</param> 
        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sHeaderNEW As String, ByVal sSmallNEW As String)
            ' The base tag gets the x_panel class. sHeader and sSmall must be set before proInit,
            ' which reads them through Header and Small.
            MyBase.New(cParentTagNEW, "x_panel")

            sHeader = sHeaderNEW
            sSmall = sSmallNEW

            proInit()

        End Sub

    End Class

End Namespace
