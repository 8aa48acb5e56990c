' Supplies the child entities for each level of the document page tree, and handles drawing,
' selection and column layout for the underlying tvStruttura control. The three pro* helpers are
' called from model_DataSyncing according to node type. A NodeDoc yields localisation documents
' from the Context. A BaseNodeDoc(Of TEntityBase) yields page folders read from the application's
' local report DataTables. A NodeFolder yields linked FraBLOB entities plus a nested images
' folder. Drawing handlers paint selected rows in the theme manager's colour when one exists, and
' the constructor attaches handlers and headers at run time only, skipping them in the designer.
Imports System.ComponentModel
Imports Aga.Controls.Tree, Aga.Controls.Tree.NodeControls
Imports Jallavik.ADR.Core.UI.Enums, Jallavik.ADR.Core.UI.Tree.Enums, Jallavik.ADR.Core.UI.Tree.Events, Jallavik.ADR.Core.UI.Tree.Models, Jallavik.ADR.Core.UI.Tree.Nodes
Imports Jallavik.Framework.Data.Entities, FW = Jallavik.Framework
Imports Jallavik.Framework.UI.Icons, Jallavik.Framework.App
Imports Jallavik.ADR.App
Imports ENT_Main = Jallavik.ADR.Entities.Main

Namespace Core.UI.Tree.TreeView
Partial Public Class ucBaseDocPageTreeView(Of TEntityBase As {Jallavik.Framework.Data.Entities.EntityBase,
                                                               ENT_Main.Interfaces.IDocumentEntity})

#Region " Helpers "
    ''' <summary>
    ''' Maps the document's Tipo code to one of the Context's Local collections and returns it
    ''' sorted by Localizzazione. A node with no Current, or a Tipo not listed below, yields
    ''' Nothing, so the node gets no children from here.
    ''' </summary>
    Protected Overridable Function proGetDocumentsLocalisation(ByVal nParent As NodeDoc) As EntityBase()
        If nParent.Current IsNot Nothing Then
            ' A null Tipo becomes an empty string so Select Case can compare it; it matches no
            ' Case and ends in the Nothing result.
            Dim strCurrentTipo As String = If(String.IsNullOrEmpty(nParent.Current.Tipo), String.Empty, nParent.Current.Tipo)
            ''-----------------------------------------------------------------------------
            Select Case strCurrentTipo
                Case "RAI", "RAA", "RAX"
                    ' Several Tipo codes share one collection. Each Case builds a fresh array, so
                    ' later changes to the Local collection show up only when this is called
                    ' again.
                    Return Me.Context.DocRelazione.Local.OrderBy(Function(d) d.Localizzazione).ToArray
                Case "RIX"
                    Return Me.Context.DocRelazioneIncidente.Local.OrderBy(Function(d) d.Localizzazione).ToArray
                Case "PRX"
                    Return Me.Context.DocProcedura.Local.OrderBy(Function(d) d.Localizzazione).ToArray
                Case "CALVIVAN", "ONU"
                    Return Me.Context.DocScheda.Local.OrderBy(Function(d) d.Localizzazione).ToArray
                Case "CLA"
                    Return Me.Context.DocRicerca.Local.OrderBy(Function(d) d.Localizzazione).ToArray
                Case "ESE"
                    Return Me.Context.DocEsenzione.Local.OrderBy(Function(d) d.Localizzazione).ToArray
            End Select
            ''-----------------------------------------------------------------------------
        End If
        ''-----------------------------------------------------------------------------
        Return Nothing

    End Function
    
    ''' <summary>
    ''' Builds the page folders shown under a document node. The node's GroupName picks the
    ''' LocalReportDataSource table that describes the pages. Only DocRelazione and
    ''' DocRelazioneIncidente have such tables, so the other listed groups, and any unlisted group,
    ''' return Nothing.
    ''' </summary>
    Protected Overridable Function proGetDocumentsPages(ByVal nParent As BaseNodeDoc(Of TEntityBase)) As EntityBase()
        Dim cCurrent As TEntityBase = nParent.Current
        ''-----------------------------------------------------------------------------
        If cCurrent IsNot Nothing Then
            Dim ssGroup As String = nParent.GroupName
            ''-----------------------------------------------------------------------------
            Dim drRows() As DataRow = Nothing
            ''-----------------------------------------------------------------------------
            Select Case ssGroup
                Case "DocRelazione"
                    ''-----------------------------------------------------------------------------
                    Dim strLocale As String = If(Not String.IsNullOrEmpty(cCurrent.Localizzazione), cCurrent.Localizzazione.ToLowerInvariant(), "it")
                    ''-----------------------------------------------------------------------------
                    Dim cDT As DataTable = BaseApp(Of ADRApp).Current.LocalReportDataSource.Tables("DocRelazionePages")
                    ' Localizzazione is lower-cased, or "it" when empty, and single quotes are
                    ' doubled so the value is valid inside the DataTable.Select filter literal;
                    ' rows come back sorted by Index. Example: Localizzazione "EN" filters on
                    ' Locale = 'en'. If nothing matches, the next line retries with 'it', so an
                    ' unknown locale still shows the Italian page list.
                    drRows = cDT.Select(String.Format("Locale = '{0}'", strLocale.Replace("'", "''")), "Index ASC")
                    ''-----------------------------------------------------------------------------
                    If drRows.Length = 0 Then drRows = cDT.Select("Locale = 'it'", "Index ASC")
                    ''-----------------------------------------------------------------------------
                Case "DocRelazioneIncidente"
                    ''-----------------------------------------------------------------------------
                    Dim strLocale As String = If(Not String.IsNullOrEmpty(cCurrent.Localizzazione), cCurrent.Localizzazione.ToLowerInvariant(), "it")
                    ''-----------------------------------------------------------------------------
                    Dim cDT As DataTable = BaseApp(Of ADRApp).Current.LocalReportDataSource.Tables("DocRelazioneIncidentePages")
                    ' Same locale lookup and 'it' fallback as the DocRelazione case, against the
                    ' DocRelazioneIncidentePages table.
                    drRows = cDT.Select(String.Format("Locale = '{0}'", strLocale.Replace("'", "''")), "Index ASC")
                    ''-----------------------------------------------------------------------------
                    If drRows.Length = 0 Then drRows = cDT.Select("Locale = 'it'", "Index ASC")
                    ''-----------------------------------------------------------------------------
                Case "DocProcedura", "DocScheda", "DocRicerca", "DocEsenzione"
                    ''do nothing
            End Select
            ''-----------------------------------------------------------------------------
            If drRows IsNot Nothing AndAlso drRows.Length > 0 Then
                ' Creates one FolderEntity per DataRow, in Index order, with nParent.GUID passed
                ' as the third constructor argument. proGetDocumentPagesNotes later matches
                ' relation rows against a folder node's GUIDParent.
                Dim cNewNodes As New List(Of NodeFolder.FolderEntity)(drRows.Length)
                ''-----------------------------------------------------------------------------
                For Each drRow As DataRow In drRows
                    ''-----------------------------------------------------------------------------
                    Dim strName As String = If(Not drRow.IsNull("Name"), drRow("Name").ToString, "Folder")
                    ' Each nullable column has a fallback: Name becomes "Folder", IconIndex
                    ' becomes 77, Value falls back to the Name, and IsLeaf becomes False. Example:
                    ' a row with Name "Sec1" and a null Value is shown with text "Sec1".
                    Dim intIconIndex As Integer = If(Not drRow.IsNull("IconIndex"), CInt(drRow("IconIndex")), 77)
                    Dim strText As String = If(Not drRow.IsNull("Value"), drRow("Value").ToString, strName)
                    Dim blLeaf As Boolean = If(Not drRow.IsNull("IsLeaf"), CBool(drRow("IsLeaf")), False)
                    ''-----------------------------------------------------------------------------
                    Dim cNode As New NodeFolder.FolderEntity(strName, strText, nParent.GUID) With {.IconIndex = intIconIndex, .IsLeaf = blLeaf}
                    ' Tooltip texts are stored per verbosity level through the node's indexer; a
                    ' null column gives an empty string.
                    cNode(enTipVerbosity.Short) = If(Not drRow.IsNull("Tooltip"), drRow("Tooltip").ToString, String.Empty)
                    cNode(enTipVerbosity.Details) = If(Not drRow.IsNull("TooltipDetails"), drRow("TooltipDetails").ToString, String.Empty)
                    ' PictureAndDetails has no column of its own and reuses the Details text.
                    cNode(enTipVerbosity.PictureAndDetails) = cNode(enTipVerbosity.Details)
                    ''-----------------------------------------------------------------------------
                    cNewNodes.Add(cNode)
                    ''-----------------------------------------------------------------------------
                Next
                ''-----------------------------------------------------------------------------
                Return cNewNodes.ToArray
            End If
        End If
        ''-----------------------------------------------------------------------------
        Return Nothing
    End Function
    ''' <summary>
    ''' Estrapola un elenco di <see cref="FraBLOB">FraBLOB</see> relazionati al parametro <paramref name="nParent"></paramref> e alle sue Entità
    ''' in Context.
    ''' </summary>
    ''' <param name="nParent">Il nodo genitore</param>
    ''' <returns>Restituisce un vettore di <see cref="FraBLOB">FraBLOB</see> oppure Nothing se non sono presenti oppure ci sono errori</returns>
    ''' <remarks></remarks>
    Protected Overridable Function proGetDocumentPagesNotes(ByVal nParent As NodeFolder) As EntityBase()
        ' A folder without a Tag, such as those built by proGetDocumentsPages, takes the first
        ' branch: its linked blobs plus an extra images folder. A folder that has a Tag lists only
        ' the blobs whose Tipo equals that Tag.
        Dim nResult As FW.Data.Entities.EntityBase() = Nothing
        ''-----------------------------------------------------------------------------
        If nParent.Tag Is Nothing Then
            ' Keeps relations linked to the folder's GUIDParent whose fraBLOB exists, has CI equal
            ' to the folder's GroupName and has Tipo RAA or RAZ. The null check comes first, so
            ' fraBLOB properties are never read on a missing blob. Ordering by Tipo puts every RAA
            ' item before every RAZ item, and Ordine decides the order within each.
            Dim rels = Me.Context.relItemFraBlob.Local.Where(Function(rel) rel.fraBLOB IsNot Nothing AndAlso
                                                                            rel.GUIDP_Item = nParent.GUIDParent AndAlso
                                                                            rel.fraBLOB.CI = nParent.GroupName AndAlso
                                                                            ((rel.fraBLOB.Tipo = "RAA") Or (rel.fraBLOB.Tipo = "RAZ"))).OrderBy(Function(rel) rel.fraBLOB.Tipo).ThenBy(Function(rel) rel.Ordine).Select(Function(rel) rel.fraBLOB)
            ''-----------------------------------------------------------------------------
            Dim nFolder As NodeFolder.FolderEntity = Nothing
            ''-----------------------------------------------------------------------------
            nResult = Enumerable.ToArray(Of FW.Data.Entities.EntityBase)(rels)
            ''-----------------------------------------------------------------------------
            If nParent.GroupName <> "DocRelazioneDisposizione" Then
                ''-----------------------------------------------------------------------------
                nFolder = New NodeFolder.FolderEntity(nParent.GroupName, BaseApp.GetString("Immagini allegate"), nParent.GUIDParent) With {.IconIndex = 142,
                                                                                                                                           .IsLeaf = False,
                                                                                                                                           .Tag = "RAP"}
                ''-----------------------------------------------------------------------------
                Array.Resize(nResult, nResult.Length + 1)
                ' Unless the group is DocRelazioneDisposizione, an "Immagini allegate" folder is
                ' appended at the end. It carries Tag "RAP" and the same GroupName and GUIDParent
                ' as this folder. Expanding it takes the Else branch, which lists the blobs of
                ' Tipo "RAP". Example: 3 matching blobs give an array of 4 with the folder last,
                ' and no matches give an array holding just the folder.
                nResult(nResult.Length - 1) = nFolder
                ''-----------------------------------------------------------------------------
            End If
        Else
            ' Tagged folders list only the blobs whose Tipo equals the Tag text, ordered by
            ' Ordine.
            Dim rels = Me.Context.relItemFraBlob.Local.Where(Function(rel) rel.fraBLOB IsNot Nothing AndAlso
                                                                            rel.GUIDP_Item = nParent.GUIDParent AndAlso
                                                                            rel.fraBLOB.CI = nParent.GroupName AndAlso
                                                                            rel.fraBLOB.Tipo = nParent.Tag.ToString).OrderBy(Function(rel) rel.Ordine).Select(Function(rel) rel.fraBLOB)
            ''-----------------------------------------------------------------------------
            nResult = Enumerable.ToArray(Of FW.Data.Entities.EntityBase)(rels)
            ''-----------------------------------------------------------------------------
        End If
        ' Enumerable.ToArray returns an empty array when nothing matches, so both branches return
        ' an array rather than Nothing.
        Return nResult
    End Function
#End Region

#Region " Theming "
    ''' <summary>
    ''' Applies only when a theme manager exists. For both active and inactive selection it sets the
    ''' background brush to the theme's ControlControl colour. The active case also sets the text
    ''' colour to the control's ForeColor. Without a theme manager the control's default painting is
    ''' left unchanged.
    ''' </summary>
    Private Sub tvStruttura_DrawControl(ByVal sender As Object, ByVal e As DrawEventArgs) Handles tvStruttura.DrawControl
        ''-----------------------------------------------------------------------------
        If BaseApp.Current.ThemeMan Is Nothing Then Exit Sub
        ''-----------------------------------------------------------------------------
        If (e.Context.DrawSelection = DrawSelectionMode.Active) _
            Or (e.Context.DrawSelection = DrawSelectionMode.Inactive) Then
            ''-----------------------------------------------------------------------------
            If e.Context.DrawSelection = DrawSelectionMode.Active Then
                e.BackgroundBrush = New SolidBrush(BaseApp.Current.ThemeMan.ApplicationColor(Framework.UI.EasyRender.ApplicationUIElement.ControlControl))
                e.TextColor = Me.ForeColor
            Else
                e.BackgroundBrush = New SolidBrush(BaseApp.Current.ThemeMan.ApplicationColor(Framework.UI.EasyRender.ApplicationUIElement.ControlControl))
            End If
        End If
        ''-----------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Pairs with BeginUpdate in tvStruttura_Expanding, so painting is suspended while a node
    ''' expands and its children load, then resumes once it is expanded.
    ''' </summary>
    Private Sub tvStruttura_Expanded(ByVal sender As Object, ByVal e As TreeViewAdvEventArgs) Handles tvStruttura.Expanded
        Me.tvStruttura.EndUpdate()
    End Sub

    ''' <summary>
    ''' Opens the update block that tvStruttura_Expanded closes.
    ''' </summary>
    Private Sub tvStruttura_Expanding(ByVal sender As Object, ByVal e As TreeViewAdvEventArgs) Handles tvStruttura.Expanding
        Me.tvStruttura.BeginUpdate()
    End Sub

    ''' <summary>
    ''' When columns are shown, 10 pixels are taken off the client width. The second column gets a
    ''' third of the rest and the first gets the remainder, and each is then raised to its
    ''' MinColumnWidth. Example: client width 310 gives 300, split 100 and 200. Because of the
    ''' raise, the two widths can together exceed the available width.
    ''' </summary>
    Private Sub tvStruttura_Resize(ByVal sender As Object, ByVal e As EventArgs)
        ''-----------------------------------------------------------------------------
        If Me.tvStruttura.UseColumns Then
            Dim intClientWidth As Integer = Me.tvStruttura.ClientRectangle.Width - 10
            ''-----------------------------------------------------------------------------
            If Me.colSecond.IsVisible Then
                ' CInt rounds the division to the nearest integer, with ties going to even.
                ' Example: 100 / 3 gives 33, leaving 67 for the first column.
                Dim intSecond As Integer = CInt(intClientWidth / 3)
                Dim intFirst As Integer = intClientWidth - intSecond
                ''-----------------------------------------------------------------------------
                If intSecond < Me.colSecond.MinColumnWidth Then intSecond = Me.colSecond.MinColumnWidth
                If intFirst < Me.colFirst.MinColumnWidth Then intFirst = Me.colFirst.MinColumnWidth
                ''-----------------------------------------------------------------------------
                Me.colFirst.Width = intFirst
                Me.colSecond.Width = intSecond
            Else
                ' With colSecond hidden, the first column takes the whole width.
                Me.colFirst.Width = intClientWidth
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the whole row, from the horizontal scroll offset across the client width, with the
    ''' theme colour, so the selection highlight spans the row rather than only the node's cells.
    ''' Active and inactive selection use the same colour, and each brush is disposed by its Using
    ''' block.
    ''' </summary>
    Private Sub tvStruttura_RowDraw(ByVal sender As Object, ByVal e As TreeViewRowDrawEventArgs) Handles tvStruttura.RowDraw
        ''-----------------------------------------------------------------------------
        If BaseApp.Current.ThemeMan Is Nothing Then Exit Sub
        If (e.Context.DrawSelection = DrawSelectionMode.Active) Or (e.Context.DrawSelection = DrawSelectionMode.Inactive) Then
            ''-----------------------------------------------------------------------------
            Dim r As Rectangle = New Rectangle(Me.tvStruttura.OffsetX, e.RowRect.Y, Me.tvStruttura.ClientRectangle.Width, e.RowRect.Height)
            If e.Context.DrawSelection = DrawSelectionMode.Active Then
                ''-----------------------------------------------------------------------------
                Using pnBrush As New SolidBrush(BaseApp.Current.ThemeMan.ApplicationColor(Framework.UI.EasyRender.ApplicationUIElement.ControlControl))
                    e.Graphics.FillRectangle(pnBrush, r)
                End Using
            Else
                ''-----------------------------------------------------------------------------
                Using pnBrush As New SolidBrush(BaseApp.Current.ThemeMan.ApplicationColor(Framework.UI.EasyRender.ApplicationUIElement.ControlControl))
                    e.Graphics.FillRectangle(pnBrush, r)
                End Using
                ''-----------------------------------------------------------------------------
            End If
        End If
    End Sub
#End Region

#Region " Select Node "
    ''' <summary>
    ''' Copies the control's selection into SelectedNode. The TreeNodeAdv Tag holds the model's
    ''' BaseNode; no selection, or a Tag of another type, clears SelectedNode. The property setter
    ''' raises SelectionChanged only when the reference actually changes.
    ''' </summary>
    Private Sub tvStruttura_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tvStruttura.SelectionChanged
        ''-----------------------------------------------------------------------------
        If (Me.tvStruttura.SelectedNode IsNot Nothing) AndAlso (Me.tvStruttura.SelectedNode.Tag IsNot Nothing) AndAlso (TypeOf Me.tvStruttura.SelectedNode.Tag Is BaseNode) Then
            Me.SelectedNode = DirectCast(Me.tvStruttura.SelectedNode.Tag, BaseNode)
        Else
            Me.SelectedNode = Nothing
        End If
    End Sub
#End Region

#Region " Node drawings "
    Private Sub colMoreData_DrawText(ByVal sender As Object, ByVal e As Aga.Controls.Tree.NodeControls.DrawEventArgs) Handles ncMoreData.DrawText
        ' Text in the secondary data column uses the theme's ControlDarkInfo colour, or a fixed
        ' mid grey when no theme manager exists.
        e.TextColor = If(BaseApp.Current.ThemeMan Is Nothing, Color.FromArgb(CInt(160), CInt(160), CInt(160)), BaseApp.Current.ThemeMan.ApplicationColor(Framework.UI.EasyRender.ApplicationUIElement.ControlDarkInfo))
    End Sub
    Private Sub colText_DrawText(ByVal sender As Object, ByVal e As Aga.Controls.Tree.NodeControls.DrawEventArgs) Handles ncText.DrawText
        ''-----------------------------------------------------------------------------
        If (e.Node IsNot Nothing) AndAlso (e.Node.Tag IsNot Nothing) AndAlso (TypeOf e.Node.Tag Is BaseNode) Then
            Dim cNode As BaseNode = DirectCast(e.Node.Tag, BaseNode)
            ''-----------------------------------------------------------------------------
            If e.Text.Contains("&") Then
                ' Each ampersand is doubled so the text renderer draws it literally instead of
                ' treating it as a mnemonic prefix; "A & B" is drawn as typed. Only the string
                ' being drawn changes, not the node's own text.
                e.Text = e.Text.Replace("&", "&&")
            End If
            ''-----------------------------------------------------------------------------
        End If
    End Sub
#End Region

#Region " Designer "
    ''' <summary>
    ''' At run time the column headers are localised through BaseApp.GetString and the tree's event
    ''' handlers are attached. In design mode only InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        ''-----------------------------------------------------------------------------
        MyBase.New()
        ''-----------------------------------------------------------------------------
        Me.InitializeComponent()
        ''-----------------------------------------------------------------------------
        If Not BaseApp.DesignMode Then
            Me.colFirst.Header = BaseApp.GetString("Pagina")
            Me.colSecond.Header = BaseApp.GetString("Dati")
            ''-----------------------------------------------------------------------------
            BaseApp.FixDefaultFont(Me.Controls)
            ''-----------------------------------------------------------------------------
            AddHandler Me.tvStruttura.DrawControl, New EventHandler(Of DrawEventArgs)(AddressOf tvStruttura_DrawControl)
            AddHandler Me.tvStruttura.RowDraw, New EventHandler(Of TreeViewRowDrawEventArgs)(AddressOf tvStruttura_RowDraw)
            AddHandler Me.tvStruttura.Expanding, New EventHandler(Of TreeViewAdvEventArgs)(AddressOf tvStruttura_Expanding)
            AddHandler Me.tvStruttura.Expanded, New EventHandler(Of TreeViewAdvEventArgs)(AddressOf tvStruttura_Expanded)
            ' tvStruttura_Resize has no Handles clause, so column sizing depends on this
            ' AddHandler.
            AddHandler Me.tvStruttura.Resize, New EventHandler(AddressOf tvStruttura_Resize)
            ''-----------------------------------------------------------------------------
            AddHandler Me.tvStruttura.SelectionChanged, New EventHandler(AddressOf tvStruttura_SelectionChanged)
            ''-----------------------------------------------------------------------------
            Me.ncIconIndex.ImageList = Me.SmallImageList
            ' Node icons come from the 16x16 library cached by SmallImageList, and a separate
            ' locale image list of the same size comes from the same icon manager.
            Me.ncIconIndex.LocaleImageList = absIconManager.Current.LibraryLocale(enIconSize.Size16x16)
            ''-----------------------------------------------------------------------------
        End If
        ''-----------------------------------------------------------------------------
    End Sub
#End Region
End Class
End Namespace
