' Shows the normative records as a docked tree and keeps that tree in step with the database.
' OnReload marks every node stale, refetches the Norma rows and reuses, creates or moves nodes per
' row, then removes whatever is still marked. Type-code folders hold the ordinary records, and SYS
' records sit at root level. Selecting a folder opens a filtered management list, selecting a
' record opens its document, and the New split button opens a pre-filled editor. The tree's Tag is
' shared state: while it is "!", selection events open nothing.
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Docking
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Core.WinManager.Util
Imports Jallavik.Macchine.Core.WinManager.Events
Imports System.ComponentModel

''' <summary>
''' Docked panel that the window manager drives through IWinManagerHelper, for reloads and for
''' revealing a record in the tree.
''' </summary>
Public Class frmNormativa
    Implements IWinManagerHelper

    ''' <summary>
    ''' Holds the Norma rows of the last reload. It is cleared and refilled each time, so the tree
    ''' is rebuilt only from the latest fetch.
    ''' </summary>
    Dim ds As New cemfuDataSet
    ''' <summary>
    ''' Builds the data objects that run the stored command in OnReload.
    ''' </summary>
    Dim factory As New DataObjectFactory("cemfu.sqlclient", Application.StartupPath)

    'Folder icons: si/no
    Dim iFolderIcon As Integer = -1

    ''' <summary>
    ''' Runs before the first window-manager call, so the tab text and hide-on-close behaviour are
    ''' already set when the form is docked.
    ''' </summary>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        'set defaults on forms (since the first call to WinMan will be this one)
        Me.TabText = Me.Text
        ' Closing then hides the panel rather than disposing it, so the same instance and its tree
        ' can be shown again.
        Me.HideOnClose = True

        If Not App.BaseApp.DesignMode Then

            'set default font
            App.BaseApp.FixDefaultFont(Me.Controls)

            ' Node image indexes point into this shared 16x16 library, including the folder index
            ' and the per-row indexes set in OnReload.
            tvNormativa.ImageList = absIconManager.Current.Library(enIconSize.Size16x16)

            ' IndexOfKey returns -1 for a missing key. The catch also resets the index to -1 and
            ' logs, so folders are created with no image.
            Try
                'Root-level nodes
                iFolderIcon = absIconManager.Current.Library(enIconSize.Size16x16).Images.IndexOfKey("CapOPE")
            Catch ex As Exception
                iFolderIcon = -1
                App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' A plain reload is not forced, so it refreshes only a visible panel.
    ''' </summary>
    Public Function OnReload() As Boolean Implements IWinManagerHelper.OnReload
        Return OnReload(False)
    End Function

    ''' <summary>
    ''' Returns True on every path. A hidden panel is skipped unless boForce is set, so it keeps its
    ''' old tree until a forced or visible reload.
    ''' </summary>
    Public Function OnReload(ByVal boForce As Boolean) As Boolean Implements IWinManagerHelper.OnReload
        Dim iRet As Boolean = True

        ' An unforced call counts as forced when the panel is visible. A hidden panel therefore
        ' leaves at the next check.
        If boForce = False Then boForce = Me.Visible

        If Me Is Nothing Then Return iRet
        If boForce = False Then Return iRet

        ' The tree's Tag is set to "!" for the whole reload, so selection changes made while nodes
        ' are added or removed skip tvNormativa_AfterSelect.
        Dim dt As DataObjects.Library.Interfaces.IDataObject(Of DataSet)

        'Svuota lista: ricarica TUTTO
        tvNormativa.Tag = "!"
        tvNormativa.SuspendLayout()

        ' Mark phase: every root and second-level node gets Tag "!". Nodes matched to a fetched
        ' row clear it below, and the sweep at the end removes the rest.
        For Each nodo As TreeNode In tvNormativa.Nodes
            nodo.Tag = "!"
            If nodo.Nodes.Count > 0 Then
                For Each nodoFiglio As TreeNode In nodo.Nodes
                    nodoFiglio.Tag = "!"
                Next
            End If
        Next

        ' Data object for the "Norma" table, filled by the GetNormativa command right after.
        dt = factory.Create(Of DataSet)("Norma")

        'ricarica il dataset
        Using doc As New DataObjectCommand("GetNormativa", Nothing, New String() {"Norma"})
            ' Clearing first keeps rows fetched earlier from mixing with the new result.
            ds.Norma.Clear()
            dt.Fill(ds, doc)
        End Using

        '<--- ora i vecchi ci sono ma sono marcati come ---|>
        Dim ndNormativa As cemfuDataSet.NormaRow()
        ' Rows of type CKL are left out of the tree. Sorting by Tipo and then CI gives the order
        ' in which new nodes are appended.
        ndNormativa = ds.Norma.Select(" Tipo <> 'CKL' ", " Tipo ASC, CI ASC ")

        Dim i As Integer
        Dim currNorma As cemfuDataSet.NormaRow
        Dim fatherNode As TreeNode = Nothing
        Dim ndItem As TreeNode = Nothing

        For i = 0 To ndNormativa.Length - 1

            currNorma = ndNormativa(i)

            'Creo i nodi
            fatherNode = Nothing
            ndItem = Nothing

            'se il nodo esiste, lo uso
            Dim nodeKey As String = currNorma.GUID.ToString
            ' An empty type or icon -1 means the row has no Tipo. It then gets no folder, and its
            ' node keeps whatever image it already had.
            Dim strTipo As String = String.Empty
            Dim iIcon As Integer = -1

            If currNorma.IsTipoNull = False Then
                strTipo = currNorma.Tipo
                'scelgo l'icona
                iIcon = absIconManager.Current.GetIconIndexFromLibraryForRow(currNorma)

                ' SYS rows never go under a type folder. They stay at root level, and new ones are
                ' inserted at the top.
                If currNorma.IsSYSNull = False AndAlso currNorma.SYS = True Then
                    fatherNode = Nothing
                Else
                    ' Folders are keyed by the type code itself. The first row of an unseen type
                    ' creates its folder, captioned from the locale NormaTipo table.
                    If tvNormativa.Nodes.ContainsKey(strTipo) = False Then
                        'Recupero la descrizione
                        Dim dr As DataRow = App.BaseApp.Current.LocaleDataSet.Tables("NormaTipo").Rows.Find(strTipo)
                        ' Caption used when the type code has no row in NormaTipo.
                        Dim strDescrizione As String = "(tipo sconosciuto)"
                        If dr Is Nothing = False Then
                            strDescrizione = dr("DS")
                        End If

                        'creo il nodo padre
                        fatherNode = New TreeNode(strDescrizione)
                        fatherNode.Name = strTipo
                        fatherNode.SelectedImageIndex = iFolderIcon
                        fatherNode.ImageIndex = iFolderIcon
                        tvNormativa.Nodes.Add(fatherNode)
                    Else
                        'li recupero il nodo padre
                        fatherNode = tvNormativa.Nodes(strTipo)
                        ' An existing folder is unmarked as soon as a row of its type appears.
                        ' Folders with no rows left keep "!" and are swept together with their
                        ' children.
                        fatherNode.Tag = Nothing

                        ' A record node is looked up by its GUID string, first under its folder.
                        If fatherNode.Nodes.ContainsKey(nodeKey) = True Then
                            ndItem = fatherNode.Nodes(nodeKey)
                        End If
                    End If
                End If

            Else
                fatherNode = Nothing
            End If

            'recupero il nodo normativa dentro nodo padre solo se fatherNode definito
            If ndItem Is Nothing = True AndAlso tvNormativa.Nodes.ContainsKey(nodeKey) = True Then
                ' Otherwise a root-level node with the same GUID is reused. This covers SYS and
                ' untyped rows, and also nodes placed at root by earlier reloads.
                ndItem = tvNormativa.Nodes(nodeKey)
            End If

            ' A matched node only gets its caption, mark and image refreshed, so its position and
            ' expansion state stay as they are.
            If ndItem Is Nothing = False Then
                ndItem.Text = currNorma.CI
                ndItem.Tag = Nothing
                'forzo icona nodo corretta (NON usare se il Tipo è vuoto)
                If iIcon >= 0 Then
                    ndItem.SelectedImageIndex = iIcon
                    ndItem.ImageIndex = iIcon
                End If

            Else
                ' The node Name is the GUID string, which is what AfterSelect and
                ' EnsureVisibleInTree read back.
                ndItem = New TreeNode(currNorma.CI)
                ndItem.Name = currNorma.GUID.ToString
                'forzo icona nodo corretta (NON usare se il Tipo è vuoto)
                If iIcon >= 0 Then
                    ndItem.SelectedImageIndex = iIcon
                    ndItem.ImageIndex = iIcon
                End If

                'Aggiungo il nodo
                If fatherNode Is Nothing Then
                    ' Each SYS node goes to index 0 when it is created, so the last new SYS row in
                    ' the sorted order ends up first.
                    If currNorma.IsSYSNull = False AndAlso currNorma.SYS = True Then
                        tvNormativa.Nodes.Insert(0, ndItem)
                    Else
                        tvNormativa.Nodes.Add(ndItem)
                    End If
                Else
                    fatherNode.Nodes.Add(ndItem)
                End If
            End If

        Next i

        'elimina tutti i nodi rimasti con tag "!"
        For Each nodo As TreeNode In tvNormativa.Nodes.Cast(Of TreeNode)().ToArray()
            ' Sweep phase. The node collection is copied to an array first, so removing nodes does
            ' not disturb the enumeration.
            If nodo Is Nothing = False Then
                If nodo.Tag IsNot Nothing AndAlso nodo.Tag = "!" Then
                    '<--- NON dovrebbe succedere XD
                    tvNormativa.Nodes.Remove(nodo)
                Else
                    'controlla i FIGLI
                    If nodo.Nodes.Count > 0 Then
                        ' Only nodes one level down are checked. This matches the two-level depth
                        ' that the mark phase covers.
                        For Each childNode As TreeNode In nodo.Nodes.Cast(Of TreeNode)().ToArray()
                            If childNode Is Nothing = False AndAlso childNode.Tag IsNot Nothing AndAlso childNode.Tag = "!" Then
                                nodo.Nodes.Remove(childNode)
                            End If
                        Next
                    End If
                End If
            End If
        Next

        ' The empty Tag turns selection handling back on once the tree is consistent again.
        tvNormativa.ResumeLayout()
        tvNormativa.Tag = String.Empty

        Return iRet
    End Function

    Private Sub priCreateDropDownMenu()
        ' Builds one New menu entry per locale NormaTipo row. It is called only when the drop-down
        ' is still empty, so the entries are created once.
        Dim dtTipo As DataTable = App.BaseApp.Current.LocaleDataSet.Tables("NormaTipo")

        For Each drMISURA As DataRow In dtTipo.Rows
            'Crea una voce per ogni coppia CI/DS
            Dim strCI As String = drMISURA("CI")
            Dim strDS As String = drMISURA("DS")

            ' CKL is excluded here too, matching the tree and the management filter.
            If strCI = "CKL" = False Then
                Dim tsMnu As New ToolStripMenuItem(strDS)
                ' Icon key pattern "Nor" + code + "ZZZ". For example, code ABC gives NorABCZZZ.
                ' The entry is left without an image if the key is missing.
                Dim myIconKey As String = "Nor" & strCI & "ZZZ"
                tsMnu.Name = "mnuNew" & strCI
                tsMnu.Tag = strCI

                If absIconManager.Current.Library(enIconSize.Size16x16).Images.ContainsKey(myIconKey) Then
                    tsMnu.Image = absIconManager.Current.Library(enIconSize.Size16x16).Images.Item(myIconKey)
                End If

                ' Each entry reuses the button handler, and its Tag carries the type code that the
                ' handler passes on as TIPO.
                AddHandler tsMnu.Click, AddressOf buNew_ButtonClick
                buNew.DropDownItems.Add(tsMnu)
            End If
        Next
    End Sub

    Private Sub mnuFloating_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFloating.Click
        Me.DockState = DockState.Float
    End Sub

    Private Sub mnuDockable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDockable.Click
        ' Returns to the panel's default dock position.
        Me.DockState = Me.ShowHint
    End Sub

    Private Sub mnuHide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHide.Click
        Me.Hide()
    End Sub

    Private Sub mnuAutoHide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAutoHide.Click
        ' Only panels docked to a side can switch to that side's auto-hide state. Any other state
        ' is left unchanged.
        Select Case Me.DockState
            Case DockState.DockLeft
                Me.DockState = DockState.DockLeftAutoHide
            Case DockState.DockRight
                Me.DockState = DockState.DockRightAutoHide
            Case DockState.DockTop
                Me.DockState = DockState.DockTopAutoHide
            Case DockState.DockBottom
                Me.DockState = DockState.DockBottomAutoHide
        End Select
    End Sub

    Private Sub mnuTabbedDocument_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTabbedDocument.Click
        Me.DockState = DockState.Document
    End Sub

    Private Sub frmNormativa_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Unforced, so it loads only if the form already counts as visible. Selection is cleared
        ' afterwards.
        OnReload()

        tvNormativa.SelectedNode = Nothing

        'handler per refresh
        App.BaseApp.Current.AddCustomHandler(Of OpenDocFormEventArgs)("Reload", AddressOf Me.BaseApp_Reload)
    End Sub

    Private Sub frmNormativa_DockStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DockStateChanged

        ' Unchecks every dock menu entry, then checks the one that matches the new state, so
        ' exactly one entry shows as current.
        For Each mnu As ToolStripMenuItem In ContextMenuDock.Items
            mnu.Checked = False
        Next

        Select Case Me.DockState
            Case DockState.Document
                mnuTabbedDocument.Checked = True

            Case DockState.Float
                mnuFloating.Checked = True

            Case DockState.DockLeftAutoHide, DockState.DockTopAutoHide, DockState.DockRightAutoHide, DockState.DockBottomAutoHide
                mnuAutoHide.Checked = True

            Case DockState.DockBottom, DockState.DockLeft, DockState.DockRight, DockState.DockTop
                mnuDockable.Checked = True
        End Select

    End Sub

    Private Sub frmNormativa_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'rimuovi handler
        App.BaseApp.Current.RemoveCustomHandler(Of OpenDocFormEventArgs)("Reload", AddressOf Me.BaseApp_Reload)
    End Sub

    Private Sub buNew_ButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles buNew.ButtonClick

        ' The sender is either the split button itself or one of the type entries created in
        ' priCreateDropDownMenu.
        If TypeOf (sender) Is ToolStripItem Then

            Dim iStatus As DialogResult = DialogResult.None
            'cast object
            Dim tInsert As ToolStripItem = CType(sender, ToolStripItem)

            'get strCodice from Tag
            Dim strCodice As String = String.Empty
            ' A blank or whitespace Tag counts as no type, so the editor opens with nothing
            ' pre-filled.
            If tInsert.Tag IsNot Nothing Then
                If String.IsNullOrEmpty(tInsert.Tag.ToString.Trim) = False Then
                    strCodice = tInsert.Tag.ToString.Trim
                End If
            End If

            ' The type code is pre-filled as TIPO. For example, the entry tagged ABC opens the
            ' editor with TIPO = "ABC".
            If String.IsNullOrEmpty(strCodice) = False Then

                Dim aBagPre As New Generic.Dictionary(Of String, Object)(1)
                aBagPre.Add("TIPO", strCodice)

                'lancia nuovo con precompilazione
                iStatus = WinMan.Current.OpenPRO("Norma", aBagPre)

            Else
                'lancia nuovo senza precompilazione
                iStatus = WinMan.Current.OpenPRO("Norma")
            End If

            'gestisce ok: reload tabella!
            If iStatus = DialogResult.OK Then

                'reload
                WinMan.Current.OnReload("Norma")

            End If
        End If

    End Sub

    Private Sub buNew_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles buNew.DropDownOpening
        ' Builds the type menu lazily the first time the drop-down opens.
        If buNew.HasDropDownItems = False Then
            priCreateDropDownMenu()
        End If
    End Sub

    Private Sub buManage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buManage.Click

        'tutti i tipi 
        Dim doBagWin As New Generic.Dictionary(Of String, Object)

        doBagWin.Add("TitleWin", App.BaseApp.GetString("Gestione norme"))
        doBagWin.Add("TitleBig", App.BaseApp.GetString("Tutte le norme"))
        doBagWin.Add("ICON32", absIconManager.Current.Library(enIconSize.Size32x32).Images("NorTEZZZZ"))
        doBagWin.Add("ORDER", " Tipo ASC, CI ASC ")

        ' Lists every norm except the CKL type, using the same sort as the tree.
        WinMan.Current.OpenMAN("Norma", String.Empty, " Tipo <> 'CKL' ", doBagWin)
    End Sub

    Private Sub tvNormativa_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvNormativa.AfterSelect

        ' A Tag of "!" means a reload is running, or a selection was made without events, so
        ' nothing is opened.
        If tvNormativa.Tag <> "!" AndAlso tvNormativa.SelectedNode IsNot Nothing Then
            'carica documento selezionato
            Dim strKey As String = tvNormativa.SelectedNode.Name

            ' Folder names are type codes and record names are 36-character GUID strings, so a
            ' name of three characters or fewer is treated as a folder.
            If strKey.Length <= 3 Then
                'è il codice del tipo: carica la lista dei documenti
                Dim aBarWin As New Generic.Dictionary(Of String, Object)
                ' Quotes are doubled for the row filter. For example, code ABC gives " Tipo =
                ' 'ABC' " and icon key NorABCZZZ.
                Dim strFilter As String = " Tipo = '" & strKey.Replace("'", "''") & "' "

                aBarWin.Add("TitleWin", String.Format(App.BaseApp.GetString("Gestione {0}"), tvNormativa.SelectedNode.Text))
                aBarWin.Add("TitleBig", tvNormativa.SelectedNode.Text)
                aBarWin.Add("ICON32", absIconManager.Current.Library(enIconSize.Size32x32).Images("Nor" & strKey & "ZZZ"))

                aBarWin.Add("ORDER", " Tipo ASC, CI ASC ")

                WinMan.Current.OpenMAN("Norma", String.Empty, strFilter, aBarWin)
            Else
                'è un GUID: apri il documento
                WinMan.Current.OpenDOC("Norma", New Guid(strKey))
            End If
        End If
    End Sub

    '<---------- EVENTS ---------->
    'EVENT: Reload
    Public Sub BaseApp_Reload(ByVal sender As Object, ByVal e As OpenDocFormEventArgs)
        ' An empty object name means a general reload. Being unforced, it affects the tree only
        ' while the panel is visible.
        If String.IsNullOrEmpty(e.Object) = True OrElse e.Object = "Norma" Then
            Me.OnReload()
        End If
    End Sub

    Public Function EnsureVisibleInTree(ByVal nObject As Object) As Boolean Implements IWinManagerHelper.EnsureVisibleInTree
        ' Lookups by object are not supported here and always report not found.
        Return False
    End Function

    Public Function EnsureVisibleInTree( _
            ByVal sOggetto As String, _
            ByVal gGUID As System.Guid, _
            ByVal boEventi As Boolean, _
            ByVal boEspandi As Boolean) As Boolean Implements IWinManagerHelper.EnsureVisibleInTree

        Dim boRetVal As Boolean = False
        Dim goNode As TreeNode = Nothing

        ' Only the "Norma" object is searched, by GUID name, over root nodes and their direct
        ' children.
        If sOggetto = "Norma" Then
            For Each goItem As TreeNode In tvNormativa.Nodes
                If goItem.Name.ToString = gGUID.ToString Then
                    goNode = goItem
                    Exit For
                End If
                If goItem.Nodes.Count > 0 Then
                    For Each goChild As TreeNode In goItem.Nodes
                        If goChild.Name.ToString = gGUID.ToString Then
                            goNode = goChild
                            Exit For
                        End If
                    Next
                End If
            Next
        End If

        If goNode Is Nothing = False Then
            ' Without boEventi the AfterSelect action is suppressed for this selection, so
            ' nothing is opened.
            If Not boEventi Then tvNormativa.Tag = "!"

            ' Setting SelectedNode raises AfterSelect right away, so the "!" Tag set just above is
            ' still in effect at that point.
            tvNormativa.SelectedNode = goNode
            goNode.EnsureVisible()

            boRetVal = True
        End If

        ' Runs whether or not a node was found, so the suppression set above never outlasts this
        ' call.
        tvNormativa.Tag = String.Empty
        Return boRetVal

    End Function

End Class
