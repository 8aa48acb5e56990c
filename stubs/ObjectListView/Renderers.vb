' Stand-in for BrightIdeasSoftware ObjectListView: a small working replacement written for this project.
' Renderers draw the cells of an owner-drawn ObjectListView.

Imports System.Drawing.Drawing2D

Namespace BrightIdeasSoftware

    ''' <summary>A renderer that draws nothing itself (the list then draws the cell).</summary>
    Public Class AbstractRenderer

        Public Overridable Function RenderItem(ByVal e As DrawListViewItemEventArgs, ByVal g As Graphics, ByVal itemBounds As Rectangle, ByVal rowObject As Object) As Boolean
            Return False
        End Function

        Friend Overridable Function RenderSubItem(ByVal e As DrawListViewSubItemEventArgs, ByVal g As Graphics, ByVal cellBounds As Rectangle, ByVal rowObject As Object) As Boolean
            Return False
        End Function

        Friend Overridable Sub HitTest(ByVal hti As OlvListViewHitTestInfo, ByVal x As Integer, ByVal y As Integer)
        End Sub
    End Class

    ''' <summary>Draws a cell as background, optional image and text.</summary>
    Public Class BaseRenderer
        Inherits AbstractRenderer

        Friend Const Spacing As Integer = 1

        Public Property ListView As ObjectListView
        Public Property ListItem As OLVListItem
        Public Property Column As OLVColumn
        Public Property RowObject As Object
        Friend Property SubItem As OLVListSubItem
        Private _bounds As Rectangle
        Private _aspect As Object
        Private _aspectSet As Boolean

        ''' <summary>The value of the cell being drawn.</summary>
        Public Property Aspect As Object
            Get
                If Not _aspectSet AndAlso Me.Column IsNot Nothing Then
                    _aspect = Me.Column.GetValue(Me.RowObject)
                    _aspectSet = True
                End If
                Return _aspect
            End Get
            Set(ByVal value As Object)
                _aspect = value
                _aspectSet = True
            End Set
        End Property

        Public ReadOnly Property IsItemSelected As Boolean
            Get
                Return Me.ListItem IsNot Nothing AndAlso Me.ListItem.Selected
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                If Me.ListItem IsNot Nothing AndAlso Me.ListItem.Font IsNot Nothing Then Return Me.ListItem.Font
                If Me.ListView IsNot Nothing Then Return Me.ListView.Font
                Return Control.DefaultFont
            End Get
        End Property

        Public ReadOnly Property TextBrush As Brush
            Get
                Return New SolidBrush(GetForegroundColor())
            End Get
        End Property

        Private Function GetForegroundColor() As Color
            If Me.IsItemSelected AndAlso Me.ListView IsNot Nothing AndAlso (Me.ListView.Focused OrElse Not Me.ListView.HideSelection) Then
                Return Me.ListView.HighlightForegroundColorOrDefault
            End If
            If Me.SubItem IsNot Nothing AndAlso Me.ListItem IsNot Nothing AndAlso Me.ListItem.UseItemStyleForSubItems = False Then Return Me.SubItem.ForeColor
            If Me.ListItem IsNot Nothing Then Return Me.ListItem.ForeColor
            Return SystemColors.ControlText
        End Function

        Private Function GetBackgroundColor() As Color
            If Me.IsItemSelected AndAlso Me.ListView IsNot Nothing AndAlso (Me.ListView.Focused OrElse Not Me.ListView.HideSelection) Then
                Return Me.ListView.HighlightBackgroundColorOrDefault
            End If
            If Me.SubItem IsNot Nothing AndAlso Me.ListItem IsNot Nothing AndAlso Me.ListItem.UseItemStyleForSubItems = False Then Return Me.SubItem.BackColor
            If Me.ListItem IsNot Nothing Then Return Me.ListItem.BackColor
            If Me.ListView IsNot Nothing Then Return Me.ListView.BackColor
            Return SystemColors.Window
        End Function

        Private Sub Prepare(ByVal olv As ObjectListView, ByVal item As OLVListItem, ByVal columnIndex As Integer, ByVal rowObject As Object, ByVal r As Rectangle)
            Me.ListView = olv
            Me.ListItem = item
            Me.RowObject = rowObject
            _bounds = r
            Me.Column = If(olv Is Nothing, Nothing, olv.GetColumn(columnIndex))
            Me.SubItem = If(item Is Nothing, Nothing, item.GetSubItem(columnIndex))
            _aspectSet = False
            _aspect = Nothing
        End Sub

        Public Overrides Function RenderItem(ByVal e As DrawListViewItemEventArgs, ByVal g As Graphics, ByVal itemBounds As Rectangle, ByVal rowObject As Object) As Boolean
            Prepare(TryCast(e.Item.ListView, ObjectListView), TryCast(e.Item, OLVListItem), 0, rowObject, itemBounds)
            Return OptionalRender(g, itemBounds)
        End Function

        Friend Overrides Function RenderSubItem(ByVal e As DrawListViewSubItemEventArgs, ByVal g As Graphics, ByVal cellBounds As Rectangle, ByVal rowObject As Object) As Boolean
            Prepare(TryCast(e.Item.ListView, ObjectListView), TryCast(e.Item, OLVListItem), e.ColumnIndex, rowObject, cellBounds)
            Return OptionalRender(g, cellBounds)
        End Function

        Friend Overrides Sub HitTest(ByVal hti As OlvListViewHitTestInfo, ByVal x As Integer, ByVal y As Integer)
            If hti.Item Is Nothing Then Return
            Prepare(hti.ListView, hti.Item, hti.ColumnIndex, hti.RowObject, hti.Item.GetSubItemBounds(hti.ColumnIndex))
            Using g As Graphics = hti.ListView.CreateGraphics()
                HandleHitTest(g, hti, x, y)
            End Using
        End Sub

        ''' <summary>Says where in the cell a point falls.</summary>
        Protected Overridable Sub HandleHitTest(ByVal g As Graphics, ByVal hti As OlvListViewHitTestInfo, ByVal x As Integer, ByVal y As Integer)
            ' Every point inside the cell is reported as Text here, unlike ObjectListView's
            ' BaseRenderer, which tells apart the check box, the image and the text of the cell.
            hti.HitTestLocation = If(_bounds.Contains(x, y), HitTestLocation.Text, HitTestLocation.InCell)
        End Sub

        ''' <summary>Draws the cell and says whether it did.</summary>
        Public Overridable Function OptionalRender(ByVal g As Graphics, ByVal r As Rectangle) As Boolean
            Me.Render(g, r)
            Return True
        End Function

        Public Overridable Sub Render(ByVal g As Graphics, ByVal r As Rectangle)
            DrawBackground(g, r)
            DrawImageAndText(g, r)
        End Sub

        Protected Overridable Sub DrawBackground(ByVal g As Graphics, ByVal r As Rectangle)
            Using b As New SolidBrush(GetBackgroundColor())
                g.FillRectangle(b, r)
            End Using
        End Sub

        ''' <summary>The image of the cell: an Image, an index or a key into the list's images.</summary>
        Protected Overridable Function GetImageSelector() As Object
            If Me.SubItem IsNot Nothing AndAlso Me.SubItem.ImageSelector IsNot Nothing Then Return Me.SubItem.ImageSelector
            If Me.ListItem IsNot Nothing AndAlso (Me.Column Is Nothing OrElse Me.Column.Index = 0) Then Return Me.ListItem.ImageSelector
            Return Nothing
        End Function

        Protected Overridable Function GetImage() As Image
            Return GetImage(GetImageSelector())
        End Function

        Protected Function GetImage(ByVal selector As Object) As Image
            If selector Is Nothing OrElse TypeOf selector Is DBNull Then Return Nothing
            If TypeOf selector Is Image Then Return DirectCast(selector, Image)
            Dim il As ImageList = If(Me.ListView Is Nothing, Nothing, Me.ListView.SmallImageList)
            If il Is Nothing Then Return Nothing
            If TypeOf selector Is String Then
                Dim k As String = DirectCast(selector, String)
                If il.Images.ContainsKey(k) Then Return il.Images(k)
                Return Nothing
            End If
            Try
                Dim i As Integer = Convert.ToInt32(selector)
                If i >= 0 AndAlso i < il.Images.Count Then Return il.Images(i)
            Catch ex As Exception
            End Try
            Return Nothing
        End Function

        Protected Overridable Function GetText() As String
            If Me.SubItem IsNot Nothing Then Return Me.SubItem.Text
            If Me.Column IsNot Nothing Then Return Me.Column.ValueToString(Me.Aspect)
            Return If(Me.Aspect Is Nothing, String.Empty, Me.Aspect.ToString())
        End Function

        ''' <summary>
        ''' No check box is drawn here, even when the list shows check boxes, while ObjectListView's
        ''' BaseRenderer draws it before the image and text.
        ''' </summary>
        Protected Overridable Sub DrawImageAndText(ByVal g As Graphics, ByVal r As Rectangle)
            Dim img As Image = Me.GetImage()
            Dim textRect As Rectangle = r
            If img IsNot Nothing Then
                Dim h As Integer = Math.Min(img.Height, r.Height)
                Dim w As Integer = If(img.Height = 0, 0, img.Width * h \ img.Height)
                g.DrawImage(img, New Rectangle(r.X + Spacing, r.Y + (r.Height - h) \ 2, w, h))
                textRect = New Rectangle(r.X + w + 2 * Spacing, r.Y, Math.Max(0, r.Width - w - 2 * Spacing), r.Height)
            End If
            DrawText(g, textRect, Me.GetText())
        End Sub

        Protected Overridable Sub DrawText(ByVal g As Graphics, ByVal r As Rectangle, ByVal txt As String)
            If String.IsNullOrEmpty(txt) Then Return
            Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix
            If Me.Column IsNot Nothing AndAlso Me.Column.WordWrap Then flags = flags Or TextFormatFlags.WordBreak Else flags = flags Or TextFormatFlags.SingleLine
            If Me.Column IsNot Nothing Then
                Select Case Me.Column.TextAlign
                    Case HorizontalAlignment.Center : flags = flags Or TextFormatFlags.HorizontalCenter
                    Case HorizontalAlignment.Right : flags = flags Or TextFormatFlags.Right
                End Select
            End If
            TextRenderer.DrawText(g, txt, Me.Font, r, GetForegroundColor(), flags)
        End Sub

        ''' <summary>Draws an image at the left of the rectangle, centred vertically; gives its width.</summary>
        Protected Function DrawImage(ByVal g As Graphics, ByVal r As Rectangle, ByVal selector As Object) As Integer
            Dim img As Image = GetImage(selector)
            If img Is Nothing Then Return 0
            Dim h As Integer = Math.Min(img.Height, r.Height)
            Dim w As Integer = If(img.Height = 0, 0, img.Width * h \ img.Height)
            g.DrawImage(img, New Rectangle(r.X, r.Y + (r.Height - h) \ 2, w, h))
            Return w
        End Function

    End Class

    ''' <summary>Draws the image that a map gives for the cell's value (or for each value of a list).</summary>
    Public Class MappedImageRenderer
        Inherits BaseRenderer

        Private ReadOnly map As New Dictionary(Of Object, Object)()
        Private nullImage As Object

        ''' <summary>Pairs of key and image (Image, index or image key).</summary>
        Public Sub New(ByVal ParamArray keysAndImages As Object())
            If keysAndImages IsNot Nothing AndAlso keysAndImages.Length = 1 AndAlso TypeOf keysAndImages(0) Is Object() Then
                keysAndImages = DirectCast(keysAndImages(0), Object())
            End If
            If keysAndImages Is Nothing OrElse keysAndImages.Length Mod 2 <> 0 Then
                Throw New ArgumentException("Keys and images must come in pairs")
            End If
            For i As Integer = 0 To keysAndImages.Length - 1 Step 2
                If keysAndImages(i) Is Nothing Then
                    nullImage = keysAndImages(i + 1)
                Else
                    map(keysAndImages(i)) = keysAndImages(i + 1)
                End If
            Next
        End Sub

        Private Function Lookup(ByVal key As Object) As Object
            If key Is Nothing Then Return nullImage
            Dim v As Object = Nothing
            If map.TryGetValue(key, v) Then Return v
            ' An enumeration value may be mapped by its number, and the other way round.
            If key.GetType().IsEnum Then
                For Each k As Object In map.Keys
                    If k IsNot Nothing AndAlso Not TypeOf k Is DBNull AndAlso Not TypeOf k Is String AndAlso IsNumericValue(k) AndAlso Convert.ToInt64(k) = Convert.ToInt64(key) Then Return map(k)
                Next
            ElseIf IsNumericValue(key) Then
                For Each k As Object In map.Keys
                    If k IsNot Nothing AndAlso (k.GetType().IsEnum OrElse IsNumericValue(k)) AndAlso Convert.ToDecimal(k) = Convert.ToDecimal(key) Then Return map(k)
                Next
            End If
            Return Nothing
        End Function

        Private Shared Function IsNumericValue(ByVal o As Object) As Boolean
            Select Case Type.GetTypeCode(o.GetType())
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64, TypeCode.Decimal, TypeCode.Double, TypeCode.Single
                    Return True
            End Select
            Return o.GetType().IsEnum
        End Function

        Public Overrides Sub Render(ByVal g As Graphics, ByVal r As Rectangle)
            DrawBackground(g, r)
            Dim asp As Object = Me.Aspect
            If TypeOf asp Is ICollection AndAlso Not TypeOf asp Is String Then
                Dim x As Integer = r.X
                For Each v As Object In DirectCast(asp, ICollection)
                    x += DrawImage(g, New Rectangle(x, r.Y, Math.Max(0, r.Right - x), r.Height), Lookup(v)) + Spacing
                Next
            Else
                Dim img As Image = GetImage(Lookup(asp))
                If img IsNot Nothing Then
                    Dim h As Integer = Math.Min(img.Height, r.Height)
                    Dim w As Integer = If(img.Height = 0, 0, img.Width * h \ img.Height)
                    Dim x As Integer = r.X + Spacing
                    If Me.Column IsNot Nothing AndAlso Me.Column.TextAlign = HorizontalAlignment.Center Then x = r.X + (r.Width - w) \ 2
                    g.DrawImage(img, New Rectangle(x, r.Y + (r.Height - h) \ 2, w, h))
                End If
            End If
        End Sub
    End Class

    ''' <summary>Draws the cell's value as an image (Image, image bytes, index or key).</summary>
    Public Class ImageRenderer
        Inherits BaseRenderer

        ''' <summary>
        ''' Only a still picture is drawn. ObjectListView's ImageRenderer also plays animated GIF
        ''' images.
        ''' </summary>
        Public Overrides Sub Render(ByVal g As Graphics, ByVal r As Rectangle)
            DrawBackground(g, r)
            Dim asp As Object = Me.Aspect
            If TypeOf asp Is Byte() Then
                Try
                    Using ms As New IO.MemoryStream(DirectCast(asp, Byte()))
                        asp = New Bitmap(Image.FromStream(ms))
                    End Using
                Catch ex As Exception
                    asp = Nothing
                End Try
            End If
            DrawImage(g, r, asp)
        End Sub
    End Class

    ''' <summary>Draws a numeric value as a bar between a minimum and a maximum.</summary>
    Public Class BarRenderer
        Inherits BaseRenderer

        Public Sub New(ByVal minimum As Integer, ByVal maximum As Integer)
            MinimumValue = minimum
            MaximumValue = maximum
        End Sub

        ''' <summary>
        ''' Minimum and maximum are fixed when the renderer is built here, while ObjectListView's
        ''' BarRenderer exposes MinimumValue and MaximumValue as settable properties.
        ''' </summary>
        Private ReadOnly MinimumValue As Double
        Private ReadOnly MaximumValue As Double
        ''' <summary>
        ''' Frame width, bar size limits, padding and the gradient's end colour are fixed in this
        ''' stub, while ObjectListView's BarRenderer lets each of them be set as a property.
        ''' </summary>
        Private Const FrameWidth As Single = 1.0F
        Private Const MaximumWidth As Integer = 100
        Private Const MaximumHeight As Integer = 16
        Private Const Padding As Integer = 2
        Private ReadOnly GradientEndColor As Color = Color.DarkBlue

        Public Property UseStandardBar As Boolean = True
        Public Property FrameColor As Color = Color.Black
        Public Property FillColor As Color = Color.BlueViolet
        Public Property GradientStartColor As Color = Color.CornflowerBlue

        Public Overrides Sub Render(ByVal g As Graphics, ByVal r As Rectangle)
            DrawBackground(g, r)
            Dim value As Double
            Try
                If Me.Aspect Is Nothing OrElse TypeOf Me.Aspect Is DBNull Then Return
                value = Convert.ToDouble(Me.Aspect)
            Catch ex As Exception
                Return
            End Try
            Dim frame As New Rectangle(r.X + Padding, r.Y + Padding, Math.Min(MaximumWidth, r.Width - 2 * Padding), Math.Min(MaximumHeight, r.Height - 2 * Padding))
            If frame.Width <= 0 OrElse frame.Height <= 0 Then Return
            frame.Y = r.Y + (r.Height - frame.Height) \ 2
            Dim range As Double = MaximumValue - MinimumValue
            Dim fraction As Double = If(range <= 0, 0, Math.Max(0, Math.Min(1, (value - MinimumValue) / range)))
            Dim fill As New Rectangle(frame.X, frame.Y, CInt(frame.Width * fraction), frame.Height)
            If Me.UseStandardBar AndAlso ProgressBarRenderer.IsSupported Then
                ProgressBarRenderer.DrawHorizontalBar(g, frame)
                If fill.Width > 2 Then ProgressBarRenderer.DrawHorizontalChunks(g, Rectangle.Inflate(fill, -1, -1))
                Return
            End If
            If fill.Width > 0 Then
                If Me.GradientStartColor = Color.Empty OrElse GradientEndColor = Color.Empty Then
                    Using b As New SolidBrush(Me.FillColor)
                        g.FillRectangle(b, fill)
                    End Using
                Else
                    Using b As New LinearGradientBrush(frame, Me.GradientStartColor, GradientEndColor, LinearGradientMode.Horizontal)
                        g.FillRectangle(b, fill)
                    End Using
                End If
            End If
            Using p As New Pen(Me.FrameColor, FrameWidth)
                g.DrawRectangle(p, frame)
            End Using
        End Sub
    End Class

End Namespace
