' Abstract base for print pages. It exposes a cancellable Navigating event whose handlers are
' stored in the page's Events list under the key "Navigating", and OnNavigating raises it.
' Assigning Parameters parses the "GUID" entry into the Guid property. Selection keeps the chosen
' print job in Parent.Library under a key built from that Guid, so pages with the same Guid share
' one selection.
Option Explicit On
Option Infer On

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Exceptions
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Macchine.Web.Pages.Core

Namespace Home.Print

  Public MustInherit Class pagePrintEmpty
    Inherits pageHomeEmpty
    Implements INavigationEvents

#Region " Events "

    ''' <summary>
    ''' Returns False when no handler is subscribed. Otherwise it returns True unless a handler set
    ''' Cancel.
    ''' </summary>
    Protected Overridable Function OnNavigating(ByVal sender As INavajoPage, ByVal sSource As String) As Boolean Implements INavigationEvents.OnNavigating
      Dim bRes As Boolean = False

      If (Me.Events("Navigating") IsNot Nothing) Then
        Dim oNE As New NavigatingCancelEventArgs(sSource)
        oNE.Cancel = False
        RaiseEvent Navigating(sender, oNE)
        bRes = Not (oNE.Cancel)
      End If

      Return bRes
    End Function

    Public Custom Event Navigating As NavigatingEventHandler(Of NavigatingCancelEventArgs) Implements INavigationEvents.Navigating
      AddHandler(value As NavigatingEventHandler(Of NavigatingCancelEventArgs))
        Dim dNavigating As NavigatingEventHandler(Of NavigatingCancelEventArgs)
        dNavigating = CType(Me.Events("Navigating"), NavigatingEventHandler(Of NavigatingCancelEventArgs))
        If dNavigating Is Nothing Then
          ' The first handler is registered through Events.AddHandler, and later ones are combined
          ' into the stored delegate.
          Me.Events.AddHandler("Navigating", value)
        Else
          Me.Events("Navigating") = [Delegate].Combine(dNavigating, value)
        End If
      End AddHandler

      RemoveHandler(value As NavigatingEventHandler(Of NavigatingCancelEventArgs))
        Dim dNavigating As NavigatingEventHandler(Of NavigatingCancelEventArgs)
        dNavigating = CType(Me.Events("Navigating"), NavigatingEventHandler(Of NavigatingCancelEventArgs))
        If dNavigating Is Nothing Then
          Me.Events.RemoveHandler("Navigating", value)
        Else
          ' Removing the last handler leaves Nothing stored, and OnNavigating then returns False
          ' again.
          Me.Events("Navigating") = [Delegate].Remove(dNavigating, value)
        End If
      End RemoveHandler

      RaiseEvent(sender As Object, e As NavigatingCancelEventArgs)
        Dim dNavigating As NavigatingEventHandler(Of NavigatingCancelEventArgs)
        dNavigating = CType(Me.Events("Navigating"), NavigatingEventHandler(Of NavigatingCancelEventArgs))
        If (dNavigating IsNot Nothing) Then
          ' Handlers run in subscription order on the same arguments object, so the Cancel value
          ' left by the last handler decides the result.
          dNavigating.Invoke(sender, e)
        End If
      End RaiseEvent
    End Event

#End Region

#Region "Methods & Functions"

#End Region

#Region " Properties "

    ''' <summary>
    ''' Stays Guid.Empty until Parameters supplies a parsable GUID.
    ''' </summary>
    Private gGuid As Guid = Guid.Empty
    Public Overridable Property Guid As Guid
      Get
        Return Me.gGuid
      End Get
      Protected Set(value As System.Guid)
        gGuid = value
      End Set
    End Property

    Public Overridable Property Selection As clPrintJob
      Get
        ' For example, a Guid g gives the key "print.engine.g.selected.job". The getter and setter
        ' build the same key, so the job is read back from where it was stored.
        Dim sKey As String = String.Format("print.engine.{0}.selected.job", Me.Guid.ToString())
        Return Me.Parent.Library(sKey)
      End Get
      Protected Set(value As clPrintJob)
        Dim sKey As String = String.Format("print.engine.{0}.selected.job", Me.Guid.ToString())
        Me.Parent.Library(sKey) = value
      End Set
    End Property

    Public Overrides Property Parameters As Dictionary(Of String, String)
      Get
        Return MyBase.Parameters
      End Get
      Set(value As Dictionary(Of String, String))
        ' The base value is stored before parsing. A missing "GUID" key keeps the previous Guid,
        ' and a malformed one resets it to Guid.Empty in the handler below.
        MyBase.Parameters = value
        Try
          If (value IsNot Nothing AndAlso value.ContainsKey("GUID")) Then
            Me.Guid = New Guid(value("GUID"))
          End If

        Catch ex As Exception
          Me.Guid = Guid.Empty
        End Try
      End Set
    End Property

#End Region

  End Class

End Namespace
