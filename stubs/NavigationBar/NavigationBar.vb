' Stand-in for Guifreaks.NavigationBar: a small working replacement written for this project.
' An Outlook-style navigation bar drawn with plain WinForms: a header with the active band's text and
' a collapse button, the active band's client area, and one button a band at the bottom (the first
' VisibleLargeButtons bands as full rows, the rest as small icons in one strip). A NaviGroup is a
' collapsible panel with a caption header, used inside a band's client area.

Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace Guifreaks.NavigationBar

    ''' <summary>Colour scheme of the bar, its bands and groups.</summary>
    Public Enum NaviLayoutStyle
        OutlookExplorer = 0
    End Enum

    Friend NotInheritable Class NaviColors
        Public Shared ReadOnly HeaderTop As Color = Color.FromArgb(227, 239, 255)
        Public Shared ReadOnly HeaderBottom As Color = Color.FromArgb(173, 209, 255)
        Public Shared ReadOnly ButtonActiveTop As Color = Color.FromArgb(255, 217, 170)
        Public Shared ReadOnly ButtonActiveBottom As Color = Color.FromArgb(255, 187, 110)
        Public Shared ReadOnly Border As Color = Color.FromArgb(101, 147, 207)
        Public Shared ReadOnly Back As Color = Color.FromArgb(227, 239, 255)

        Private Sub New()
        End Sub

        Public Shared Sub FillGradient(ByVal g As Graphics, ByVal r As Rectangle, ByVal c1 As Color, ByVal c2 As Color)
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            Using br As New LinearGradientBrush(r, c1, c2, LinearGradientMode.Vertical)
                g.FillRectangle(br, r)
            End Using
        End Sub
    End Class

    ''' <summary>The navigation bar: hosts NaviBand controls and shows one of them at a time.</summary>
    Public Class NaviBar
        Inherits Control
        Implements ISupportInitialize

        Private Const HEADER_HEIGHT As Integer = 26
        Private Const LARGE_BUTTON_HEIGHT As Integer = 30
        Private Const SMALL_STRIP_HEIGHT As Integer = 28
        Private Const COLLAPSED_WIDTH As Integer = 32

        Private ReadOnly colBands As New NaviBandCollection(Me)
        Private bndActive As NaviBand
        Private enLayoutStyle As NaviLayoutStyle = NaviLayoutStyle.OutlookExplorer
        Private iVisibleLargeButtons As Integer = Integer.MaxValue
        Private boCollapsed As Boolean
        Private iExpandedWidth As Integer
        Private boInitializing As Boolean
        Private ReadOnly tipButtons As New ToolTip()
        Private bndHot As NaviBand

        Public Event ActiveBandChanged As EventHandler

        Public Sub New()
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            Me.BackColor = NaviColors.Back
            Me.Size = New Size(170, 300)
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>The bands on the bar, in button order.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property Bands As NaviBandCollection
            Get
                Return colBands
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ActiveBand As NaviBand
            Get
                Return bndActive
            End Get
            Set(ByVal value As NaviBand)
                Me.SetActiveBand(value)
            End Set
        End Property

        Public Property LayoutStyle As NaviLayoutStyle
            Get
                Return enLayoutStyle
            End Get
            Set(ByVal value As NaviLayoutStyle)
                ' The stored style is never read when painting, so every value draws with the one
                ' fixed NaviColors scheme in this stub, unlike the library, where the layout style
                ' picks the colour scheme the bar is drawn with.
                enLayoutStyle = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>How many bands show as full-width buttons; the others show as small icons.</summary>
        Public Property VisibleLargeButtons As Integer
            Get
                Return iVisibleLargeButtons
            End Get
            Set(ByVal value As Integer)
                iVisibleLargeButtons = Math.Max(0, value)
                Me.PerformLayout()
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>True while the bar is folded to a narrow strip (header button).</summary>
        <Browsable(False)>
        Public ReadOnly Property Collapsed As Boolean
            Get
                Return boCollapsed
            End Get
        End Property

        ''' <summary>Shows that band's client area (Nothing shows none) and raises ActiveBandChanged on a change.</summary>
        Public Sub SetActiveBand(ByVal band As NaviBand)
            If band Is bndActive Then Return
            bndActive = band
            priUpdateBandVisibility()
            Me.PerformLayout()
            Me.Invalidate()
            If Not boInitializing Then Me.OnActiveBandChanged(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnActiveBandChanged(ByVal e As EventArgs)
            RaiseEvent ActiveBandChanged(Me, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            boInitializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            boInitializing = False
            priUpdateBandVisibility()
            Me.PerformLayout()
        End Sub

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim band As NaviBand = TryCast(e.Control, NaviBand)
            If band IsNot Nothing AndAlso Not colBands.Contains(band) Then
                colBands.AddInternal(band)
                If bndActive Is Nothing AndAlso Not boInitializing Then bndActive = band
                priUpdateBandVisibility()
                Me.PerformLayout()
                Me.Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnControlRemoved(ByVal e As ControlEventArgs)
            MyBase.OnControlRemoved(e)
            Dim band As NaviBand = TryCast(e.Control, NaviBand)
            If band IsNot Nothing AndAlso colBands.Contains(band) Then
                colBands.RemoveInternal(band)
                ' A removed active band gives way to the first band left.
                If band Is bndActive Then Me.SetActiveBand(If(colBands.Count > 0, colBands(0), Nothing))
                Me.PerformLayout()
                Me.Invalidate()
            End If
        End Sub

        Friend Sub OnBandsChanged()
            Me.PerformLayout()
            Me.Invalidate()
        End Sub

        Friend Sub OnBandAppearanceChanged()
            Me.Invalidate()
        End Sub

        Private Sub priUpdateBandVisibility()
            For Each b As NaviBand In colBands
                b.Visible = (b Is bndActive) AndAlso Not boCollapsed
            Next
        End Sub

        Private ReadOnly Property LargeCount As Integer
            Get
                ' Folded, every band gets a row of its own (icon only).
                If boCollapsed Then Return colBands.Count
                Return Math.Min(colBands.Count, iVisibleLargeButtons)
            End Get
        End Property

        Private ReadOnly Property ButtonsTop As Integer
            Get
                Dim iSmall As Integer = If(colBands.Count > LargeCount, SMALL_STRIP_HEIGHT, 0)
                Return Math.Max(HEADER_HEIGHT, Me.ClientSize.Height - LargeCount * LARGE_BUTTON_HEIGHT - iSmall)
            End Get
        End Property

        Private Function priCollapseButtonRect() As Rectangle
            Return New Rectangle(Me.ClientSize.Width - 22, 4, 18, HEADER_HEIGHT - 8)
        End Function

        Private Function priButtonRect(ByVal index As Integer) As Rectangle
            If index < LargeCount Then
                Return New Rectangle(0, ButtonsTop + index * LARGE_BUTTON_HEIGHT, Me.ClientSize.Width, LARGE_BUTTON_HEIGHT)
            End If
            Dim iSmall As Integer = index - LargeCount
            Return New Rectangle(Me.ClientSize.Width - (colBands.Count - LargeCount - iSmall) * 26 - 2, ButtonsTop + LargeCount * LARGE_BUTTON_HEIGHT + 2, 24, SMALL_STRIP_HEIGHT - 4)
        End Function

        Private Function priBandAt(ByVal pt As Point) As NaviBand
            For i As Integer = 0 To colBands.Count - 1
                If priButtonRect(i).Contains(pt) Then Return colBands(i)
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Dim rClient As New Rectangle(1, HEADER_HEIGHT, Math.Max(0, Me.ClientSize.Width - 2), Math.Max(0, ButtonsTop - HEADER_HEIGHT))
            For Each b As NaviBand In colBands
                b.Bounds = rClient
            Next
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim rHeader As New Rectangle(0, 0, Me.ClientSize.Width, HEADER_HEIGHT)
            NaviColors.FillGradient(g, rHeader, NaviColors.HeaderTop, NaviColors.HeaderBottom)
            Using fntBold As New Font(Me.Font, FontStyle.Bold)
                If bndActive IsNot Nothing AndAlso Not boCollapsed Then
                    TextRenderer.DrawText(g, bndActive.Text, fntBold, New Rectangle(6, 0, Math.Max(0, rHeader.Width - 30), HEADER_HEIGHT), Color.Black, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                End If
            End Using
            ' Collapse button: a chevron pointing where the bar will go.
            Dim rBtn As Rectangle = priCollapseButtonRect()
            TextRenderer.DrawText(g, If(boCollapsed, "»", "«"), Me.Font, rBtn, Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)

            For i As Integer = 0 To colBands.Count - 1
                Dim b As NaviBand = colBands(i)
                Dim r As Rectangle = priButtonRect(i)
                If b Is bndActive Then
                    NaviColors.FillGradient(g, r, NaviColors.ButtonActiveTop, NaviColors.ButtonActiveBottom)
                ElseIf b Is bndHot Then
                    NaviColors.FillGradient(g, r, Color.White, NaviColors.ButtonActiveTop)
                Else
                    NaviColors.FillGradient(g, r, NaviColors.HeaderTop, NaviColors.HeaderBottom)
                End If
                Using pen As New Pen(NaviColors.Border)
                    g.DrawRectangle(pen, r.X, r.Y, r.Width - 1, r.Height - 1)
                End Using
                Dim img As Image = If(i < LargeCount, If(b.LargeImage, b.SmallImage), If(b.SmallImage, b.LargeImage))
                Dim xText As Integer = r.X + 6
                If img IsNot Nothing Then
                    Dim sz As Integer = Math.Min(r.Height - 6, If(i < LargeCount, 24, 16))
                    g.DrawImage(img, New Rectangle(r.X + If(i < LargeCount, 4, (r.Width - sz) \ 2), r.Y + (r.Height - sz) \ 2, sz, sz))
                    xText = r.X + 8 + sz
                End If
                If img Is Nothing AndAlso (i >= LargeCount OrElse boCollapsed) AndAlso Not String.IsNullOrEmpty(b.Text) Then
                    ' A band without a picture shows its initial on a small or folded button.
                    TextRenderer.DrawText(g, b.Text.Substring(0, 1), Me.Font, r, Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                ElseIf i < LargeCount AndAlso Not boCollapsed Then
                    Using fntBold As New Font(Me.Font, FontStyle.Bold)
                        TextRenderer.DrawText(g, b.Text, fntBold, New Rectangle(xText, r.Y, Math.Max(0, r.Right - xText), r.Height), Color.Black, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                    End Using
                End If
            Next
            Using pen As New Pen(NaviColors.Border)
                g.DrawRectangle(pen, 0, 0, Me.ClientSize.Width - 1, Me.ClientSize.Height - 1)
            End Using
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Button <> MouseButtons.Left Then Return
            If priCollapseButtonRect().Contains(e.Location) Then
                priSetCollapsed(Not boCollapsed)
                Return
            End If
            Dim b As NaviBand = priBandAt(e.Location)
            If b IsNot Nothing Then Me.SetActiveBand(b)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim b As NaviBand = priBandAt(e.Location)
            If b IsNot bndHot Then
                bndHot = b
                tipButtons.SetToolTip(Me, If(b Is Nothing, String.Empty, b.Text))
                Me.Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            If bndHot IsNot Nothing Then
                bndHot = Nothing
                Me.Invalidate()
            End If
        End Sub

        ''' <summary>Folds the bar to a narrow strip of band icons, or back to its width; raises Resize.</summary>
        Private Sub priSetCollapsed(ByVal value As Boolean)
            If value = boCollapsed Then Return
            boCollapsed = value
            priUpdateBandVisibility()
            If value Then
                iExpandedWidth = Me.Width
                Me.Width = COLLAPSED_WIDTH
            Else
                Me.Width = If(iExpandedWidth > COLLAPSED_WIDTH, iExpandedWidth, 170)
            End If
            Me.PerformLayout()
            Me.Invalidate()
        End Sub
    End Class

    ''' <summary>The bands of a bar, in the order their buttons show.</summary>
    Public Class NaviBandCollection
        Implements IEnumerable(Of NaviBand)

        Private ReadOnly lisBands As New List(Of NaviBand)
        Private ReadOnly barOwner As NaviBar

        Friend Sub New(ByVal owner As NaviBar)
            barOwner = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As NaviBand
            Get
                Return lisBands(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return lisBands.Count
            End Get
        End Property

        Public Function Contains(ByVal band As NaviBand) As Boolean
            Return lisBands.Contains(band)
        End Function

        ''' <summary>Reorders the bands (and their buttons) with the comparer.</summary>
        Public Sub Sort(ByVal comparer As IComparer(Of NaviBand))
            lisBands.Sort(comparer)
            barOwner.OnBandsChanged()
        End Sub

        Friend Sub AddInternal(ByVal band As NaviBand)
            lisBands.Add(band)
        End Sub

        Friend Sub RemoveInternal(ByVal band As NaviBand)
            lisBands.Remove(band)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of NaviBand) Implements IEnumerable(Of NaviBand).GetEnumerator
            Return lisBands.GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return lisBands.GetEnumerator()
        End Function
    End Class

    ''' <summary>Orders bands by their Order value.</summary>
    Public Class NaviBandOrderComparer
        Implements IComparer(Of NaviBand)

        Public Function Compare(ByVal x As NaviBand, ByVal y As NaviBand) As Integer Implements IComparer(Of NaviBand).Compare
            If x Is y Then Return 0
            If x Is Nothing Then Return -1
            If y Is Nothing Then Return 1
            Return x.Order.CompareTo(y.Order)
        End Function
    End Class

    ''' <summary>The area of a band that holds its controls.</summary>
    Public Class NaviBandClientArea
        Inherits Panel

        Public Sub New()
            Me.BackColor = NaviColors.Back
        End Sub
    End Class

    ''' <summary>One band of a bar: a button at the bottom and a client area shown while it is active.</summary>
    Public Class NaviBand
        Inherits Control

        Private ReadOnly panClientArea As New NaviBandClientArea()
        Private imgLarge As Image
        Private imgSmall As Image
        Private iOrder As Integer
        Private enLayoutStyle As NaviLayoutStyle = NaviLayoutStyle.OutlookExplorer

        Public Sub New()
            panClientArea.Dock = DockStyle.Fill
            Me.Controls.Add(panClientArea)
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ClientArea As NaviBandClientArea
            Get
                Return panClientArea
            End Get
        End Property

        Public Property LargeImage As Image
            Get
                Return imgLarge
            End Get
            Set(ByVal value As Image)
                imgLarge = value
                priNotify()
            End Set
        End Property

        Public Property SmallImage As Image
            Get
                Return imgSmall
            End Get
            Set(ByVal value As Image)
                imgSmall = value
                priNotify()
            End Set
        End Property

        ''' <summary>Position of the band once the bar's bands are sorted with NaviBandOrderComparer.</summary>
        Public Property Order As Integer
            Get
                Return iOrder
            End Get
            Set(ByVal value As Integer)
                iOrder = value
            End Set
        End Property

        Public Property LayoutStyle As NaviLayoutStyle
            Get
                Return enLayoutStyle
            End Get
            Set(ByVal value As NaviLayoutStyle)
                ' The band's style is only stored here: it neither repaints nor changes any
                ' drawing in this stub, while in the library a band's layout style sets its
                ' colours.
                enLayoutStyle = value
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            priNotify()
        End Sub

        Private Sub priNotify()
            Dim bar As NaviBar = TryCast(Me.Parent, NaviBar)
            If bar IsNot Nothing Then bar.OnBandAppearanceChanged()
        End Sub
    End Class

    ''' <summary>A panel with a caption header; clicking the header folds it to the header or opens it to ExpandedHeight.</summary>
    Public Class NaviGroup
        Inherits Panel
        Implements ISupportInitialize

        Private Const HEADER_HEIGHT As Integer = 22

        Private sCaption As String = String.Empty
        Private boExpanded As Boolean = True
        Private iExpandedHeight As Integer
        Private enLayoutStyle As NaviLayoutStyle = NaviLayoutStyle.OutlookExplorer
        Private boInitializing As Boolean

        Public Sub New()
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            Me.Padding = New Padding(1, HEADER_HEIGHT, 1, 1)
            Me.BackColor = Color.White
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property Caption As String
            Get
                Return sCaption
            End Get
            Set(ByVal value As String)
                sCaption = If(value, String.Empty)
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>Folded to its header (False) or open (True, at ExpandedHeight).</summary>
        Public Property Expanded As Boolean
            Get
                Return boExpanded
            End Get
            Set(ByVal value As Boolean)
                If value = boExpanded Then Return
                boExpanded = value
                If Not boInitializing Then priApplyHeight()
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>Height the group opens to; folding the group keeps its height here.</summary>
        Public Property ExpandedHeight As Integer
            Get
                Return If(iExpandedHeight > 0, iExpandedHeight, Me.Height)
            End Get
            Set(ByVal value As Integer)
                iExpandedHeight = value
            End Set
        End Property

        Public Property HeaderContextMenuStrip As ContextMenuStrip

        Public Property LayoutStyle As NaviLayoutStyle
            Get
                Return enLayoutStyle
            End Get
            Set(ByVal value As NaviLayoutStyle)
                enLayoutStyle = value
                Me.Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            boInitializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            boInitializing = False
            ' Open groups keep their designed size; a group set folded shrinks to its header now.
            If Not boExpanded Then priApplyHeight()
        End Sub

        Private Sub priApplyHeight()
            ' A Fill-docked group keeps the height its container gives it.
            If Me.Dock = DockStyle.Fill Then Return
            If boExpanded Then
                Me.Height = Me.ExpandedHeight
            Else
                If Me.Height > HEADER_HEIGHT Then iExpandedHeight = Me.Height
                Me.Height = HEADER_HEIGHT
            End If
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim rHeader As New Rectangle(0, 0, Me.ClientSize.Width, HEADER_HEIGHT)
            NaviColors.FillGradient(e.Graphics, rHeader, NaviColors.HeaderTop, NaviColors.HeaderBottom)
            Using fntBold As New Font(Me.Font, FontStyle.Bold)
                TextRenderer.DrawText(e.Graphics, sCaption, fntBold, New Rectangle(4, 0, Math.Max(0, rHeader.Width - 24), HEADER_HEIGHT), Color.Black, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            End Using
            TextRenderer.DrawText(e.Graphics, If(boExpanded, "˄", "˅"), Me.Font, New Rectangle(rHeader.Width - 20, 0, 18, HEADER_HEIGHT), Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Using pen As New Pen(NaviColors.Border)
                e.Graphics.DrawRectangle(pen, 0, 0, Me.ClientSize.Width - 1, Me.ClientSize.Height - 1)
            End Using
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Y >= HEADER_HEIGHT Then Return
            If e.Button = MouseButtons.Left Then
                Me.Expanded = Not Me.Expanded
            ElseIf e.Button = MouseButtons.Right AndAlso HeaderContextMenuStrip IsNot Nothing Then
                HeaderContextMenuStrip.Show(Me, e.Location)
            End If
        End Sub
    End Class

End Namespace
