#Region " Imports "

Imports System

Imports Jallavik.Framework.UI.Navajo.Core.Events

#End Region

Namespace Navajo.Core
    ''' <summary>
    ''' Represent the specification of HTML5 tag attribute 
    ''' </summary>
    ''' <remarks>
    ''' This class answer to W3C (https://www.w3.org/TR/html5/syntax.html)
    ''' </remarks>
    Public Class clNavajoTagAttribute

#Region " Constructors "

        ''' <summary>
        ''' Name-only attribute. With no value, ToString renders just the encoded name.
        ''' </summary>
        Public Sub New(sNameNEW As String)
            Me.New(sNameNEW, Nothing)

        End Sub
        Public Sub New(sNameNEW As String, objValueNEW As Object)
            MyBase.New
            Me.sName = sNameNEW
            Me.objValue = objValueNEW

        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Gets the name of HTML5 attibute
        ''' </summary>
        Public Property Name As String
            Get
                Return Me.sName

            End Get
            Protected Set(value As String)
                Me.sName = value

            End Set
        End Property
        Private sName As String

        ''' <summary>
        ''' Gets the value assigned to the HTML5 attribute
        ''' </summary>
        Public Property Value As Object
            Get
                Return Me.objValue

            End Get
            Protected Set(value As Object)
                Me.objValue = value

            End Set
        End Property
        Private objValue As Object

#End Region

#Region " Methods "

        Public Overrides Function ToString() As String
            Dim sReturn As String
            Dim sValue As String

            sValue = If(Me.Value Is Nothing, String.Empty, Me.Value.ToString())
            ' A DynamicValueProviderEventHandler value is invoked on every ToString with an empty
            ' seed, so the rendered value can differ between calls.
            If (Not Me.Value Is Nothing) AndAlso (TypeOf Me.Value Is DynamicValueProviderEventHandler) Then

                Dim a_eventArgs As New EventArgs(Of String)(String.Empty)

                DirectCast(Me.Value, DynamicValueProviderEventHandler).Invoke(Nothing, a_eventArgs)
                sValue = a_eventArgs.Value

            End If

            ' A Nothing or empty value, including an empty dynamic result, renders the name
            ' without "=".
            If String.IsNullOrEmpty(sValue) Then
                sReturn = clNavajoTagAttribute.SanitizeString(Me.Name)

            Else
                ' Example: Name "title" and Value "a<b" give title="a&lt;b". Encoding also turns a
                ' double quote in the value into &quot;, so it cannot close the quoted value
                ' early.
                sReturn = $"{clNavajoTagAttribute.SanitizeString(Me.Name)}=""{clNavajoTagAttribute.SanitizeString(sValue)}"""

            End If

            Return sReturn

        End Function
        Public Shared Function SanitizeString(sString As String) As String
            Return System.Net.WebUtility.HtmlEncode(sString)

        End Function

#End Region

    End Class
End Namespace
