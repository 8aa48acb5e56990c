Imports System.Text
Imports Jallavik.Framework.UI.Navajo.Core.Enums

Namespace Navajo.Core.Interfaces

    ''' <summary>
    ''' An HTML tag of a Navajo page: its name, attributes, children and rendered HTML.
    ''' </summary>
    Public Interface INavajoTag
        ReadOnly Property Name() As String
        ReadOnly Property Closing() As enClosingTag
        Property RenderMode() As enTagRenderMode
        Property Attributes() As clNavajoTagAttributeCollection
        ReadOnly Property Source() As StringBuilder
        Property Tags() As clNavajoTagCollection
        Property ParentTag() As INavajoTag
        ReadOnly Property Level() As Integer
        Property HTML() As String
        ReadOnly Property InnerHTML() As String
    End Interface

    ''' <summary>
    ''' The class, id and style attributes of a tag.
    ''' </summary>
    Public Interface INavajoGlobalAttributes
        Property [class]() As String
        Property id() As String
        Property style() As String
    End Interface

    ''' <summary>
    ''' The children of a tag: tags and text.
    ''' </summary>
    Public Interface INavajoTagCollection
        Inherits IList

        Event eTagAdded As EventHandler(Of EventArgs(Of INavajoTag))
        Event eTagRemoved As EventHandler(Of EventArgs(Of INavajoTag))
        Event eTextAppended As EventHandler(Of EventArgs(Of String))

        Function Append(ByVal value As Object, Optional ByVal iStringContent As enStringContent = enStringContent.Clean) As Integer
        Function AppendLine() As Integer
        Function AppendRow() As Integer
        Sub AddRange(ByVal collection As IEnumerable(Of Object), ByVal boTriggerEvents As Boolean)
    End Interface

    ''' <summary>
    ''' The attributes of a tag.
    ''' </summary>
    Public Interface INavajoTagAttributeCollection
        Inherits IList(Of clNavajoTagAttribute)

        Event eAttributeAdded As EventHandler(Of EventArgs(Of clNavajoTagAttribute))
        Event eAttributeRemoved As EventHandler(Of EventArgs(Of clNavajoTagAttribute))
    End Interface

    ''' <summary>
    ''' A page served by the Navajo web server.
    ''' </summary>
    Public Interface INavajoPage
        Property Parameters() As Dictionary(Of String, String)
        Property Parent() As clNavajoFakeWebServer
        Property ParentAttribute() As Attributes.NAVPageAttribute
        Property CurrentURL() As System.Uri
        ReadOnly Property Title() As String
        Property HTML() As String
        Function Init() As Boolean
        Function Generate() As String
    End Interface

    ''' <summary>
    ''' A page that is told before the browser navigates away from it, and may stop it.
    ''' </summary>
    Public Interface INavigationEvents
        Event Navigating As Events.NavigatingEventHandler(Of Events.NavigatingCancelEventArgs)

        ''' <summary>
        ''' Raises Navigating.
        ''' </summary>
        ''' <returns>True when the navigation may go on.</returns>
        Function OnNavigating(ByVal sender As INavajoPage, ByVal sSource As String) As Boolean
    End Interface

End Namespace

Namespace Navajo.Core.Events

    ''' <summary>
    ''' Handler of a page's Navigating event.
    ''' </summary>
    Public Delegate Sub NavigatingEventHandler(Of T As EventArgs)(ByVal sender As Object, ByVal e As T)

    ''' <summary>
    ''' Gives a value when a tag or attribute renders: the handler sets e.Value.
    ''' </summary>
    Public Delegate Sub DynamicValueProviderEventHandler(ByVal sender As Interfaces.INavajoTag, ByVal e As Jallavik.Framework.EventArgs(Of String))

End Namespace

Namespace Navajo.Attributes

    ''' <summary>
    ''' Marks the constructor parameter that receives the parent tag.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Parameter, AllowMultiple:=False, Inherited:=True)>
    Public NotInheritable Class NAVParentAttribute
        Inherits Attribute
    End Class

End Namespace
