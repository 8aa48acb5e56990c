#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

#Region " Imports "

Imports System
Imports System.ComponentModel

Imports Jallavik.Framework

#End Region

Namespace Navajo.Core.Events

#Region " NavigatingCancelEventArgs "

    ''' <summary>
    ''' Provides data for the <see cref="INavajoNavigator.Navigate(String)"/> method of the <see cref="DOMWindow.Location"/> property.
    ''' </summary>
    Public Class NavigatingCancelEventArgs
        Inherits CancelEventArgs(Of String)

#Region " Constructors "

        ''' <summary>
        ''' Creates a new istance of the <see cref="NavigatingCancelEventArgs"/> class.
        ''' </summary>
        Public Sub New()
            ' Starts with an empty URL as the event value.
            Me.New(String.Empty)

        End Sub

        ''' <summary>
        ''' Creates a new istance of the <see cref="NavigatingCancelEventArgs"/> class.
        ''' </summary>
        ''' <param name="sValueNEW">A <see cref="String"/> containing the URL to navigate to.</param>
        Public Sub New(sValueNEW As String)
            ' The URL is carried as the base Value. RedirectUrl starts empty.
            MyBase.New(sValueNEW)
            Me.sRedirectUrl = String.Empty

        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Starts empty. Handlers may set it; nothing here checks its format.
        ''' </summary>
        Public Overridable Property RedirectUrl As String
            Get
                Return Me.sRedirectUrl

            End Get
            Set(value As String)
                Me.sRedirectUrl = value

            End Set
        End Property
        Private sRedirectUrl As String = String.Empty

#End Region

    End Class

#End Region

#Region " NavigatingDelegateCancelEventArgs(Of T) "

    ''' <summary>
    ''' Provides data for the <see cref="Delegate"/> class and the <see cref="INavajoDelegate.INavigate(String)"/> method of the <see cref="DOMWindow.Location"/> property.
    ''' </summary>
    Public Class NavigatingDelegateCancelEventArgs(Of T)
        Inherits CancelEventArgs(Of T)

#Region " Constructors "

        ''' <summary>
        ''' Creates a new istance of the <see cref="NavigatingDelegateCancelEventArgs(Of T)"/> class.
        ''' </summary>
        Public Sub New(uURLNEW As System.Uri, TValueNEW As T)
            ' With this overload Parameters is Nothing, not an empty dictionary, so readers must
            ' check for Nothing.
            Me.New(uURLNEW, Nothing, TValueNEW)

        End Sub
        ''' <summary>
        ''' Creates a new istance of the <see cref="NavigatingDelegateCancelEventArgs(Of T)"/> class.
        ''' </summary>
        ''' <param name="uURLNEW">A <see cref="Uri"/> containing the URL to navigate to.</param>
        ''' <param name="dicParametersNEW">The parameters of the navigation.</param>
        ''' <param name="TValueNEW">The value of the event.</param>
        Public Sub New(uURLNEW As System.Uri, dicParametersNEW As Dictionary(Of String, String), TValueNEW As T)
            MyBase.New(TValueNEW)
            Me.uURL = uURLNEW
            ' The dictionary is stored by reference, so later changes by the caller are visible
            ' through Parameters.
            Me.dicParameters = dicParametersNEW

        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' URL and Parameters are set only by the constructor or a derived class.
        ''' </summary>
        Public Overridable Property URL As System.Uri
            Get
                Return Me.uURL

            End Get
            Protected Set(value As System.Uri)
                Me.uURL = value

            End Set
        End Property
        Private uURL As System.Uri

        Public Overridable Property Parameters As Dictionary(Of String, String)
            Get
                Return Me.dicParameters

            End Get
            Protected Set(value As Dictionary(Of String, String))
                Me.dicParameters = value

            End Set
        End Property
        Private dicParameters As Dictionary(Of String, String)

#End Region

    End Class

#End Region

End Namespace
