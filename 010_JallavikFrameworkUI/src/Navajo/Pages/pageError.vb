' Shared base for the fixed error pages. It implements INavajoPage directly rather than through
' the tag tree, and Generate fills one HTML template from the code, text and description each
' subclass supplies. Title reuses ErrorText, so the browser title and the heading match.
' Parameters, parent, attribute and URL are stored values set from outside.
Namespace Navajo.Pages
Public MustInherit Class pageError
    Implements Core.Interfaces.INavajoPage

#Region " Members "
    Private sHTML As String
    Private dicParameters As System.Collections.Generic.Dictionary(Of String, String)
    Private cParent As clNavajoFakeWebServer
    Private cAttribute As Attributes.NAVPageAttribute
    Private cCurrentURL As System.Uri
#End Region

#Region " Properties "
    Public MustOverride ReadOnly Property ErrorCode As Integer
    Public MustOverride ReadOnly Property ErrorText As String
    Public MustOverride ReadOnly Property ErrorDescription As String

    Public Overridable Property HTML As String Implements Core.Interfaces.INavajoPage.HTML
        Get
            Return Me.sHTML
        End Get
        Set(value As String)
            If sHTML <> value Then sHTML = value
        End Set
    End Property
#End Region

#Region " Interfaces "
    Public Overridable Function Init() As Boolean Implements Core.Interfaces.INavajoPage.Init
        Return True
    End Function

    Public Overridable Function Generate() As String Implements Core.Interfaces.INavajoPage.Generate
        ' Rebuilt on every call, unlike absPage; the description is inserted as raw markup, so
        ' subclasses must encode it themselves. Example: page404 under "en" gives
        ' <html><head><title>Page Not Found</title></head><body><h1>404: Page Not
        ' Found</h1></body></html>.
        HTML = String.Format("<html><head><title>{0}</title></head><body><h1>{1}: {2}</h1>{3}</body></html>", Title, ErrorCode, ErrorText, ErrorDescription)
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
    ''' Page Title
    ''' </summary>
    Public Overridable ReadOnly Property Title As String Implements Core.Interfaces.INavajoPage.Title
        Get
            ' There is no title field, so the title always follows ErrorText.
            Return ErrorText
        End Get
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
#End Region

#Region " Class Constructor "
    Public Sub New()
        MyBase.New()
        ' HTML starts as an empty string rather than Nothing.
        Me.sHTML = String.Empty
        Me.dicParameters = Nothing
        Me.cParent = Nothing
        Me.cAttribute = Nothing
        Me.cCurrentURL = Nothing
    End Sub

#End Region

End Class
End Namespace
