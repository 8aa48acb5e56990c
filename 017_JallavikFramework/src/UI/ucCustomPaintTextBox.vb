' Draws a hint text over an empty text box, combo box or date picker by hooking that control's
' window messages and painting after the control has painted itself. One of the public
' constructors stores a single parent control and creates three shared objects: an off-screen
' bitmap, a Graphics that draws into it, and a Graphics on the control's window. It then starts
' receiving the control's messages and listens for Resize. For message 15, WndProc lets the
' control paint first and then calls proCustomPaint, which picks a drawing routine by text kind
' and parent type. Each routine draws into the bitmap and copies it onto the window in one step,
' while ctrl_Resize rebuilds all three objects whenever the control's size changes.
Imports Jallavik.Framework.App

Namespace Jallavik.Framework.UI
Public Class ucCustomPaintTextBox
    Inherits NativeWindow


    ''' <summary>
    ''' Only one of these three is ever set, by the constructor that was used; proCustomPaint tests
    ''' them in the order text box, combo box, date picker.
    ''' </summary>
    Private txtParent As TextBoxBase = Nothing
    Private comParent As ComboBox = Nothing
    Private dtpParent As DateTimePicker = Nothing
    ''' <summary>
    ''' The bitmap is sized to the parent's full Width and Height; bufferGraphics draws into it and
    ''' outputGraphics draws on the parent's window, and ctrl_Resize replaces all three together.
    ''' </summary>
    Private bmp As Bitmap = Nothing
    Private outputGraphics As Graphics
    Private bufferGraphics As Graphics

    ''' <summary>
    ''' Passes the key straight to NativeMethods.GetAsyncKeyState and returns its result unchanged;
    ''' the painting code never calls it.
    ''' </summary>
    Public Function GetAsyncKeyState(ByRef vKey As Keys) As Short
        Return NativeMethods.GetAsyncKeyState(vKey)
    End Function

    Private sShadowText As String
    ''' <summary>
    ''' When non-empty it takes priority over FakeText and is drawn centred in this class's
    ''' ForeColor; the private constructor starts it empty, so nothing is drawn until a caller sets
    ''' it.
    ''' </summary>
    Public Overridable Property ShadowText() As String
        Get
            Return sShadowText
        End Get
        Set(value As String)
            sShadowText = value
        End Set
    End Property

    Private sFakeText As String
    ''' <summary>
    ''' Used only while ShadowText is empty; it is drawn left-aligned in the parent control's own
    ''' ForeColor, so it resembles real content rather than a hint.
    ''' </summary>
    Public Overridable Property FakeText() As String
        Get
            Return sFakeText
        End Get
        Set(value As String)
            sFakeText = value
        End Set
    End Property

    Private colForeColor As Color
    ''' <summary>
    ''' Colour of the ShadowText only; the FakeText routines use the parent's ForeColor instead.
    ''' </summary>
    Public Overridable Shadows Property ForeColor() As Color
        Get
            Return colForeColor
        End Get
        Set(value As Color)
            colForeColor = value
        End Set
    End Property

    Private boGetDateTimeValueFromDefaultProperty As Boolean
    ''' <summary>
    ''' Read only by proCustomPaintDateTimePicker: True, the constructor default, first compares the
    ''' bound field with DataSourceNullValue and falls back to BaseApp.GetPropertyValue, while False
    ''' goes straight to GetPropertyValue and tests for Nothing.
    ''' </summary>
    Public Overridable Property GetDateTimeValueFromDefaultProperty() As Boolean
        Get
            Return boGetDateTimeValueFromDefaultProperty
        End Get
        Set(value As Boolean)
            boGetDateTimeValueFromDefaultProperty = value
        End Set
    End Property

    ''' <summary>
    ''' The base handler must run first so the control paints itself; the overlay is then drawn on
    ''' top, and in the other order the control's own painting would cover it.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        Select Case m.Msg
            Case 15
                MyBase.WndProc(m)
                proCustomPaint()
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub

    ''' <summary>
    ''' Returns True only when an overlay was actually drawn. For example, with ShadowText "Search",
    ''' FakeText "x" and a text box parent, the shadow routine runs and FakeText is ignored; with
    ''' both texts empty nothing is drawn and the result is False.
    ''' </summary>
    Protected Overridable Function proCustomPaint() As Boolean
        Dim boReturn As Boolean = False

        If Not String.IsNullOrEmpty(ShadowText) Then
            If txtParent IsNot Nothing Then
                boReturn = proCustomPaintTextBoxBase()
            ElseIf comParent IsNot Nothing Then
                boReturn = proCustomPaintComboBox()
            ElseIf dtpParent IsNot Nothing Then
                boReturn = proCustomPaintDateTimePicker()
            End If
        ElseIf Not String.IsNullOrEmpty(FakeText) Then
            If txtParent IsNot Nothing Then
                boReturn = proCustomPaintFakeTextBoxBase()
            ElseIf comParent IsNot Nothing Then
                boReturn = proCustomPaintFakeComboBox()
            ElseIf dtpParent IsNot Nothing Then
                boReturn = proCustomPaintFakeDateTimePicker()
            End If
        End If

        Return boReturn
    End Function

    ''' <summary>
    ''' Draws only while the box is empty and unfocused, so the hint disappears as soon as the user
    ''' focuses the box or types.
    ''' </summary>
    Protected Overridable Function proCustomPaintTextBoxBase() As Boolean
        Dim boReturn As Boolean = False

        Try
            If txtParent IsNot Nothing AndAlso String.IsNullOrEmpty(txtParent.Text) AndAlso Not txtParent.Focused Then

                ' The buffer is cleared to Window or ButtonFace only on a major OS version above
                ' 5; otherwise the text is drawn over whatever the bitmap already holds.
                If Environment.OSVersion.Version.Major > 5 Then bufferGraphics.Clear(If(txtParent.Enabled, SystemColors.Window, SystemColors.ButtonFace))

                Using sfFormatter As New StringFormat()
                    sfFormatter.Alignment = StringAlignment.Center
                    sfFormatter.LineAlignment = StringAlignment.Center
                    ' Multiline boxes may wrap the hint, while single-line boxes keep it on one
                    ' line and trim it with an ellipsis when it is too long.
                    If Not txtParent.Multiline Then sfFormatter.FormatFlags = StringFormatFlags.NoWrap
                    sfFormatter.Trimming = StringTrimming.EllipsisCharacter

                    ' Keeps the parent's font family and size but forces the Regular style,
                    ' whatever style the control itself uses.
                    Using fFont As New Font(txtParent.Font, FontStyle.Regular)
                        Using sbText As New SolidBrush(ForeColor)
                            ' The rendering hint comes from ThemeMan when one exists, otherwise
                            ' from SystemDefault.
                            bufferGraphics.TextRenderingHint = If(BaseApp.Current.ThemeMan Is Nothing, Drawing.Text.TextRenderingHint.SystemDefault, BaseApp.Current.ThemeMan.PreferredTextRenderingHint(EasyRender.ApplicationUIElement.CueBannerSystem))
                            ' The layout rectangle is the buffer's ClipBounds, that is the client
                            ' rectangle set as clip, so the centring is relative to the client
                            ' area.
                            bufferGraphics.DrawString(ShadowText, fFont, sbText, bufferGraphics.ClipBounds, sfFormatter)
                            sbText.Dispose()
                        End Using
                        fFont.Dispose()
                    End Using
                    sfFormatter.Dispose()
                End Using

                ' The whole bitmap is copied at 0,0 onto the window, replacing what the control
                ' just painted in that area.
                outputGraphics.DrawImageUnscaled(bmp, 0, 0)

                boReturn = True
            End If
        Catch ex As Exception
            boReturn = False
        End Try

        Return boReturn
    End Function

    ''' <summary>
    ''' Follows the text box variant, but always clears the buffer and then draws a visual style
    ''' border around the hint.
    ''' </summary>
    Protected Overridable Function proCustomPaintComboBox() As Boolean
        Dim boReturn As Boolean = False

        Try
            If comParent IsNot Nothing AndAlso String.IsNullOrEmpty(comParent.Text) AndAlso Not comParent.Focused Then
                bufferGraphics.Clear(If(comParent.Enabled, SystemColors.Window, SystemColors.ButtonFace))

                Using sfFormatter As New StringFormat()
                    sfFormatter.Alignment = StringAlignment.Center
                    sfFormatter.LineAlignment = StringAlignment.Center
                    sfFormatter.FormatFlags = StringFormatFlags.NoWrap
                    sfFormatter.Trimming = StringTrimming.EllipsisCharacter

                    Using fFont As New Font(comParent.Font, FontStyle.Regular)
                        Using sbText As New SolidBrush(ForeColor)
                            bufferGraphics.TextRenderingHint = If(BaseApp.Current.ThemeMan Is Nothing, Drawing.Text.TextRenderingHint.SystemDefault, BaseApp.Current.ThemeMan.PreferredTextRenderingHint(EasyRender.ApplicationUIElement.CueBannerSystem))
                            bufferGraphics.DrawString(ShadowText, fFont, sbText, bufferGraphics.ClipBounds, sfFormatter)
                            sbText.Dispose()
                        End Using
                        fFont.Dispose()
                    End Using
                    sfFormatter.Dispose()
                End Using

                ' ClipBounds is reduced by one pixel in width and height so the border's right and
                ' bottom lines stay inside the bitmap; a 120 by 21 clip gives a border rectangle
                ' of 0,0,119,20.
                Dim rectBounds As New Rectangle(bufferGraphics.ClipBounds.X, bufferGraphics.ClipBounds.Y, bufferGraphics.ClipBounds.Width - 1, bufferGraphics.ClipBounds.Height - 1)
                If Not comParent.Enabled Then
                    ControlPaint.DrawVisualStyleBorder(bufferGraphics, rectBounds)
                Else
                    ControlPaint.DrawVisualStyleBorder(bufferGraphics, rectBounds)
                End If

                outputGraphics.DrawImageUnscaled(bmp, 0, 0)

                boReturn = True
            End If
        Catch ex As Exception
            boReturn = False
        End Try

        Return boReturn
    End Function

    ''' <summary>
    ''' A date picker always shows some date, so emptiness is taken from its Value data binding
    ''' instead. The overlay is drawn only while the picker is unfocused and the bound source has no
    ''' current item or a missing value; an unbound picker leaves boNoDate False and draws nothing.
    ''' </summary>
    Protected Overridable Function proCustomPaintDateTimePicker() As Boolean
        Dim boReturn As Boolean = False

        Try
            If dtpParent IsNot Nothing AndAlso Not dtpParent.Focused Then

                Dim boNoDate As Boolean = False
                For Each item As Binding In dtpParent.DataBindings
                    ' Only the first Value binding that has a binding manager is examined, because
                    ' Exit For ends the loop after it.
                    If item.PropertyName = "Value" AndAlso item.BindingManagerBase IsNot Nothing Then
                        If Not GetDateTimeValueFromDefaultProperty Then
                            ' A Position below 0 means the binding manager has no current item,
                            ' which counts as no date.
                            boNoDate = If(item.BindingManagerBase.Position >= 0, BaseApp.GetPropertyValue(item.BindingManagerBase.Current, item.BindingMemberInfo.BindingField) Is Nothing, True)
                        Else
                            Try
                                ' Current is indexed by field name through late binding; Is
                                ' compares references, which matches a single shared null marker
                                ' such as DBNull.Value. If the indexer fails, the property lookup
                                ' below is used instead.
                                boNoDate = If(item.BindingManagerBase.Position >= 0, item.BindingManagerBase.Current(item.BindingMemberInfo.BindingField) Is item.DataSourceNullValue, True)
                            Catch ex As Exception
                                boNoDate = If(item.BindingManagerBase.Position >= 0, BaseApp.GetPropertyValue(item.BindingManagerBase.Current, item.BindingMemberInfo.BindingField) Is Nothing, True)
                            End Try
                        End If
                        Exit For
                    End If
                Next

                If boNoDate Then

                    ' Fills the whole clip rectangle; on a major OS version above 5 the
                    ' constructor made that clip cover the entire control, edges included.
                    Dim rectText As New Rectangle(bufferGraphics.ClipBounds.X, bufferGraphics.ClipBounds.Y, bufferGraphics.ClipBounds.Width, bufferGraphics.ClipBounds.Height)
                    bufferGraphics.FillRectangle(If(dtpParent.Enabled, SystemBrushes.Window, SystemBrushes.ButtonFace), rectText)

                    Using sfFormatter As New StringFormat()
                        sfFormatter.Alignment = StringAlignment.Center
                        sfFormatter.LineAlignment = StringAlignment.Center
                        sfFormatter.FormatFlags = StringFormatFlags.NoWrap
                        sfFormatter.Trimming = StringTrimming.EllipsisCharacter

                        Using fFont As New Font(dtpParent.Font, FontStyle.Regular)
                            Using sbText As New SolidBrush(ForeColor)
                                bufferGraphics.TextRenderingHint = If(BaseApp.Current.ThemeMan Is Nothing, Drawing.Text.TextRenderingHint.SystemDefault, BaseApp.Current.ThemeMan.PreferredTextRenderingHint(EasyRender.ApplicationUIElement.CueBannerSystem))
                                bufferGraphics.DrawString(ShadowText, fFont, sbText, bufferGraphics.ClipBounds, sfFormatter)
                                sbText.Dispose()
                            End Using
                            fFont.Dispose()
                        End Using
                        sfFormatter.Dispose()
                    End Using

                    ' The border is drawn only on a major OS version above 5, the same condition
                    ' under which the constructor widened the clip to the full window.
                    If Environment.OSVersion.Version.Major > 5 Then

                        Dim rectBounds As New Rectangle(bufferGraphics.ClipBounds.X, bufferGraphics.ClipBounds.Y, bufferGraphics.ClipBounds.Width - 1, bufferGraphics.ClipBounds.Height - 1)
                        If Not dtpParent.Enabled Then
                            ControlPaint.DrawVisualStyleBorder(bufferGraphics, rectBounds)
                        Else
                            ControlPaint.DrawVisualStyleBorder(bufferGraphics, rectBounds)
                        End If

                    End If

                    outputGraphics.DrawImageUnscaled(bmp, 0, 0)

                    boReturn = True
                End If
            End If
        Catch ex As Exception
            boReturn = False
        End Try

        Return boReturn
    End Function

    ''' <summary>
    ''' Uses the same empty-and-unfocused test as the shadow text box, but left-aligns FakeText and
    ''' draws it in the text box's own ForeColor.
    ''' </summary>
    Protected Overridable Function proCustomPaintFakeTextBoxBase() As Boolean
        Dim boReturn As Boolean = False

        Try
            If txtParent IsNot Nothing AndAlso String.IsNullOrEmpty(txtParent.Text) AndAlso Not txtParent.Focused Then

                If Environment.OSVersion.Version.Major > 5 Then bufferGraphics.Clear(If(txtParent.Enabled, SystemColors.Window, SystemColors.ButtonFace))

                Using sfFormatter As New StringFormat()
                    sfFormatter.Alignment = StringAlignment.Near
                    sfFormatter.LineAlignment = StringAlignment.Center
                    If Not txtParent.Multiline Then sfFormatter.FormatFlags = StringFormatFlags.NoWrap
                    sfFormatter.Trimming = StringTrimming.EllipsisCharacter

                    Using fFont As New Font(txtParent.Font, FontStyle.Regular)
                        Using sbText As New SolidBrush(txtParent.ForeColor)
                            bufferGraphics.TextRenderingHint = If(BaseApp.Current.ThemeMan Is Nothing, Drawing.Text.TextRenderingHint.SystemDefault, BaseApp.Current.ThemeMan.PreferredTextRenderingHint(EasyRender.ApplicationUIElement.CueBannerSystem))
                            bufferGraphics.DrawString(FakeText, fFont, sbText, bufferGraphics.ClipBounds, sfFormatter)
                            sbText.Dispose()
                        End Using
                        fFont.Dispose()
                    End Using
                    sfFormatter.Dispose()
                End Using

                outputGraphics.DrawImageUnscaled(bmp, 0, 0)

                boReturn = True
            End If
        Catch ex As Exception
            boReturn = False
        End Try

        Return boReturn
    End Function

    ''' <summary>
    ''' Unlike the shadow combo variant there is no focus test, so FakeText also shows on a focused
    ''' combo box while its Text is empty; a drop-down button is drawn as well.
    ''' </summary>
    Protected Overridable Function proCustomPaintFakeComboBox() As Boolean
        Dim boReturn As Boolean = False

        Try
            If comParent IsNot Nothing AndAlso String.IsNullOrEmpty(comParent.Text) Then
                bufferGraphics.Clear(If(comParent.Enabled, SystemColors.Window, SystemColors.ButtonFace))

                Using sfFormatter As New StringFormat()
                    sfFormatter.Alignment = StringAlignment.Near
                    sfFormatter.LineAlignment = StringAlignment.Center
                    sfFormatter.FormatFlags = StringFormatFlags.NoWrap
                    sfFormatter.Trimming = StringTrimming.EllipsisCharacter

                    Using fFont As New Font(comParent.Font, FontStyle.Regular)
                        Using sbText As New SolidBrush(comParent.ForeColor)
                            bufferGraphics.TextRenderingHint = If(BaseApp.Current.ThemeMan Is Nothing, Drawing.Text.TextRenderingHint.SystemDefault, BaseApp.Current.ThemeMan.PreferredTextRenderingHint(EasyRender.ApplicationUIElement.CueBannerSystem))
                            bufferGraphics.DrawString(FakeText, fFont, sbText, bufferGraphics.ClipBounds, sfFormatter)
                            sbText.Dispose()
                        End Using
                        fFont.Dispose()
                    End Using
                    sfFormatter.Dispose()
                End Using

                Dim rectBounds As New Rectangle(bufferGraphics.ClipBounds.X, bufferGraphics.ClipBounds.Y, bufferGraphics.ClipBounds.Width - 1, bufferGraphics.ClipBounds.Height - 1)
                ' The button is a strip at the right edge, as wide as a vertical scroll bar and as
                ' tall as the clip; with a clip width of 120 and a scroll bar width of 17 it
                ' starts at X 103.
                Dim rectButton As New Rectangle(bufferGraphics.ClipBounds.Width - SystemInformation.VerticalScrollBarWidth, bufferGraphics.ClipBounds.Y, _
                                                SystemInformation.VerticalScrollBarWidth, bufferGraphics.ClipBounds.Height)
                If Not comParent.Enabled Then
                    ControlPaint.DrawVisualStyleBorder(bufferGraphics, rectBounds)
                    ' FlatStyle values below System (Flat, Popup and Standard) add the Flat button
                    ' state; System keeps the plain state.
                    ControlPaint.DrawComboButton(bufferGraphics, rectButton, If(comParent.FlatStyle < FlatStyle.System, ButtonState.Inactive Or ButtonState.Flat, ButtonState.Inactive))
                Else
                    ControlPaint.DrawVisualStyleBorder(bufferGraphics, rectBounds)
                    ControlPaint.DrawComboButton(bufferGraphics, rectButton, If(comParent.FlatStyle < FlatStyle.System, ButtonState.Flat, ButtonState.Normal))
                End If

                outputGraphics.DrawImageUnscaled(bmp, 0, 0)

                boReturn = True
            End If
        Catch ex As Exception
            boReturn = False
        End Try

        Return boReturn
    End Function

    ''' <summary>
    ''' Has no focus test and checks only the indexer comparison, with no
    ''' GetDateTimeValueFromDefaultProperty switch or fallback; if that comparison throws, the outer
    ''' Catch returns False.
    ''' </summary>
    Protected Overridable Function proCustomPaintFakeDateTimePicker() As Boolean
        Dim boReturn As Boolean = False

        Try
            If dtpParent IsNot Nothing Then

                Dim boNoDate As Boolean = False
                For Each item As Binding In dtpParent.DataBindings
                    If item.PropertyName = "Value" AndAlso item.BindingManagerBase IsNot Nothing Then
                        boNoDate = If(item.BindingManagerBase.Position >= 0, item.BindingManagerBase.Current(item.BindingMemberInfo.BindingField) Is item.DataSourceNullValue, True)
                        Exit For
                    End If
                Next

                If boNoDate Then
                    Dim rectText As New Rectangle(bufferGraphics.ClipBounds.X, bufferGraphics.ClipBounds.Y, bufferGraphics.ClipBounds.Width, bufferGraphics.ClipBounds.Height)
                    bufferGraphics.FillRectangle(If(dtpParent.Enabled, SystemBrushes.Window, SystemBrushes.ButtonFace), rectText)

                    Using sfFormatter As New StringFormat()
                        sfFormatter.Alignment = StringAlignment.Near
                        sfFormatter.LineAlignment = StringAlignment.Center
                        sfFormatter.FormatFlags = StringFormatFlags.NoWrap
                        sfFormatter.Trimming = StringTrimming.EllipsisCharacter

                        Using fFont As New Font(dtpParent.Font, FontStyle.Regular)
                            Using sbText As New SolidBrush(dtpParent.ForeColor)
                                bufferGraphics.TextRenderingHint = If(BaseApp.Current.ThemeMan Is Nothing, Drawing.Text.TextRenderingHint.SystemDefault, BaseApp.Current.ThemeMan.PreferredTextRenderingHint(EasyRender.ApplicationUIElement.CueBannerSystem))
                                bufferGraphics.DrawString(FakeText, fFont, sbText, bufferGraphics.ClipBounds, sfFormatter)
                                sbText.Dispose()
                            End Using
                            fFont.Dispose()
                        End Using
                        sfFormatter.Dispose()
                    End Using

                    If Environment.OSVersion.Version.Major > 5 Then

                        Dim rectBounds As New Rectangle(bufferGraphics.ClipBounds.X, bufferGraphics.ClipBounds.Y, bufferGraphics.ClipBounds.Width - 1, bufferGraphics.ClipBounds.Height - 1)
                        If Not dtpParent.Enabled Then
                            ControlPaint.DrawVisualStyleBorder(bufferGraphics, rectBounds)
                        Else
                            ControlPaint.DrawVisualStyleBorder(bufferGraphics, rectBounds)
                        End If

                    End If

                    outputGraphics.DrawImageUnscaled(bmp, 0, 0)

                    boReturn = True
                End If
            End If
        Catch ex As Exception
            boReturn = False
        End Try

        Return boReturn
    End Function

    ''' <summary>
    ''' Rebuilds the buffer only when the client size differs from the current clip size, then
    ''' repaints at once so the overlay follows the new size without waiting for the next paint. The
    ''' new clip is always the ClientRectangle, including for a date picker.
    ''' </summary>
    Private Sub ctrl_Resize(sender As Object, e As EventArgs)
        Try
            If sender IsNot Nothing AndAlso TypeOf sender Is Control Then
                Dim ctrlSender As Control = sender
                If ctrlSender.ClientSize <> bufferGraphics.ClipBounds.Size Then
                    ' The new bitmap is created before anything is disposed, so if that allocation
                    ' fails the Catch leaves the old buffer in place.
                    Dim bmpNew As New Bitmap(ctrlSender.Width, ctrlSender.Height)
                    If bufferGraphics IsNot Nothing Then bufferGraphics.Dispose()
                    If bmp IsNot Nothing Then
                        bmp.Dispose()
                        bmp = Nothing
                    End If
                    bmp = bmpNew
                    bufferGraphics = Graphics.FromImage(bmp)
                    bufferGraphics.Clip = New Region(ctrlSender.ClientRectangle)
                    ' The new window Graphics is also created before the old one is disposed, so
                    ' outputGraphics is never left holding a disposed object.
                    Dim outputNew As Graphics = Graphics.FromHwnd(ctrlSender.Handle)
                    If outputGraphics IsNot Nothing Then outputGraphics.Dispose()
                    outputGraphics = outputNew
                    proCustomPaint()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs first through Me.New in each public constructor. ForeColor defaults to RGB 192,192,192
    ''' without a ThemeMan, ShadowText starts empty so nothing is drawn yet, and the date flag
    ''' starts True.
    ''' </summary>
    Private Sub New()
        MyBase.New()
        'This is called via another constructor with a parameter that is created
        ForeColor = If(BaseApp.Current.ThemeMan Is Nothing, Color.FromArgb(192, 192, 192), BaseApp.Current.ThemeMan.ApplicationColor(EasyRender.ApplicationUIElement.CueBannerSystem))
        ShadowText = String.Empty
        GetDateTimeValueFromDefaultProperty = True
    End Sub

    ''' <summary>
    ''' Reading Handle can force the control's window to be created; the buffer and window Graphics
    ''' are built before AssignHandle, so they exist before any message reaches WndProc.
    ''' </summary>
    Public Sub New(txt As TextBoxBase)
        Me.New()
        txtParent = txt
        bmp = New Bitmap(txtParent.Width, txtParent.Height)
        bufferGraphics = Graphics.FromImage(bmp)
        bufferGraphics.Clip = New Region(txtParent.ClientRectangle)
        outputGraphics = Graphics.FromHwnd(txtParent.Handle)
        AssignHandle(txtParent.Handle)

        ' Keeps the buffer matched to the control's size through ctrl_Resize.
        AddHandler txtParent.Resize, AddressOf ctrl_Resize
    End Sub

    Public Sub New(com As ComboBox)
        Me.New()
        comParent = com
        bmp = New Bitmap(comParent.Width, comParent.Height)
        bufferGraphics = Graphics.FromImage(bmp)
        bufferGraphics.Clip = New Region(comParent.ClientRectangle)
        outputGraphics = Graphics.FromHwnd(comParent.Handle)
        AssignHandle(comParent.Handle)

        AddHandler comParent.Resize, AddressOf ctrl_Resize
    End Sub

    Public Sub New(dtp As DateTimePicker)
        Me.New()
        dtpParent = dtp

        ' Outside design mode, when ThemeMan supplies a non-empty date format, the picker switches
        ' to Custom format with that pattern.
        If Not BaseApp.DesignMode AndAlso BaseApp.Current.ThemeMan IsNot Nothing Then
            Dim strDefaultDateTimeFormat As String = BaseApp.Current.ThemeMan.ApplicationDateFormat(EasyRender.ApplicationUIElement.Control)
            If Not String.IsNullOrEmpty(strDefaultDateTimeFormat) Then
                dtpParent.CustomFormat = strDefaultDateTimeFormat
                dtpParent.Format = DateTimePickerFormat.Custom
            End If
        End If


        bmp = New Bitmap(dtpParent.Width, dtpParent.Height)
        bufferGraphics = Graphics.FromImage(bmp)

        ' On a major OS version above 5 the clip spans the whole control, 0,0,Width,Height, rather
        ' than only the client rectangle, so the fill and border can cover its edges.
        Dim rectBoundsDTP As Rectangle = If(Environment.OSVersion.Version.Major > 5, New Rectangle(0, 0, dtpParent.Width, dtpParent.Height), dtpParent.ClientRectangle)
        bufferGraphics.Clip = New Region(rectBoundsDTP)
        outputGraphics = Graphics.FromHwnd(dtpParent.Handle)
        AssignHandle(dtpParent.Handle)

        AddHandler dtpParent.Resize, AddressOf ctrl_Resize
    End Sub

End Class

End Namespace
