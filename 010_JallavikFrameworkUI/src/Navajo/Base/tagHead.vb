Imports System.Text
Imports System.Web

Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Namespace Navajo.Base

    ''' <summary>
    ''' Emits the head element. It derives from absTag, so it takes no class, id, style or
    ''' attributes, only an optional title.
    ''' </summary>
    Public Class tagHead
        Inherits absTag

#Region " Properties "

        Public Overrides ReadOnly Property Name As String
            Get
                Return "head"
            End Get
        End Property

        Private sTitle As String
        Public Property Title As String
            Get
                Return Me.sTitle
            End Get
            Set(ByVal sTitleNEW As String)

                Me.sTitle = sTitleNEW

            End Set
        End Property

#End Region ' Properties

#Region " Methods "

        ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' 
        '
        ' Append end of tag to the source.
        Protected Overrides Function proAppendTagEnd(ByRef sbSource As StringBuilder) As Boolean

            ' Initialize.
            proAppendTagEnd = False

            ' Returns False and writes nothing when sbSource is Nothing.
            If sbSource IsNot Nothing Then

                ' Flag to add new line before tag end. This is used because if the tag starts
                ' and ends on the same line we want the end tag to be on the same line.
                Dim bAddBeforeNewLine As Boolean = False

                ' Add the title tag if one was given.
                If Not String.IsNullOrEmpty(Me.Title) Then

                    ' The title goes on its own line, indented one level deeper, and is
                    ' HTML-encoded: "A & B" becomes "<title>A &amp; B</title>".
                    sbSource.AppendLine()
                    Me.proAppendTabs(sbSource, Me.Level + 1)
                    sbSource.AppendFormat("<title>{0}</title>", HttpUtility.HtmlEncode(Me.Title))

                    ' No need to add new line and tabs unless you add anything more.
                    bAddBeforeNewLine = True

                End If

                ' Add new line if it is needed.
                If bAddBeforeNewLine Then

                    ' This happens only after a title. With no title, the end tag follows on the
                    ' same line.
                    sbSource.AppendLine()
                    Me.proAppendTabs(sbSource, Me.Level)

                End If

                ' End tag.
                sbSource.AppendFormat("</{0}>", Me.Name)

                ' Return complete.
                proAppendTagEnd = True

            End If

        End Function
        '
        ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' 

#End Region ' Methods

#Region " Constructors "

        Public Sub New(ByRef cParentTagNEW As INavajoTag)

            Me.New(cParentTagNEW, String.Empty)

        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sTitleNEW As String)

            ' No extra attributes exist for the head tag.
            MyBase.New(cParentTagNEW, Nothing)

            ' Title is read only when the end tag is written, so it can still be changed after
            ' construction.
            Me.sTitle = sTitleNEW

        End Sub

#End Region ' Constructors

    End Class ' tagHead

End Namespace
