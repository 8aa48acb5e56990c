' Builds a complete HTML document as the root of a tag tree. A derived page supplies its body
' through proAppendTagBody, while Generate writes the doctype and opening html tag, lets
' GeneratingHead subscribers fill a head tag, then appends the body and the closing tag. The
' finished text is kept in HTML and returned again on later calls until it is cleared. Source
' exposes the builder only while Generate runs and is Nothing outside it. Parameters, server,
' attribute, URL and title are stored values set from outside.
Namespace Navajo.Pages
''' <summary>
''' Base class to abstract WebPage Generation
''' </summary>
Partial Public MustInherit Class absPage
    Inherits Jallavik.Framework.UI.Navajo.Core.absTag
    Implements Jallavik.Framework.UI.Navajo.Core.Interfaces.INavajoPage

#Region " Members "
    ''' <summary>
    ''' Builder for the page being generated; Generate creates it at the start and sets it back to
    ''' Nothing at the end.
    ''' </summary>
    Private cSource As System.Text.StringBuilder
    ''' <summary>
    ''' Cached output; while it is non-empty, Generate skips rebuilding and returns it as is.
    ''' </summary>
    Private sHTML As String
    Private dicParameters As System.Collections.Generic.Dictionary(Of String, String)
    Private cParent As clNavajoFakeWebServer
    Private cAttribute As Attributes.NAVPageAttribute
    Private cCurrentURL As System.Uri
    Private sTitle As String
    ''' <summary>
    ''' Created lazily by the Events property, so it stays Nothing until a handler is added or
    ''' Events is read.
    ''' </summary>
    Private cEvents As System.ComponentModel.EventHandlerList
#End Region

#Region " Properties and Methods "

#Region " Tag "

#Region " Abstract props "
    ''' <summary>
    ''' Called by Generate after the head and before the closing tag; the override writes the page
    ''' body while Source holds the builder.
    ''' </summary>
    Protected MustOverride Sub proAppendTagBody()
#End Region

#Region " Virtual props "
    ''' <summary>
    ''' Trigger event.
    ''' </summary>
    ''' <param name="head">Page Head tag</param>
    ''' <returns>Continue processing</returns>
    Protected Overridable Function OnGeneratingHead(head As Base.tagHead) As Boolean
        ' Returns False when nobody is subscribed, and otherwise True unless a handler set Cancel;
        ' Generate ignores this result, so cancelling does not stop generation.
        Dim bOK As Boolean = False

        'Raise event
        If Me.cEvents IsNot Nothing AndAlso Events.Item("GeneratingHead") IsNot Nothing Then
            Dim e As New Framework.CancelEventArgs(Of Base.tagHead)(head)
            e.Cancel = False
            RaiseEvent GeneratingHead(Me, e)
            bOK = Not e.Cancel
        End If
        Return bOK
    End Function
#End Region

#Region " Public Events "
    ''' <summary>
    ''' Generating page header
    ''' </summary>
    ''' <param name="sender">Page instance</param>
    ''' <param name="e">Event Arguments</param>
    Public Custom Event GeneratingHead As EventHandler(Of Framework.CancelEventArgs(Of Base.tagHead))
        AddHandler(value As EventHandler(Of Framework.CancelEventArgs(Of Base.tagHead)))
            ' Handlers live under the key GeneratingHead in the shared list; a first handler is
            ' added directly, later ones are combined into one multicast delegate stored back
            ' under the same key.
            Dim oHandler As EventHandler(Of Framework.CancelEventArgs(Of Base.tagHead)) = CType(Events.Item("GeneratingHead"), EventHandler(Of Framework.CancelEventArgs(Of Base.tagHead)))
            If oHandler Is Nothing Then
                Events.AddHandler("GeneratingHead", value)
            Else
                Events.Item("GeneratingHead") = CType([Delegate].Combine(oHandler, value), EventHandler(Of Framework.CancelEventArgs(Of Base.tagHead)))
            End If
        End AddHandler

        RemoveHandler(value As EventHandler(Of Framework.CancelEventArgs(Of Base.tagHead)))
            ' Delegate.Remove returns Nothing once the last handler is removed, so the key then
            ' holds Nothing, which RaiseEvent treats as no subscribers.
            Dim oHandler As EventHandler(Of Framework.CancelEventArgs(Of Base.tagHead)) = CType(Events.Item("GeneratingHead"), EventHandler(Of Framework.CancelEventArgs(Of Base.tagHead)))
            If oHandler Is Nothing Then
                Events.RemoveHandler("GeneratingHead", value)
            Else
                Events.Item("GeneratingHead") = CType([Delegate].Remove(oHandler, value), EventHandler(Of Framework.CancelEventArgs(Of Base.tagHead)))
            End If
        End RemoveHandler

        RaiseEvent(sender As Object, e As Framework.CancelEventArgs(Of Base.tagHead))
            ' Runs every combined handler in subscription order with one shared CancelEventArgs,
            ' so a later handler sees and can override an earlier Cancel.
            Dim oHandler As EventHandler(Of Framework.CancelEventArgs(Of Base.tagHead)) = CType(Events.Item("GeneratingHead"), EventHandler(Of Framework.CancelEventArgs(Of Base.tagHead)))
            If oHandler IsNot Nothing Then
                oHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region

#End Region

    ''' <summary>
    ''' Navajo Passed Parameters
    ''' </summary>
    ''' <param name="sKey">Parameter name</param>
    ''' <returns>Parameter value, string.empty if not existing</returns>
    Default Public Property Parameter(sKey As String) As String
        Get
            ' A missing dictionary, an empty dictionary and an unknown key all yield String.Empty,
            ' never Nothing.
            Dim sParameter As String = String.Empty

            If Me.Parameters IsNot Nothing AndAlso Me.Parameters.Count > 0 Then
                ' TryGetValue sets the out value to Nothing on a miss, so it is reset to
                ' String.Empty here.
                If Me.Parameters.TryGetValue(sKey, sParameter) = False Then
                    sParameter = String.Empty
                End If
            End If

            Return sParameter
        End Get
        Protected Set(value As String)
            If Parameters IsNot Nothing Then
                ' Setting Nothing or an empty string removes the key; any other value replaces the
                ' old one. Example: Parameter("id") = "" deletes id, Parameter("id") = "7" stores
                ' 7.
                If dicParameters.ContainsKey(sKey) Then Parameters.Remove(sKey)
                If String.IsNullOrEmpty(value) = False Then Parameters.Add(sKey, value)
            Else
                ' With no dictionary yet, a new one is created holding just this pair, whatever
                ' the value.
                Parameters = New System.Collections.Generic.Dictionary(Of String, String) From {{sKey, value}}
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            ' Element name used for the opening and closing tags, making the page the root html
            ' element.
            Return "html"
        End Get
    End Property

    Public Overrides Property RenderMode As Core.Enums.enTagRenderMode
        Get
            ' Always reports Lazy; the setter ignores its argument and writes Lazy into the base
            ' instead.
            Return Core.Enums.enTagRenderMode.Lazy
        End Get
        Set(value As Core.Enums.enTagRenderMode)
            'Cannot change!
            MyBase.RenderMode = Core.Enums.enTagRenderMode.Lazy
        End Set
    End Property

    Public Overrides ReadOnly Property Source As System.Text.StringBuilder
        Get
            Return Me.cSource
        End Get
    End Property

    Public Overrides Property ParentTag As Core.Interfaces.INavajoTag
        Get
            ' The page is the root of the tag tree, so it reports no parent even though the setter
            ' still stores one in the base.
            Return Nothing
        End Get
        Set(value As Core.Interfaces.INavajoTag)
            MyBase.ParentTag = value
        End Set
    End Property

    Public Overrides ReadOnly Property Level As Integer
        Get
            ' Root of the tree, so its depth is always 0.
            Return 0
        End Get
    End Property

    Public Overrides Property HTML As String Implements Core.Interfaces.INavajoPage.HTML
        Get
            Return sHTML
        End Get
        Protected Set(value As String)
            If sHTML <> value Then sHTML = value
        End Set
    End Property

    Protected Overrides Function proAppendTagStart(ByRef sbSource As System.Text.StringBuilder) As Boolean
        Dim bOK As Boolean = False

        If sbSource IsNot Nothing Then
            ' The doctype goes before the opening tag the base writes, making it the first text of
            ' the document; with a Nothing builder nothing is written and False is returned.
            sbSource.Append("<!DOCTYPE html>")
            bOK = MyBase.proAppendTagStart(sbSource)
        End If

        Return bOK
    End Function
#End Region

#Region " Interfaces "

    ''' <summary>
    ''' Initialise Page 
    ''' </summary>
    ''' <returns>True if ok, false otherwise</returns>
    Public Overridable Function Init() As Boolean Implements Core.Interfaces.INavajoPage.Init
        Return True
    End Function

    ''' <summary>
    ''' Generates HTML
    ''' </summary>
    ''' <returns>Generated HTML</returns>
    Public Overridable Function Generate() As String Implements Core.Interfaces.INavajoPage.Generate
        ' Output is built only once; to rebuild it, a derived class must clear HTML through its
        ' protected setter.
        If String.IsNullOrEmpty(HTML) Then

            ' A fresh builder for each run; 1024 is only its starting capacity.
            Me.cSource = New Text.StringBuilder(1024)

            proAppendTagStart(Me.cSource)

            ' The head tag is created with this page and the title, handed to GeneratingHead
            ' subscribers, then disposed before the body is written.
            Using head As New Base.tagHead(Me, Me.Title)
                OnGeneratingHead(head)
            End Using

            proAppendTagBody()
            proAppendTagEnd(Me.cSource)
            HTML = Me.cSource.ToString

            ' Dropping the builder makes Source return Nothing again until the next generation.
            Me.cSource = Nothing
        End If

        Return HTML
    End Function

    ''' <summary>
    ''' Page Parameters
    ''' </summary>
    Public Overridable Property Parameters As System.Collections.Generic.Dictionary(Of String, String) Implements Core.Interfaces.INavajoPage.Parameters
        Get
            Return Me.dicParameters
        End Get
        Set(value As Generic.Dictionary(Of String, String))
            Me.dicParameters = value
        End Set
    End Property

    ''' <summary>
    ''' Assigns ParentServer instance to Page
    ''' </summary>
    Public Overridable Property Parent As clNavajoFakeWebServer Implements Core.Interfaces.INavajoPage.Parent
        Get
            Return Me.cParent
        End Get
        Set(value As clNavajoFakeWebServer)
            Me.cParent = value
        End Set
    End Property

    ''' <summary>
    ''' Associated PageAttribute
    ''' </summary>
    Public Overridable Property ParentAttribute As Attributes.NAVPageAttribute Implements Core.Interfaces.INavajoPage.ParentAttribute
        Get
            Return Me.cAttribute
        End Get
        Set(value As Attributes.NAVPageAttribute)
            Me.cAttribute = value
        End Set
    End Property

    ''' <summary>
    ''' Current Page URL
    ''' </summary>
    Public Overridable Property CurrentURL As System.Uri Implements Core.Interfaces.INavajoPage.CurrentURL
        Get
            Return Me.cCurrentURL
        End Get
        Set(value As System.Uri)
            Me.cCurrentURL = value
        End Set
    End Property

    ''' <summary>
    ''' Page Title
    ''' </summary>
    Public Overridable Property Title As String Implements Core.Interfaces.INavajoPage.Title
        Get
            Return Me.sTitle
        End Get
        Protected Set(value As String)
            Me.sTitle = value
        End Set
    End Property
#End Region

#Region " Class Constructor "
    ''' <summary>
    ''' lang is the application localisation in lower case, or "it" when that is empty or Nothing;
    ''' for example "EN" gives lang="en".
    ''' </summary>
    Public Sub New()
        'This Base Tag or Derivates must always insert 'HTML' Attributes
        Me.New(New Core.clNavajoTagAttribute("lang", If(String.IsNullOrEmpty(Framework.App.BaseApp.Localisation), "it", Framework.App.BaseApp.Localisation.ToLowerInvariant)))
    End Sub

#End Region

#Region " IDisposable "
    ''' <summary>
    ''' Events
    ''' </summary>
    Protected ReadOnly Property Events As System.ComponentModel.EventHandlerList
        Get
            ' Created on first access so pages that never use events carry no handler list.
            If Me.cEvents Is Nothing Then Me.cEvents = New System.ComponentModel.EventHandlerList

            Return Me.cEvents
        End Get
    End Property
#End Region

End Class
End Namespace
