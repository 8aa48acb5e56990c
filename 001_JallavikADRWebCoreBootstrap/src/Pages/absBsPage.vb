' The base of the ADR pages: their pageHomeEmpty inherits it and reads ResourcesRoot, VendorsPath, UseJQueryUI
' and proAppendBodyScript.
Imports System.IO
Imports Jallavik.Framework.UI.Navajo.Base

Namespace Pages

    ''' <summary>
    ''' A Navajo page built on Bootstrap: it knows where the web resources lie and writes the
    ''' scripts that every Bootstrap page needs (jQuery, jQuery UI where the page asks for it,
    ''' Bootstrap) at the end of the body, before the scripts of the page itself.
    ''' </summary>
    Public MustInherit Class absBsPage
        Inherits Jallavik.Framework.UI.Navajo.Pages.absPage

        Public Sub New()
            MyBase.New()
        End Sub

        Private sVendorsPath As String = String.Empty

        ''' <summary>The folder of the pages' web resources: Resources\WEB beside the program.</summary>
        Public Overridable ReadOnly Property ResourcesRoot As String
            Get
                Return Path.Combine(Application.StartupPath, "Resources", "WEB")
            End Get
        End Property

        ''' <summary>The folder of the outside script and style libraries: ResourcesRoot\plugins unless set.</summary>
        Public Overridable Property VendorsPath As String
            Get
                If String.IsNullOrEmpty(sVendorsPath) Then sVendorsPath = Path.Combine(ResourcesRoot, "plugins")
                Return sVendorsPath
            End Get
            Protected Set(value As String)
                sVendorsPath = value
            End Set
        End Property

        ''' <summary>True for a page that uses the jQuery UI library.</summary>
        Public Overridable ReadOnly Property UseJQueryUI As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Appends the library scripts to the body; False when there is no body.
        ''' </summary>
        Protected Overridable Function proAppendBodyScript(ByRef body As tagBody) As Boolean
            If body Is Nothing Then Return False
            Using New tagScript(body, Path.Combine(VendorsPath, "jquery\jquery.min.js"))
            End Using
            If UseJQueryUI Then
                Using New tagScript(body, Path.Combine(VendorsPath, "jquery-ui\jquery-ui.min.js"))
                End Using
            End If
            Using New tagScript(body, Path.Combine(VendorsPath, "bootstrap\js\bootstrap.bundle.min.js"))
            End Using
            Return True
        End Function

    End Class

End Namespace
