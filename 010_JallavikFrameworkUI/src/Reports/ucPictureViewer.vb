' Shows one of two images, a small preview or a large A4 layout, in a picture box chosen by the
' selected tab, beside an editable caption on a tool strip. The two image properties store their
' values and push them to the picture box only when their own tab is active, and the tab-change
' handler pushes the stored image when the user switches. Caption edits raise UserChangedText only
' while the caption box has focus and controls are enabled, because the TextChanged handler is
' attached on focus and detached when focus is lost. The nested panel paints a tiled background
' and holds window redraw while a scroll is in progress.
Imports Jallavik.Framework.UI.Tabs
Imports Jallavik.Framework.UI.Win32

Namespace Reports
Public Class ucPictureViewer
#Region " Eventi "
    ''' <summary>
    ''' The delegate chain lives in the control's Events list under the key "UserChangedText"
    ''' instead of a field; adding combines the new handler with any chain already stored there.
    ''' </summary>
    Public Custom Event UserChangedText As EventHandler(Of EventArgs)
        AddHandler(ByVal value As EventHandler(Of EventArgs))
            Dim handlers As EventHandler(Of EventArgs) = CType(Me.Events("UserChangedText"), EventHandler(Of EventArgs))
            If handlers Is Nothing Then
                Me.Events.AddHandler("UserChangedText", value)
            Else
                Me.Events("UserChangedText") = [Delegate].Combine(handlers, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs))
            Dim handlers As EventHandler(Of EventArgs) = CType(Me.Events("UserChangedText"), EventHandler(Of EventArgs))
            If handlers Is Nothing Then
                Me.Events.RemoveHandler("UserChangedText", value)
            Else
                Me.Events("UserChangedText") = [Delegate].Remove(handlers, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            ' Handlers are invoked only when at least one is stored, so raising with no
            ' subscribers does nothing.
            Dim handlers As EventHandler(Of EventArgs) = CType(Me.Events("UserChangedText"), EventHandler(Of EventArgs))
            If handlers IsNot Nothing Then
                handlers.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Called from txtDS_TextChanged; a derived class can override it to act before or instead of
    ''' raising the event.
    ''' </summary>
    Protected Overridable Sub OnUserChangedText()
        If Me.Events("UserChangedText") IsNot Nothing Then
            RaiseEvent UserChangedText(Me, EventArgs.Empty)
        End If
    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' True by default. The setter mirrors the value into txtDescription.ReadOnly, and both focus
    ''' and text handlers test this field, so False both locks the caption box and stops
    ''' UserChangedText.
    ''' </summary>
    Private boEnableControls As Boolean = True
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overridable Property EnableControls() As Boolean
        Get
            Return Me.boEnableControls
        End Get
        Set(ByVal value As Boolean)
            If ((Me.boEnableControls <> value)) Then
                Me.boEnableControls = value
                ' txtDescription is created in InitializeMoreComponent, which runs only outside
                ' design mode.
                Me.txtDescription.ReadOnly = Not value
            End If
        End Set
    End Property

    Private imaSmallLayout As Drawing.Image
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overridable Property SmallLayoutImage() As Drawing.Image
        Get
            Return imaSmallLayout
        End Get
        Set(ByVal value As Drawing.Image)
            If ((imaSmallLayout IsNot value)) Then
                imaSmallLayout = value
                ' For example, setting this while P1 is selected only stores the image; switching
                ' to P0 later shows it through T1_SelectedTabChanged.
                If ((Me.T1.SelectedTab Is P0)) Then
                    Me.picAllegato.Image = imaSmallLayout
                End If
            End If
        End Set
    End Property

    Private imaLargeLayout As Drawing.Image
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overridable Property LargeLayoutImage() As Drawing.Image
        Get
            Return imaLargeLayout
        End Get
        Set(ByVal value As Drawing.Image)
            If ((imaLargeLayout IsNot value)) Then
                imaLargeLayout = value
                ' Same rule as the small image, tied to tab P1.
                If ((Me.T1.SelectedTab Is P1)) Then
                    Me.picAllegato.Image = imaLargeLayout
                End If
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overridable Property Description() As String
        Get
            ' Reads and writes the text box directly. Setting it from code while the box has no
            ' focus raises no UserChangedText, since TextChanged is not subscribed then.
            Return Me.txtDescription.Text
        End Get
        Set(ByVal value As String)
            Me.txtDescription.Text = value
        End Set
    End Property

    Private boScrolling As Boolean = False
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Protected Overridable Property Scrolling() As Boolean
        Get
            Return boScrolling
        End Get
        Set(ByVal value As Boolean)
            ' True detaches panScroller_Paint and False reattaches it. The change check keeps at
            ' most one subscription, given that InitializeMoreComponent attached it once while the
            ' field was False.
            If (Me.boScrolling <> value) Then
                Me.boScrolling = value
                If (Not Framework.App.BaseApp.DesignMode) Then
                    If (Me.boScrolling) Then
                        RemoveHandler Me.panScroller.Paint, AddressOf panScroller_Paint
                    Else
                        AddHandler Me.panScroller.Paint, AddressOf panScroller_Paint
                    End If
                End If
            End If
        End Set
    End Property
#End Region

#Region " Initialization "
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The caption label, caption box and localized texts are built only at run time.
        If (Not Framework.App.BaseApp.DesignMode) Then
            InitializeMoreComponent()
        End If
    End Sub

    Private Sub InitializeMoreComponent()
        Me.SuspendLayout()
        Try
            ' Each tab caption and tooltip goes through BaseApp.GetString.
            Me.P0.Text = Framework.App.BaseApp.GetString("Formato anteprima")
            Me.P0.ToolTipText = Framework.App.BaseApp.GetString("Mostra un'anteprima dell'immagine in piccole dimensioni")
            Me.P1.Text = Framework.App.BaseApp.GetString("Formato A4")
            Me.P1.ToolTipText = Framework.App.BaseApp.GetString("Mostra l'immagine grande da stampare sul report immagini")

            Me.labDescription = New System.Windows.Forms.ToolStripLabel
            Me.labDescription.Name = "labDescription"
            Me.labDescription.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
            Me.labDescription.Size = New System.Drawing.Size(63, 22)
            Me.labDescription.Text = Framework.App.BaseApp.GetString("Didascalia") & ":"

            Me.txtDescription = New Bars.ToolStripPercentuageTextBox
            Me.txtDescription.MaxLength = 1024
            Me.txtDescription.Name = "txtDescription"
            Me.txtDescription.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
            Me.txtDescription.Percentuage = 1.0!
            Me.txtDescription.Size = New System.Drawing.Size(100, 25)
            ' These focus handlers decide when TextChanged is subscribed, which separates user
            ' typing from programmatic changes.
            AddHandler Me.txtDescription.GotFocus, AddressOf txtDS_GotFocus
            AddHandler Me.txtDescription.LostFocus, AddressOf txtDS_LostFocus

            AddHandler Me.panScroller.Paint, AddressOf panScroller_Paint
            ' Added in this order, so the strip shows the label before the caption box.
            Me.barDS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labDescription, Me.txtDescription})

            Framework.App.BaseApp.FixDefaultFont(Me.Controls)
        Catch ex As Exception
            ' A failure is logged and not rethrown; Finally still resumes layout, so the control
            ' is never left suspended.
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try
    End Sub
#End Region

#Region " Eventi Language "
    Private Sub T1_SelectedTabChanged(sender As Object, e As SelectedTabChangedEventArgs) Handles T1.SelectedTabChanged
        If ((Me.T1.SelectedTab Is P0)) Then
            Me.picAllegato.Image = Me.SmallLayoutImage
        ElseIf ((Me.T1.SelectedTab Is P1)) Then
            Me.picAllegato.Image = Me.LargeLayoutImage
        Else
            ' Any other selected tab leaves the picture box empty.
            Me.picAllegato.Image = Nothing
        End If
    End Sub

    Private Sub panScroller_Paint(sender As Object, e As PaintEventArgs)
    End Sub

    Private Sub panScroller_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs)
        If (Not Framework.App.BaseApp.DesignMode) Then
            ' For example, a ThumbTrack event sets Scrolling to True and the closing EndScroll
            ' sets it back to False.
            Me.Scrolling = (e.Type <> ScrollEventType.EndScroll)
        End If
    End Sub

    Private Sub txtDS_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        If (Me.boEnableControls) Then
            ' Removing before adding means repeated GotFocus calls leave a single subscription. VB
            ' treats delegates built from the same method and instance as equal, so the new
            ' delegate matches the stored one.
            RemoveHandler Me.txtDescription.TextChanged, New EventHandler(AddressOf Me.txtDS_TextChanged)
            AddHandler Me.txtDescription.TextChanged, New EventHandler(AddressOf Me.txtDS_TextChanged)
        End If
    End Sub

    Private Sub txtDS_LostFocus(ByVal sender As Object, ByVal e As EventArgs)
        ' Once focus is gone, later text changes, including those set through Description, no
        ' longer reach txtDS_TextChanged.
        RemoveHandler Me.txtDescription.TextChanged, New EventHandler(AddressOf Me.txtDS_TextChanged)
    End Sub

    Private Sub txtDS_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Checked again because EnableControls may turn False while the box still has focus.
        If (Me.boEnableControls) Then
            Me.OnUserChangedText()
        End If
    End Sub
#End Region

#Region "class FixedBackgroundPanel"
    ''' <summary>
    ''' A panel with a tiled background that scrolls its content while it controls redraw with
    ''' LockWindowUpdate.
    ''' </summary>
    Protected Friend Class FixedBackgroundPanel : Inherits Panel
        Protected Overrides Sub OnScroll(ByVal se As ScrollEventArgs)
            ' A First event locks redraw. ThumbTrack and ThumbPosition briefly unlock, repaint at
            ' once with Refresh, then lock again. Every other type releases the lock and queues a
            ' repaint.
            If (se.Type = ScrollEventType.First) Then
                NativeMethods.LockWindowUpdate(Me.Handle)
            ElseIf ((se.Type = ScrollEventType.ThumbTrack) Or (se.Type = ScrollEventType.ThumbPosition)) Then
                NativeMethods.LockWindowUpdate(IntPtr.Zero)
                Me.Refresh()
                NativeMethods.LockWindowUpdate(Me.Handle)
            Else
                NativeMethods.LockWindowUpdate(IntPtr.Zero)
                Me.Invalidate()
            End If
            MyBase.OnScroll(se)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If (Not Framework.App.BaseApp.DesignMode) Then
                ' The resource image and brush are disposed after every paint.
                Using imaBgTile As Drawing.Image = My.Resources.bgtile, tbBgRimozioneCliente As New TextureBrush(imaBgTile, Drawing2D.WrapMode.Tile)
                    e.Graphics.Clear(Me.BackColor)
                    ' The brush tiles from the graphics origin, not the scroll position, so the
                    ' pattern stays fixed while child content scrolls.
                    e.Graphics.FillRectangle(tbBgRimozioneCliente, e.ClipRectangle)
                End Using
            End If
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            ' Releases any redraw lock held by OnScroll, so leaving in the middle of a scroll
            ' cannot leave the window frozen.
            NativeMethods.LockWindowUpdate(IntPtr.Zero)
            Me.Invalidate()
            MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            ' The same release happens when the pointer leaves the panel.
            NativeMethods.LockWindowUpdate(IntPtr.Zero)
            Me.Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Public Sub New()
            MyBase.New()

            Me.AutoScroll = True
            ' With Opaque set, the system does not erase the background first; OnPaint clears it
            ' and draws the tiles itself.
            Me.SetStyle(ControlStyles.Opaque, True)
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        End Sub
    End Class
#End Region
End Class
End Namespace
