' A TextWriter that discards all output: the overridden Write and WriteLine overloads do nothing,
' and the base overloads funnel character writes into Write(Char), which is also empty. Encoding
' reports UTF-8.
Imports System.Text

Namespace Jallavik.Framework.Core.ConsoleSupport
Public Class clDebugTextWriter
    Inherits System.IO.TextWriter

#Region "Init"
    Public Sub New()
        MyBase.New()
    End Sub
#End Region

#Region "Proprietà"
    Public Overrides ReadOnly Property Encoding() As System.Text.Encoding
        Get
            Return System.Text.Encoding.UTF8
        End Get
    End Property
#End Region

#Region "Funzioni"
    Public Overrides Sub Write(ByVal value As Char)
    End Sub

    Public Overrides Sub Write(ByVal value As String)
    End Sub

    Public Overrides Sub WriteLine(ByVal value As String)
    End Sub
#End Region

End Class
End Namespace
