' Stand-in for Itenso.Rtf (document model): a small working replacement written for this project.
' An RTF source is parsed into groups, tags and text (IRtfGroup); the interpreter turns that tree
' into visual content - text runs with their format, breaks, special characters and images - and
' hands each item to its listeners; a document (IRtfDocument) is the list of those items.

Namespace Itenso.Rtf

    ''' <summary>An element of the parsed RTF tree.</summary>
    Public Interface IRtfElement
    End Interface

    ''' <summary>A group: "{...}" and what it holds.</summary>
    Public Interface IRtfGroup
        Inherits IRtfElement
        ReadOnly Property Contents As IList(Of IRtfElement)
        ''' <summary>The first tag of the group, or Nothing.</summary>
        ReadOnly Property Destination As String
    End Interface

    ''' <summary>A control word or symbol, e.g. \b0, \par, \'e9.</summary>
    Friend Interface IRtfTag
        Inherits IRtfElement
        ReadOnly Property Name As String
        ReadOnly Property HasValue As Boolean
        ReadOnly Property ValueAsNumber As Integer
        ReadOnly Property ValueAsText As String
    End Interface

    ''' <summary>Literal text between tags.</summary>
    Friend Interface IRtfText
        Inherits IRtfElement
        ReadOnly Property Text As String
    End Interface

    ''' <summary>Receives the document's content while the interpreter walks it.</summary>
    Public Interface IRtfInterpreterListener
        Sub BeginDocument()
        Sub InsertVisual(ByVal visual As IRtfVisual)
        Sub EndDocument()
    End Interface

    ''' <summary>One item of a document's visual content.</summary>
    Public Interface IRtfVisual
    End Interface

    ''' <summary>Format of a text run.</summary>
    Public Interface IRtfTextFormat
        ReadOnly Property IsBold As Boolean
        ReadOnly Property IsItalic As Boolean
        ReadOnly Property IsUnderline As Boolean
        ReadOnly Property IsStrikeThrough As Boolean
        ReadOnly Property FontSize As Integer
    End Interface

    ''' <summary>An interpreted document: its visual content in reading order.</summary>
    Public Interface IRtfDocument
        ReadOnly Property VisualContent As IList(Of IRtfVisual)
    End Interface

    Friend Enum RtfVisualBreakKind
        Line
        Paragraph
        Page
    End Enum

    Friend Enum RtfVisualSpecialCharKind
        Tab
    End Enum

    Friend Enum RtfVisualImageFormat
        Unknown
        Png
        Jpg
        Bmp
        Wmf
        Emf
    End Enum

End Namespace

Namespace Itenso.Rtf.Model

    Public Class RtfTextFormat
        Implements IRtfTextFormat

        Friend Sub New(ByVal bold As Boolean, ByVal italic As Boolean, ByVal underline As Boolean, ByVal strike As Boolean, ByVal fontSize As Integer)
            Me.IsBold = bold
            Me.IsItalic = italic
            Me.IsUnderline = underline
            Me.IsStrikeThrough = strike
            Me.FontSize = fontSize
        End Sub

        Public ReadOnly Property IsBold As Boolean Implements IRtfTextFormat.IsBold
        Public ReadOnly Property IsItalic As Boolean Implements IRtfTextFormat.IsItalic
        Public ReadOnly Property IsUnderline As Boolean Implements IRtfTextFormat.IsUnderline
        Public ReadOnly Property IsStrikeThrough As Boolean Implements IRtfTextFormat.IsStrikeThrough
        ''' <summary>Size in half points, as RTF's \fs.</summary>
        Public ReadOnly Property FontSize As Integer Implements IRtfTextFormat.FontSize

        Friend Function SameAs(ByVal other As IRtfTextFormat) As Boolean
            Return other IsNot Nothing AndAlso IsBold = other.IsBold AndAlso IsItalic = other.IsItalic AndAlso
                   IsUnderline = other.IsUnderline AndAlso IsStrikeThrough = other.IsStrikeThrough AndAlso FontSize = other.FontSize
        End Function
    End Class

    Public Class RtfVisualText
        Implements IRtfVisual

        Friend Sub New(ByVal text As String, ByVal format As IRtfTextFormat)
            Me.Text = text
            Me.Format = format
        End Sub

        Public ReadOnly Property Text As String
        Public ReadOnly Property Format As IRtfTextFormat
    End Class

    Public Class RtfVisualBreak
        Implements IRtfVisual

        Friend Sub New(ByVal kind As RtfVisualBreakKind)
            Me.BreakKind = kind
        End Sub

        Friend ReadOnly Property BreakKind As RtfVisualBreakKind
    End Class

    Public Class RtfVisualSpecialChar
        Implements IRtfVisual

        Friend Sub New(ByVal kind As RtfVisualSpecialCharKind)
            Me.CharKind = kind
        End Sub

        Friend ReadOnly Property CharKind As RtfVisualSpecialCharKind
    End Class

    ''' <summary>A picture of the document: its format, size and data.</summary>
    Public Class RtfVisualImage
        Implements IRtfVisual

        Friend Sub New(ByVal format As RtfVisualImageFormat, ByVal width As Integer, ByVal height As Integer, ByVal desiredWidth As Integer, ByVal desiredHeight As Integer, ByVal data As Byte())
            Me.Format = format
            Me.Width = width
            Me.Height = height
            Me.DesiredWidth = desiredWidth
            Me.DesiredHeight = desiredHeight
            Me.ImageData = data
        End Sub

        Friend ReadOnly Property Format As RtfVisualImageFormat
        ''' <summary>Size in the picture's own units (\picw, \pich).</summary>
        Friend ReadOnly Property Width As Integer
        Friend ReadOnly Property Height As Integer
        ''' <summary>Shown size in twips (\picwgoal, \pichgoal), 0 when not given.</summary>
        Friend ReadOnly Property DesiredWidth As Integer
        Friend ReadOnly Property DesiredHeight As Integer
        Friend ReadOnly Property ImageData As Byte()
    End Class

    ''' <summary>A document built from the interpreter's visual content.</summary>
    Friend Class RtfDocument
        Implements IRtfDocument

        Private ReadOnly lisContent As New List(Of IRtfVisual)

        Public ReadOnly Property VisualContent As IList(Of IRtfVisual) Implements IRtfDocument.VisualContent
            Get
                Return lisContent
            End Get
        End Property
    End Class

End Namespace
