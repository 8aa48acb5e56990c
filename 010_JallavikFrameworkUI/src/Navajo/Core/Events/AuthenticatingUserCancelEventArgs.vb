#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

#Region " Imports "

Imports System

#End Region

Namespace Navajo.Core.Events
    ''' <summary>
    ''' Provides data for the <see cref="INavajoSource.eDOMAuthenticatingUser"/> event.
    ''' </summary>
    Public Class AuthenticatingUserCancelEventArgs
        Inherits System.ComponentModel.CancelEventArgs

#Region " Constructors "

        ''' <summary>
        ''' Create a new instance of the <see cref="AuthenticatingUserCancelEventArgs"/> class.
        ''' </summary>
        Protected Sub New()
            MyBase.New

        End Sub

        ''' <summary>
        ''' Create a new instance of the <see cref="AuthenticatingUserCancelEventArgs"/> class.
        ''' </summary>
        ''' <param name="sPromptNEW">A string containing the text to display in the logon dialog box.</param>
        Public Sub New(sPromptNEW As String)
            ' With this overload the username field is editable.
            Me.New(sPromptNEW, False)

        End Sub

        ''' <summary>
        ''' Create a new instance of the <see cref="AuthenticatingUserCancelEventArgs"/> class.
        ''' </summary>
        ''' <param name="sPromptNEW">A string containing the text to display in the logon dialog box.</param>
        ''' <param name="boUserNameReadOnlyNEW">A boolean that indicates weather or not the username field is read only.</param>
        Public Sub New(sPromptNEW As String, boUserNameReadOnlyNEW As Boolean)
            ' Prompt and the read-only flag are fixed here. Handlers fill UserName and Password
            ' and may set Cancel.
            Me.New()
            Me.sPrompt = sPromptNEW
            Me.boUserNameReadOnly = boUserNameReadOnlyNEW

        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Gets a string containing the text to display in the logon dialog box
        ''' </summary>
        Public ReadOnly Property Prompt As String
            Get
                Return Me.sPrompt
            End Get
        End Property
        Private sPrompt As String = String.Empty

        ''' <summary>
        ''' Gets/Sets the username.
        ''' </summary>
        Public Property UserName As String
            Get
                Return sUserName

            End Get
            Set(value As String)
                Me.sUserName = value

            End Set
        End Property
        ''' <summary>
        ''' Starts empty, so a handler that sets nothing leaves an empty user name.
        ''' </summary>
        Private sUserName As String = String.Empty

        ''' <summary>
        ''' Gets a boolean that indicates weather or not the username field is read only.
        ''' </summary>
        Public ReadOnly Property UserNameReadOnly As Boolean
            Get
                ' The UserName setter accepts changes regardless of this flag.
                Return Me.boUserNameReadOnly
            End Get
        End Property
        Private boUserNameReadOnly As Boolean = False

        ''' <summary>
        ''' Gets/Sets the password.
        ''' </summary>
        Public Property Password As String
            Get
                Return sPassword

            End Get
            Set(value As String)
                Me.sPassword = value

            End Set
        End Property
        Private sPassword As String = String.Empty

#End Region

    End Class
End Namespace
