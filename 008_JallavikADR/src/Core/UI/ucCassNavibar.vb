' The archive bar on the left of the main window. Its tree holds the nodes that
' mdiMain.NaviBar_NodeMouseClick reads: the archive filters (named by their enFilterMode value) and the window
' commands (named like the tool bar buttons); below it, the help text of the current notice. The header button
' collapses and expands the bar.
Namespace Core

    ''' <summary>
    ''' The LayoutStyle setter collapses the bar only for Collapsed; any other value expands it.
    ''' </summary>
    Public Enum ucCassNavibarStyle
        Expanded = 0
        Collapsed = 1
    End Enum

End Namespace

Namespace Core.UI

    Public Class ucCassNavibar
        Inherits UserControl

        ''' <summary>
        ''' When collapsed, the bar is as wide as the header is tall, so only a 24-pixel square of
        ''' the header button stays in view.
        ''' </summary>
        Private Const COLLAPSED_WIDTH As Integer = 24

        Private WithEvents buHeader As New Button With {.Dock = DockStyle.Top, .Height = 24, .FlatStyle = FlatStyle.Flat, .TextAlign = ContentAlignment.MiddleLeft}
        Private WithEvents tvNodes As New TreeView With {.Dock = DockStyle.Fill, .BorderStyle = BorderStyle.None, .HideSelection = False}
        Private rtbHelp As New RichTextBox With {.Dock = DockStyle.Bottom, .Height = 120, .ReadOnly = True, .BorderStyle = BorderStyle.None}
        Private boCollapsed As Boolean = False
        ''' <summary>
        ''' This is the width saved at the moment of collapsing. It stays zero until the first
        ''' collapse, so expanding before that leaves the width as it is.
        ''' </summary>
        Private iExpandedWidth As Integer = 0
        Private enLayoutStyle As ucCassNavibarStyle = ucCassNavibarStyle.Expanded

        Public Event ExpandedChanged As EventHandler
        Public Event NodeMouseClick As TreeNodeMouseClickEventHandler

        Public Sub New()
            ' The Fill tree is added first because docked controls are laid out in reverse order
            ' of adding. The header and help box take their edges first, and the tree fills what
            ' is left.
            Me.Controls.Add(tvNodes)
            Me.Controls.Add(rtbHelp)
            Me.Controls.Add(buHeader)
        End Sub

        Public Property Collapsed As Boolean
            Get
                Return boCollapsed
            End Get
            Set(value As Boolean)
                ' Setting the same value again does nothing and raises no event. It also stops a
                ' second collapse from overwriting the saved width with 24.
                If value = boCollapsed Then Return
                boCollapsed = value
                If value Then
                    ' For example, a bar 200 wide collapses to 24 and keeps 200 here; expanding
                    ' restores 200.
                    iExpandedWidth = Me.Width
                    Me.Width = COLLAPSED_WIDTH
                ElseIf iExpandedWidth > 0 Then
                    Me.Width = iExpandedWidth
                End If
                tvNodes.Visible = Not value
                rtbHelp.Visible = Not value
                ' The event is raised for both collapsing and expanding.
                RaiseEvent ExpandedChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property LayoutStyle As ucCassNavibarStyle
            Get
                Return enLayoutStyle
            End Get
            Set(value As ucCassNavibarStyle)
                enLayoutStyle = value
                ' The header button changes only Collapsed, so LayoutStyle keeps the last value
                ' set here.
                Me.Collapsed = (value = ucCassNavibarStyle.Collapsed)
            End Set
        End Property

        Public Property HelpRTFText As String
            Get
                ' The getter returns RTF, so text set as plain text, or cleared, reads back
                ' wrapped in RTF markup.
                Return rtbHelp.Rtf
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    rtbHelp.Clear()
                ElseIf value.StartsWith("{\rtf") Then
                    rtbHelp.Rtf = value
                Else
                    rtbHelp.Text = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Fills the bar; returns whether it has something to show.
        ''' </summary>
        Public Function Init() As Boolean
            ' Clearing first lets Init run again without duplicating nodes, and BeginUpdate holds
            ' redrawing until EndUpdate.
            tvNodes.BeginUpdate()
            tvNodes.Nodes.Clear()
            buHeader.Text = Framework.App.BaseApp.GetString("Archivio")

            Dim nArchive As TreeNode = tvNodes.Nodes.Add("Archivio", Framework.App.BaseApp.GetString("Archivio"))
            ' CByte then CStr make each key the filter's numeric value as text, not its name.
            nArchive.Nodes.Add(CStr(CByte(enFilterMode.Tutti)), Framework.App.BaseApp.GetString("Tutti i documenti"))
            nArchive.Nodes.Add(CStr(CByte(enFilterMode.TremcardsRifiuto)), Framework.App.BaseApp.GetString("Schede rifiuto"))
            nArchive.Nodes.Add(CStr(CByte(enFilterMode.TremcardsMateria)), Framework.App.BaseApp.GetString("Schede materia"))
            nArchive.Nodes.Add(CStr(CByte(enFilterMode.CalcoliEsenzione)), Framework.App.BaseApp.GetString("Calcoli di esenzione"))
            nArchive.Nodes.Add(CStr(CByte(enFilterMode.Classificazioni)), Framework.App.BaseApp.GetString("Classificazioni"))
            nArchive.Nodes.Add(CStr(CByte(enFilterMode.Cestino)), Framework.App.BaseApp.GetString("Cestino"))

            Dim nWindows As TreeNode = tvNodes.Nodes.Add("Finestre", Framework.App.BaseApp.GetString("Finestre"))
            nWindows.Nodes.Add("tbrWinClose", Framework.App.BaseApp.GetString("Chiudi"))
            nWindows.Nodes.Add("tbrWinCloseAll", Framework.App.BaseApp.GetString("Chiudi tutte"))
            nWindows.Nodes.Add("tbrWinVer", Framework.App.BaseApp.GetString("Affianca verticalmente"))
            nWindows.Nodes.Add("tbrWinOri", Framework.App.BaseApp.GetString("Affianca orizzontalmente"))
            nWindows.Nodes.Add("tbrWinCascade", Framework.App.BaseApp.GetString("Sovrapponi"))

            tvNodes.ExpandAll()
            tvNodes.EndUpdate()
            ' The result is always True.
            Return True
        End Function

        Private Sub buHeader_Click(sender As Object, e As EventArgs) Handles buHeader.Click
            ' Toggling through the property keeps the width save and restore and raises
            ' ExpandedChanged.
            Me.Collapsed = Not Me.Collapsed
        End Sub

        Private Sub tvNodes_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles tvNodes.NodeMouseClick
            ' The tree's click is passed on with the bar as sender and the event arguments
            ' unchanged.
            RaiseEvent NodeMouseClick(Me, e)
        End Sub

    End Class

End Namespace
