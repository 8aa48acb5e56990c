Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.UI.Narbware
Imports System.ComponentModel 'Useful For [Designer] Attributes [Browsable(False)] , [DesignerSerializationVisibility]
Imports System.Windows.Forms

Namespace Data.Sql
Public Class frmBrowseServerDirectories
    Inherits Form
    Implements IAppWinStyle

    'Sql Server Engine
    Private cEngine As clRANU
    Private lisForbiddenChar As List(Of Char)
    '
    Private sPathWithoutFileName As String
    Private boNewFile As Boolean

#Region " COSTRUTTORI "
    ''' <summary>
    ''' Costruttore
    ''' </summary>
    Public Sub New(ByVal cEngineNEW As clRANU)

        Me.cEngine = cEngineNEW
        Me.lisForbiddenChar = New List(Of Char) From {"\"c, "/"c, ":"c, "*"c, "?"c, """"c, "<"c, ">"c, "|"c}
        Me.sPathWithoutFileName = String.Empty
        Me.boNewFile = False

        'Richiamata dal designer, inizializza i controlli.
        Me.InitializeComponent()

        ' The images are loaded only at run time, so in the designer the tree has no icons.
        If BaseApp.DesignMode = False Then
            'Imposto il nuovo font
            BaseApp.FixDefaultFont(Me.Controls) 'Unica riga che serve materialmente per cambiare Font
            'Disegno il form in stile Microsoft.Net in modo da sembrare un Wizard
            If BaseApp.Current.ThemeMan IsNot Nothing Then BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            'Aggiungo le immagini alle Imagelist
            ImagelistFixed.AddFromImage(My.Resources.tbrDirHdds16, Me.il16)
            ImagelistFixed.AddFromImage(My.Resources.tbrDirOPEs16, Me.il16)
            ImagelistFixed.AddFromImage(My.Resources.tbrDirFiles16, Me.il16)
        End If
    End Sub
#End Region 'COSTRUTTORI

#Region " Require Dipendences "
    Private Sub frmBrowseServerDirectories_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If Me.proPopulateTree() = False Then BaseApp.Current.EventMan.Display()

    End Sub
#End Region 'Require Dipendences

#Region " Controls events "

#Region " TreeView "
    Private Sub tvDir_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvDir.AfterSelect

        Dim n As TreeNode = e.Node

        If n Is Nothing Then

            Me.PathWithoutFileName = String.Empty
            Me.FileName = String.Empty

        Else

            ' The "dir" and "file" prefixes set in the populate methods are the only way this
            ' handler tells the node kinds apart.
            If n.Name.StartsWith("dir") Then

                ' The trailing "\" lets PathWithoutFileName & FileName form a full path directly.
                Me.PathWithoutFileName = e.Node.FullPath & "\"
                Me.FileName = String.Empty

            ElseIf n.Name.StartsWith("file") Then

                Me.PathWithoutFileName = e.Node.Parent.FullPath & "\"
                Me.FileName = n.Text

            Else

                Me.PathWithoutFileName = String.Empty
                Me.FileName = String.Empty

            End If
        End If

    End Sub
    Private Sub tvDir_BeforeExpand(sender As Object, e As TreeViewCancelEventArgs) Handles tvDir.BeforeExpand

        If Me.proPopulateNode(e.Node) = False Then
            BaseApp.Current.EventMan.Display()
            ' Cancelling keeps a failed node collapsed after the events are shown.
            e.Cancel = True
        End If

    End Sub
#End Region 'TreeView

#Region " TextBox "
    ''' <summary>
    ''' Gestione inserimento carattere che NON può fare parte del Nome File (limitazioni windows)
    ''' </summary>
    Private Sub txtName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtName.KeyPress
        'Isolate chars excluded by forbidden characters list
        If Me.lisForbiddenChar.Contains(e.KeyChar) Then
            ' Marking the key handled drops the typed character. Text assigned through FileName
            ' does not pass through this filter.
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Abilito il bottone di OK nel momento in cui il nome file non è vuoto e il percorso non è vuoto
    ''' </summary>
    Private Sub txt_TextChanged(sender As Object, e As EventArgs) Handles txtPath.TextChanged, txtName.TextChanged
        'Enabling button if OBJs setted
        Me.buOk.Enabled = Not (String.IsNullOrEmpty(Me.txtPath.Text.Trim)) And Not (String.IsNullOrEmpty(Me.txtName.Text.Trim))
    End Sub
#End Region 'TextBox

    Private Sub buOk_Click(sender As Object, e As EventArgs) Handles buOk.Click

        ' A file node's FullPath is its parent's FullPath, "\" and its text, which is exactly
        ' PathWithoutFileName & FileName. For example, parent "X\Y" and "a.bak" give "X\Y\a.bak"
        ' on both sides, so IsNewFile is False. A directory node, or any edited name, makes it
        ' True.
        Me.IsNewFile = (Me.tvDir.SelectedNode.FullPath <> Me.PathWithoutFileName & Me.FileName)

    End Sub
#End Region 'Control events

#Region " Methods & Functions "
    Protected Overridable Function proPopulateTree() As Boolean

        Dim boRes As Boolean = True
        Dim dItems As Dictionary(Of String, IList(Of Object)) = Me.cEngine.GetDirectoryContent

        ' A missing or empty result adds nothing and still counts as success.
        If dItems IsNot Nothing AndAlso dItems.Count > 0 Then

            Dim lisDrives As IList(Of Object) = Nothing
            Dim lisEX As IList(Of Object) = Nothing
            If dItems.TryGetValue("<DRIVES>", lisDrives) AndAlso lisDrives.Count > 0 Then
                Dim arrNodes(0 To lisDrives.Count - 1) As TreeNode
                Dim index As Integer = 0
                For Each item As Object In lisDrives
                    'Aggiungo i Drives
                    Dim sNOW As String = item.ToString
                    ' Image indices 0, 1 and 2 follow the order in which the constructor adds
                    ' images to il16: drives, directories, backup files.
                    Dim nNOW As New TreeNode(sNOW, 0, 0)
                    nNOW.Name = "dir" & sNOW
                    'To mark the node i can use every string that i not know
                    Me.proSetDummyNode(nNOW)
                    arrNodes(index) = nNOW
                    index += 1
                Next
                Me.tvDir.Nodes.AddRange(arrNodes)
            End If
            If dItems.TryGetValue("<EX>", lisEX) Then
                ' The first element of "<EX>" is cast to Exception. Drives already added stay in
                ' the tree, and the False result makes Load display the event.
                BaseApp.Current.EventMan.Generate(1311, CType(lisEX(0), Exception))
                boRes = False
            End If
        End If

        Return boRes
    End Function
    Protected Overridable Function proPopulateNode(node As TreeNode) As Boolean

        Dim boRes As Boolean = True
        ' The dummy child is removed only on the first expansion, so each node asks the server for
        ' its contents once. Later expansions find no dummy and skip the query, even if the first
        ' one failed.
        If Me.proDelDummyNode(node) Then
            Dim sNodeRoot As String = node.FullPath
            Dim dItems As Dictionary(Of String, IList(Of Object)) = Me.cEngine.GetDirectoryContent(sNodeRoot)
            If dItems IsNot Nothing AndAlso dItems.Count > 0 Then

                Dim lisDir As IList(Of Object) = Nothing
                Dim lisBAK As IList(Of Object) = Nothing
                Dim lisEX As IList(Of Object) = Nothing

                'Add Directories
                If dItems.TryGetValue("<DIR>", lisDir) AndAlso lisDir.Count > 0 Then
                    Dim arrNodes(0 To lisDir.Count - 1) As TreeNode
                    Dim index As Integer = 0
                    For Each item As Object In lisDir
                        Dim sNOW As String = item.ToString
                        Dim nNOW As New TreeNode(sNOW, 1, 1)
                        nNOW.Name = "dir" & sNOW
                        'To mark the node we can use every string that we not know (ES. "|")
                        Me.proSetDummyNode(nNOW)
                        arrNodes(index) = nNOW
                        index += 1
                    Next
                    node.Nodes.AddRange(arrNodes)
                End If
                'Add Backup Files
                If dItems.TryGetValue(".BAK", lisBAK) AndAlso lisBAK.Count > 0 Then
                    Dim arrNodes(0 To lisBAK.Count - 1) As TreeNode
                    Dim index As Integer = 0
                    For Each item As Object In lisBAK
                        Dim sNOW As String = item.ToString
                        Dim nNOW As New TreeNode(sNOW, 2, 2)
                        nNOW.Name = "file" & sNOW
                        arrNodes(index) = nNOW
                        index += 1
                    Next
                    node.Nodes.AddRange(arrNodes)
                End If
                'Externals problem < EX >
                If dItems.TryGetValue("<EX>", lisEX) Then
                    BaseApp.Current.EventMan.Generate(1312, CType(lisEX(0), Exception), sNodeRoot)
                    boRes = False
                End If
            End If
        End If

        Return boRes

    End Function
    ''' <summary>
    ''' Inserisco il nodo "spia" all'interno del nodo padre.
    ''' </summary>
    Protected Overridable Sub proSetDummyNode(nParent As TreeNode)

        ' A child named "*dummy" makes the node show an expand glyph before its real contents are
        ' loaded. Its name starts with neither "dir" nor "file", so selecting it clears both path
        ' and name.
        Dim nDummy As New TreeNode("..", 1, 1)
        nDummy.Name = "*dummy"
        nParent.Nodes.Insert(0, nDummy)

    End Sub
    ''' <summary>
    ''' Vedo se c'è un Dummy Node e lo cancello
    ''' </summary>
    ''' <param name="nParent">Il nodo Padre nel quale cercare e cancellare il DummyNode</param>
    ''' <returns>Ritorna TRUE se il DummyNode è stato trovato e rimosso</returns>
    Protected Overridable Function proDelDummyNode(nParent As TreeNode) As Boolean
        'Cerco il Dummy all'interno dei Nodi Figli. Se lo trovo lo cancello
        If nParent IsNot Nothing AndAlso nParent.Nodes.Count > 0 AndAlso nParent.Nodes.ContainsKey("*dummy") Then

            nParent.Nodes.RemoveByKey("*dummy")
            Return True

        End If
        Return False
    End Function
#End Region 'Methods & Functions

#Region " Properties "
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property PathWithoutFileName As String
        Get
            Return Me.sPathWithoutFileName
        End Get
        Protected Set(value As String)
            Me.sPathWithoutFileName = value
            ' Writing txtPath raises TextChanged, which re-evaluates whether OK is enabled.
            Me.txtPath.Text = Me.sPathWithoutFileName
        End Set
    End Property
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property FileName As String
        Get
            ' FileName has no field of its own; the text box holds the value.
            Return Me.txtName.Text
        End Get
        Set(value As String)
            Me.txtName.Text = value
        End Set
    End Property
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property ReadOnlyFileName As Boolean
        Get
            Return Me.txtName.ReadOnly
        End Get
        Set(value As Boolean)
            Me.txtName.ReadOnly = value
        End Set
    End Property
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property IsNewFile As Boolean
        Get
            Return Me.boNewFile
        End Get
        Protected Set(value As Boolean)
            Me.boNewFile = value
        End Set
    End Property
#End Region 'Properties

#Region " Object properties "
    Public ReadOnly Property TitleControls As Control() Implements IAppWinStyle.TitleControls
        Get
            ' Only the title panel is handed to the theme manager for title styling.
            Return New Control() {Me.panTitolo}
        End Get
    End Property
#End Region 'Object properties

End Class 'frmBrowseServerDirectories 
End Namespace
