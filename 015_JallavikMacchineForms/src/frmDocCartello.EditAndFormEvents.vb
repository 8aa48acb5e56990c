' Edits a tree of cartello nodes and the single image blob each node can carry, and wires the
' form's lifecycle, data-sync and report events. Selecting a node raises SelectedCartelloChanged,
' whose handler fills the code, title, format, status and RTF note editors and sets SelectedBLOB.
' That in turn raises SelectedBLOBChanged, which rebuilds the two picture boxes from the fraBLOB
' row or from the VirtualCache. priObjectEdit writes a picked image file into a fraBLOB row, and
' priMultiSetFormatoStatoRaccolta pushes format, status and raccolta changes to the checked nodes
' or, failing that, to the selected node. Load fills the raccolta list and "move to" menu before
' calling priGetDS and ActivateWithParameters. The report handler turns the current selection into
' a record selection formula.
Imports System.ComponentModel

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Mobility
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.Core.Windows.Forms

Imports Jallavik.DataObjects.Library.Events

Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Core.WinManager.Forms

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Core.Files.Sharing

Partial Public Class frmDocCartello
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc
    Implements ISupportsEdit

#Region " Members "

#Region " Structure View "

#End Region


#End Region

    ''' <summary>
    ''' Returns False when the dialog is cancelled or returns no file name, and True once a file has
    ''' been stored; a null row throws before the dialog is shown. The Try path first replaces the
    ''' alpha channel; if any step fails, the Catch path repeats the same row updates using the
    ''' untouched original image instead.
    ''' </summary>
    Private Function priObjectEdit(ByVal rowBLOB As cemfuDataSet.fraBLOBRow) As Boolean

        Dim boCleanCanDo As Boolean = False

        If rowBLOB Is Nothing Then Throw New ArgumentNullException("rowBLOB")


        ' Both Oggetto and Anteprima are stored as JPEG bytes, so whatever the source format was,
        ' the row always ends up holding JPEG data.
        If diaOpen.ShowDialog() = System.Windows.Forms.DialogResult.OK AndAlso Not String.IsNullOrEmpty(diaOpen.FileName) Then

            Dim sNomeFile As String = diaOpen.FileName
            Dim imaOggettoOriginal As Image = Image.FromFile(sNomeFile)
            Dim imaOggettoTrattato As Image = Nothing
            Dim imaPreview As Image = Nothing

            If imaOggettoOriginal IsNot Nothing Then

                Try
                    imaOggettoTrattato = BlobManager.ReplaceAlphaChannelWithColour(imaOggettoOriginal)

                    imaPreview = priGetPreviewFromPicture(imaOggettoTrattato, False)
                    rowBLOB.Oggetto = BlobManager.ConvertToByte(imaOggettoTrattato, Imaging.ImageFormat.Jpeg)
                    ' CI is read straight after the Oggetto conversion and before the preview is
                    ' converted, so it follows the object bytes; keep this order if the steps are
                    ' rearranged.
                    rowBLOB.CI = BlobManager.LastCRC32
                    rowBLOB.Note = priGetFileInfoXML(sNomeFile)

                    ' priGetPreviewFromPicture returns Nothing on failure, and that case is stored
                    ' as a null Anteprima rather than as empty bytes.
                    If imaPreview Is Nothing Then
                        rowBLOB.SetAnteprimaNull()
                    Else
                        rowBLOB.Anteprima = BlobManager.ConvertToByte(imaPreview, Imaging.ImageFormat.Jpeg)
                    End If

                    ' Raising the change here makes the picture panel reload from the row's new
                    ' bytes while the row is still the selected BLOB.
                    OnSelectedBLOBChanged()
                    boCleanCanDo = True

                Catch ex As Exception

                    ' A preview made before the failure is dropped here, so that the fallback can
                    ' build a new one from the original image.
                    If imaPreview IsNot Nothing Then imaPreview.Dispose()
                    imaPreview = priGetPreviewFromPicture(imaOggettoOriginal, False)
                    rowBLOB.Oggetto = BlobManager.ConvertToByte(imaOggettoOriginal, Imaging.ImageFormat.Jpeg)
                    rowBLOB.CI = BlobManager.LastCRC32
                    rowBLOB.Note = priGetFileInfoXML(sNomeFile)

                    If imaPreview Is Nothing Then
                        rowBLOB.SetAnteprimaNull()
                    Else
                        rowBLOB.Anteprima = BlobManager.ConvertToByte(imaPreview, Imaging.ImageFormat.Jpeg)
                    End If

                    OnSelectedBLOBChanged()
                    boCleanCanDo = True

                Finally
                    ' All three images are disposed only after their bytes have been copied into
                    ' the row, so the row never depends on these objects.
                    If imaPreview IsNot Nothing Then imaPreview.Dispose()
                    If imaOggettoTrattato IsNot Nothing Then imaOggettoTrattato.Dispose()
                    imaOggettoOriginal.Dispose()
                End Try

            End If

        End If

        Return boCleanCanDo

    End Function
    ''' <summary>
    ''' Builds a 128 by 128 thumbnail padded with white. When boLink is set, it stamps a resource
    ''' icon at y 112, which leaves 16 pixels before the bottom edge of 128. Any failure is logged
    ''' and yields Nothing instead of throwing.
    ''' </summary>
    Private Function priGetPreviewFromPicture(ByVal imaOggetto As Image, boLink As Boolean) As Image

        Dim imaRet As Image = Nothing

        Try

            If imaOggetto IsNot Nothing Then

                imaRet = BlobManager.ResizeFixedSize(imaOggetto, 128, 128, Color.White)

                If imaRet IsNot Nothing Then
                    If boLink Then
                        ' With does not dispose the Graphics object, so the explicit Dispose below
                        ' is needed. A failed DrawImage is only logged, which still returns the
                        ' thumbnail without the icon.
                        With Graphics.FromImage(imaRet)
                            Try
                                .DrawImage(My.Resources.FTZZZLNKs16, New PointF(0.0, 112.0))
                            Catch ex As Exception
                                'Eat any exceptions
                                BaseApp.Current.GlobalLogger.Append(ex)
                            End Try
                            .Dispose()
                        End With
                    End If
                End If

            End If

        Catch ex As Exception
            imaRet = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return imaRet

    End Function
    ''' <summary>
    ''' Gives the file statistics string for a plain local file, with no file-sharing entries.
    ''' </summary>
    Private Function priGetFileInfoXML(ByVal sNomeFile As String) As String
        Return priGetFileInfoXML(sNomeFile, Nothing)
    End Function
    ''' <summary>
    ''' Loads the file's statistics into the shared BlobManager.FileStats and serialises them into
    ''' the string kept in the BLOB's Note. When sharing results are passed in, it adds FS.URL,
    ''' FS.GUID, FS.RelativeURL and FS.UploadDate entries. Returns an empty string on any failure.
    ''' </summary>
    Private Function priGetFileInfoXML(ByVal sNomeFile As String, ByVal e As Jallavik.Macchine.Core.Files.Sharing.TaskCompletedEventArgs) As String

        Dim sRet As String = String.Empty

        Try

            BlobManager.FileStats.SetFileInfo(sNomeFile)

            If e IsNot Nothing Then
                ' The FS.URL key written here is the marker SelectedBLOBChanged searches the Note
                ' for when deciding whether a blob is linked.
                BlobManager.FileStats.Stats.AddStatsRow("FS.URL", "File Sharing: URL", e.AbsoluteURL)
                BlobManager.FileStats.Stats.AddStatsRow("FS.GUID", "File Sharing: GUID", e.GUID.ToString)
                BlobManager.FileStats.Stats.AddStatsRow("FS.RelativeURL", "File Sharing: Relative URL", e.RelativeURL)
                BlobManager.FileStats.Stats.AddStatsRow("FS.UploadDate", "File Sharing: Upload Date", Now.ToString)
            End If

            sRet = BlobManager.FileStats.WriteString

        Catch ex As Exception
            sRet = String.Empty
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return sRet

    End Function
    ''' <summary>
    ''' Returns the number of nodes actually changed, 0 when nothing is checked or selected, or -1
    ''' if an exception escapes the loop. Checked nodes take precedence: the selected node is used
    ''' only when dicCheckedNodes is empty. Empty arguments mean that field is left unchanged.
    ''' </summary>
    Private Function priMultiSetFormatoStatoRaccolta(ByVal sNewFormato As String, ByVal sNewStato As String, ByVal sNewRaccolta As String) As Integer

        Dim iRet As Integer = 0

        Try

            Dim ds As cemfuDataSet = ConsumerDataSource

            ' priSetDS runs only when a raccolta is being assigned, and it runs before any node is
            ' moved in the tree.
            If Not String.IsNullOrEmpty(sNewRaccolta) Then
                priSetDS()
            End If

            With dicCheckedNodes
                Dim rowCar As cemfuDataSet.norCartelloRow
                If .Keys.Count > 0 Then

                    For Each oPair As KeyValuePair(Of Guid, clNodoCartello) In dicCheckedNodes
                        ' The row is looked up by the node's GUID and may be Nothing; the node
                        ' itself is still updated in that case, but any raccolta change requires a
                        ' row.
                        rowCar = ds.norCartello.FindByGUID(oPair.Key)
                        If priSetFormatoStatoRaccolta(oPair.Value, rowCar, sNewFormato, sNewStato, sNewRaccolta) Then
                            iRet += 1
                        End If
                    Next

                ElseIf SelectedNode IsNot Nothing Then
                    rowCar = ds.norCartello.FindByGUID(SelectedNode.GUID)
                    If priSetFormatoStatoRaccolta(SelectedNode, rowCar, sNewFormato, sNewStato, sNewRaccolta) Then
                        iRet += 1
                    End If

                End If
            End With

        Catch ex As Exception
            iRet = -1
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return iRet

    End Function
    ''' <summary>
    ''' Status is applied to every node, including SYS nodes, while format and raccolta are applied
    ''' only to non-SYS nodes. Every applied change sets IsTreeModi, and the method returns True if
    ''' at least one field changed. Exceptions are logged and return False.
    ''' </summary>
    Private Function priSetFormatoStatoRaccolta(ByRef nNodo As clNodoCartello, ByRef rowCar As cemfuDataSet.norCartelloRow, ByVal sNewFormato As String, ByVal sNewStato As String, ByVal sNewRaccolta As String) As Boolean

        Dim boRet As Boolean = False

        Try

            'Stato

            If Not String.IsNullOrEmpty(sNewStato) AndAlso nNodo IsNot Nothing AndAlso nNodo.Stato <> sNewStato Then
                nNodo.Stato = sNewStato
                ' Status "HID" is shown with a strikeout font in gray text; any other status
                ' restores the tree's normal font and colour.
                If nNodo.Stato = "HID" Then
                    nNodo.NodeFont = New Font(Me.tvStruttura.Font, FontStyle.Strikeout)
                    nNodo.ForeColor = SystemColors.GrayText
                Else
                    nNodo.NodeFont = Me.tvStruttura.Font
                    nNodo.ForeColor = SystemColors.ControlText
                End If
                Me.IsTreeModi = True
                boRet = True
                If rowCar IsNot Nothing Then rowCar.Stato = sNewStato
            End If


            If Not nNodo.IsSYS Then

                'Formato

                If Not String.IsNullOrEmpty(sNewFormato) AndAlso nNodo IsNot Nothing AndAlso nNodo.GroupName <> sNewFormato Then
                    nNodo.GroupName = sNewFormato
                    ' The icon is recomputed from the new group name, and the selected icon is
                    ' kept identical to it.
                    nNodo.ImageIndex = nNodo.SuggestedIconIndex
                    nNodo.SelectedImageIndex = nNodo.ImageIndex
                    Me.IsTreeModi = True
                    boRet = True
                    If rowCar IsNot Nothing Then rowCar.Tipo = sNewFormato
                End If

                'Raccolta

                If Not String.IsNullOrEmpty(sNewRaccolta) AndAlso nNodo IsNot Nothing AndAlso rowCar IsNot Nothing Then

                    nNodo.GruppoTematico = sNewRaccolta

                    Dim nParentOriginal As clNodoCartello = nNodo.Parent
                    Dim nParentNew As clNodoCartello = nParentOriginal

                    ' Climbs the ancestors, skipping SYS nodes and unchecked nodes, and stops at
                    ' the first non-SYS ancestor that is itself checked. For example, with C under
                    ' B under A and only A checked, C is moved under A. When nothing is checked,
                    ' the climb always reaches the top and the node goes to the root.
                    Dim boCanStep As Boolean = (nParentNew Is Nothing)

                    Do Until boCanStep
                        If nParentNew IsNot Nothing Then

                            If nParentNew.IsSYS Then
                                nParentNew = nParentNew.Parent
                            Else
                                Dim oGUID As Guid = nParentNew.GUID
                                If dicCheckedNodes.ContainsKey(oGUID) Then
                                    boCanStep = True
                                Else
                                    nParentNew = nParentNew.Parent
                                End If
                            End If

                        Else
                            boCanStep = True
                        End If
                    Loop

                    If nParentNew Is Nothing Then
                        ' A node that is already a root node is left where it is; it is removed
                        ' and re-added at root level only if it has a parent or is not in a tree.
                        If nNodo.Parent IsNot Nothing OrElse nNodo.TreeView Is Nothing Then
                            nNodo.Remove()
                            tvStruttura.Nodes.Add(nNodo)
                        End If
                    ElseIf nParentNew IsNot nNodo.Parent Then
                        nNodo.Remove()
                        nParentNew.Nodes.Add(nNodo)
                    End If

                    If rowCar IsNot Nothing Then rowCar.GruppoTematico = sNewRaccolta
                    Me.IsTreeModi = True
                    boRet = True

                End If

            End If

        Catch ex As Exception
            boRet = False
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally

            ' When the edited node is the selected one, the editors are refreshed so they show the
            ' new format and status.
            If boRet AndAlso nNodo Is SelectedNode Then
                OnSelectedCartelloChanged()
            End If

        End Try

        Return boRet

    End Function
    ''' <summary>
    ''' Performs the same raccolta loading as the first half of Load, followed by priGetDS.
    ''' </summary>
    <Obsolete("Use OpenDOC defined in WinManager")> _
    Private Sub frmDocCartello_eAfterSync_Legacy(sender As Object, e As FactoryConsumerCancelEventArgs)

        Try
            If ConsumerDataSource.Tables.Contains("norCartelloGruppoView") Then

                ' The handler is detached while the list is filled and reattached in Finally, even
                ' on failure, so filling and pre-selecting the combo raise no selection events.
                RemoveHandler comRaccolta.SelectedIndexChanged, AddressOf comRaccolta_SelectedIndexChanged
                If ConsumerDataSource.Tables("norCartelloGruppoView").Rows.Count > 0 Then
                    For Each oRow As DataRow In ConsumerDataSource.Tables("norCartelloGruppoView").Rows
                        ' Only non-blank, trimmed names produce a summary row and a menu item.
                        ' Repeated names are not merged here.
                        Dim s As String = If(oRow.IsNull("GruppoTematico"), String.Empty, oRow("GruppoTematico").ToString.Trim)
                        If Not String.IsNullOrEmpty(s) Then
                            Dim oNew As DataRow = tableRiepilogoRaccolte.NewRow
                            oNew("CI") = s
                            tableRiepilogoRaccolte.Rows.Add(oNew)
                            ' The item name is the parent menu's name plus the raccolta, and the
                            ' Tag holds the raccolta name for the shared click handler.
                            Dim oNewMenuItem As New ToolStripMenuItem(s, Nothing, AddressOf mnuToolsMoveToXXXRaccolta_Click, mnuToolsMoveTo.Name & s)
                            oNewMenuItem.Tag = s
                            mnuToolsMoveTo.DropDownItems.Add(oNewMenuItem)
                        End If
                    Next
                    ' The rows are marked unchanged, so the local summary table holds no pending
                    ' edits.
                    tableRiepilogoRaccolte.AcceptChanges()
                    If comRaccolta.Items.Count > 0 Then comRaccolta.SelectedIndex = 0
                End If

            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            AddHandler comRaccolta.SelectedIndexChanged, AddressOf comRaccolta_SelectedIndexChanged
        End Try

        priGetDS()

    End Sub
    ''' <summary>
    ''' Pushes the editor state into the dataset before the update is sent.
    ''' </summary>
    Private Sub frmDocCartello_eBeforeUpdate(sender As Object, e As CancelEventArgs) Handles Me.eBeforeUpdate
        priSetDS()
    End Sub
    Private Sub frmDocCartello_eSync(sender As Object, e As FactoryConsumerOperationEventArgs) Handles Me.eSync
        ' fraBLOB is loaded as a child table, and the "Raccolte" load configuration is set to
        ' "RACCOLTE" for the sync.
        e.Command.ChildTables.Add("fraBLOB")
        e.Command.LoadParameters.Configuration("Raccolte") = "RACCOLTE"
    End Sub
    Private Sub frmDocCartello_eUpdate(sender As Object, e As FactoryConsumerOperationEventArgs) Handles Me.eUpdate
        ' The update includes fraBLOB, so image changes made through priObjectEdit are saved with
        ' the cartello rows.
        e.Command.ChildTables.Add("fraBLOB")
    End Sub

    Private Sub frmDocCartello_SelectedCartelloChanged(sender As Object, e As EventArgs) Handles Me.SelectedCartelloChanged

        If SelectedCartello IsNot Nothing Then

            Try

                ' Change handlers are detached while the controls are loaded, so filling them from
                ' the node is not taken for a user edit.
                RemoveHandler txtCodice.TextChanged, AddressOf txt_TextChanged
                RemoveHandler txtTitolo.TextChanged, AddressOf txt_TextChanged
                RemoveHandler comFormato.SelectedValueChanged, AddressOf comFormato_SelectedValueChanged
                RemoveHandler comStato.SelectedValueChanged, AddressOf comStato_SelectedValueChanged

                txtCodice.Text = nSelectedNode.CompleteIndex
                txtTitolo.Text = nSelectedNode.Title
                comFormato.SelectedValue = nSelectedNode.GroupName
                ' A node with an empty status is shown as "CRE".
                comStato.SelectedValue = If(String.IsNullOrEmpty(nSelectedNode.Stato), "CRE", nSelectedNode.Stato)

                AddHandler txtCodice.TextChanged, AddressOf txt_TextChanged
                AddHandler txtTitolo.TextChanged, AddressOf txt_TextChanged
                AddHandler comFormato.SelectedValueChanged, AddressOf comFormato_SelectedValueChanged
                AddHandler comStato.SelectedValueChanged, AddressOf comStato_SelectedValueChanged

                ' Locked nodes and chapter nodes never show a blob. Only chapters and ordinary
                ' cartelli go on to AbilitaControlli.
                If SelectedNode.IsLocked Then
                    barTitolo.Visible = True
                    SelectedBLOB = Nothing

                ElseIf SelectedNode.IsCapitolo Then
                    barTitolo.Visible = True
                    SelectedBLOB = Nothing
                    AbilitaControlli()

                Else
                    ' A null DS is loaded as empty plain text. Otherwise it is loaded as RTF, and
                    ' if the RTF parse throws, the raw string is shown as plain text instead.
                    Dim sDS As String = If(SelectedCartello.IsDSNull, String.Empty, SelectedCartello.DS)

                    Try
                        RemoveHandler rtfEditorNote.RTFTextChanged, AddressOf rtfEditorNote_RTFTextChanged
                        ' The editor is disabled and its change handler removed during loading,
                        ' then both are restored in Finally whether the load succeeded or not.
                        rtfEditorNote.Enabled = False

                        If String.IsNullOrEmpty(sDS) Then
                            rtfEditorNote.Text = sDS
                        Else
                            rtfEditorNote.Rtf = sDS
                        End If

                    Catch ex As Exception
                        rtfEditorNote.Text = sDS
                    Finally
                        rtfEditorNote.Enabled = True
                        AddHandler rtfEditorNote.RTFTextChanged, AddressOf rtfEditorNote_RTFTextChanged
                    End Try


                    Dim dsLocal As cemfuDataSet = ConsumerDataSource

                    Dim rowBLOB As cemfuDataSet.fraBLOBRow = SelectedCartello.fraBLOBRow

                    ' A blob row marked Deleted is treated as no blob, which shows an empty
                    ' picture panel.
                    If rowBLOB IsNot Nothing AndAlso rowBLOB.RowState <> DataRowState.Deleted Then
                        SelectedBLOB = rowBLOB
                    Else
                        SelectedBLOB = Nothing
                    End If

                    barTitolo.Visible = True

                    AbilitaControlli()

                End If

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

        Else
            panOggetto.Visible = False
            barTitolo.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' With a blob, it shows the stored object and preview and reads the Note back into FileStats.
    ''' A Note containing "FS.URL" marks a linked file: Save is enabled, and if no object bytes are
    ''' stored, the image is taken from the VirtualCache row with the blob's GUID. Any failure hides
    ''' the panel.
    ''' </summary>
    Private Sub frmDocCartello_SelectedBLOBChanged(sender As Object, e As EventArgs) Handles Me.SelectedBLOBChanged

        If SelectedCartello IsNot Nothing Then

            If SelectedBLOB IsNot Nothing Then

                Try

                    Dim dsLocal As cemfuDataSet = ConsumerDataSource

                    Dim sNote As String = If(SelectedBLOB.IsNoteNull, String.Empty, SelectedBLOB.Note.Trim)
                    Dim bFlagLinkStato As Boolean = sNote.Contains("FS.URL")

                    ' The previous images are disposed before new ones are assigned, so repeated
                    ' selection does not leave old images behind.
                    priClearPictures()
                    picOggetto.Image = If(SelectedBLOB.IsOggettoNull, Nothing, BlobManager.ConvertToImage(SelectedBLOB.Oggetto))
                    picAnteprima.Image = If(SelectedBLOB.IsAnteprimaNull, Nothing, BlobManager.ConvertToImage(SelectedBLOB.Anteprima))

                    'Display file link stats

                    BlobManager.FileStats.ReadString(sNote)

                    If bFlagLinkStato AndAlso picOggetto.Image Is Nothing Then

                        Dim rowCache As cemfuDataSet.VirtualCacheRow = dsLocal.VirtualCache.FindByGUID(SelectedBLOB.GUID)

                        If rowCache IsNot Nothing Then
                            picOggetto.Image = If(rowCache.IsOggettoNull, Nothing, BlobManager.ConvertToImage(rowCache.Oggetto))
                        End If

                    End If

                    panOggetto.Visible = True
                    buPictureSave.Enabled = bFlagLinkStato

                Catch ex As Exception
                    panOggetto.Visible = False
                    buPictureSave.Enabled = False
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try

            Else
                ' With no blob, an ordinary cartello still shows the empty panel, while locked and
                ' chapter nodes hide it. With no selected node, the panel is left as it was.
                If SelectedNode IsNot Nothing Then
                    If Not SelectedNode.IsLocked AndAlso Not SelectedNode.IsCapitolo Then
                        priClearPictures()

                        panOggetto.Visible = True
                        buPictureSave.Enabled = False
                    Else
                        panOggetto.Visible = False
                        buPictureSave.Enabled = False
                    End If
                End If
            End If

        Else
            panOggetto.Visible = False
            buPictureSave.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Each image is detached from its PictureBox before being disposed, so neither control keeps a
    ''' disposed image.
    ''' </summary>
    Private Sub priClearPictures()
        Dim imaOld As Image = picOggetto.Image
        picOggetto.Image = Nothing
        If imaOld IsNot Nothing Then imaOld.Dispose()
        imaOld = picAnteprima.Image
        picAnteprima.Image = Nothing
        If imaOld IsNot Nothing Then imaOld.Dispose()
    End Sub
    ''' <summary>
    ''' Order matters: the raccolta list and menu are filled first with the combo handler detached,
    ''' then priGetDS runs, then the RTF editor is hosted and given the spell checker, and
    ''' ActivateWithParameters comes last.
    ''' </summary>
    Private Sub frmDocCartello_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            If ConsumerDataSource.Tables.Contains("norCartelloGruppoView") Then

                RemoveHandler comRaccolta.SelectedIndexChanged, AddressOf comRaccolta_SelectedIndexChanged
                If ConsumerDataSource.Tables("norCartelloGruppoView").Rows.Count > 0 Then
                    For Each oRow As DataRow In ConsumerDataSource.Tables("norCartelloGruppoView").Rows
                        Dim s As String = If(oRow.IsNull("GruppoTematico"), String.Empty, oRow("GruppoTematico").ToString.Trim)
                        If Not String.IsNullOrEmpty(s) Then
                            Dim oNew As DataRow = tableRiepilogoRaccolte.NewRow
                            oNew("CI") = s
                            tableRiepilogoRaccolte.Rows.Add(oNew)
                            Dim oNewMenuItem As New ToolStripMenuItem(s, Nothing, AddressOf mnuToolsMoveToXXXRaccolta_Click, mnuToolsMoveTo.Name & s)
                            oNewMenuItem.Tag = s
                            mnuToolsMoveTo.DropDownItems.Add(oNewMenuItem)
                        End If
                    Next
                    tableRiepilogoRaccolte.AcceptChanges()
                    If comRaccolta.Items.Count > 0 Then comRaccolta.SelectedIndex = 0
                End If

            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            AddHandler comRaccolta.SelectedIndexChanged, AddressOf comRaccolta_SelectedIndexChanged
        End Try

        priGetDS()

        panEditor.Controls.Add(rtfEditorNote)
        rtfEditorNote.Dock = DockStyle.Fill

        rtfEditorNote.SetChecker(BaseApp.Current.MySpellChecker)
        ' SetMenu receives Nothing here, while the spell checker is taken from the application.
        rtfEditorNote.SetMenu(Nothing)

        Me.ActivateWithParameters(Me.Parameters)

    End Sub
    <Obsolete("Use OpenDOC defined in WinManager")> _
    Private Sub frmDocCartello_Load_Legacy(sender As Object, e As EventArgs)

        panEditor.Controls.Add(rtfEditorNote)
        rtfEditorNote.Dock = DockStyle.Fill

        rtfEditorNote.SetChecker(BaseApp.Current.MySpellChecker)
        rtfEditorNote.SetMenu(Nothing)

    End Sub
    Private Sub frmDocCartello_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The tool window is closed with this form, if it is still open.
        If frmTool IsNot Nothing AndAlso frmTool.Visible Then
            frmTool.Close()
        End If
    End Sub
    Private Sub frmDocCartello_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' The report handler is detached when the form closes, so ReportManager no longer calls
        ' into this form.
        If ReportManager IsNot Nothing Then
            RemoveHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
        End If

    End Sub
    ''' <summary>
    ''' Builds the record selection formula for the two known reports and cancels any other. Only
    ''' rptCartello can be cancelled for lack of a selection; rptCartelli always yields at least the
    ''' base filter. When not cancelled, the LocalReportFormula table, if present, is passed as a
    ''' report parameter.
    ''' </summary>
    Private Sub ReportManager_ePreparingDataForReport(ByVal sender As Object, ByVal e As PrepareDataForReportCancelEventArgs)

        Dim sFilter As String = String.Empty

        Select Case e.ReportClassName

            Case "rptCartello"

                ' Checked nodes win over the selection, and "CAP" nodes are skipped. For example,
                ' two checked cartelli a and b give " {norCartello.GUID} = 'a' OR
                ' {norCartello.GUID} = 'b' ". If every candidate is CAP, the filter stays empty.
                If dicCheckedNodes.Keys.Count > 0 Then
                    For Each oNode As clNodoCartello In dicCheckedNodes.Values
                        If oNode.GroupName <> "CAP" Then
                            If String.IsNullOrEmpty(sFilter) Then
                                sFilter = " {norCartello.GUID} = '" & oNode.GUID.ToString & "' "
                            Else
                                sFilter &= " OR {norCartello.GUID} = '" & oNode.GUID.ToString & "' "
                            End If
                        End If
                    Next
                Else
                    If SelectedNode IsNot Nothing Then
                        If SelectedNode.GroupName <> "CAP" Then
                            sFilter = " {norCartello.GUID} = '" & SelectedNode.GUID.ToString & "' "
                        End If
                    End If
                End If

                If Not String.IsNullOrEmpty(sFilter) Then
                    ReportManager.RecordSelectionFormula = sFilter
                    ' The picture box size is passed for image layout, with 500 by 500 used when
                    ' the control is missing.
                    ReportManager.ReportParameter("Width") = If(picOggetto Is Nothing, 500, picOggetto.Width)
                    ReportManager.ReportParameter("Height") = If(picOggetto Is Nothing, 500, picOggetto.Height)
                    ReportManager.ReportParameter("Method.1") = "JallavikCenterImage"
                Else
                    e.Cancel = True
                End If

            Case "rptCartelli"

                ' An empty or "it" localisation matches rows with a null Localizzazione as well as
                ' 'IT'. Any other value must match exactly after upper-casing, so "de" gives 'DE'.
                ' In every case, CAP rows are excluded.
                If String.IsNullOrEmpty(BaseApp.Localisation) OrElse (BaseApp.Localisation.ToLowerInvariant = "it") Then
                    sFilter = "( isnull ( {norCartello.Localizzazione} ) or {norCartello.Localizzazione} = 'IT'  ) and " & _
                                                "{norCartello.Tipo} <> 'CAP' "
                Else
                    sFilter = " {norCartello.Tipo} <> 'CAP' AND ( {norCartello.Localizzazione} = '" & BaseApp.Localisation.ToUpperInvariant.Replace("'", "''") & "') "
                End If

                If comRaccolta.SelectedItem IsNot Nothing Then

                    Dim oRaccolta As Object = comRaccolta.SelectedItem

                    If oRaccolta IsNot Nothing AndAlso TypeOf (oRaccolta) Is DataRowView Then
                        Dim oRiga As DataRow = DirectCast(oRaccolta, DataRowView).Row
                        Dim sRaccolta As String = If(oRiga.IsNull("CI"), String.Empty, oRiga("CI").ToString.Trim)
                        If Not String.IsNullOrEmpty(sRaccolta) Then
                            ' Single quotes are doubled before the raccolta name is placed inside
                            ' the quoted literal. The name is taken from the combo's selected
                            ' DataRowView, and a blank name adds no raccolta condition.
                            sRaccolta = sRaccolta.Replace("'", "''")
                            sFilter = " ( " & sFilter & " ) AND {norCartello.GruppoTematico} = '" & sRaccolta & "' "
                        End If
                    End If

                End If

            Case Else

                e.Cancel = True

        End Select

        If Not e.Cancel Then

            Dim DS As DataSet = DirectCast(BaseApp.Current, CEMApp).LocalReportDataSource
            Dim dTable As DataTable = If(DS.Tables.Contains("LocalReportFormula"), DS.Tables("LocalReportFormula"), Nothing)

            If dTable IsNot Nothing Then
                ReportManager.ReportParameter(enDefaultReportParameters.UserReportFormula.ToString) = dTable
                ReportManager.ReportParameter(enDefaultReportParameters.ReportLocale.ToString) = "{@ReportLocale}"
            End If

            ' Reassigned for both reports. For rptCartello this is the same value already set
            ' above.
            ReportManager.RecordSelectionFormula = sFilter

        End If

    End Sub
    Private Sub mnuNewAva_Click(sender As Object, e As EventArgs) Handles mnuNewAva.Click
        ' Only one tool window is kept. It is created on first use, shown owned by this form, and
        ' only focused on later clicks while it is visible.
        If frmTool Is Nothing Then frmTool = New frmToolAggiungi
        If Not frmTool.Visible Then
            frmTool.Show(Me)
        Else
            frmTool.Focus()
        End If
    End Sub
    Private Sub mnuNewCapitoloAfter_Click(sender As Object, e As EventArgs) Handles mnuNewCapitoloAfter.Click
        ' The Capitolo items pass True as the second argument and the Cartello items pass False.
        ' All of them use automatic numbering and differ only in the position: after, into or
        ' before.
        AggiungiNodo(1, True, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dopo, enTipoNumerazione.Automatica)
    End Sub
    Private Sub mnuNewCapitoloInto_Click(sender As Object, e As EventArgs) Handles mnuNewCapitoloInto.Click
        AggiungiNodo(1, True, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dentro, enTipoNumerazione.Automatica)
    End Sub
    Private Sub mnuNewCapitoloBefore_Click(sender As Object, e As EventArgs) Handles mnuNewCapitoloBefore.Click
        AggiungiNodo(1, True, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Prima, enTipoNumerazione.Automatica)
    End Sub
    Private Sub mnuNewPericoloAfter_Click(sender As Object, e As EventArgs) Handles mnuNewCartelloAfter.Click
        AggiungiNodo(1, False, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dopo, enTipoNumerazione.Automatica)
    End Sub
    Private Sub mnuNewPericoloInto_Click(sender As Object, e As EventArgs) Handles mnuNewCartelloInto.Click
        AggiungiNodo(1, False, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dentro, enTipoNumerazione.Automatica)
    End Sub
    Private Sub mnuNewPericoloBefore_Click(sender As Object, e As EventArgs) Handles mnuNewCartelloBefore.Click
        AggiungiNodo(1, False, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Prima, enTipoNumerazione.Automatica)
    End Sub
    Private Sub mnuNewRaccolta_Click(sender As Object, e As EventArgs) Handles mnuNewRaccolta.Click
        AggiungiRaccolta()
    End Sub
    Private Sub buTreeLeft_Click(sender As Object, e As EventArgs) Handles buTreeLeft.Click
        SpostaNodo(False, True)
    End Sub
End Class
