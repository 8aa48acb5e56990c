' Bundles everything needed to draw one explorer bar item into a single object: a drawing surface,
' two image lists, a default font, two widths with a scroll flag, a style, a mode, layout
' direction, a vertical position, an animation bitmap and two cue flags. Only code in the same
' assembly can create it, through the Friend constructor. After that, every value is read-only
' except Top and Graphics, which SetTop and SetGraphics can replace. Properties hand back the
' stored references directly, so the Graphics, ImageList, Font and Bitmap objects stay shared with
' whoever supplied them.
Imports Jallavik.Framework.UI.ExplorerBar.VisualStyles

Namespace Jallavik.Framework.UI.ExplorerBar.Core
    Public Class ExplorerBarDrawItemParams
        Private m_graphics As Graphics
        Private m_titleImageList As ImageList
        Private m_imageList As ImageList
        Private m_defaultFont As Font
        ''' <summary>
        ''' Both widths are stored side by side with m_scrollShowing; this class never chooses
        ''' between them, so that choice rests with whoever reads the properties.
        ''' </summary>
        Private m_widthWithoutScroll As Integer
        Private m_widthWithScroll As Integer
        Private m_scrollShowing As Boolean
        Private m_style As ExplorerBarDrawingStyle
        Private m_mode As ExplorerBarMode
        Private m_rightToLeft As Boolean
        ''' <summary>
        ''' Along with m_graphics, this is the only field that can change after construction,
        ''' through SetTop.
        ''' </summary>
        Private m_top As Integer
        ''' <summary>
        ''' Whatever the constructor receives is kept as is; nothing here checks it or creates a
        ''' bitmap when none is given.
        ''' </summary>
        Private m_animationBitmap As Bitmap
        Private m_showFocusCues As Boolean
        Private m_showKeyboardCues As Boolean

        Public ReadOnly Property Graphics As Graphics
            Get
                Return m_graphics
            End Get
        End Property

        Public ReadOnly Property TitleImageList As ImageList
            Get
                Return m_titleImageList
            End Get
        End Property

        Public ReadOnly Property ImageList As ImageList
            Get
                Return m_imageList
            End Get
        End Property

        Public ReadOnly Property DefaultFont As Font
            Get
                Return m_defaultFont
            End Get
        End Property

        Public ReadOnly Property WidthWithoutScroll As Integer
            Get
                Return m_widthWithoutScroll
            End Get
        End Property

        Public ReadOnly Property WidthWithScroll As Integer
            Get
                Return m_widthWithScroll
            End Get
        End Property

        Public ReadOnly Property Style As ExplorerBarDrawingStyle
            Get
                Return m_style
            End Get
        End Property

        Public ReadOnly Property Mode As ExplorerBarMode
            Get
                Return m_mode
            End Get
        End Property

        Public ReadOnly Property RightToLeft As Boolean
            Get
                Return m_rightToLeft
            End Get
        End Property

        Public ReadOnly Property ScrollShowing As Boolean
            Get
                Return m_scrollShowing
            End Get
        End Property

        Public ReadOnly Property ShowFocusCues As Boolean
            Get
                Return m_showFocusCues
            End Get
        End Property

        Public ReadOnly Property ShowKeyboardCues As Boolean
            Get
                Return m_showKeyboardCues
            End Get
        End Property

        Public ReadOnly Property Top As Integer
            Get
                Return m_top
            End Get
        End Property

        Public ReadOnly Property AnimationBitmap As Bitmap
            Get
                Return m_animationBitmap
            End Get
        End Property

        ''' <summary>
        ''' Overwrites the vertical position with no range check, so negative or out-of-view values
        ''' are accepted.
        ''' </summary>
        Public Sub SetTop(ByVal top As Integer)
            m_top = top
        End Sub

        ''' <summary>
        ''' Later reads of Graphics return the new surface; the previous Graphics object is not
        ''' disposed here.
        ''' </summary>
        Public Sub SetGraphics(ByVal graphics As Graphics)
            m_graphics = graphics
        End Sub

        ''' <summary>
        ''' No argument is validated, so a Nothing passed for any reference type comes straight back
        ''' out of its property.
        ''' </summary>
        Friend Sub New(
            ByVal graphics As Graphics,
            ByVal titleImageList As ImageList,
            ByVal imageList As ImageList,
            ByVal defaultFont As Font,
            ByVal widthWithoutScroll As Integer,
            ByVal widthWithScroll As Integer,
            ByVal scrollShowing As Boolean,
            ByVal style As ExplorerBarDrawingStyle,
            ByVal mode As ExplorerBarMode,
            ByVal rightToLeft As Boolean,
            ByVal top As Integer,
            ByVal animationBitmap As Bitmap,
            ByVal showFocusCues As Boolean,
            ByVal showKeyboardCues As Boolean)

            m_graphics = graphics
            m_titleImageList = titleImageList
            m_imageList = imageList
            m_defaultFont = defaultFont
            m_widthWithoutScroll = widthWithoutScroll
            m_widthWithScroll = widthWithScroll
            m_style = style
            m_mode = mode
            m_rightToLeft = rightToLeft
            ' Assigned out of parameter order, which is harmless because each assignment is
            ' independent of the others.
            m_scrollShowing = scrollShowing
            m_top = top
            m_animationBitmap = animationBitmap
            m_showFocusCues = showFocusCues
            m_showKeyboardCues = showKeyboardCues
        End Sub
    End Class
End Namespace
