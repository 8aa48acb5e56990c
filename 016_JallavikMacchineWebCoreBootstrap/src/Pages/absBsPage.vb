' Used by the machinery program's pages,
' whose pageHomeEmpty inherits it, reads ResourcesRoot and writes jQuery before calling
' proAppendBodyScript.
Imports System.IO
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core.Enums

Namespace Pages

    ''' <summary>
    ''' A Navajo page built on Bootstrap: it knows where the web resources lie, links Bootstrap's
    ''' style sheet in the head and writes Bootstrap's script in the body.
    ''' </summary>
    Public MustInherit Class absBsPage
        Inherits Jallavik.Framework.UI.Navajo.Pages.absPage

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>The folder of the pages' web resources: Resources\WEB beside the program.</summary>
        Public Overridable ReadOnly Property ResourcesRoot As String
            Get
                Return Path.Combine(Application.StartupPath, "Resources", "WEB")
            End Get
        End Property

        ''' <summary>The folder of the Bootstrap library.</summary>
        Protected Overridable ReadOnly Property BootstrapPath As String
            Get
                Return Path.Combine(ResourcesRoot, "vendors", "bootstrap", "dist")
            End Get
        End Property

        ''' <summary>
        ''' Appends Bootstrap's script to the body; False when there is no body.
        ''' </summary>
        Protected Overridable Function proAppendBodyScript(ByRef body As tagBody) As Boolean
            If body Is Nothing Then Return False
            Using New tagScript(body, Path.Combine(BootstrapPath, "js\bootstrap.min.js"))
            End Using
            Return True
        End Function

        Private Sub absBsPage_GeneratingHead(sender As Object, e As CancelEventArgs(Of tagHead)) Handles MyBase.GeneratingHead
            If Not e.Cancel Then
                Using New tagLink(e.Value, enLinkRel.stylesheet, Path.Combine(BootstrapPath, "css\bootstrap.min.css"))
                End Using
            End If
        End Sub

    End Class

End Namespace
