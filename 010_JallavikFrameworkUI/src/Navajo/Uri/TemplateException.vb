' Exception for template errors, marked serializable. Besides the three usual constructors it has
' the protected serialization constructor and a GetObjectData override, so a formatter can write
' an instance out and restore it.
Imports System.Runtime.Serialization
Imports System.Security.Permissions

Namespace Navajo.Uri

    ''' <summary>
    ''' Exception raised while processing a template
    ''' </summary>
    <Serializable>
    Public Class TemplateException
        Inherits Exception

        ''' <summary>
        ''' LinkDemand requires the immediate caller to hold serialization formatter permission; a
        ''' Nothing info is rejected before the base copies the exception state.
        ''' </summary>
        <SecurityPermission(SecurityAction.LinkDemand, Flags:=SecurityPermissionFlag.SerializationFormatter)>
        Public Overrides Sub GetObjectData(cInfo As SerializationInfo, cContext As StreamingContext)
            If cInfo Is Nothing Then
                Throw New ArgumentNullException("info")
            End If
            MyBase.GetObjectData(cInfo, cContext)
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(sMessageNEW As String)
            MyBase.New(sMessageNEW)
        End Sub

        Public Sub New(sMessageNEW As String, exInnerExceptionNEW As Exception)
            MyBase.New(sMessageNEW, exInnerExceptionNEW)
        End Sub

        ''' <summary>
        ''' Used by the formatter to rebuild the exception from stored data.
        ''' </summary>
        Protected Sub New(cInfoNEW As SerializationInfo, cContextNEW As StreamingContext)
            MyBase.New(cInfoNEW, cContextNEW)
        End Sub

    End Class

End Namespace
