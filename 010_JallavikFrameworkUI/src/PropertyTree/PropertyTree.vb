' A control that shows one of several panes, chosen from a tree of their captions, as the pages of an
' options window (005's Form1 and 015's frmToolVREditing lay their options out in one).
Imports System.ComponentModel

Namespace PropertyTree

    ''' <summary>The panes before and after a change of the shown pane.</summary>
    Public Class PaneSelectionEventArgs
        Inherits EventArgs

        Public Sub New(ByVal oldNode As PaneNode, ByVal newNode As PaneNode)
            Me.OldPaneNode = oldNode
            Me.NewPaneNode = newNode
        End Sub

        Public ReadOnly Property OldPaneNode As PaneNode
        Public ReadOnly Property NewPaneNode As PaneNode
    End Class

    Public Delegate Sub PaneSelectionEventHandler(ByVal sender As PropertyTree, ByVal psea As PaneSelectionEventArgs)

    ''' <summary>One pane of a PropertyTree and its node in the tree.</summary>
    Public Class PaneNode

        Friend Sub New(ByVal pane As PropertyPane, ByVal imageIndex As Integer, ByVal selectedImageIndex As Integer)
            Me.PropertyPane = pane
            Me.TreeNode = New TreeNode(Me.Text) With {.Tag = Me, .ImageIndex = imageIndex, .SelectedImageIndex = selectedImageIndex}
            pane.PaneNode = Me
        End Sub

        Public ReadOnly Property PropertyPane As PropertyPane
        Public ReadOnly Property TreeNode As TreeNode

        ''' <summary>The pane's caption, or its Text when it has none.</summary>
        Public ReadOnly Property Text As String
            Get
                Return If(String.IsNullOrEmpty(PropertyPane.CaptionText), PropertyPane.Text, PropertyPane.CaptionText)
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Me.Text
        End Function
    End Class

    ''' <summary>The panes of a PropertyTree, in the order of its tree.</summary>
    Public Class PaneNodeCollection
        Inherits System.Collections.ObjectModel.Collection(Of PaneNode)

        Private ReadOnly cOwner As PropertyTree

        Friend Sub New(ByVal owner As PropertyTree)
            cOwner = owner
        End Sub

        ''' <summary>Adds a pane at position index (at the end when index is out of range), with its tree images.</summary>
        Public Overloads Function Add(ByVal pane As PropertyPane, ByVal index As Integer, ByVal imageIndex As Integer, ByVal selectedImageIndex As Integer) As PaneNode
            Dim node As New PaneNode(pane, imageIndex, selectedImageIndex)
            If index < 0 OrElse index > Me.Count Then index = Me.Count
            Me.Insert(index, node)
            Return node
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As PaneNode)
            MyBase.InsertItem(index, item)
            cOwner.OnPaneNodeAdded(index, item)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim item As PaneNode = Me(index)
            MyBase.RemoveItem(index)
            cOwner.OnPaneNodeRemoved(item)
        End Sub
    End Class

    ''' <summary>A page of a PropertyTree: a captioned panel.</summary>
    Public Class PropertyPane
        Inherits ucHeaderPanel
        Implements ISupportInitialize

        ''' <summary>The control that takes the focus when the pane is shown.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ActiveControl As Control
        Public Property ImageIndex As Integer = -1
        Public Property SelectedImageIndex As Integer = -1

        ''' <summary>The pane's node in its PropertyTree (Nothing until it is added).</summary>
        <Browsable(False)>
        Public Property PaneNode As PaneNode
            Get
                Return cPaneNode
            End Get
            Friend Set(value As PaneNode)
                cPaneNode = value
            End Set
        End Property
        Private cPaneNode As PaneNode

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' The windows give a pane's ForeColor to its caption; its list and text boxes keep the window text colour, as
        ''' on .NET, where they do not take their parent's ForeColor (Mono's do: white items on a light pane).
        ''' </summary>
        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If TypeOf e.Control Is ListBox OrElse TypeOf e.Control Is TextBoxBase OrElse TypeOf e.Control Is ListView Then e.Control.ForeColor = SystemColors.WindowText
        End Sub
    End Class

    ''' <summary>
    ''' Shows one pane at a time on the right, chosen from the tree of the panes' captions on the left
    ''' (or by SelectedPaneNode when the tree is hidden).
    ''' </summary>
    Public Class PropertyTree
        Inherits UserControl
        ' The windows' designers bracket its set-up with BeginInit and EndInit, as for the panes
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private ReadOnly tvwPanes As New TreeView With {.Dock = DockStyle.Left, .Width = 160, .HideSelection = False}
        Private ReadOnly splPanes As New Splitter With {.Dock = DockStyle.Left, .Width = 4}
        Private ReadOnly labHeader As New Label With {.Dock = DockStyle.Top, .Height = 24, .Visible = False, .TextAlign = ContentAlignment.MiddleLeft, .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold)}
        Private ReadOnly panHost As New Panel With {.Dock = DockStyle.Fill}
        Private ReadOnly colPaneNodes As PaneNodeCollection
        Private cSelected As PaneNode

        ''' <summary>A pane has been shown (psea: the pane before and the pane now shown).</summary>
        Public Event PaneActivated As PaneSelectionEventHandler

        Public Sub New()
            colPaneNodes = New PaneNodeCollection(Me)
            panHost.Controls.Add(labHeader)
            Me.Controls.Add(panHost)
            Me.Controls.Add(splPanes)
            Me.Controls.Add(tvwPanes)
            AddHandler tvwPanes.AfterSelect, Sub(sender As Object, e As TreeViewEventArgs)
                                                 If e.Node IsNot Nothing Then Me.SelectedPaneNode = TryCast(e.Node.Tag, PaneNode)
                                             End Sub
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property PaneNodes As PaneNodeCollection
            Get
                Return colPaneNodes
            End Get
        End Property

        ''' <summary>The pane shown; Nothing hides them all.</summary>
        <Browsable(False)>
        Public Property SelectedPaneNode As PaneNode
            Get
                Return cSelected
            End Get
            Set(value As PaneNode)
                If value Is cSelected Then Return
                Dim cOld As PaneNode = cSelected
                cSelected = value
                For Each node As PaneNode In colPaneNodes
                    node.PropertyPane.Visible = node Is value
                Next
                If value IsNot Nothing Then
                    labHeader.Text = value.Text
                    If tvwPanes.SelectedNode IsNot value.TreeNode Then tvwPanes.SelectedNode = value.TreeNode
                    value.PropertyPane.BringToFront()
                    If value.PropertyPane.ActiveControl IsNot Nothing AndAlso value.PropertyPane.Visible Then value.PropertyPane.ActiveControl.Focus()
                Else
                    labHeader.Text = String.Empty
                End If
                RaiseEvent PaneActivated(Me, New PaneSelectionEventArgs(cOld, value))
            End Set
        End Property

        Public Property ImageList As ImageList
            Get
                Return tvwPanes.ImageList
            End Get
            Set(value As ImageList)
                tvwPanes.ImageList = value
            End Set
        End Property

        Public Property Indent As Integer
            Get
                Return tvwPanes.Indent
            End Get
            Set(value As Integer)
                tvwPanes.Indent = value
            End Set
        End Property

        Public Property SelectedImageIndex As Integer
            Get
                Return tvwPanes.SelectedImageIndex
            End Get
            Set(value As Integer)
                tvwPanes.SelectedImageIndex = value
            End Set
        End Property

        Public Property ShowLines As Boolean
            Get
                Return tvwPanes.ShowLines
            End Get
            Set(value As Boolean)
                tvwPanes.ShowLines = value
            End Set
        End Property

        Public Property ShowPlusMinus As Boolean
            Get
                Return tvwPanes.ShowPlusMinus
            End Get
            Set(value As Boolean)
                tvwPanes.ShowPlusMinus = value
            End Set
        End Property

        Public Property ShowRootLines As Boolean
            Get
                Return tvwPanes.ShowRootLines
            End Get
            Set(value As Boolean)
                tvwPanes.ShowRootLines = value
            End Set
        End Property

        ''' <summary>Shows the tree of the panes (and its splitter).</summary>
        Public Property ShowTreeView As Boolean
            Get
                Return boShowTreeView
            End Get
            Set(value As Boolean)
                boShowTreeView = value
                tvwPanes.Visible = value
                splPanes.Visible = value
            End Set
        End Property
        Private boShowTreeView As Boolean = True

        Public Property SplitterColor As Color
            Get
                Return splPanes.BackColor
            End Get
            Set(value As Color)
                splPanes.BackColor = value
            End Set
        End Property

        ''' <summary>Width of the tree, where the splitter stands.</summary>
        Public Property SplitterLeft As Integer
            Get
                Return tvwPanes.Width
            End Get
            Set(value As Integer)
                If value > 0 Then tvwPanes.Width = value
            End Set
        End Property

        ''' <summary>Shows the caption of the shown pane above it.</summary>
        Public Property PaneHeaderVisible As Boolean
            Get
                Return labHeader.Visible
            End Get
            Set(value As Boolean)
                labHeader.Visible = value
            End Set
        End Property

        Public Property PaneHeaderBeginColor As Color
            Get
                Return cHeaderBegin
            End Get
            Set(value As Color)
                cHeaderBegin = value
                labHeader.BackColor = If(value.IsEmpty, SystemColors.Control, value)
            End Set
        End Property
        Private cHeaderBegin As Color = Color.Empty

        Public Property PaneHeaderEndColor As Color

        Friend Sub OnPaneNodeAdded(ByVal index As Integer, ByVal node As PaneNode)
            Dim pane As PropertyPane = node.PropertyPane
            pane.Dock = DockStyle.Fill
            pane.Visible = node Is cSelected
            If pane.Parent IsNot panHost Then panHost.Controls.Add(pane)
            labHeader.SendToBack()
            tvwPanes.Nodes.Insert(index, node.TreeNode)
        End Sub

        Friend Sub OnPaneNodeRemoved(ByVal node As PaneNode)
            tvwPanes.Nodes.Remove(node.TreeNode)
            panHost.Controls.Remove(node.PropertyPane)
            If node Is cSelected Then Me.SelectedPaneNode = Nothing
        End Sub

        ''' <summary>With no pane chosen by the window, the first is shown.</summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            If cSelected Is Nothing AndAlso colPaneNodes.Count > 0 Then Me.SelectedPaneNode = colPaneNodes(0)
        End Sub

    End Class

End Namespace
