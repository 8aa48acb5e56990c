Namespace Navajo.Uri

    ''' <summary>
    ''' URI Resolver using a Dictionary(of String, String)
    ''' </summary>
    Public Class clDictionaryResolver
        Inherits System.Collections.Generic.Dictionary(Of String, String)
        Implements IResolver

        ''' <summary>
        ''' Get value from Dictionary with specified key
        ''' </summary>
        ''' <param name="sKey">The Resolved Key</param>
        ''' <returns>The associated value</returns>
        Public Function [Get](sKey As String) As String Implements IResolver.Get
            ' Item throws KeyNotFoundException for a missing key and ArgumentNullException for a
            ' Nothing key; no default value is returned.
            Return MyBase.Item(sKey)
        End Function

        ''' <summary>
        ''' Add value to Dictionary
        ''' </summary>
        ''' <param name="sKey">Variable Key</param>
        ''' <param name="sValue">Variable Value</param>
        Public Sub Put(sKey As String, sValue As String) Implements IResolver.Put
            ' Assigning through Item adds or overwrites, so putting a duplicate key replaces the
            ' earlier value instead of throwing.
            MyBase.Item(sKey) = sValue
        End Sub

        ''' <summary>
        ''' Resolve Mark with value from Dictionary
        ''' </summary>
        ''' <param name="sKey">Variable Key</param>
        ''' <returns>Resolved value</returns>
        Public Function Resolve(sKey As String) As String Implements IResolver.Resolve
            ' Same lookup as Get, with the same exceptions for a missing or Nothing key.
            Return MyBase.Item(sKey)
        End Function

        ''' <summary>
        ''' Basic constructor
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constructor from existing IDictionary
        ''' </summary>
        Public Sub New(dicVariables As System.Collections.Generic.IDictionary(Of String, String))
            ' Copies the given entries with the default comparer, so keys stay case-sensitive; a
            ' Nothing dictionary throws ArgumentNullException.
            MyBase.New(dicVariables)
        End Sub

    End Class

End Namespace
