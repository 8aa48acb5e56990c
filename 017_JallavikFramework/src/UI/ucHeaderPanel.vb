' A panel with a caption bar: the theme manager here colours it;
' the document and property forms of 010 put one at their top.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Jallavik.Framework.UI


    ''' <summary>A panel with a gradient caption (text and icon) and a gradient body.</summary>
    Public Class ucHeaderPanel
        Inherits Panel

        Public Sub New()
            Me.DoubleBuffered = True
            Me.ResizeRedraw = True
        End Sub

        Public Property CaptionText As String = String.Empty
        Public Property CaptionFont As Font = New Font("Tahoma", 9.0!, FontStyle.Bold)
        Public Property CaptionHeight As Integer = 24
        Public Property CaptionVisible As Boolean = True
        Public Property CaptionPosition As CaptionPositions = CaptionPositions.Top
        Public Property CaptionBeginColor As Color = SystemColors.InactiveCaption
        Public Property CaptionEndColor As Color = SystemColors.ActiveCaption
        Public Property CaptionGradientDirection As LinearGradientMode = LinearGradientMode.Vertical
        Public Property GradientStart As Color = SystemColors.Control
        Public Property GradientEnd As Color = SystemColors.Control
        Public Property GradientDirection As LinearGradientMode = LinearGradientMode.Vertical
        Public Property BorderColor As Color = SystemColors.ControlDark
        Public Shadows Property BorderStyle As BorderStyles = BorderStyles.SingleLine
        Public Property PanelIcon As Image
        ''' <summary>Where the icon comes from when PanelIcon is not set: PanelIconImageList(PanelIconIndex).</summary>
        Public Property PanelIconImageList As ImageList
        Public Property PanelIconIndex As Integer
        Public Property PanelIconVisible As Boolean = True
        ''' <summary>Draws the caption text smoothed.</summary>
        Public Property TextAntialias As Boolean = True

        Private ReadOnly Property ShownIcon As Image
            Get
                If Not PanelIconVisible Then Return Nothing
                If PanelIcon IsNot Nothing Then Return PanelIcon
                If PanelIconImageList IsNot Nothing AndAlso PanelIconIndex >= 0 AndAlso PanelIconIndex < PanelIconImageList.Images.Count Then Return PanelIconImageList.Images(PanelIconIndex)
                Return Nothing
            End Get
        End Property

        ' Left and Right place the caption's text at the left or right of the band along the top: the callers' header
        ' panels (docked at the top, as tall as their caption) keep a horizontal title.
        Private ReadOnly Property CaptionRectangle As Rectangle
            Get
                Select Case CaptionPosition
                    Case CaptionPositions.Bottom : Return New Rectangle(0, Height - CaptionHeight, Width, CaptionHeight)
                    Case Else : Return New Rectangle(0, 0, Width, CaptionHeight)
                End Select
            End Get
        End Property

        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                Dim r As Rectangle = MyBase.DisplayRectangle
                If Not CaptionVisible OrElse CaptionPosition = CaptionPositions._Off Then Return r
                Select Case CaptionPosition
                    Case CaptionPositions.Bottom : r.Height -= CaptionHeight
                    Case Else : r.Y += CaptionHeight : r.Height -= CaptionHeight
                End Select
                Return r
            End Get
        End Property

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            Dim r As Rectangle = Me.ClientRectangle
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            Using br As New LinearGradientBrush(r, GradientStart, GradientEnd, GradientDirection)
                e.Graphics.FillRectangle(br, r)
            End Using
            If Me.BackgroundImage IsNot Nothing Then
                Using tb As New TextureBrush(Me.BackgroundImage)
                    e.Graphics.FillRectangle(tb, r)
                End Using
            End If
            If CaptionVisible AndAlso CaptionPosition <> CaptionPositions._Off Then
                Dim cr As Rectangle = CaptionRectangle
                If cr.Width > 0 AndAlso cr.Height > 0 Then
                    Using br As New LinearGradientBrush(cr, CaptionBeginColor, CaptionEndColor, CaptionGradientDirection)
                        e.Graphics.FillRectangle(br, cr)
                    End Using
                    Dim x As Integer = cr.Left + 4
                    Dim icon As Image = ShownIcon
                    If icon IsNot Nothing Then
                        e.Graphics.DrawImage(icon, x, cr.Top + (cr.Height - icon.Height) \ 2)
                        x += icon.Width + 4
                    End If
                    e.Graphics.TextRenderingHint = If(TextAntialias, Drawing.Text.TextRenderingHint.AntiAlias, Drawing.Text.TextRenderingHint.SystemDefault)
                    TextRenderer.DrawText(e.Graphics, CaptionText, CaptionFont, New Rectangle(x, cr.Top, cr.Right - x - 4, cr.Height), Me.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or If(CaptionPosition = CaptionPositions.Right, TextFormatFlags.Right, TextFormatFlags.Left))
                End If
            End If
            Using p As New Pen(BorderColor)
                Select Case BorderStyle
                    Case BorderStyles.None
                    Case BorderStyles.Bottom : e.Graphics.DrawLine(p, 0, r.Bottom - 1, r.Right, r.Bottom - 1)
                    Case Else : e.Graphics.DrawRectangle(p, 0, 0, r.Width - 1, r.Height - 1)
                End Select
            End Using
        End Sub
    End Class

    ''' <summary>Shows a longer text (details of a message) in a window of its own; read-only when asked.</summary>
    Public Class frmMsgBoxExtraInfo
        Inherits Form

        Private ReadOnly txtInfo As New TextBox()
        Private ReadOnly buOK As New Button()

        Public Sub New()
            Me.Text = App.BaseApp.GetString("Dettagli")
            Me.StartPosition = FormStartPosition.CenterParent
            Me.ClientSize = New Size(560, 360)
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            txtInfo.Multiline = True
            txtInfo.ScrollBars = ScrollBars.Both
            txtInfo.WordWrap = False
            txtInfo.Dock = DockStyle.Fill
            txtInfo.Font = New Font(FontFamily.GenericMonospace, 9.0!)
            buOK.Text = "OK"
            buOK.DialogResult = DialogResult.OK
            buOK.Dock = DockStyle.Bottom
            buCancel.Text = App.BaseApp.GetString("Annulla")
            buCancel.DialogResult = DialogResult.Cancel
            buCancel.Dock = DockStyle.Bottom
            buCancel.Visible = False
            Me.Controls.Add(txtInfo)
            Me.Controls.Add(buOK)
            Me.Controls.Add(buCancel)
            Me.AcceptButton = buOK
            Me.CancelButton = buOK
        End Sub

        Private ReadOnly buCancel As New Button()

        ''' <summary>Shows a Cancel button beside OK (005's import asks to go on or stop); the window then returns Cancel when closed with Esc.</summary>
        Public Property CancelVisible As Boolean
            Get
                Return buCancel.Visible
            End Get
            Set(value As Boolean)
                buCancel.Visible = value
                Me.CancelButton = If(value, buCancel, buOK)
            End Set
        End Property

        Public Property Info As String
            Get
                Return txtInfo.Text
            End Get
            Set(value As String)
                txtInfo.Text = If(value, String.Empty).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
            End Set
        End Property

        Public Property ReadOnlyInfo As Boolean
            Get
                Return txtInfo.ReadOnly
            End Get
            Set(value As Boolean)
                txtInfo.ReadOnly = value
            End Set
        End Property
    End Class

End Namespace
