#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

#Region " Imports "

Imports System
Imports System.ComponentModel

#End Region

Namespace Navajo.Core.Events
    ''' <summary>
    ''' Provides data for the <see cref="DOMWindow.ijsEvokingScript"/> event
    ''' </summary>
    Public Class EvokingScriptCancelEventArgs
        Inherits CancelEventArgs

#Region " Constructors "

        ''' <summary>
        ''' Create a new instance of the <see cref="EvokingScriptCancelEventArgs"/> class.
        ''' </summary>
        Protected Sub New()
            ' Leaves Script empty, Result Nothing and Cancel False.
            MyBase.New

        End Sub
        ''' <summary>
        ''' Create a new instance of the <see cref="EvokingScriptCancelEventArgs"/> class.
        ''' </summary>
        ''' <param name="sScriptNEW">A String representing the script to be evocked.</param>
        Public Sub New(sScriptNEW As String)
            ' A Nothing argument replaces the empty default.
            Me.New()
            Me.sScript = sScriptNEW

        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Gets/Sets the script that is going to be evoked.
        ''' </summary>
        ''' <value>A <see cref="String"/> representing the script to be evoked.</value>
        Public Overridable Property Script As String
            Get
                Return Me.sScript

            End Get
            Protected Set(value As String)
                ' Only the constructor or a derived class sets the script. Handlers can cancel
                ' through Cancel or pass a value back through Result.
                Me.sScript = value

            End Set
        End Property
        Private sScript As String = String.Empty

        ''' <summary>
        ''' Gets/Sets the result of the evoking script operation.
        ''' </summary>
        ''' <value>A <see cref="object"/> representing the result of the evoking script operation.</value>
        Public Overridable Property Result As Object
            Get
                Return Me.objResult

            End Get
            Set(value As Object)
                Me.objResult = value

            End Set
        End Property
        ''' <summary>
        ''' Result stays Nothing unless a handler sets it.
        ''' </summary>
        Private objResult As Object = Nothing

#End Region

    End Class
End Namespace
