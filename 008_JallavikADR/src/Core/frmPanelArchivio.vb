' Hosts a dockable archive panel with a toolbar and a two-column tree, and turns menu and toolbar
' commands into a cancellable ExecuteUICommand event. Context-menu clicks go from cmd_Click to
' OnExecuteUICommand, which builds the event args, raises the event through the component's Events
' list and reports whether handlers left the command uncancelled. Menu and toolbar definitions are
' picked by ArchiveType: "ARC.ANA", "ARC.EVE" or "ARC.DOC", followed by ".EDIT" for the context
' menu or ".BAR" for the toolbar. InitializeCommands must run after InitializeComponent, because
' it fills barArchivio and clears the cached context menu so ContextMenuTree rebuilds it on the
' next read.
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.App
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Core.frmPanelArchivio
Imports Aga.Controls.Tree
Imports Aga.Controls.Tree.NodeControls

Namespace Core
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPanelArchivio
    Inherits Framework.UI.DockingSuite.Docking.DockContent
    Implements ISupportContextMenuClick
    Implements ISupportsEdit

    'Riferimento specifico in quanto viene aggiunto come campo
    Private mnuContextMenuTree As ContextMenuStrip

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents barArchivio As System.Windows.Forms.ToolStrip
    Friend WithEvents tvStruttura As Aga.Controls.Tree.TreeViewAdv
    Friend WithEvents colFirst As Aga.Controls.Tree.TreeColumn
    Friend WithEvents colSecond As Aga.Controls.Tree.TreeColumn
    Friend WithEvents ncIconIndex As Jallavik.ADR.Core.UI.Tree.NodeControls.NodeStateIconAdv
    Friend WithEvents ncText As Aga.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents ncMoreData As Aga.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents ncExpanding As Aga.Controls.Tree.NodeControls.ExpandingIcon

    ''' <summary>
    ''' Backing store for ConnectionKey, which only this class or a derived one can set.
    ''' </summary>
    Private sConnectionKey As String

    Private cDbContextFactory As DbContextFactory(Of adrman)
    Private cContext As adrman
    Private boMustDisposeContext As Boolean

    Private boForceUpdate As Boolean

    Private lisGroupNameScopes As Generic.List(Of String)

    'Gestione Clipboard
    Private sClipFormatCopy As String
    Private sClipFormatCut As String
    Private boCanCopy As Boolean
    Private boCanCut As Boolean
    Private boCanDelete As Boolean
    Private boPreviousCanPaste As Boolean
    Private boCanShowProperties As Boolean

    Private byArchiveType As frmPanelArchivio.enArchiveType

    Private nSelectedNode As UI.Tree.BaseNode

    Private ilSmallImageList As ImageList

    ''' <summary>
    ''' Returns False when no handler is registered, because boReturn keeps its default. Otherwise
    ''' it returns True unless some handler set Cancel on the shared args.
    ''' </summary>
    Protected Function OnExecuteUICommand(ByVal sender As Object, ByVal sName As String, ByVal objValue As Object) As Boolean Implements ISupportContextMenuClick.OnExecuteUICommand
        Dim boReturn As Boolean
        If Me.Events.Item("ExecuteUICommand") IsNot Nothing Then
            'Generazione oggetto eventargs
            Dim eventargs As Framework.UI.Menu.ExecuteUICommandCancelEventArgs = Nothing

            'Gestione Particolare per i nuovi documenti
            If (sName = "mnuFileAddCategory") Then
                ' Adding a category gets add-item args, whose Object names the item type to create
                ' and whose Parameters carry the parent GUID for the new item.
                Dim newObjectEventArgs As New Framework.UI.FormManager.Events.ExecuteAddItemUICommandCancelEventArgs(sName, objValue)
                ' If no node is selected, or its Tag is not a BaseNode, the add-item args are
                ' still raised, but neither Object nor the GUIDParent parameter is set here.
                If (Me.tvStruttura.SelectedNode IsNot Nothing AndAlso Me.tvStruttura.SelectedNode.Tag IsNot Nothing AndAlso TypeOf (Me.tvStruttura.SelectedNode.Tag) Is UI.Tree.BaseNode) Then
                    Dim baseNode As UI.Tree.BaseNode = Me.tvStruttura.SelectedNode.Tag
                    Select Case baseNode.GroupName
                        Case "Folder"
                            ' For folder nodes, the node's Tag holds a category code that picks
                            ' the document type. For example, "RAI" becomes "DocRelazione.RAI",
                            ' while plain "RA" is mapped to "DocRelazione.RAA".
                            Dim sCategoryType As String = baseNode.Tag
                            Select Case sCategoryType
                                Case "RA"
                                    newObjectEventArgs.Object = "DocRelazione.RAA"
                                Case "RAI", "RAA", "RAX"
                                    newObjectEventArgs.Object = "DocRelazione." & sCategoryType
                                Case "RIX"
                                    newObjectEventArgs.Object = "DocRelazioneIncidente"
                                Case "PRX"
                                    newObjectEventArgs.Object = "DocProcedura"
                                Case "CALVIVAN", "ONU"
                                    newObjectEventArgs.Object = "docScheda." & sCategoryType
                                Case "CLA"
                                Case "ESE"
                                    newObjectEventArgs.Object = "DocEsenzione"
                            End Select
                            ' Every folder code, including ones with no matching case, gets the
                            ' folder's GUIDParent as the parent parameter.
                            newObjectEventArgs.Parameters(Framework.UI.FormManager.Enums.enDefaultParameters.GUIDParent.ToString) = baseNode.GUIDParent
                        Case "Dipendenti"
                            newObjectEventArgs.Object = "Dipendente"
                            newObjectEventArgs.Parameters(Framework.UI.FormManager.Enums.enDefaultParameters.GUIDParent.ToString) = baseNode.GUIDParent
                        Case "Dipendente" 'Il GUID è quello del gruppo visto che la formazione viene inserita al dipendente e NON al documento.
                            newObjectEventArgs.Object = "DipendenteFormazione"
                            newObjectEventArgs.Parameters(Framework.UI.FormManager.Enums.enDefaultParameters.GUIDParent.ToString) = baseNode.GUID
                        Case "Trasporti"
                            newObjectEventArgs.Object = "Trasporto"
                            newObjectEventArgs.Parameters(Framework.UI.FormManager.Enums.enDefaultParameters.GUIDParent.ToString) = baseNode.GUIDParent
                        ' Any other group name is passed on unchanged as the item type. A node in
                        ' group "Trasporto" would yield Object "Trasporto", with the node's
                        ' GUIDParent as parent.
                        Case Else
                            newObjectEventArgs.Object = baseNode.GroupName
                            newObjectEventArgs.Parameters(Framework.UI.FormManager.Enums.enDefaultParameters.GUIDParent.ToString) = baseNode.GUIDParent
                    End Select
                End If
                ' Because eventargs is now set, the generic args below are not built, and handlers
                ' receive the add-item subclass.
                eventargs = newObjectEventArgs
            End If

            'Creazione Base dell'EventArgs
            If eventargs Is Nothing Then eventargs = New Framework.UI.Menu.ExecuteUICommandCancelEventArgs(sName, objValue)

            'Invocazione evento...
            RaiseEvent ExecuteUICommand(sender, eventargs)

            'Valore Ritorno da comando mandato con il Boolean "NON ANNULLATO"
            boReturn = Not CType(eventargs, System.ComponentModel.CancelEventArgs).Cancel
        End If

        Return boReturn
    End Function

    ''' <summary>
    ''' Delegates are kept in the component's EventHandlerList under the string key
    ''' "ExecuteUICommand". That list matches keys by object reference, which works here only
    ''' because identical string literals are interned; every key literal must stay the same.
    ''' </summary>
    Public Shadows Custom Event ExecuteUICommand As Framework.UI.Menu.ExecuteUICommandCancelEventHandler(Of Framework.UI.Menu.ExecuteUICommandCancelEventArgs) Implements Framework.UI.Menu.ISupportContextMenuClick.ExecuteUICommand
        AddHandler(value As Framework.UI.Menu.ExecuteUICommandCancelEventHandler(Of Framework.UI.Menu.ExecuteUICommandCancelEventArgs))
            Me.Events.AddHandler("ExecuteUICommand", value)
        End AddHandler
        RemoveHandler(value As Framework.UI.Menu.ExecuteUICommandCancelEventHandler(Of Framework.UI.Menu.ExecuteUICommandCancelEventArgs))
            Me.Events.RemoveHandler("ExecuteUICommand", value)
        End RemoveHandler
        RaiseEvent(sender As Object, e As Framework.UI.Menu.ExecuteUICommandCancelEventArgs)
            ' The combined delegate runs each handler in turn on the same args, so a later handler
            ' sees any Cancel set by an earlier one.
            Dim eventHandler As Framework.UI.Menu.ExecuteUICommandCancelEventHandler(Of Framework.UI.Menu.ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), Framework.UI.Menu.ExecuteUICommandCancelEventHandler(Of Framework.UI.Menu.ExecuteUICommandCancelEventArgs))
            If eventHandler IsNot Nothing Then eventHandler(sender, e)
        End RaiseEvent
    End Event

    ''' <summary>
    ''' The strip is built on first read and cached. Any ArchiveType other than Eventi or Documenti
    ''' falls back to the "ARC.ANA.EDIT" menu.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never), _
     System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable ReadOnly Property ContextMenuTree() As ContextMenuStrip
        Get
            If Me.mnuContextMenuTree Is Nothing Then
                Dim sMenuName As String = "ARC.ANA.EDIT"
                If (Me.ArchiveType = enArchiveType.Eventi) Then
                    sMenuName = "ARC.EVE.EDIT"
                ElseIf (Me.ArchiveType = enArchiveType.Documenti) Then
                    sMenuName = "ARC.DOC.EDIT"
                End If

                ' cmd_Click is passed as the click handler, so every item in this strip reaches
                ' OnExecuteUICommand with its Name as the command and its Tag as the value.
                Me.mnuContextMenuTree = Framework.UI.Menu.clContextMenuManager.CreateStrip(sMenuName, AddressOf cmd_Click, Me)

                'VB: gestione per eventuali serializzazioni (caricare informazioni selezionate sui nodi)
                AddHandler Me.mnuContextMenuTree.Opening, AddressOf mnuContextMenuTree_Opening
            End If

            Return Me.mnuContextMenuTree
        End Get
    End Property

    ''' <summary>
    ''' Only ToolStripItem senders are forwarded; a click from any other sender is dropped without
    ''' raising the event.
    ''' </summary>
    Private Sub cmd_Click(ByVal sender As Object, ByVal e As EventArgs)
        'VB: gestione base dei comandi
        If TypeOf (sender) Is ToolStripItem Then
            With CType(sender, ToolStripItem)
                Me.OnExecuteUICommand(sender, .Name, .Tag)
            End With
        End If
    End Sub

    ''' <summary>
    ''' The handler never touches e.Cancel, so the context menu always opens as built.
    ''' </summary>
    Private Sub mnuContextMenuTree_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If Me.mnuContextMenuTree IsNot Nothing Then
            Dim intItemsCount As Integer = Me.mnuContextMenuTree.Items.Count
            'Inserire eventuali parametrizzazioni IN BASE ai contatori salvati precedentemente nel tag (solo se necessario a livello dinamico): lasciare per ora per evitare calcoli inutili...
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the toolbar for the current ArchiveType and resets the context-menu cache, so both
    ''' follow a changed archive type.
    ''' </summary>
    Public Sub InitializeCommands()
        Try
            'Recupero Riferimento al menu barra degli strumenti della barra di navigazione
            Me.mnuContextMenuTree = Nothing
            ' Sizes toolbar images from the theme's preferred toolbar image size before any items
            ' are added.
            Me.barArchivio.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(Framework.UI.EasyRender.ApplicationUIElement.Toolbar))
            Dim sMenuName As String = "ARC.ANA.BAR"
            If (Me.ArchiveType = enArchiveType.Eventi) Then
                sMenuName = "ARC.EVE.BAR"
            ElseIf (Me.ArchiveType = enArchiveType.Documenti) Then
                sMenuName = "ARC.DOC.BAR"
            End If
            ' Unlike the context menu, no click handler is passed here; the panel itself is passed
            ' as the third argument.
            Dim arBasicToolbarItems() = clContextMenuManager.CreateItems(sMenuName, Nothing, Me)
            ' A missing or empty item array leaves the toolbar as it is. Items are appended, so
            ' any existing toolbar items stay in place.
            If arBasicToolbarItems IsNot Nothing AndAlso arBasicToolbarItems.Length > 0 Then
                Me.barArchivio.Items.AddRange(arBasicToolbarItems)
            End If
        Catch ex As Exception
            ' Any failure is logged and swallowed, so the panel still loads, possibly with an
            ' incomplete toolbar.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit dispose. The base Dispose runs in
        ' Finally, so it is reached even if that release throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.barArchivio = New System.Windows.Forms.ToolStrip
        Me.tvStruttura = New Aga.Controls.Tree.TreeViewAdv
        Me.colFirst = New Aga.Controls.Tree.TreeColumn
        Me.colSecond = New Aga.Controls.Tree.TreeColumn
        Me.ncIconIndex = New Jallavik.ADR.Core.UI.Tree.NodeControls.NodeStateIconAdv
        Me.ncText = New Aga.Controls.Tree.NodeControls.NodeTextBox
        Me.ncMoreData = New Aga.Controls.Tree.NodeControls.NodeTextBox
        Me.ncExpanding = New Aga.Controls.Tree.NodeControls.ExpandingIcon
        Me.SuspendLayout()
        '
        'barArchivio
        '
        Me.barArchivio.Location = New System.Drawing.Point(0, 0)
        Me.barArchivio.Name = "barArchivio"
        Me.barArchivio.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.barArchivio.Size = New System.Drawing.Size(426, 28)
        Me.barArchivio.TabIndex = 0
        Me.barArchivio.Text = "ToolStrip1"
        '
        'tvStruttura
        '
        Me.tvStruttura.BackColor = System.Drawing.SystemColors.Window
        Me.tvStruttura.BackColor2 = System.Drawing.SystemColors.Window
        Me.tvStruttura.BackgroundPaintMode = Aga.Controls.Tree.BackgroundPaintMode.UseItemsThenControl
        Me.tvStruttura.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvStruttura.Columns.Add(Me.colFirst)
        Me.tvStruttura.Columns.Add(Me.colSecond)
        Me.tvStruttura.DefaultToolTipProvider = Nothing
        Me.tvStruttura.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvStruttura.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvStruttura.HideSelection = True
        Me.tvStruttura.HighlightColorActive = System.Drawing.SystemColors.Highlight
        Me.tvStruttura.HighlightColorInactive = System.Drawing.SystemColors.InactiveBorder
        Me.tvStruttura.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvStruttura.LoadOnDemand = True
        Me.tvStruttura.Location = New System.Drawing.Point(0, 28)
        Me.tvStruttura.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.tvStruttura.Model = Nothing
        Me.tvStruttura.Name = "tvStruttura"
        Me.tvStruttura.NodeControls.Add(Me.ncIconIndex)
        Me.tvStruttura.NodeControls.Add(Me.ncText)
        Me.tvStruttura.NodeControls.Add(Me.ncMoreData)
        Me.tvStruttura.NodeControls.Add(Me.ncExpanding)
        Me.tvStruttura.OnVisibleOverride = Nothing
        Me.tvStruttura.RowHeight = 18
        Me.tvStruttura.SelectedNode = Nothing
        Me.tvStruttura.ShowNodeToolTips = True
        Me.tvStruttura.Size = New System.Drawing.Size(426, 374)
        Me.tvStruttura.TabIndex = 9
        Me.tvStruttura.UseColumns = True
        '
        'colFirst
        '
        Me.colFirst.Header = "Nome"
        Me.colFirst.MinColumnWidth = 220
        Me.colFirst.SortOrder = System.Windows.Forms.SortOrder.None
        Me.colFirst.TooltipText = Nothing
        Me.colFirst.Width = 220
        '
        'colSecond
        '
        Me.colSecond.Header = "Dati"
        Me.colSecond.SortOrder = System.Windows.Forms.SortOrder.None
        Me.colSecond.TooltipText = Nothing
        '
        'ncIconIndex
        '
        Me.ncIconIndex.DataPropertyName = "IconIndex"
        Me.ncIconIndex.ImageList = Nothing
        Me.ncIconIndex.LeftMargin = 1
        Me.ncIconIndex.LocaleImageList = Nothing
        Me.ncIconIndex.ParentColumn = Me.colFirst
        Me.ncIconIndex.ScaleMode = Aga.Controls.Tree.ImageScaleMode.Clip
        '
        'ncText
        '
        Me.ncText.DataPropertyName = "Text"
        Me.ncText.IncrementalSearchEnabled = True
        Me.ncText.LeftMargin = 1
        Me.ncText.ParentColumn = Me.colFirst
        Me.ncText.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        Me.ncText.TrimMultiLine = True
        '
        'ncMoreData
        '
        Me.ncMoreData.DataPropertyName = "MoreData"
        Me.ncMoreData.IncrementalSearchEnabled = True
        Me.ncMoreData.LeftMargin = 1
        Me.ncMoreData.ParentColumn = Me.colSecond
        Me.ncMoreData.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        Me.ncMoreData.VerticalAlign = Aga.Controls.Tree.VerticalAlignment.Top
        '
        'ncExpanding
        '
        Me.ncExpanding.LeftMargin = 0
        Me.ncExpanding.ParentColumn = Nothing
        '
        'frmPanelArchivio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(426, 402)
        Me.Controls.Add(Me.tvStruttura)
        Me.Controls.Add(Me.barArchivio)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "frmPanelArchivio"
        Me.Text = "frmPanelArchivio"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#Region "Property"

    ''' <summary>
    ''' Hidden from the designer and property grid, so the key is never serialized into designer
    ''' code. It is read publicly but set only from this class or a derived one.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never), _
    System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property ConnectionKey() As String
        Get
            Return Me.sConnectionKey
        End Get
        Protected Set(ByVal value As String)
            Me.sConnectionKey = value
        End Set
    End Property

#End Region

End Class
End Namespace
