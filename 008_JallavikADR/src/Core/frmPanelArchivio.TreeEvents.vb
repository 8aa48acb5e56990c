' Implements the tree view events of a dockable archive panel. The constructor stores the archive
' type and resets the state fields. Outside design mode it then localizes the captions, column
' headers and icons, and sets up the context menu and the drag-and-drop look. On Load the tree is
' bound to the model and InitializeReload runs. Clicks, double clicks and navigation keys go to
' proOpenNode, and when it returns False the event manager's Display is called. Selection changes
' copy the selected node's BaseNode tag into SelectedNode, and the draw handlers paint the
' selection in the theme's Selected color.
Imports System.ComponentModel
Imports Jallavik.ADR.Core.UI.Tree
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.App

Namespace Core

Partial Public Class frmPanelArchivio
    Inherits DockingSuite.Docking.DockContent
    Implements Menu.ISupportContextMenuClick
    Implements Menu.ISupportsEdit

#Region "Costanti Private"

#End Region

#Region "Enum"

    ''' <summary>
    ''' Byte-backed. The member name, taken through ToString, is the string key for the window title
    ''' in InitializeMoreComponent.
    ''' </summary>
    Public Enum enArchiveType As Byte
        Tutti = 0
        Anagrafica = 1
        Eventi = 2
        Documenti = 3
    End Enum

#End Region

#Region "Privates"

    ''' <summary>
    ''' Brush shared by every DrawControl call. It is created lazily by GetSelectionBrush and
    ''' disposed in the Disposed handler.
    ''' </summary>
    Private brSelectionBrush As SolidBrush

    ''' <summary>
    ''' Recolors the one cached brush on each call, so a theme color change shows on the next draw
    ''' without a new brush being made per node.
    ''' </summary>
    Private Function GetSelectionBrush() As SolidBrush
        Dim cSelection As System.Drawing.Color = BaseApp.Current.ThemeMan.ApplicationColor(EasyRender.ApplicationUIElement.Selected)
        If brSelectionBrush Is Nothing Then brSelectionBrush = New SolidBrush(cSelection) Else brSelectionBrush.Color = cSelection
        Return brSelectionBrush
    End Function

#End Region

#Region "Protected for Subclasing"

    ''' <summary>
    ''' Base version does nothing. Initialization calls it with Nothing, so an override must accept
    ''' a missing node.
    ''' </summary>
    Protected Overridable Sub proSetAddButton(nNode As BaseNode)
    End Sub

    Protected Overridable Sub proSetManButton(nNode As BaseNode)
    End Sub

#End Region

#Region "Properties"

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected Overridable ReadOnly Property SmallImageList() As ImageList
        Get
            ' The 16x16 library is fetched from the icon manager on first read and kept for later
            ' reads.
            If ilSmallImageList Is Nothing Then ilSmallImageList = Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size16x16)
            Return ilSmallImageList
        End Get
    End Property

#End Region

#Region "Constructors and Initializers"

    ''' <summary>
    ''' The model is built during construction, but it is only bound to the tree here, at Load.
    ''' </summary>
    Private Sub frmArchivio_Load(sender As Object, e As EventArgs) Handles Me.Load

        tvStruttura.Model = CType(model, Aga.Controls.Tree.ITreeModel)

        InitializeReload()

    End Sub

    ''' <summary>
    ''' The field is cleared after Dispose, so a later GetSelectionBrush call builds a fresh brush
    ''' instead of recoloring a disposed one.
    ''' </summary>
    Private Sub frmPanelArchivio_DisposedSelectionBrush(sender As Object, e As EventArgs) Handles Me.Disposed
        If brSelectionBrush IsNot Nothing Then brSelectionBrush.Dispose()
        brSelectionBrush = Nothing
    End Sub

    Sub New(ByVal byArchiveTypeNEW As frmPanelArchivio.enArchiveType)

        byArchiveType = byArchiveTypeNEW
        model = Nothing
        boForceUpdate = False
        ilSmallImageList = Nothing
        nSelectedNode = Nothing
        mnuContextMenuTree = Nothing
        sClipFormatCopy = String.Empty
        sClipFormatCut = String.Empty
        boCanCopy = True
        boCanCut = True
        boCanDelete = True
        boCanShowProperties = True
        boPreviousCanPaste = False
        boForceUpdate = False
        lisGroupNameScopes = Nothing

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Not BaseApp.DesignMode Then

            ' These run after InitializeComponent because InitializeMoreComponent works on the
            ' designer-created columns, node controls and tree.
            InitializeMoreComponent()
            InitializeModel()
            InitializeCommands()

            BaseApp.FixDefaultFont(Me.Controls)

        End If

    End Sub

    ''' <summary>
    ''' Returns True on success. Any exception is logged and turns the result into False, and layout
    ''' is resumed in Finally either way.
    ''' </summary>
    Private Function InitializeMoreComponent() As Boolean

        Dim boReturn As Boolean = False

        Me.SuspendLayout()

        Try

            Me.Text = BaseApp.GetString(ArchiveType.ToString)
            Me.TabText = Me.Text

            Me.colFirst.Header = BaseApp.GetString("Nome")
            Me.colSecond.Header = BaseApp.GetString("Dati")

            ' Passing Nothing lets subclasses set their buttons for the state where no node is
            ' selected.
            Me.proSetAddButton(Nothing)
            Me.proSetManButton(Nothing)

            Me.ncIconIndex.ImageList = SmallImageList

            Me.HideOnClose = True

            Me.TabPageContextMenuStrip = Framework.UI.Menu.clContextMenuManager.CreateStrip("MAIN.DOCK", Nothing, Me)

            ' Raffinamenti grafici

            Me.tvStruttura.DisplayDraggingNodes = True

            Me.tvStruttura.AllowDrop = True

            ' The drop marker uses the same theme color as the selection highlight.
            Me.tvStruttura.DragDropMarkColor = BaseApp.Current.ThemeMan.ApplicationColor(EasyRender.ApplicationUIElement.Selected)
            Me.tvStruttura.DragDropMarkWidth = 3

            boReturn = True

        Catch ex As Exception

            boReturn = False

            BaseApp.Current.GlobalLogger.Append(ex)

        Finally

            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Try

        Return boReturn

    End Function

#End Region

#Region "tvStruttura control"

    ''' <summary>
    ''' Only the Active and Inactive selection states are restyled. Active also forces the form's
    ''' ForeColor on the text, while Inactive changes only the background. Nothing changes when no
    ''' theme manager exists.
    ''' </summary>
    Private Sub tvStruttura_DrawControl(sender As Object, e As Aga.Controls.Tree.NodeControls.DrawEventArgs) Handles tvStruttura.DrawControl

        If Not BaseApp.Current.ThemeMan Is Nothing Then

            If e.Context.DrawSelection = Aga.Controls.Tree.DrawSelectionMode.Active Or e.Context.DrawSelection = Aga.Controls.Tree.DrawSelectionMode.Inactive Then

                If e.Context.DrawSelection = Aga.Controls.Tree.DrawSelectionMode.Active Then

                    e.BackgroundBrush = GetSelectionBrush()
                    e.TextColor = Me.ForeColor

                Else

                    e.BackgroundBrush = GetSelectionBrush()

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Pairs with the BeginUpdate in Expanding, so the nodes added during an expansion repaint
    ''' once.
    ''' </summary>
    Private Sub tvStruttura_Expanded(sender As Object, e As Aga.Controls.Tree.TreeViewAdvEventArgs) Handles tvStruttura.Expanded
        tvStruttura.EndUpdate()
    End Sub

    Private Sub tvStruttura_Expanding(sender As Object, e As Aga.Controls.Tree.TreeViewAdvEventArgs) Handles tvStruttura.Expanding
        tvStruttura.BeginUpdate()
    End Sub

    ''' <summary>
    ''' The checks short-circuit, so proOpenNode only runs for nodes whose tag is a BaseNode.
    ''' </summary>
    Private Sub tvStruttura_NodeMouseDoubleClick(sender As Object, e As Aga.Controls.Tree.TreeNodeAdvMouseEventArgs) Handles tvStruttura.NodeMouseDoubleClick

        If Not e.Node Is Nothing AndAlso Not e.Node.Tag Is Nothing AndAlso TypeOf e.Node.Tag Is BaseNode AndAlso Not proOpenNode(CType(e.Node.Tag, BaseNode), e.Node) Then BaseApp.Current.EventMan.Display()

    End Sub

    ''' <summary>
    ''' A right click shows the tree context menu at the click point. A left click opens a node only
    ''' when it is already the selected one; a first click just selects it.
    ''' </summary>
    Private Sub tvStruttura_NodeMouseClick(sender As Object, e As Aga.Controls.Tree.TreeNodeAdvMouseEventArgs) Handles tvStruttura.NodeMouseClick

        If Not e.Node Is Nothing AndAlso Not e.Node.Tag Is Nothing AndAlso TypeOf e.Node.Tag Is BaseNode Then

            If e.Button = Windows.Forms.MouseButtons.Right Then
                ContextMenuTree.Show(Me.tvStruttura, New System.Drawing.Point(e.X, e.Y))
            Else

                If e.Node Is tvStruttura.SelectedNode Then

                    If Not proOpenNode(CType(e.Node.Tag, BaseNode), e.Node) Then BaseApp.Current.EventMan.Display()

                End If


            End If

        End If

    End Sub

    ''' <summary>
    ''' After a navigation key the parameterless proOpenNode overload opens whatever is now
    ''' selected.
    ''' </summary>
    Private Sub tvStruttura_KeyUp(sender As Object, e As KeyEventArgs) Handles tvStruttura.KeyUp

        If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.PageUp OrElse e.KeyCode = Keys.PageDown Then
            If Not proOpenNode() Then BaseApp.Current.EventMan.Display()
        End If

    End Sub

    ''' <summary>
    ''' Example: a client width of 510 gives a total of 500, so the second column gets 150 and the
    ''' first gets 340. A column minimum can raise either width beyond these shares.
    ''' </summary>
    Private Sub tvStruttura_Resize(sender As Object, e As EventArgs) Handles tvStruttura.Resize

        If tvStruttura.UseColumns Then

            Dim iTotalWidth As Integer

            iTotalWidth = tvStruttura.ClientRectangle.Width - 10
            Dim iColSecondWidth As Integer = CInt(30 * iTotalWidth / 100)

            If iColSecondWidth < colSecond.MinColumnWidth Then iColSecondWidth = colSecond.MinColumnWidth

            colSecond.Width = iColSecondWidth

            Dim iColFirstWidth As Integer = CInt(68 * iTotalWidth / 100)

            If iColFirstWidth < colFirst.MinColumnWidth Then iColFirstWidth = colFirst.MinColumnWidth

            colFirst.Width = iColFirstWidth

        End If

    End Sub

    ''' <summary>
    ''' The rectangle starts at the horizontal scroll offset and spans the full client width. A
    ''' brush is created and disposed for each row drawn.
    ''' </summary>
    Private Sub tvStruttura_RowDraw(sender As Object, e As Aga.Controls.Tree.TreeViewRowDrawEventArgs) Handles tvStruttura.RowDraw

        If Not BaseApp.Current.ThemeMan Is Nothing Then

            If e.Context.DrawSelection = Aga.Controls.Tree.DrawSelectionMode.Active Or e.Context.DrawSelection = Aga.Controls.Tree.DrawSelectionMode.Inactive Then

                Dim rect As New System.Drawing.Rectangle(tvStruttura.OffsetX, e.RowRect.Y, tvStruttura.ClientRectangle.Width, e.RowRect.Height)

                If e.Context.DrawSelection = Aga.Controls.Tree.DrawSelectionMode.Active Then

                    Using brush As New SolidBrush(BaseApp.Current.ThemeMan.ApplicationColor(EasyRender.ApplicationUIElement.Selected))
                        e.Graphics.FillRectangle(brush, rect)
                    End Using

                Else

                    ' questo tipo di selezione non funziona su tutte le colonne

                    Using brush As New SolidBrush(BaseApp.Current.ThemeMan.ApplicationColor(EasyRender.ApplicationUIElement.Selected))
                        e.Graphics.FillRectangle(brush, rect)
                    End Using

                End If


            End If

        End If


    End Sub

    ''' <summary>
    ''' When nothing is selected, or the tag is not a BaseNode, SelectedNode becomes Nothing.
    ''' </summary>
    Private Sub tvStruttura_SelectionChanged(sender As Object, e As System.EventArgs) Handles tvStruttura.SelectionChanged

        If Not Me.tvStruttura.SelectedNode Is Nothing AndAlso Not Me.tvStruttura.SelectedNode.Tag Is Nothing AndAlso TypeOf Me.tvStruttura.SelectedNode.Tag Is BaseNode Then

            Me.SelectedNode = CType(Me.tvStruttura.SelectedNode.Tag, BaseNode)

        Else

            Me.SelectedNode = Nothing

        End If

    End Sub

    Private Sub colMoreData_DrawText(sender As Object, e As Aga.Controls.Tree.NodeControls.DrawEventArgs) Handles ncMoreData.DrawText

        ' Falls back to a fixed mid-gray (160,160,160) when no theme manager exists.
        e.TextColor = If(BaseApp.Current.ThemeMan Is Nothing, System.Drawing.Color.FromArgb(160, 160, 160), BaseApp.Current.ThemeMan.ApplicationColor(EasyRender.ApplicationUIElement.TextDisabled))

    End Sub

    Private Sub colText_DrawText(sender As Object, e As Aga.Controls.Tree.NodeControls.DrawEventArgs) Handles ncText.DrawText

        If Not e.Node Is Nothing AndAlso Not e.Node.Tag Is Nothing AndAlso TypeOf e.Node.Tag Is BaseNode Then

            ' Doubles each ampersand, the escaped form of a literal "&" in Windows Forms text
            ' drawing, so "R&D" becomes "R&&D" and draws as written.
            If e.Text.Contains("&") Then e.Text = e.Text.Replace("&", "&&")

        End If

    End Sub

#End Region

End Class
End Namespace
