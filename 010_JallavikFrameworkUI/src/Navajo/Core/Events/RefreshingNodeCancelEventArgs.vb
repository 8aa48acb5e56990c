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
    ''' Provides data for the <see cref="DOMNode.eRefreshingNode"/> event
    ''' </summary>
    Public Class RefreshingNodeCancelEventArgs
        Inherits CancelEventArgs

#Region " Constructors "

        ''' <summary>
        ''' Create a new instance of the <see cref="RefreshingNodeCancelEventArgs"/> class.
        ''' </summary>
        Protected Sub New()
            MyBase.New

        End Sub
        ''' <summary>
        ''' Create a new instance of the <see cref="RefreshingNodeCancelEventArgs"/> class.
        ''' </summary>
        ''' <param name="sIDNEW">A value representing the node ID.</param>
        ''' <param name="sInnerHTMLNEW">A value representing the node inner HTML</param>
        Public Sub New(sIDNEW As String, sInnerHTMLNEW As String)
            ' id and InnerHTML are fixed at construction. OuterHTML always starts empty.
            Me.New()
            ' A Nothing argument replaces the empty default for either value.
            Me.sID = sIDNEW
            Me.sInnerHTML = sInnerHTMLNEW
            Me.sOuterHTML = String.Empty

        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Gets/Sets the node ID.
        ''' </summary>
        ''' <value>A string containing the node ID.</value>
        Public Overridable Property id As String
            Get
                Return Me.sID

            End Get
            Protected Set(value As String)
                Me.sID = value

            End Set
        End Property
        Private sID As String = String.Empty

        ''' <summary>
        ''' Gets the inner HTML of the node.
        ''' </summary>
        ''' <value>A string containing the inner HTML of the node.</value>
        Public Overridable Property InnerHTML As String
            Get
                Return Me.sInnerHTML
            End Get
            Protected Set(value As String)
                Me.sInnerHTML = value
            End Set
        End Property
        Private sInnerHTML As String = String.Empty

        ''' <summary>
        ''' Gets/Sets the outer HTML of the node.
        ''' </summary>
        ''' <value>A string containing the outer HTML of the node.</value>
        Public Overridable Property OuterHTML As String
            Get
                ' Besides Cancel, this is the only value a handler can set.
                Return Me.sOuterHTML
            End Get
            Set(value As String)
                Me.sOuterHTML = value
            End Set
        End Property
        Private sOuterHTML As String = String.Empty

#End Region

    End Class
End Namespace
