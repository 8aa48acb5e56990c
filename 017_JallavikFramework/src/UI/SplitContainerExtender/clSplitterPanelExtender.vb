' Subclasses a SplitterPanel's window so that, while no inner control fills the panel, it can
' paint a placeholder over it: a rounded dashed border, a centred message box and an optional
' clickable picture. It also places controls in the panel: toolstrips on each of the four edges,
' through collections whose add and remove events dock or remove them, and one Fill control, which
' is either a plain control or the host of a clSplitContainerExtender. The Parent setter ties
' HandleCreated and HandleDestroyed to AssignHandle and ReleaseHandle so that WndProc receives the
' panel's messages. After each WM_PAINT, WndProc calls proCustomPaint, which draws the border,
' then the text, then the picture, because the picture's position depends on the text box
' rectangle the text step stores. The mouse handlers reuse the picture rectangle stored during
' painting for the hover cursor and for click dispatch.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.EasyRender
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Jallavik.Framework.UI.SplitContainer


Namespace Jallavik.Framework.UI.SplitContainerExtender

    ''' <summary>
    ''' To define the SplitterPanel extender class as clSplitterPanelExtender
    ''' </summary>

    Public Class clSplitterPanelExtender
        Inherits NativeWindow

#Region "Private Constants"

        ''' <summary>
        ''' Width of the container control's border
        ''' </summary>
        Private Const BORDER_WIDTH As Integer = 10

        ''' <summary>
        ''' Space between the empty message and the empty message picture
        ''' </summary>
        Private Const SPACE_MIN As Integer = 3

#End Region

#Region "Private Variables"

        ''' <summary>
        ''' The panel whose handle this window subclasses and to whose Controls every toolstrip and
        ''' inner control is added. It is changed only through Parent, so the event wiring stays in
        ''' step with it.
        ''' </summary>
        Private cParent As SplitterPanel

        ''' <summary>
        ''' One toolstrip collection per dock side. Bars creates each one on first access. Nothing
        ''' means that side has never been used, and getVisibleRectangle then skips it.
        ''' </summary>
        Private lisBarTop As clToolStripCollection = Nothing
        Private lisBarBottom As clToolStripCollection = Nothing
        Private lisBarLeft As clToolStripCollection = Nothing
        Private lisBarRight As clToolStripCollection = Nothing

        ''' <summary>
        ''' The control docked Fill in the panel. When an inner split container is used, this holds
        ''' the container's host control rather than the container itself. While it is not Nothing,
        ''' NeedCustomDraw is False and no placeholder is painted.
        ''' </summary>
        Private ctrlInnerControl As Control = Nothing
        Private cInnerSplitterContainer As clSplitContainerExtender = Nothing

        ''' <summary>
        ''' Bounds of the message box from the last paint, or Empty when there is no message.
        ''' proCustomPaintImage reads it to place the picture just below the text.
        ''' </summary>
        Private rectEmptyMessageRectangle As Rectangle = Rectangle.Empty
        Private sEmptyMessage As String = String.Empty
        ''' <summary>
        ''' Bounds of the picture from the last paint, in panel client coordinates. The mouse
        ''' handlers use it for hit testing, and Empty means no picture was drawn.
        ''' </summary>
        Private rectEmptyMessagePictureRectangle As Rectangle = Rectangle.Empty
        Private imaEmptyMessagePicture As Image = Nothing

        ''' <summary>
        ''' The delegate list run when the placeholder picture is clicked. It is built up by the
        ''' EmptyMessagePictureClickEventHandler setter.
        ''' </summary>
        Private deleEmptyMessagePictureClickEventHandler As EventHandler = Nothing
        ''' <summary>
        ''' Explicit font for the message. When it is Nothing, EmptyMessageFont falls back to the
        ''' panel's font.
        ''' </summary>
        Private fntEmptyMessageFont As Font

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Get the control that is extended
        ''' </summary>
        Public Overridable Property Parent() As SplitterPanel
            Get
                Return cParent
            End Get
            Protected Set(value As SplitterPanel)
                ' Detaches from the old panel before switching. Its handlers are removed and its
                ' handle released, so its messages stop reaching WndProc and reassigning the same
                ' panel does not subscribe twice.
                If (cParent IsNot Nothing) Then
                    RemoveHandler cParent.MouseMove, AddressOf parent_MouseMove
                    RemoveHandler cParent.MouseClick, AddressOf parent_MouseClick
                    RemoveHandler cParent.HandleCreated, AddressOf parent_HandleCreated
                    RemoveHandler cParent.HandleDestroyed, AddressOf parent_HandleDestroyed

                    ReleaseHandle()
                End If

                cParent = value

                If (cParent IsNot Nothing) Then
                    ' No handle is assigned here. AssignHandle runs only when the panel raises
                    ' HandleCreated, so subclassing starts with the next handle creation.
                    AddHandler cParent.HandleCreated, AddressOf parent_HandleCreated
                    AddHandler cParent.HandleDestroyed, AddressOf parent_HandleDestroyed
                    AddHandler cParent.MouseClick, AddressOf parent_MouseClick
                    AddHandler cParent.MouseMove, AddressOf parent_MouseMove
                End If
            End Set
        End Property

        ''' <summary>
        ''' Get the toolstrip list corresponding to the passed dock style and create them if not exists
        ''' </summary>
        ''' <param name="iDockStyle">Toolstrip position</param>
        Default Public ReadOnly Property Bars(iDockStyle As DockStyle) As clToolStripCollection
            Get
                ' Each side's collection is created and hooked once, and its added event later
                ' docks new strips to the matching edge. Any other DockStyle, such as Fill or
                ' None, returns Nothing.
                Select Case (iDockStyle)
                    Case DockStyle.Top
                        If (lisBarTop Is Nothing) Then
                            lisBarTop = New clToolStripCollection
                            AddHandler lisBarTop.eToolStripAdded, AddressOf lisBar_ToolStripAdded
                            AddHandler lisBarTop.eToolStripRemoved, AddressOf lisBar_ToolStripRemoved
                        End If
                        Return lisBarTop
                    Case DockStyle.Bottom
                        If (lisBarBottom Is Nothing) Then
                            lisBarBottom = New clToolStripCollection
                            AddHandler lisBarBottom.eToolStripAdded, AddressOf lisBar_ToolStripAdded
                            AddHandler lisBarBottom.eToolStripRemoved, AddressOf lisBar_ToolStripRemoved
                        End If
                        Return lisBarBottom
                    Case DockStyle.Left
                        If (lisBarLeft Is Nothing) Then
                            lisBarLeft = New clToolStripCollection
                            AddHandler lisBarLeft.eToolStripAdded, AddressOf lisBar_ToolStripAdded
                            AddHandler lisBarLeft.eToolStripRemoved, AddressOf lisBar_ToolStripRemoved
                        End If
                        Return lisBarLeft
                    Case DockStyle.Right
                        If (lisBarRight Is Nothing) Then
                            lisBarRight = New clToolStripCollection
                            AddHandler lisBarRight.eToolStripAdded, AddressOf lisBar_ToolStripAdded
                            AddHandler lisBarRight.eToolStripRemoved, AddressOf lisBar_ToolStripRemoved
                        End If
                        Return lisBarRight
                End Select
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Get or set the inner control filling the remaining area
        ''' </summary>
        ''' <remarks>Inner control is overwritten without notify if one still exists</remarks>
        Public Property InnerControl() As Control
            Get
                Return ctrlInnerControl
            End Get
            Set(ByVal value As Control)

                ' Toolstrips and SplitContainers are refused because they have their own entry
                ' points: Bars for strips and InnerSplitterContainer for split containers.
                If (TypeOf value Is ToolStrip) Then
                    Throw New ArgumentException("For toolstrips use Bars properties")
                End If

                If (TypeOf value Is System.Windows.Forms.SplitContainer) Then
                    Throw New ArgumentException("For SplitContainer instances, use the InnerSplitterContainer property.")
                End If

                ' The old control is removed only when a different one is assigned. Removing it
                ' raises its ParentChanged, and ctrlInnerControl_ParentChanged then clears the
                ' field and unhooks the handler.
                If (ctrlInnerControl IsNot Nothing AndAlso ctrlInnerControl IsNot value) Then
                    proRemoveControl(ctrlInnerControl)
                End If

                ' A plain control replaces any recorded split container, so that reference is
                ' dropped.
                If (Not cInnerSplitterContainer Is Nothing) Then
                    cInnerSplitterContainer = Nothing
                End If

                If (value IsNot Nothing) Then
                    ' AddControlCustomPosition returns True only when the control is newly added
                    ' to the panel. A control that is already among the panel's Controls is only
                    ' re-docked, and the field and ParentChanged subscription stay as they were,
                    ' so reassigning the same control does not subscribe twice.
                    If (Me.AddControlCustomPosition(value, DockStyle.Fill)) Then
                        ctrlInnerControl = value
                        AddHandler ctrlInnerControl.ParentChanged, AddressOf ctrlInnerControl_ParentChanged
                    End If
                Else
                    ctrlInnerControl = Nothing
                End If

                ' Invalidate(True) also repaints child controls, and Update paints at once, so the
                ' placeholder appears or disappears straight away. Parent must be set at this
                ' point.
                Parent.Invalidate(True)
                Parent.Update()
            End Set
        End Property


        ''' <summary>
        ''' Get or set the inner SplitContainerEx instance
        ''' </summary>
        ''' <remarks>For SplitContainerEx instances, use this instead of Me.InnerControl to keep the InnerControl reference</remarks>
        Public Property InnerSplitterContainer() As clSplitContainerExtender
            Get
                Return cInnerSplitterContainer

            End Get
            Set(ByVal value As clSplitContainerExtender)

                ' The control that actually gets docked is the container's Parent, its host, not
                ' the container itself. A Nothing value leaves ctrlparent as Nothing.
                Dim ctrlparent As Control = Nothing

                If (value Is Nothing) Then
                    ' -> no problem - simple remove it
                    ctrlparent = Nothing
                Else
                    ctrlparent = value.Parent
                End If

                ' The current inner control is kept only when it is already this container's host.
                ' Any other inner control is removed first.
                If (ctrlInnerControl IsNot Nothing AndAlso ctrlInnerControl IsNot ctrlparent) Then
                    proRemoveControl(ctrlInnerControl)
                End If

                If (value IsNot Nothing) Then
                    ' Adding the host to the panel's Controls moves it out of its previous parent.
                    ' The container and its host are recorded only if that add succeeds.
                    If (Me.AddControlCustomPosition(value.Parent, DockStyle.Fill)) Then
                        cInnerSplitterContainer = value
                        ctrlInnerControl = value.Parent
                        AddHandler ctrlInnerControl.ParentChanged, AddressOf ctrlInnerControl_ParentChanged
                    End If
                Else
                    cInnerSplitterContainer = Nothing
                    ctrlInnerControl = Nothing
                End If

            End Set
        End Property

        ''' <summary>
        ''' Get or set the standard message displaying when no control is embedded
        ''' </summary>
        Public Property EmptyMessage() As String
            Get
                Return sEmptyMessage
            End Get
            Set(ByVal value As String)
                ' A repaint is requested only while the placeholder can be visible, which means no
                ' inner control and an attached panel.
                sEmptyMessage = value
                If (InnerControl Is Nothing AndAlso Parent IsNot Nothing) Then

                    Parent.Invalidate()
                    Parent.Update()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Get or set the standard picture displaying when no control is embedded
        ''' </summary>
        Public Property EmptyMessagePicture() As Image
            Get
                Return imaEmptyMessagePicture
            End Get
            Set(ByVal value As Image)
                imaEmptyMessagePicture = value
                If (InnerControl Is Nothing AndAlso Parent IsNot Nothing) Then
                    Parent.Invalidate()
                    Parent.Update()
                End If
            End Set
        End Property

        ''' <summary>
        ''' The setter accumulates rather than replaces. A non-Nothing value is combined with the
        ''' delegates already stored, and Nothing clears them all. For example, setting A and then B
        ''' makes a picture click run A and then B. The getter is protected, so outside code can
        ''' only add or clear.
        ''' </summary>
        Public Overridable Property EmptyMessagePictureClickEventHandler() As EventHandler
            Protected Get
                Return deleEmptyMessagePictureClickEventHandler
            End Get
            Set(ByVal Value As EventHandler)
                If (Value Is Nothing) Then
                    deleEmptyMessagePictureClickEventHandler = Value
                ElseIf deleEmptyMessagePictureClickEventHandler Is Nothing Then
                    deleEmptyMessagePictureClickEventHandler = Value
                Else
                    deleEmptyMessagePictureClickEventHandler = DirectCast([Delegate].Combine(deleEmptyMessagePictureClickEventHandler, Value), EventHandler)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Falls back to Parent.Font when no font is stored. The constructor stores a 22-point
        ''' font, so the fallback applies only after the property is set to Nothing.
        ''' </summary>
        Public Property EmptyMessageFont() As Font
            Get
                If fntEmptyMessageFont Is Nothing Then
                    Return Parent.Font
                Else
                    Return fntEmptyMessageFont
                End If

            End Get

            Set(ByVal Value As Font)
                fntEmptyMessageFont = Value
            End Set
        End Property

        ''' <summary>
        ''' Get or set the Collapsed status of the just extended PaneL
        ''' </summary>
        ''' <remarks>For collapsing a panel, use Me.Collapsed. For forced collapsing use SplitContainer.</remarks>
        Public Property Collapsed() As Boolean
            Get
                ' Only a panel hosted directly in a SplitContainer can report collapsed. The
                ' matching side is found by comparing references with Panel1 and Panel2, and
                ' anything else reads as False.
                Dim boCollapsed As Boolean = False

                If (Parent IsNot Nothing AndAlso Parent.Parent IsNot Nothing AndAlso TypeOf Parent.Parent Is System.Windows.Forms.SplitContainer) Then
                    Dim sctContainer As System.Windows.Forms.SplitContainer = DirectCast(Parent.Parent, System.Windows.Forms.SplitContainer)

                    If (sctContainer.Panel1 Is Parent) Then
                        boCollapsed = sctContainer.Panel1Collapsed
                    ElseIf (sctContainer.Panel2 Is Parent) Then
                        boCollapsed = sctContainer.Panel2Collapsed
                    End If
                End If

                Return boCollapsed
            End Get
            Set(ByVal Value As Boolean)
                ' Writes the matching Panel1Collapsed or Panel2Collapsed. When the panel is not
                ' inside a SplitContainer, the value is ignored.
                If (Parent IsNot Nothing AndAlso Parent.Parent IsNot Nothing AndAlso TypeOf Parent.Parent Is System.Windows.Forms.SplitContainer) Then
                    Dim sctContainer As System.Windows.Forms.SplitContainer = DirectCast(Parent.Parent, System.Windows.Forms.SplitContainer)

                    If (sctContainer.Panel1 Is Parent) Then
                        sctContainer.Panel1Collapsed = Value
                    ElseIf (sctContainer.Panel2 Is Parent) Then
                        sctContainer.Panel2Collapsed = Value
                    End If
                End If
            End Set
        End Property

#End Region

#Region "Protected Methods"

        ''' <summary>
        ''' Docks a control in the panel. It returns True when the control was newly added, or when
        ''' ctrlControl is Nothing, in which case nothing changes. It returns False when the control
        ''' was already present, even if its Dock was updated, and also when any exception occurs.
        ''' </summary>
        Public Overridable Function AddControlCustomPosition(ByVal ctrlControl As Control, ByVal iDockStyle As DockStyle) As Boolean

            Dim boResult As Boolean = True

            Try

                If (ctrlControl IsNot Nothing) Then

                    ' A control owned by another container is detached first, so the Contains
                    ' check below sees it as new.
                    If (Not ctrlControl.Parent Is Nothing AndAlso ctrlControl.Parent IsNot Parent) Then
                        ctrlControl.Parent.Controls.Remove(ctrlControl)
                    End If


                    If (Not Parent.Controls.Contains(ctrlControl)) Then
                        Parent.Controls.Add(ctrlControl)

                        ' Dock is set after the control is added to the panel.
                        ctrlControl.Dock = iDockStyle

                        If iDockStyle = DockStyle.Fill Then
                            ' WinForms lays out docked controls in reverse z-order, so bringing a
                            ' Fill control to the front makes it take only the space left after
                            ' the edge-docked toolstrips.
                            ctrlControl.BringToFront()
                        Else
                            ' -> nothing to do
                        End If

                        ctrlControl.PerformLayout()
                    Else
                        ' -> control still exists 

                        If (ctrlControl.Dock <> iDockStyle) Then
                            ctrlControl.Dock = iDockStyle

                            If iDockStyle = DockStyle.Fill Then
                                ctrlControl.BringToFront()
                            Else
                                ' -> nothing to do
                            End If


                            ctrlControl.PerformLayout()
                        End If

                        ' False tells callers the control was not newly added.
                        ' lisBar_ToolStripAdded turns this into Cancel, and the inner-control
                        ' setters then skip recording the control.
                        boResult = False
                    End If

                End If

            Catch ex As Exception
                ' Any failure while moving or docking is reported as False, which also cancels a
                ' toolstrip add.
                boResult = False
            End Try

            Return boResult

        End Function

        ''' <summary>
        ''' True only when no inner control is present and at least one of the message or the
        ''' picture is set. This gates WndProc painting, proCustomPaint and both mouse handlers.
        ''' </summary>
        Protected Overridable ReadOnly Property NeedCustomDraw() As Boolean
            Get
                If InnerControl Is Nothing Then

                    If (Not String.IsNullOrEmpty(EmptyMessage)) Or (EmptyMessagePicture IsNot Nothing) Then
                        Return True
                    Else
                        Return False
                    End If

                Else
                    Return False
                End If

            End Get

        End Property

        ''' <summary>
        ''' Removes the control only if it is currently in the panel's Controls. Nothing and
        ''' controls owned elsewhere are ignored.
        ''' </summary>
        Protected Overridable Sub proRemoveControl(ByVal ctrlControl As Control)

            If (Not ctrlControl Is Nothing AndAlso Parent.Controls.Contains(ctrlControl)) Then
                Parent.Controls.Remove(ctrlControl)
            End If

        End Sub

#End Region


#Region "Overrides"


        ''' <summary>
        ''' The base procedure runs first, so the panel paints itself normally. The placeholder is
        ''' then drawn over the top when needed.
        ''' </summary>
        Protected Overrides Sub WndProc(ByRef m As Message)

            Call MyBase.WndProc(m)

            If (Me.NeedCustomDraw) Then

                ' 
                ' -> check incoming messages
                '
                Select Case (m.Msg)

                    ' The Graphics comes from the panel's own handle, so drawing uses panel client
                    ' coordinates. These match the mouse event locations used for hit testing. The
                    ' border is always requested on this path.
                    Case CInt(NativeMethods.Message.WM_PAINT)

                        ' -> redraw
                        Dim grPaint As Graphics = Graphics.FromHwnd(Parent.Handle)
                        Try
                            Me.proCustomPaint(grPaint, True)
                        Finally
                            grPaint.Dispose()
                        End Try

                    ' WM_NCCALCSIZE gets no extra handling here, so the base procedure's
                    ' non-client calculation stands.
                    Case CInt(NativeMethods.Message.WM_NCCALCSIZE)

                    Case Else

                        ' do nothing

                End Select

            End If

        End Sub

        ''' <summary>
        ''' Starts from the clip bounds inset by 1 px on every side, then removes the space of each
        ''' visible toolstrip, stacking strips that share a side. For example, with clip bounds
        ''' 0,0,200x100 and one visible 25 px top strip, X=1, Y=26, W=198 and H=73. Hidden strips
        ''' take no space.
        ''' </summary>
        Protected Overridable Function getVisibleRectangle(ByVal grOutput As Graphics) As Rectangle

            Dim rectCanvas As Rectangle = Rectangle.Empty

            Dim intCanvasX As Integer = CInt(grOutput.VisibleClipBounds.X + 1)
            Dim intCanvasY As Integer = CInt(grOutput.VisibleClipBounds.Y + 1)
            Dim intCanvasWidth As Integer = CInt(grOutput.VisibleClipBounds.Width - 2)
            Dim intCanvasHeight As Integer = CInt(grOutput.VisibleClipBounds.Height - 2)

            If Not lisBarTop Is Nothing Then
                For Each tsBar As ToolStrip In lisBarTop
                    If tsBar.Visible Then
                        intCanvasY += tsBar.Height
                        intCanvasHeight -= tsBar.Height
                    Else
                        ' nothing todo
                    End If
                Next
            Else
                ' nothing todo
            End If

            If Not lisBarBottom Is Nothing Then
                For Each tsBar As ToolStrip In lisBarBottom
                    If tsBar.Visible Then
                        intCanvasHeight -= tsBar.Height
                    Else
                        ' nothing todo
                    End If
                Next
            Else
                ' nothing todo
            End If

            If Not lisBarLeft Is Nothing Then
                For Each tsBar As ToolStrip In lisBarLeft
                    If tsBar.Visible Then
                        intCanvasX += tsBar.Width
                        intCanvasWidth -= tsBar.Width
                    Else
                        ' nothing todo
                    End If
                Next
            Else
                ' nothing todo
            End If

            If Not lisBarRight Is Nothing Then
                For Each tsBar As ToolStrip In lisBarRight
                    If tsBar.Visible Then
                        intCanvasWidth -= tsBar.Width
                    Else
                        ' nothing todo
                    End If
                Next
            Else
                ' nothing todo
            End If

            ' When the strips use up all the space, width and height are clamped to 1, so later
            ' centring maths never works with a zero or negative size.
            If (intCanvasWidth <= 0) Then
                intCanvasWidth = 1
            End If

            If (intCanvasHeight <= 0) Then
                intCanvasHeight = 1
            End If

            Return New Rectangle(intCanvasX, intCanvasY, intCanvasWidth, intCanvasHeight)

        End Function

        ''' <summary>
        ''' Fills the whole clip region with the panel's BackColor, hiding the base paint, then
        ''' draws the border, text and picture inside the canvas left by the toolstrips. Text must
        ''' come before the picture because the picture's position reads the rectangle the text step
        ''' stores. Each missing element resets its stored rectangle, so neither placement nor hit
        ''' tests use stale bounds.
        ''' </summary>
        Protected Overridable Sub proCustomPaint(ByRef grOutput As Graphics, ByVal boBorder As Boolean)

            ' paint background and message
            If (Me.NeedCustomDraw) Then

                ' rectRegion is the full clip area used for the background fill. rectCanvas,
                ' below, excludes the toolstrip space and frames the placeholder.
                Dim rectRegion As Rectangle = New Rectangle( _
                CInt(grOutput.VisibleClipBounds.X), _
                CInt(grOutput.VisibleClipBounds.Y), _
                CInt(grOutput.VisibleClipBounds.Width), _
                CInt(grOutput.VisibleClipBounds.Height))

                Dim rectCanvas As Rectangle = Me.getVisibleRectangle(grOutput)


                ' Clear background
                Using sbrBackGround As New SolidBrush(Parent.BackColor)
                    grOutput.FillRectangle(sbrBackGround, rectRegion)

                End Using

                ' Anti-aliasing is set before the border so the dashes and corner arcs are
                ' smoothed.
                grOutput.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

                ' draw border
                If (boBorder) Then
                    Me.proCustomPaintBackgroundBorderEx(grOutput, rectCanvas)
                Else
                    ' nothing to do
                End If

                ' draw text
                If Not String.IsNullOrEmpty(EmptyMessage) Then
                    Me.proCustomPaintText(grOutput, rectCanvas)
                Else
                    ' -> reset string drawing region
                    rectEmptyMessageRectangle = Rectangle.Empty
                End If

                ' draw image
                If (EmptyMessagePicture IsNot Nothing) Then
                    Me.proCustomPaintImage(grOutput, rectCanvas)
                Else
                    ' -> reset image drawing region
                    rectEmptyMessagePictureRectangle = Rectangle.Empty
                End If

            Else
                ' nothing to do
            End If


        End Sub

        ''' <summary>
        ''' Draws a plain dashed rectangle along the canvas edges with a 5 px ButtonShadow pen,
        ''' using 5 units of dash and 5 units of gap. Any drawing exception is swallowed, so a
        ''' failed border never stops the paint.
        ''' </summary>
        Protected Overridable Sub proCustomPaintBackgroundBorder(ByRef grOutput As Graphics, ByRef rectVisibleRectangle As Rectangle)

            Try

                Dim iDashLength As Integer = 5
                Dim iSpaceDashLength As Integer = 5

                Using pnBorder As New Pen(System.Drawing.SystemColors.ButtonShadow, 5)

                    pnBorder.DashStyle = Drawing2D.DashStyle.Dash
                    pnBorder.DashPattern = New Single() {iDashLength, iSpaceDashLength}

                    grOutput.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

                    Dim ptPointArray() As Point = New Point() {New Point(rectVisibleRectangle.X, rectVisibleRectangle.Y), New Point(rectVisibleRectangle.Right, rectVisibleRectangle.Y), New Point(rectVisibleRectangle.Right, rectVisibleRectangle.Bottom), New Point(rectVisibleRectangle.X, rectVisibleRectangle.Bottom)}

                    grOutput.DrawLine(pnBorder, ptPointArray(0), ptPointArray(1))
                    grOutput.DrawLine(pnBorder, ptPointArray(1), ptPointArray(2))
                    grOutput.DrawLine(pnBorder, ptPointArray(3), ptPointArray(2))
                    grOutput.DrawLine(pnBorder, ptPointArray(0), ptPointArray(3))

                End Using

            Catch ex As Exception
                ' Nothing todo
            End Try

        End Sub

        ''' <summary>
        ''' Draws a dashed border with solid rounded corners. Each straight side is shortened at
        ''' both ends by iRoundAngle plus iAngleWidth, which is 55 px. The corners are 90-degree
        ''' arcs inside 50x50 boxes at the canvas corners. For example, with canvas X=1 and width
        ''' 198, the top line runs from x=56 to x=144.
        ''' </summary>
        Protected Overridable Sub proCustomPaintBackgroundBorderEx(ByRef grOutput As Graphics, ByRef rectVisibleRectangle As Rectangle)

            Try

                Dim iDashLength As Integer = 5, iSpaceDashLength As Integer = 5, iRoundAngle As Integer = 5
                Dim prExternal As Integer = rectVisibleRectangle.X + rectVisibleRectangle.Width
                Dim pbExternal As Integer = rectVisibleRectangle.Y + rectVisibleRectangle.Height
                Dim prInternal As Integer = prExternal - iRoundAngle
                Dim pbInternal As Integer = pbExternal - iRoundAngle
                Dim pxInternal As Integer = rectVisibleRectangle.X + iRoundAngle
                Dim pyInternal As Integer = rectVisibleRectangle.Y + iRoundAngle
                ' The corner arc's bounding square, which is 5 times BORDER_WIDTH, or 50 px.
                Dim iAngleWidth As Integer = iRoundAngle * BORDER_WIDTH
                Dim pxrExternal As Integer = prExternal - iAngleWidth
                Dim pybExternal As Integer = pbExternal - iAngleWidth

                ' draw lines
                Using pnBorder As New Pen(SystemColors.ButtonShadow, 5)
                    pnBorder.DashStyle = Drawing2D.DashStyle.Dash
                    pnBorder.DashPattern = New Single() {iDashLength, iSpaceDashLength}

                    ' draw top
                    grOutput.DrawLine(pnBorder, CInt(pxInternal + iAngleWidth), CInt(rectVisibleRectangle.Y), CInt(prInternal - iAngleWidth), CInt(rectVisibleRectangle.Y))
                    ' draw right
                    grOutput.DrawLine(pnBorder, CInt(prExternal), CInt(pyInternal + iAngleWidth), CInt(prExternal), CInt(pbInternal - iAngleWidth))
                    ' draw bottom
                    grOutput.DrawLine(pnBorder, CInt(pxInternal + iAngleWidth), CInt(pbExternal), CInt(prInternal - iAngleWidth), CInt(pbExternal))
                    ' draw left
                    grOutput.DrawLine(pnBorder, CInt(rectVisibleRectangle.X), CInt(pyInternal + iAngleWidth), CInt(rectVisibleRectangle.X), CInt(pbInternal - iAngleWidth))
                End Using

                ' draw angles
                Using pnBorder As New Pen(SystemColors.ButtonShadow, 5)
                    ' draw top left
                    grOutput.DrawArc(pnBorder, CInt(rectVisibleRectangle.X), rectVisibleRectangle.Y, iAngleWidth, iAngleWidth, 180, 90)
                    ' draw top right
                    grOutput.DrawArc(pnBorder, pxrExternal, CInt(rectVisibleRectangle.Y), iAngleWidth, iAngleWidth, 270, 90)
                    ' draw bottom right
                    grOutput.DrawArc(pnBorder, pxrExternal, pybExternal, iAngleWidth, iAngleWidth, 0, 90)
                    ' draw bottom left
                    grOutput.DrawArc(pnBorder, CInt(rectVisibleRectangle.X), pybExternal, iAngleWidth, iAngleWidth, 90, 90)
                End Using

            Catch ex As Exception
                ' Nothing todo
            End Try

        End Sub

        ''' <summary>
        ''' Measures the message within the canvas size so long text wraps inside it, pads the
        ''' result by 6 px, and centres it horizontally. When a picture is present, the text box,
        ''' SPACE_MIN and the picture height are centred vertically as one stack. Example: with a
        ''' canvas Y=0 and H=300, a 40 px box and a 64 px picture, the box top is (300-107)\2=96 and
        ''' the picture sits at 139, ending at 203.
        ''' </summary>
        Protected Overridable Sub proCustomPaintText(ByRef grOutput As Graphics, ByRef rectVisibleRectangle As Rectangle)

            Try

                Dim grPath As Drawing2D.GraphicsPath = Nothing
                Dim sfText As SizeF = Size.Empty

                Dim brushFontBckground As Color = Color.Gray

                Using sfFormat As New StringFormat
                    sfFormat.Alignment = StringAlignment.Center
                    sfFormat.LineAlignment = StringAlignment.Center

                    Using pnBorder As New Pen(Parent.ForeColor)


                        ' When a theme manager exists, it supplies the text rendering hint and the
                        ' box fill colour. Otherwise the box is gray and the system default hint
                        ' is used.
                        If (BaseApp.Current.ThemeMan IsNot Nothing) Then
                            grOutput.TextRenderingHint = BaseApp.Current.ThemeMan(ApplicationUIElement.Default)
                            brushFontBckground = BaseApp.Current.ThemeMan.ApplicationColor(ApplicationUIElement.BackGround)
                        Else
                            grOutput.TextRenderingHint = Drawing.Text.TextRenderingHint.SystemDefault
                        End If

                        ' Passing the canvas size as the layout limit makes long messages wrap
                        ' instead of overflowing the canvas.
                        sfText = grOutput.MeasureString(EmptyMessage, EmptyMessageFont, rectVisibleRectangle.Size, sfFormat)

                        Dim intSubTextBoxWidth As Integer = CInt(sfText.Width + 6)
                        Dim intSubTextBoxHeight As Integer = CInt(sfText.Height + 6)
                        Dim intSubTextBoxLeft As Integer = CInt(rectVisibleRectangle.Width - intSubTextBoxWidth) \ 2 + rectVisibleRectangle.X
                        Dim intSubTextBoxTop As Integer

                        If (EmptyMessagePicture IsNot Nothing) Then
                            intSubTextBoxTop = CInt(rectVisibleRectangle.Height - (intSubTextBoxHeight + SPACE_MIN + EmptyMessagePicture.Height)) \ 2 + rectVisibleRectangle.Y
                        Else
                            intSubTextBoxTop = CInt(rectVisibleRectangle.Height - intSubTextBoxHeight) \ 2 + rectVisibleRectangle.Y
                        End If

                        ' Stored for proCustomPaintImage, which runs right after this and places
                        ' the picture below this box.
                        rectEmptyMessageRectangle = New Rectangle(intSubTextBoxLeft, intSubTextBoxTop, intSubTextBoxWidth, intSubTextBoxHeight)

                        ' The rounded path is filled with the theme or gray colour, then outlined
                        ' in black. The message is drawn on top in the panel's ForeColor through
                        ' the pen's brush.
                        grPath = RoundedRectangle.Create(rectEmptyMessageRectangle, 5)

                        Using brushFontBackgroud As New SolidBrush(brushFontBckground)
                            grOutput.FillPath(brushFontBackgroud, grPath)
                        End Using

                        grOutput.DrawPath(Pens.Black, grPath)
                        grPath.Dispose()

                        grOutput.DrawString(EmptyMessage, EmptyMessageFont, pnBorder.Brush, rectEmptyMessageRectangle, sfFormat)


                    End Using

                End Using

            Catch ex As Exception
                ' Nothing todo
            End Try

        End Sub

        ''' <summary>
        ''' Centres the picture horizontally in the canvas. It is placed SPACE_MIN pixels below the
        ''' stored text box, or centred vertically when no text was drawn. The image is drawn at its
        ''' own size without scaling, and its bounds are kept for the mouse hit tests.
        ''' </summary>
        Protected Overridable Sub proCustomPaintImage(ByRef grOutput As Graphics, ByRef rectVisibleRectangle As Rectangle)
            Try

                Dim intImageLeft As Integer = CInt((rectVisibleRectangle.Width - EmptyMessagePicture.Width) / 2 + rectVisibleRectangle.X)
                Dim intImageTop As Integer = 0

                If (Not rectEmptyMessageRectangle.IsEmpty) Then
                    intImageTop = rectEmptyMessageRectangle.Bottom + SPACE_MIN
                Else
                    intImageTop = CInt((rectVisibleRectangle.Height - EmptyMessagePicture.Height) / 2 + rectVisibleRectangle.Y)
                End If

                rectEmptyMessagePictureRectangle = New Rectangle(intImageLeft, intImageTop, EmptyMessagePicture.Width, EmptyMessagePicture.Height)

                grOutput.DrawImage(EmptyMessagePicture, rectEmptyMessagePictureRectangle.Location)

            Catch ex As Exception
                ' Nothing todo
            End Try
        End Sub

        ''' <summary>
        ''' Paints the full clip area with the panel's BackColor, then draws a rectangle with a 5 px
        ''' dotted pen and round caps, inset 5 px from the clip bounds. It does this only while a
        ''' message is set and no inner control exists.
        ''' </summary>
        Protected Overridable Sub proCustomPaintNonClientArea(ByVal grCanvas As Graphics)

            If Not String.IsNullOrEmpty(EmptyMessage) AndAlso Me.InnerControl Is Nothing Then
                Dim rectParentWindow As New Rectangle(CInt(grCanvas.VisibleClipBounds.X), CInt(grCanvas.VisibleClipBounds.Y), CInt(grCanvas.VisibleClipBounds.Width), CInt(grCanvas.VisibleClipBounds.Height))

                ' The 5 px inset on each side takes 10 px off the width and the height. For
                ' example, clip bounds of 0,0,200x100 give a border rectangle of 5,5,190x90.
                Dim rectBorder As New Rectangle(CInt(grCanvas.VisibleClipBounds.X + 5), CInt(grCanvas.VisibleClipBounds.Y + 5), CInt(grCanvas.VisibleClipBounds.Width - 10), CInt(grCanvas.VisibleClipBounds.Height - 10))

                ' Clear background
                Using sbrBackGround As New SolidBrush(Me.Parent.BackColor)
                    grCanvas.FillRectangle(sbrBackGround, rectParentWindow)

                End Using

                ' draw the dashes
                Using pnDash As New Pen(SystemColors.ButtonShadow, 5)
                    pnDash.DashStyle = Drawing2D.DashStyle.Dot
                    pnDash.DashCap = Drawing2D.DashCap.Round
                    pnDash.StartCap = Drawing2D.LineCap.Round
                    pnDash.EndCap = Drawing2D.LineCap.Round
                    pnDash.DashOffset = 30
                    pnDash.LineJoin = Drawing2D.LineJoin.Round

                    grCanvas.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

                    Dim ptPointArray() As Point = New Point() {New Point(rectBorder.X, rectBorder.Y), New Point(rectBorder.Right, rectBorder.Y), New Point(rectBorder.Right, rectBorder.Bottom), New Point(rectBorder.X, rectBorder.Bottom)}
                    grCanvas.DrawLine(pnDash, ptPointArray(0), ptPointArray(1))
                    grCanvas.DrawLine(pnDash, ptPointArray(1), ptPointArray(2))
                    grCanvas.DrawLine(pnDash, ptPointArray(3), ptPointArray(2))
                    grCanvas.DrawLine(pnDash, ptPointArray(0), ptPointArray(3))
                End Using

            Else
                ' Nothing todo
            End If


        End Sub

#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Handles the Non Client area for draw a custom border gap.
        ''' </summary>
        ''' <param name="m">The WM_NCCALCSIZE message</param>
        ''' <remarks>
        ''' Middle Low Level MessageProcedure.
        ''' Hi Level of WM_NCCALCTSIZE
        ''' </remarks>
        Private Sub priWmNCCalcSize(ByRef m As Message)

            ' Both branches read the proposed rectangle from the structure lParam points to: a
            ' bare RECT when wParam is FALSE, or the rectProposed field of NCCALCSIZE_PARAMS when
            ' it is TRUE. Each branch shrinks that rectangle through priRecalcNonClientArea and
            ' writes the structure back in place.
            Dim rectClient As Rectangle

            'first get memory to a rectangle structure

            If (m.WParam = Jallavik.Framework.NativeMethods.FALSE) Then

                ' wParam == FALSE
                ' lParam points to a RECT

                '// No more structure information is given other than the
                '// proposed 'window' rectangle. The resulting client-area
                '// rectangle must be calculated from the given 'window'
                '// rectangle.
                Dim rect As Jallavik.Framework.NativeMethods.RECT = DirectCast(m.GetLParam(GetType(Jallavik.Framework.NativeMethods.RECT)), Jallavik.Framework.NativeMethods.RECT)

                rectClient = rect.Rect
                ' the managing has been moved to the generalized procedure ONLY
                Call Me.priRecalcNonClientArea(rectClient)

                rect = Jallavik.Framework.NativeMethods.RECT.FromRectangle(rectClient)
                ' The result must be written back to the unmanaged memory, because Windows reads
                ' the client rectangle from lParam and not from the managed copy.
                Marshal.StructureToPtr(rect, m.LParam, False)

            ElseIf m.WParam = Jallavik.Framework.NativeMethods.TRUE Then

                ' wParam == TRUE
                ' lParam points to an NCCALCSIZE_PARAMS

                Dim bounds As Jallavik.Framework.NativeMethods.NCCALCSIZE_PARAMS = DirectCast(m.GetLParam(GetType(Jallavik.Framework.NativeMethods.NCCALCSIZE_PARAMS)), Jallavik.Framework.NativeMethods.NCCALCSIZE_PARAMS)


                rectClient = bounds.rectProposed.Rect
                ' the managing has been moved to the generalized procedure ONLY
                Call Me.priRecalcNonClientArea(rectClient)

                bounds.rectProposed = Jallavik.Framework.NativeMethods.RECT.FromRectangle(rectClient)
                Marshal.StructureToPtr(bounds, m.LParam, False)
            End If

            ' FALSE is returned since the previous process must be made automatically by native windows call
            m.Result = IntPtr.Zero

        End Sub

        ''' <summary>
        ''' Shrinks the rectangle by BORDER_WIDTH on every side, leaving a 10 px non-client band.
        ''' For example, 0,0,200x100 becomes 10,10,180x80.
        ''' </summary>
        Private Sub priRecalcNonClientArea(ByRef rectProposed As Rectangle)

            'now make the window smaller by the width of the border

            Dim intWidthBorder As Integer = BORDER_WIDTH

            rectProposed = New Rectangle(rectProposed.Left + intWidthBorder, rectProposed.Top + intWidthBorder, rectProposed.Width - (intWidthBorder + intWidthBorder), rectProposed.Height - (intWidthBorder + intWidthBorder))

        End Sub

#End Region

#Region "Events handlers"

        ''' <summary>
        ''' Handles the parent HandleCreated Event for attaching
        ''' this native window to the handle of the splitter container panel
        ''' </summary>
        ''' <param name="sender">The container control</param>
        ''' <param name="e">Event arguments</param>
        Private Sub parent_HandleCreated(ByVal sender As Object, ByVal e As EventArgs)

            ' Subclasses the panel's newly created handle so WndProc starts receiving its
            ' messages. The sender is the panel raising the event.
            Call Me.AssignHandle(DirectCast(sender, Control).Handle)

        End Sub

        ''' <summary>
        ''' Changes the cursor only while a click handler exists, the placeholder is shown and a
        ''' picture was drawn. It shows a hand over the picture and the default cursor elsewhere,
        ''' and e.Location uses the same client coordinates the picture rectangle was drawn in.
        ''' </summary>
        Private Sub parent_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
            If EmptyMessagePictureClickEventHandler IsNot Nothing Then
                If Me.NeedCustomDraw Then
                    If rectEmptyMessagePictureRectangle <> Rectangle.Empty Then
                        If (rectEmptyMessagePictureRectangle.Contains(e.Location)) Then
                            Parent.Cursor = Cursors.Hand
                        Else
                            Parent.Cursor = Cursors.Default
                        End If
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' A click inside the last-drawn picture bounds runs every combined delegate, with the
        ''' panel as sender and the mouse arguments. It then resets the cursor, since the picture
        ''' may disappear as a result.
        ''' </summary>
        Private Sub parent_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
            If EmptyMessagePictureClickEventHandler IsNot Nothing Then
                If Me.NeedCustomDraw Then
                    If rectEmptyMessagePictureRectangle <> Rectangle.Empty Then
                        If (rectEmptyMessagePictureRectangle.Contains(e.Location)) Then
                            EmptyMessagePictureClickEventHandler.Invoke(sender, e)
                            Parent.Cursor = Cursors.Default
                        End If
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Handles the parent HandleDestroyed Event for liberate the resources
        ''' </summary>
        ''' <param name="sender">The container control</param>
        ''' <param name="e">Event arguments</param>
        Private Sub parent_HandleDestroyed(ByVal sender As Object, ByVal e As EventArgs)
            ' Lets go of the destroyed handle. parent_HandleCreated attaches again if the panel
            ' gets a new one.
            Me.ReleaseHandle()
        End Sub

        ''' <summary>
        ''' The sender reference identifies which side's collection raised the event, and the strip
        ''' is docked to that edge. Cancel is set when AddControlCustomPosition returns False, which
        ''' happens when the strip was already in the panel or when docking threw.
        ''' </summary>
        Private Sub lisBar_ToolStripAdded(ByVal sender As Object, ByVal e As CancelEventArgs(Of ToolStrip))

            If (sender Is lisBarTop) Then
                e.Cancel = Not Me.AddControlCustomPosition(e.Value, DockStyle.Top)

            ElseIf (sender Is lisBarBottom) Then
                e.Cancel = Not Me.AddControlCustomPosition(e.Value, DockStyle.Bottom)

            ElseIf (sender Is lisBarLeft) Then
                e.Cancel = Not Me.AddControlCustomPosition(e.Value, DockStyle.Left)

            ElseIf (sender Is lisBarRight) Then
                e.Cancel = Not Me.AddControlCustomPosition(e.Value, DockStyle.Right)
            End If

        End Sub

        ''' <summary>
        ''' Removal is never cancelled. The strip is taken out of the panel whichever side's
        ''' collection it came from.
        ''' </summary>
        Private Sub lisBar_ToolStripRemoved(ByVal sender As Object, ByVal e As CancelEventArgs(Of ToolStrip))
            Me.proRemoveControl(e.Value)
        End Sub

        ''' <summary>
        ''' Runs when the inner control moves, whether it was removed from the panel or reparented
        ''' elsewhere. Once its parent is no longer this panel, the field is cleared and the handler
        ''' unhooked, so the placeholder can be shown again.
        ''' </summary>
        Private Sub ctrlInnerControl_ParentChanged(ByVal sender As Object, ByVal e As EventArgs)

            If (sender Is ctrlInnerControl) Then
                ' This local shadows the field, so Me.ctrlInnerControl is used below to clear the
                ' field itself.
                Dim ctrlInnerControl As Control = DirectCast(sender, Control)

                If (ctrlInnerControl.Parent IsNot Parent) Then
                    Me.ctrlInnerControl = Nothing
                    RemoveHandler ctrlInnerControl.ParentChanged, AddressOf ctrlInnerControl_ParentChanged
                End If
            End If

        End Sub


#End Region

#Region "Constructors / Dispose"

        ''' <summary>
        ''' Setting Parent wires the panel's events. Handle subclassing still waits for the panel's
        ''' HandleCreated.
        ''' </summary>
        Public Sub New(ByVal cParentNEW As SplitterPanel)

            ' attach the control
            Me.Parent = cParentNEW
            ' The default message font is 22-point regular in the system message-box font family.
            Me.EmptyMessageFont = New Font(SystemFonts.MessageBoxFont.FontFamily, 22, FontStyle.Regular)

        End Sub

#End Region

    End Class

End Namespace
