' Shows the check-list norms (Norma rows with Tipo 'CKL') as a two-level tree, with one folder per
' TipoCheckList value holding one leaf per row, and with rows that have no type or carry the SYS
' flag placed at the root. OnReload fills the dataset through the data-object factory and merges
' the rows into the existing tree with a "!" mark-and-sweep, so nodes that still match a row are
' kept rather than rebuilt. Selecting a folder opens a filtered manager window and selecting a
' leaf opens that row's document, unless the tree's Tag holds "!", which silences selection during
' reloads and silent selections. The form subscribes to the application "Reload" event on Load and
' unsubscribes on FormClosing, while the constructor resolves the icon indices that later tell
' folders from leaves.
Imports Jallavik.DataObjects
Imports Jallavik.DataObjects.Library
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Macchine.Core.Resources
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Events

Public Class frmCheckList
    Inherits Framework.UI.Docking.DockContent
    Implements WinManager.Interfaces.IWinManagerHelper

    ''' <summary>
    ''' The dataset lives as long as the form, and every reload fills this same instance.
    ''' </summary>
    Private ds As New Jallavik.Macchine.Datasets.cemfuDataSet
    Private factory As New Jallavik.DataObjects.Library.DataObjectFactory("cemfu.sqlclient", System.Windows.Forms.Application.StartupPath)
    ''' <summary>
    ''' -1 means the icon was not resolved; AfterSelect compares node ImageIndex against these two
    ''' values to tell folders from leaves.
    ''' </summary>
    Private iFolderIcon As Integer = -1
    Private iCheckListIcon As Integer = -1

    ''' <summary>
    ''' Without forcing, the tree is rebuilt only when the form is visible.
    ''' </summary>
    Public Function OnReload() As Boolean
        Return OnReload(False)
    End Function
    ''' <summary>
    ''' Esegue le operazioni di ricaricamento elenchi su thread principale
    ''' </summary>
    ''' <param name="boForce"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function OnReload(boForce As Boolean) As Boolean
        Dim boOK As Boolean = True

        ' Aggiorna il controllo dato
        ' --------------------------------------------------------------------------------
        If boForce = False Then
            ' A hidden form skips the data fetch entirely unless the caller forces it.
            boForce = Me.Visible
        End If

        If Not Me Is Nothing Then
            If boForce = True Then
                ' While the tree carries "!", AfterSelect ignores the selection changes fired as
                ' nodes are added or removed.
                tvCheckList.Tag = "!"
                tvCheckList.SuspendLayout()

                ' This is the mark phase, covering root nodes and their direct children. Every
                ' node that matches a row below has its mark cleared, and whatever is still marked
                ' is removed in the sweep after the loop.
                For Each tn As TreeNode In tvCheckList.Nodes
                    tn.Tag = "!"
                    If tn.Nodes.Count > 0 Then
                        For Each subTN As TreeNode In tn.Nodes
                            subTN.Tag = "!"
                        Next
                    End If
                Next

                Dim DataObject As Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = factory.Create(Of DataSet)("Norma")

                Using ObjectCommand As New DataObjectCommand("GetNormativa", Nothing, New String() {"Norma"})
                    DataObject.Fill(ds, ObjectCommand)
                End Using

                ' Sorting by type and then CI sets the order in which new folders and leaves are
                ' appended, while nodes that already exist keep their current position.
                Dim rows As Jallavik.Macchine.Datasets.cemfuDataSet.NormaRow() = _
                    ds.Norma.Select(" Tipo = 'CKL' ", " TipoCheckList ASC, CI ASC ")

                For Each r As Jallavik.Macchine.Datasets.cemfuDataSet.NormaRow In rows
                    Dim tvTN As TreeNode = Nothing
                    Dim tn As TreeNode = Nothing
                    ' A leaf's Name is its row GUID as a string, while a folder's Name is the
                    ' TipoCheckList text itself.
                    Dim sKey As String = r.GUID.ToString
                    Dim sSubKey As String = String.Empty

                    ' An empty or whitespace-only type puts the row at root level.
                    If Not r.IsTipoCheckListNull AndAlso Not r.TipoCheckList.Trim = String.Empty Then
                        sSubKey = r.TipoCheckList

                        ' SYS rows always go to the root, even when they have a type.
                        If Not r.IsSYSNull AndAlso r.SYS Then
                            tvTN = Nothing
                        Else
                            If Not tvCheckList.Nodes.ContainsKey(sSubKey) Then
                                tvTN = New TreeNode(sSubKey)
                                tvTN.Name = sSubKey
                                tvTN.SelectedImageIndex = iFolderIcon
                                tvTN.ImageIndex = iFolderIcon

                                tvCheckList.Nodes.Add(tvTN)
                            Else
                                ' An existing folder is unmarked so the sweep keeps it, and then
                                ' the leaf for this row is looked up inside it.
                                tvTN = tvCheckList.Nodes(sSubKey)
                                tvTN.Tag = Nothing

                                If tvTN.Nodes.ContainsKey(sKey) Then
                                    tn = tvTN.Nodes(sKey)
                                End If
                            End If
                        End If
                    Else
                        tvTN = Nothing
                    End If

                    ' When the leaf is not found in the folder, a leaf with the same key at root
                    ' level is reused where it stands.
                    If tn Is Nothing AndAlso tvCheckList.Nodes.ContainsKey(sKey) Then
                        tn = tvCheckList.Nodes(sKey)
                    End If

                    If tn IsNot Nothing Then
                        tn.Text = r.CI
                        tn.Tag = Nothing
                    Else
                        ' A new leaf gets the check-list icon only when that icon was resolved.
                        tn = New TreeNode(r.CI)
                        tn.Name = r.GUID.ToString

                        If iCheckListIcon >= 0 Then
                            tn.SelectedImageIndex = iCheckListIcon
                            tn.ImageIndex = iCheckListIcon
                        End If

                        If tvTN Is Nothing Then
                            If Not r.IsSYSNull AndAlso r.SYS Then
                                ' SYS leaves are inserted at index 0, so they sit above everything
                                ' else and end up in reverse sort order. For example, SYS rows A
                                ' then B produce B, A at the top.
                                tvCheckList.Nodes.Insert(0, tn)
                            Else
                                tvCheckList.Nodes.Add(tn)
                            End If
                        Else
                            tvTN.Nodes.Add(tn)
                        End If
                    End If
                Next

                ' This is the sweep phase. ToArray takes a snapshot so that removing nodes does
                ' not disturb the enumeration. A folder still marked "!" is removed together with
                ' all its children, and newly created nodes have a Nothing Tag, so they survive.
                For Each tvTN As TreeNode In tvCheckList.Nodes.Cast(Of TreeNode)().ToArray()
                    If Not tvTN Is Nothing Then
                        If Not tvTN.Tag Is Nothing AndAlso tvTN.Tag = "!" Then
                            tvCheckList.Nodes.Remove(tvTN)
                        Else
                            If tvTN.Nodes.Count > 0 Then
                                For Each tn As TreeNode In tvTN.Nodes.Cast(Of TreeNode)().ToArray()
                                    If Not tn Is Nothing Then
                                        If Not tn.Tag Is Nothing AndAlso tn.Tag = "!" Then
                                            tvTN.Nodes.Remove(tn)
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    End If
                Next

                tvCheckList.ResumeLayout()
                ' Clearing the mark lets AfterSelect react to user selections again.
                tvCheckList.Tag = String.Empty
            End If
        End If

        Return boOK
    End Function

    Private Sub mnuFloating_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFloating.Click
        DockState = DockState.Float
    End Sub

    Private Sub mnuDockable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDockable.Click
        ' ShowHint returns the panel to its default docked position.
        DockState = ShowHint
    End Sub

    Private Sub mnuHide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHide.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Only the four docked sides have an auto-hide counterpart, so any other state is left
    ''' unchanged.
    ''' </summary>
    Private Sub mnuAutoHide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAutoHide.Click
        Select Case DockState
            Case Framework.UI.Docking.DockState.DockBottom
                DockState = Framework.UI.Docking.DockState.DockBottomAutoHide
            Case Framework.UI.Docking.DockState.DockLeft
                DockState = Framework.UI.Docking.DockState.DockLeftAutoHide
            Case Framework.UI.Docking.DockState.DockRight
                DockState = Framework.UI.Docking.DockState.DockRightAutoHide
            Case Framework.UI.Docking.DockState.DockTop
                DockState = Framework.UI.Docking.DockState.DockTopAutoHide
        End Select
    End Sub

    Private Sub mnuTabbedDocument_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTabbedDocument.Click
        DockState = DockState.Document
    End Sub

    Private Sub frmCheckList_Load(sender As Object, e As EventArgs) Handles Me.Load
        OnReload()

        ' No node is selected after loading, so nothing opens until the user picks one.
        tvCheckList.SelectedNode = Nothing

        ' This registration is paired with the removal in FormClosing, which must use the same
        ' event name and handler.
        BaseApp.Current.AddCustomHandler(Of OpenDocFormEventArgs)("Reload", AddressOf BaseApp_Reload)
    End Sub

    Private Sub frmCheckList_DockStateChanged(sender As Object, e As EventArgs) Handles Me.DockStateChanged
        ' All check marks are cleared first, and then only the one matching the current dock state
        ' is set.
        For Each mnu As ToolStripMenuItem In ContextMenuDock.Items
            mnu.Checked = False
        Next

        Select Case DockState
            Case Framework.UI.Docking.DockState.Document
                mnuTabbedDocument.Checked = True
            Case Framework.UI.Docking.DockState.Float
                mnuFloating.Checked = True
            Case Framework.UI.Docking.DockState.DockBottomAutoHide, _
                 Framework.UI.Docking.DockState.DockLeftAutoHide, _
                 Framework.UI.Docking.DockState.DockRightAutoHide, _
                 Framework.UI.Docking.DockState.DockTopAutoHide
                mnuAutoHide.Checked = True
            Case Framework.UI.Docking.DockState.DockBottom, _
                 Framework.UI.Docking.DockState.DockLeft, _
                 Framework.UI.Docking.DockState.DockRight, _
                 Framework.UI.Docking.DockState.DockTop
                mnuDockable.Checked = True
        End Select
    End Sub

    Private Sub frmCheckList_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        BaseApp.Current.RemoveCustomHandler(Of OpenDocFormEventArgs)("Reload", AddressOf BaseApp_Reload)
    End Sub

    Private Sub buNew_Click(sender As Object, e As EventArgs) Handles buNew.Click
        Dim parameters As New Dictionary(Of String, Object)(1)
        Dim dr As DialogResult = Nothing

        ' TIPO=CKL makes the new Norma record a check list, and an OK result requests a reload of
        ' the Norma views.
        parameters.Add("TIPO", "CKL")

        dr = WinMan.Current.OpenPRO("Norma", parameters)

        If dr = DialogResult.OK Then
            WinMan.Current.OnReload("Norma")
        End If
    End Sub

    Private Sub buManage_Click(sender As Object, e As EventArgs) Handles buManage.Click
        Dim parameters As New Dictionary(Of String, Object)

        parameters.Add("TitleWin", BaseApp.GetString("Gestione check list"))
        parameters.Add("TitleBig", BaseApp.GetString("Tutte le check list"))
        parameters.Add("ICON32", Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size32x32).Images("NorCKLZZZ"))
        parameters.Add("ORDER", " Tipo ASC, CI ASC ")

        ' The filter restricts the manager window to check-list rows.
        WinMan.Current.OpenMAN("Norma", String.Empty, " Tipo = 'CKL' ", parameters)
    End Sub

    Private Sub tvNormativa_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvCheckList.AfterSelect
        If tvCheckList.Tag <> "!" AndAlso _
           Not tvCheckList.SelectedNode Is Nothing Then

            Dim codiceGuid As String = tvCheckList.SelectedNode.Name

            ' A folder's Name holds its type text, which feeds a TipoCheckList filter with quotes
            ' doubled, so O'Neil becomes 'O''Neil'. A leaf's Name holds a GUID string, which is
            ' parsed to open that document.
            If tvCheckList.SelectedNode.ImageIndex = iFolderIcon Then
                Dim parameters As New Dictionary(Of String, Object)
                Dim filter As String = String.Format(" TipoCheckList = '{0}' ", codiceGuid.Replace("'", "''"))

                parameters.Add("TitleWin", String.Format(BaseApp.GetString("Gestione {0}"), tvCheckList.SelectedNode.Text))
                parameters.Add("TitleBig", tvCheckList.SelectedNode.Text)
                parameters.Add("ICON32", Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size32x32).Images("NorCKLZZZ"))
                parameters.Add("ORDER", " Tipo ASC, CI ASC ")

                WinMan.Current.OpenMAN("Norma", String.Empty, filter, parameters)
            Else
                If tvCheckList.SelectedNode.ImageIndex = iCheckListIcon Then
                    WinMan.Current.OpenDOC("Norma", New System.Guid(codiceGuid))
                End If
            End If
        End If
    End Sub

    Public Sub BaseApp_Reload(ByVal sender As Object, ByVal e As OpenDocFormEventArgs)
        ' An empty object name means reload everything, so the tree also reloads in that case.
        If String.IsNullOrEmpty(e.Object) OrElse e.Object = "Norma" Then
            OnReload()
        End If
    End Sub

    Public Function EnsureVisibleInTree(nObject As Object) As Boolean Implements WinManager.Interfaces.IWinManagerHelper.EnsureVisibleInTree
        ' This overload never finds anything and always returns False.
        Return False
    End Function

    ''' <summary>
    ''' Searches the root nodes and one child level for a node whose Name equals the GUID string,
    ''' selects it, and scrolls it into view.
    ''' </summary>
    Public Function EnsureVisibleInTree(sOggetto As String, gGUID As System.Guid, boEventi As Boolean, boEspandi As Boolean) As Boolean Implements WinManager.Interfaces.IWinManagerHelper.EnsureVisibleInTree
        Dim boOK As Boolean = False
        Dim tn As TreeNode = Nothing

        If sOggetto = "Norma" Then
            For Each tvTN As TreeNode In tvCheckList.Nodes
                If tvTN.Name.ToString = gGUID.ToString Then
                    tn = tvTN
                    Exit For
                Else
                    If tvTN.Nodes.Count > 0 Then
                        For Each subTN As TreeNode In tvTN.Nodes
                            If subTN.Name.ToString = gGUID.ToString Then
                                tn = subTN
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
        End If

        If Not tn Is Nothing Then
            If Not boEventi Then
                ' When boEventi is False, the selection below does not open a window, because
                ' AfterSelect sees the "!" mark.
                tvCheckList.Tag = "!"
            End If

            tvCheckList.SelectedNode = tn
            ' EnsureVisible also expands the parent folder when the leaf is inside one.
            tn.EnsureVisible()

            boOK = True
        End If

        ' The tree Tag is reset whether or not a node was found, so later user selections open
        ' windows again.
        tvCheckList.Tag = String.Empty

        Return boOK
    End Function

#Region " Constructor "
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.TabText = Me.Text
        ' With HideOnClose set, closing the window hides it instead of disposing it, so the
        ' instance and its tree are kept.
        Me.HideOnClose = True

        If Not BaseApp.DesignMode Then
            BaseApp.FixDefaultFont(Me.Controls)

            tvCheckList.ImageList = Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size16x16)

            Try
                ' IndexOfKey returns -1 for a missing key. The Catch handles failures while
                ' reaching the icon library by logging them and leaving both indices at -1.
                iFolderIcon = Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size16x16).Images.IndexOfKey("CapOPE")
                iCheckListIcon = Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size16x16).Images.IndexOfKey("NorCKLZZZ")
            Catch ex As Exception
                iFolderIcon = -1
                iCheckListIcon = -1

                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End If
    End Sub
#End Region

End Class
