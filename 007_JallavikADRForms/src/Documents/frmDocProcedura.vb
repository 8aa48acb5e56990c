' Edits one DocProcedura record and its linked data through an Entity Framework context. OnSync
' loads Current. The eAfterSync handler then creates the report manager, fills the two RTF editors
' from Current.DS and Current.Note, and populates the picture, title, responsibility, company and
' consultant lists. Toolbar commands arrive through ExecuteUICommand and create, remove or rename
' fraBLOB images linked by relItemFraBLOB rows. Most of these changes are raised through
' OnIsModiChanged, which clears the LocalCache dataset. Report preparation also clears LocalCache
' whenever the report class changes, so both paths control when report data is rebuilt.
Imports Jallavik.ADR.Core
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Reports
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Reports.Enums
Imports System.Data.Entity

Namespace Documents

<CALVIVANWindow("DocProcedura.doc", False),
CALVIVANWindow("Doc.PRX.doc", False),
CALVIVANWindowDescription("DocProcedura.doc", "  Tutti;Documenti", "Procedura", 29)>
Partial Public Class frmDocProcedura
    Inherits Helpers.frmDocProcedura

    ''' <summary>
    ''' Toolbar for the picture list. It stays hidden unless InitializeCommands creates items for
    ''' it. proInitControls docks it above the grid, and binder_eEnablingControl enables or disables
    ''' it as a whole.
    ''' </summary>
    Private barBlobsMan As System.Windows.Forms.ToolStrip

    ''' <summary>
    ''' Reads the grid's current selection, converts it to a relation and delegates to the overload
    ''' below, so callers need not know the selection.
    ''' </summary>
    Protected Overridable Sub proDisableTableButtons()
        Me.proDisableTableButtons(Me.grdPictures.ObjectToEntityBase(Me.grdPictures.SelectedObject))
    End Sub

    ''' <summary>
    ''' Only items whose Name ends in "Del" or "Ren" are touched. They are enabled when a relation
    ''' is selected and its fraBLOB is loaded, so removing or renaming needs a real picture. All
    ''' other items keep their state, and errors are only logged.
    ''' </summary>
    Protected Overridable Sub proDisableTableButtons(ByVal nSelectedRel As relItemFraBLOB)
        Try
            If Not barBlobsMan Is Nothing AndAlso
               barBlobsMan.Items.Count > 0 Then
                For Each item As ToolStripItem In barBlobsMan.Items
                    If item.Name.EndsWith("Del") Or item.Name.EndsWith("Ren") Then item.Enabled = (Not nSelectedRel Is Nothing) AndAlso (Not nSelectedRel.fraBLOB Is Nothing)
                Next
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Routes the picture commands. Managed is set before the Select so the handled names are
    ''' claimed, and Case Else hands it back for other handlers. For the three commands, a failure
    ''' cancels the command and shows the pending messages through EventMan.Display.
    ''' </summary>
    Private Sub frmDocProcedura_ExecuteUICommand(ByVal sender As Object, ByVal e As Framework.UI.Menu.ExecuteUICommandCancelEventArgs)
        If Not e.Managed Then
            Dim bOK As Boolean = True
            Dim bDisplay As Boolean = False
            e.Managed = True

            Select Case e.Name
                ' A non-empty Guid means a picture was added. With e.Value "X" the chain is
                ' OnNewPicture(Current.GUID, "X", ""), so the picture gets CI "X" instead of the
                ' default "DocProcedura".
                Case "tbrPictureAdd" : bOK = If(e.Value Is Nothing, OnNewPicture(), OnNewPicture(e.Value.ToString())) <> Guid.Empty : bDisplay = True : If bOK Then OnIsModiChanged()
                Case "tbrBlobDel" : bOK = OnRemoveBlob() : bDisplay = True : If bOK Then OnIsModiChanged()
                Case "tbrBlobRen" : bOK = OnRenameBlob() : bDisplay = True : If bOK Then OnIsModiChanged()
                Case Else : e.Managed = False

            End Select

            ' e.Cancel is set in both branches, so any value left by an earlier handler is
            ' overwritten.
            If Not bOK Then
                e.Cancel = True
                If bDisplay Then BaseApp.Current.EventMan.Display()
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Detaches the command handler and this handler itself, undoing the two AddHandler calls in
    ''' InitializeCommands once the form has closed.
    ''' </summary>
    Private Sub frmDocProcedura_FormClosed_Commands(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        RemoveHandler Me.ExecuteUICommand, AddressOf frmDocProcedura_ExecuteUICommand
        RemoveHandler Me.FormClosed, AddressOf frmDocProcedura_FormClosed_Commands
    End Sub

    ''' <summary>
    ''' Builds the picture toolbar from the "PRX.BLO.BAR.TABLE" menu definition. The bar is made
    ''' visible only when at least one item comes back. If anything throws, both handlers are
    ''' removed again, so the form is not left routing commands.
    ''' </summary>
    Private Sub InitializeCommands()
        barBlobsMan = New ToolStrip
        barBlobsMan.Visible = False

        Dim cItems As ToolStripItem()

        Try
            AddHandler Me.ExecuteUICommand, AddressOf frmDocProcedura_ExecuteUICommand
            AddHandler Me.FormClosed, AddressOf frmDocProcedura_FormClosed_Commands

            cItems = UI.Menu.clContextMenuManager.CreateItems("PRX.BLO.BAR.TABLE", Nothing, Me)
            If Not cItems Is Nothing AndAlso cItems.Length > 0 Then
                ' Item images are scaled to the theme's preferred toolstrip icon size before the
                ' items are added.
                barBlobsMan.ImageScalingSize = UI.Menu.clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(UI.EasyRender.ApplicationUIElement.ToolStripIcon))
                barBlobsMan.Items.AddRange(cItems)
                barBlobsMan.Visible = True
            End If
        Catch ex As Exception
            RemoveHandler Me.ExecuteUICommand, AddressOf frmDocProcedura_ExecuteUICommand
            RemoveHandler Me.FormClosed, AddressOf frmDocProcedura_FormClosed_Commands

            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

#Region " Support per Documento "

    ''' <summary>
    ''' Created only when the native cue banner cannot be set on comDocDtDoc; it then paints the
    ''' placeholder text itself.
    ''' </summary>
    Private cusdtDoc As Jallavik.Framework.UI.ucCustomPaintTextBox
    ''' <summary>
    ''' Mirrors Current.DS; rtfEditorDS_RTFTextChanged writes edits back to it.
    ''' </summary>
    Private rtfEditorDS As UI.RTF.rtfEditor
    ''' <summary>
    ''' Mirrors Current.Note; rtfEditorNote_RTFTextChanged writes edits back to it.
    ''' </summary>
    Private rtfEditorNote As UI.RTF.rtfEditor

    ''' <summary>
    ''' Preview control created on the first successful PrintPreviewControl call and reused
    ''' afterwards.
    ''' </summary>
    Private uPrw As Jallavik.ADR.Reports.ucPreview

    ''' <summary>
    ''' Its main panel holds the toolbar and grdPictures; its detail panel shows uPictureViewer for
    ''' the selected picture.
    ''' </summary>
    Private cPictureSplitExtender As UI.SplitContainerExtender.clSplitContainerExtender

    ''' <summary>
    ''' Lists relItemFraBLOB rows for every DocProcedura loaded in the context, ordered by Ordine.
    ''' </summary>
    Private grdPictures As UI.Grid.ucGrdItemBlob
    Private uPictureViewer As UI.Reports.ucPictureViewer

    ''' <summary>
    ''' On the first call, picks report "rptDocProceduraMod01" from query "PRX", raises preparation
    ''' with fresh parameters and builds the preview inside P4. Later calls reuse uPrw: they prepare
    ''' again with the existing Parameters and refresh it. The result is False when there is no
    ''' report manager, preview is not possible, no report row is found, preparation returns False
    ''' or an exception occurs. T1_Selecting relies on that result to cancel the tab change.
    ''' </summary>
    Public Overridable Function PrintPreviewControl() As Boolean
        Dim bRet As Boolean = False

        Try
            If Not Me.ReportManager Is Nothing AndAlso Me.ReportManager.CanPrintPreview() Then
                If uPrw Is Nothing Then
                    Dim dbReport As DataRow = Me.ReportManager.ChooseReportFromQuery("PRX", "rptDocProceduraMod01")
                    If Not dbReport Is Nothing AndAlso Me.ReportManager.OnPreparingDataForReport(New Framework.UI.Reports.Events.ReportManagerParametersCancelEventArgs(dbReport)) Then
                        uPrw = Me.ReportManager.PrintPreviewControl(Me.P4)

                        bRet = Not uPrw Is Nothing
                    End If
                Else
                    If Me.ReportManager.OnPreparingDataForReport(Me.ReportManager.Parameters) Then
                        uPrw.RefreshReport()

                        bRet = True
                    End If
                End If
            End If
        Catch ex As Exception
            bRet = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bRet
    End Function

#End Region

#Region " Support per Crud "
    <ComponentModel.Browsable(False), ComponentModel.EditorBrowsable(CType(ComponentModel.EditorBrowsableState.Never, ComponentModel.EditorBrowsableState)), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overridable Property LocalCache() As DataSet
        Get
            ' Created lazily, so clearing or reading the cache never meets Nothing after first
            ' use.
            If dsLocalCache Is Nothing Then dsLocalCache = New Jallavik.ADR.Datasets.adrmanDataSet
            Return dsLocalCache
        End Get
        Protected Set(ByVal value As DataSet)
            dsLocalCache = value
        End Set
    End Property
    ''' <summary>
    ''' Class name of the last prepared report. While it stays the same between preparations,
    ''' LocalCache keeps its data. It starts as Nothing, which VB compares as an empty string, so
    ''' the first preparation clears the still-empty cache.
    ''' </summary>
    Private sReportClassNameOld As String
    ''' <summary>
    ''' Backing field; frmDocProcedura_eIsModiChanged tests it directly so it does not force
    ''' creation just to clear it.
    ''' </summary>
    Private dsLocalCache As DataSet
    <ComponentModel.Browsable(False), ComponentModel.EditorBrowsable(CType(ComponentModel.EditorBrowsableState.Never, ComponentModel.EditorBrowsableState)), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Protected Overridable ReadOnly Property BlobManager() As clBLOBMan
        Get
            ' Created lazily; used here only to turn stored byte arrays into images.
            If cBlobManager Is Nothing Then cBlobManager = New clBLOBMan()
            Return cBlobManager
        End Get
    End Property
    Private cBlobManager As clBLOBMan
#End Region

#Region " Documento Events "
    ''' <summary>
    ''' Refuses creation of a new item from this form by always reporting failure.
    ''' </summary>
    Protected Overrides Function OnNewItem() As Boolean
        Return False        'NON ABILITA LA PUBBLICAZIONE
    End Function

    ''' <summary>
    ''' Has two lookup modes. With no ObjectParent, ObjectGUID is the DocProcedura's own GUID and at
    ''' most one row is expected, since SingleOrDefault throws on several. Otherwise ObjectGUID is
    ''' the parent Doc GUID: every DocProcedura of that Doc is loaded into the context's Local
    ''' collection, ordered by Localizzazione, and Current takes the first entry of Local. Both
    ''' queries include Doc, which later code reads through Current.Doc without further loading.
    ''' </summary>
    Protected Overrides Function OnSync() As Boolean
        Dim bRet As Boolean = False

        Dim oIDoc As IQueryable(Of DocProcedura)

        If String.IsNullOrEmpty(Me.Parameters.ObjectParent) Then    'Selezione di un item bloccato in lettura
            oIDoc = From procedura In Me.Context.DocProcedura.Include(Function(d) d.Doc) Where procedura.GUID = Me.Parameters.ObjectGUID Select procedura
            Me.Current = oIDoc.SingleOrDefault
        Else
            oIDoc = From procedura In Me.Context.DocProcedura.Include(Function(d) d.Doc) Where procedura.GUIDP_Doc = Me.Parameters.ObjectGUID Select procedura Order By procedura.Localizzazione

            oIDoc.Load()
            If Me.Context.DocProcedura.Local.Count > 0 Then Me.Current = Me.Context.DocProcedura.Local.FirstOrDefault
        End If

        ' The description is refreshed even when nothing was found; success depends only on
        ' Current being set.
        proSetDescription()

        If Not Me.Current Is Nothing Then bRet = True

        Return bRet
    End Function

    Protected Overridable Function OnGetRelMansione(ByVal cTipoMansione As TipoMansione) As relDocProceduraTipoMansione
        ' Find takes the key values in the order (entity GUID, TipoMansione GUID), so this order
        ' must match the relation's key definition. Find checks tracked entities before the
        ' database. A Nothing type gives Nothing.
        If Not cTipoMansione Is Nothing Then Return Me.Context.relDocProceduraTipoMansione.Find(Me.Current.GUID, cTipoMansione.GUID)
        Return Nothing
    End Function

    ''' <summary>
    ''' Adds the relation to the context only; nothing is saved here. No check is made for an
    ''' existing relation with the same keys, and the result is always True.
    ''' </summary>
    Protected Overridable Function OnSetRelMansione(ByRef cTipoMansione As TipoMansione) As Boolean
        Dim relDPTM As New relDocProceduraTipoMansione
        relDPTM.GUIDP_TipoMansione = cTipoMansione.GUID
        relDPTM.GUIDP_Entita = Me.Current.GUID
        relDPTM.TipoMansione = cTipoMansione
        relDPTM.Entita = Me.Current
        Me.Context.relDocProceduraTipoMansione.Add(relDPTM)
        Return True
    End Function

    ''' <summary>
    ''' Marks the relation for deletion in the context; returns False only for a Nothing relation.
    ''' </summary>
    Protected Overridable Function OnDelRelMansione(ByRef cRel As relDocProceduraTipoMansione) As Boolean
        Dim bRet As Boolean = False
        If Not cRel Is Nothing Then
            Me.Context.relDocProceduraTipoMansione.Remove(cRel)
            bRet = True
        End If

        Return bRet
    End Function


#Region " Picture Mangement "

    ''' <summary>
    ''' Default chain: links the picture to Current, uses CI "DocProcedura" and an empty caption, so
    ''' a numbered caption is generated.
    ''' </summary>
    Protected Overridable Function OnNewPicture() As Guid
        Return Me.OnNewPicture(Me.Current.GUID, "DocProcedura")
    End Function

    Protected Overridable Function OnNewPicture(ByVal sCI As String) As Guid
        Return Me.OnNewPicture(Me.Current.GUID, sCI)
    End Function

    Protected Overridable Function OnNewPicture(ByVal gGUIDPRelazione As Guid, ByVal sCI As String) As Guid
        Return Me.OnNewPicture(gGUIDPRelazione, sCI, String.Empty)
    End Function

    ''' <summary>
    ''' Returns the new fraBLOB GUID, or Guid.Empty when the editor is cancelled or an error occurs.
    ''' </summary>
    Protected Overridable Function OnNewPicture(ByVal gGUIDPRelazione As Guid, ByVal sCI As String, ByVal sDS As String) As Guid
        Dim gGUIDBlob As Guid = Guid.Empty

        Try
            ' The localisation is upper-cased, with "IT" when unset, so stored pictures use codes
            ' such as "EN" for "en".
            Dim sLocalisation As String = If(String.IsNullOrEmpty(BaseApp.Localisation), "IT", BaseApp.Localisation.ToUpperInvariant)
            ' Counts the "RAP" pictures already linked to Current with the same CI and
            ' localisation. Only relations tracked in Local are counted. The count drives both the
            ' caption number and Ordine: with two existing pictures, nRels is 2, the caption
            ' number is 3 and Ordine is 3.
            Dim nRels = (From rel In Me.Context.relItemFraBlob.Local
                        Where rel.GUIDP_Item = Me.Current.GUID AndAlso
                            Not rel.fraBLOB Is Nothing AndAlso
                            rel.fraBLOB.CI = sCI AndAlso
                            rel.fraBLOB.Localizzazione = sLocalisation AndAlso
                            rel.fraBLOB.Tipo = "RAP").Count

            ' The literal "{0}" is passed as the second argument, so it is carried into the
            ' caption instead of being filled here.
            If String.IsNullOrEmpty(sDS) Then sDS = BaseApp.GetStringFormat("Figura {0}: {1}", nRels + 1, "{0}")

            ' A Nothing result means the user cancelled; nothing is added and Guid.Empty is
            ' returned.
            Dim rp As UI.Reports.clReportPictureResult = UI.Reports.frmEditorPictures.GetImage(Me, sDS)
            If Not rp Is Nothing Then
                gGUIDBlob = Guid.NewGuid()

                ' SYS False lets OnRemoveBlob delete the blob later. Tipo "RAP" makes it count
                ' toward the next numbering and routes its removal through the "RAP" delete
                ' question. The relation takes its caption from the editor's Description.
                Dim frmBlob As New fraBLOB With {.GUID = gGUIDBlob, .CI = sCI, .SYS = False, .Tipo = "RAP", .Localizzazione = sLocalisation}
                Dim relBlob As New relItemFraBLOB With {.GUIDP_Item = gGUIDPRelazione, .GUIDP_fraBLOB = gGUIDBlob, .DS = rp.Description, .Ordine = nRels + 1, .fraBLOB = frmBlob}
                If Not rp.SmallLayout Is Nothing Then frmBlob.Anteprima = rp.SmallLayout
                If Not rp.LargeLayout Is Nothing Then frmBlob.Oggetto = rp.LargeLayout
                If Not String.IsNullOrEmpty(rp.Details) Then frmBlob.Note = rp.Details
                ' The CRC32 value, when present, is stored in the blob's DS field.
                If Not String.IsNullOrEmpty(rp.CRC32) Then frmBlob.DS = rp.CRC32

                ' The blob and its relation are only added to the context; saving happens
                ' elsewhere.
                Me.Context.fraBLOB.Add(frmBlob)
                Me.Context.relItemFraBlob.Add(relBlob)

                Me.OnIsModiChanged()
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)

            ' Resetting to Guid.Empty makes the command handler treat the failure as a failed add.
            gGUIDBlob = Guid.Empty
        End Try

        Return gGUIDBlob
    End Function

    Protected Overridable Function OnRemoveBlob() As Boolean
        Dim bRet As Boolean = True

        ' Without a selected relation the result is False, which makes the command handler cancel
        ' and display messages.
        Dim rel As relItemFraBLOB = Me.grdPictures.ObjectToEntityBase(Me.grdPictures.SelectedObject)
        If Not rel Is Nothing Then
            bRet = OnRemoveBlob(rel.GUIDP_fraBLOB)
        Else
            bRet = False
        End If

        Return bRet
    End Function

    Protected Overridable Function OnRemoveBlob(ByVal gGUID As Guid) As Boolean
        Dim bRet As Boolean = True

        Try
            ' The blob is looked up among tracked fraBLOB entities only.
            Dim blob As fraBLOB = (From frammento In Me.Context.fraBLOB.Local Where frammento.GUID = gGUID).FirstOrDefault
            ' Removal needs both a question from proERRDelBlobQuestion and a Yes answer. Any other
            ' answer changes nothing, yet the method still returns True.
            If Me.proERRDelBlobQuestion(blob) AndAlso BaseApp.Current.EventMan.Display = Framework.Core.Log.enMsgBoxResult.Yes Then
                ' A blob whose SYS is Nothing counts as removable; with SYS True only the
                ' relations are dropped and the fraBLOB row stays.
                Dim bRemoveBlob As Boolean = Not If(blob.SYS, False)
                ' Removes every relation between Current and this blob, queried through the set
                ' rather than Local.
                Me.Context.relItemFraBlob.RemoveRange(From rel In Me.Context.relItemFraBlob
                                                      Where rel.GUIDP_Item = Me.Current.GUID AndAlso rel.GUIDP_fraBLOB = gGUID)
                If bRemoveBlob Then
                    ' The blob itself is deleted only when no other item still links to it. If one
                    ' other item references it, the count is 1 and the blob is kept.
                    If (From rel In Me.Context.relItemFraBlob Where rel.GUIDP_Item <> Me.Current.GUID AndAlso rel.GUIDP_fraBLOB = gGUID).Count = 0 Then Me.Context.fraBLOB.Remove(blob)
                End If
            End If
        Catch ex As Exception
            bRet = False

            ' Unlike the logging used elsewhere, errors here go through EventMan.Generate, so the
            ' user is told.
            BaseApp.Current.EventMan.Generate(ex)
        End Try

        Return bRet
    End Function

    Protected Overridable Function OnRenameBlob() As Boolean
        Dim bRet As Boolean = True

        Dim rel As relItemFraBLOB = Me.grdPictures.ObjectToEntityBase(Me.grdPictures.SelectedObject)
        If Not rel Is Nothing Then
            bRet = OnRenameBlob(rel)
        Else
            bRet = False
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' An empty or cancelled input leaves the caption unchanged and still returns True. Otherwise
    ''' the trimmed text replaces rel.DS on the tracked entity, and the command handler marks the
    ''' form modified.
    ''' </summary>
    Protected Overridable Function OnRenameBlob(rel As relItemFraBLOB) As Boolean
        Dim bRet As Boolean = True

        Try
            Dim sDS As String = frmGenericInputBox.ShowModal(BaseApp.GetString("Modifica didascalia"),
                                                             BaseApp.GetString("Inserisci la didascalia da applicare all'immagine:"),
                                                             BaseApp.GetString("Modifica didascalia"),
                                                             rel.DS,
                                                             512)
            If Not String.IsNullOrEmpty(sDS) Then rel.DS = sDS.Trim

        Catch ex As Exception
            bRet = False

            BaseApp.Current.EventMan.Generate(ex)
        End Try

        Return bRet
    End Function

    Protected Overridable Function proERRDelBlobQuestion(ByVal cBlob As fraBLOB) As Boolean
        ' The outer Select has only Case Else, so every document type takes the same branch.
        Select Case Me.Current.Doc.Tipo
            Case Else
                Select Case cBlob.Tipo
                    ' Only pictures of Tipo "RAP" produce a question. For any other Tipo the
                    ' method returns False, and OnRemoveBlob then removes nothing.
                    Case "RAP" : Return BaseApp.Current.EventMan.Generate(Core.AppMessage.ERR_ADR_DOCPROCEDURE_DELETE_RAP_Q, Me.Parameters.Description)
                End Select
        End Select

        Return False
    End Function

    Private Sub priViewBlobs()
        Try
            ' Takes the GUIDs of every DocProcedura in Local. In parent mode that covers all
            ' loaded localisations of the Doc, so the grid shows their pictures together.
            Dim gDocProcedure As Guid() = (From procedura In Me.Context.DocProcedura.Local Select procedura.GUID).ToArray
            ' Contains on the GUID array filters the relations to those items. Include loads each
            ' fraBLOB with its relation, so the viewer can read the bytes without further queries.
            Dim nOIDocProcedure As IQueryable(Of relItemFraBLOB) = From r In Me.Context.relItemFraBlob.Include(Function(rel) rel.fraBLOB)
                                                                   Where gDocProcedure.Contains(r.GUIDP_Item)
                                                                   Select r
                                                                   Order By r.Ordine

            ' The selection handler is attached only when both Init and Sync succeed; otherwise
            ' the grid is disabled and its selection does nothing.
            If Me.grdPictures.Init AndAlso Me.grdPictures.Sync(Me.Context, nOIDocProcedure) Then
                AddHandler Me.grdPictures.SelectedIndexChanged, AddressOf Me.grdPictures_SelectedIndexChanged
            Else
                Me.grdPictures.Enabled = False
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub priViewTitoli()
        Try
            ' Titles come from the "DocRelazioneDisposizioneTipo" table of the application's local
            ' report data source.
            Dim dtTitolo As DataTable = BaseApp(Of Jallavik.ADR.App.ADRApp).Current.LocalReportDataSource.Tables("DocRelazioneDisposizioneTipo")
            Dim sLocaleID As String = Me.Current.GetSupportedLocalisation()
            Dim dbRows() As DataRow = dtTitolo.[Select]($"Locale = '{sLocaleID}'")

            ' When the entity's localisation has no rows, the Italian rows are used instead of an
            ' empty list.
            If dbRows.Length = 0 Then dbRows = dtTitolo.[Select]("Locale = 'IT'")

            For Each dbTitolo As DataRow In dbRows
                ' Rows with a null DS are skipped. Items are appended without clearing the list
                ' first.
                If Not dbTitolo.IsNull("DS") Then Me.comTitolo.Items.Add(dbTitolo("DS").ToString())
            Next
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub priViewMansioni()
        Try
            ' Shows check boxes rather than radio buttons, so several responsibility types can be
            ' linked at once.
            Me.grdResponsabile.ColumnCheckVisible = True
            Me.grdResponsabile.ColumnRadioVisible = False
            Me.grdResponsabile.ColumnIconVisible = True

            ' Localizzazione is set before Init so the grid is prepared for the entity's language.
            Me.grdResponsabile.Localizzazione = Me.Current.GetSupportedLocalisation()

            If Me.grdResponsabile.Init Then
                Me.grdResponsabile.HeaderStyle = ColumnHeaderStyle.None

                ' All three handlers are removed first, so repeated calls never subscribe twice.
                RemoveHandler Me.grdResponsabile.eGetRelationWithEntityParent, AddressOf Me.grdResponsabile_eGetRelationWithEntityParent
                RemoveHandler Me.grdResponsabile.eSetRelationWithEntityParent, AddressOf Me.grdResponsabile_eSetRelationWithEntityParent
                RemoveHandler Me.grdResponsabile.eDelRelationWithEntityParent, AddressOf Me.grdResponsabile_eDelRelationWithEntityParent
                ' Only the Get handler is attached before Sync. Set and Del are attached after a
                ' successful Sync, so a failed Sync leaves a disabled grid that cannot add or
                ' remove relations.
                AddHandler Me.grdResponsabile.eGetRelationWithEntityParent, AddressOf Me.grdResponsabile_eGetRelationWithEntityParent

                If Not Me.grdResponsabile.Sync(Me.Context) Then
                    Me.grdResponsabile.Enabled = False
                Else
                    AddHandler Me.grdResponsabile.eSetRelationWithEntityParent, AddressOf Me.grdResponsabile_eSetRelationWithEntityParent
                    AddHandler Me.grdResponsabile.eDelRelationWithEntityParent, AddressOf Me.grdResponsabile_eDelRelationWithEntityParent
                End If
            Else
                Me.grdResponsabile.Enabled = False
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub priViewAziende()
        Try
            ' Radio buttons allow a single company choice; on Init or Sync failure the grid is
            ' disabled.
            Me.grdAziende.ColumnCheckVisible = False
            Me.grdAziende.ColumnRadioVisible = True
            Me.grdAziende.ColumnIconVisible = True

            If Me.grdAziende.Init Then
                If Not Me.grdAziende.Sync(Me.Context) Then Me.grdAziende.Enabled = False
            Else
                Me.grdAziende.Enabled = False
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub priViewConsulenti()
        Try
            ' Same pattern as priViewAziende: single choice by radio button, disabled when Init or
            ' Sync fails.
            Me.grdConsulenti.ColumnCheckVisible = False
            Me.grdConsulenti.ColumnRadioVisible = True
            Me.grdConsulenti.ColumnIconVisible = True

            If Me.grdConsulenti.Init Then
                If Not Me.grdConsulenti.Sync(Me.Context) Then Me.grdConsulenti.Enabled = False
            Else
                Me.grdConsulenti.Enabled = False
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub priViewRelease()
        Try
            ' Loads the Doc's revisions into the context so they are tracked there. The report
            ' receives this same context as its Context parameter.
            Dim nReleases = From rev In Me.Context.DocRevisione
                            Where rev.GUIDP_Doc = Me.Current.GUIDP_Doc
                            Select rev
                            Order By rev.Ordine

            ' Revisions are selected by Current.GUIDP_Doc, the parent Doc, not by the
            ' DocProcedura, and are loaded in Ordine order; failures are only logged.
            nReleases.Load()
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prefers Oggetto as the large image and Anteprima as the small one. If Oggetto is missing or
    ''' conversion throws, the Finally block retries with the preview alone. If that also fails,
    ''' both images are cleared. With Oggetto Nothing and a valid Anteprima, both panes show the
    ''' preview and the result is True.
    ''' </summary>
    Private Function priViewPicture(ByRef byAnteprima() As Byte, ByRef byOggetto() As Byte) As Boolean
        Dim bRet As Boolean = True
        Try
            If Not byOggetto Is Nothing Then
                Me.uPictureViewer.LargeLayoutImage = BlobManager.ConvertToImage(byOggetto)
                If Not byAnteprima Is Nothing Then Me.uPictureViewer.SmallLayoutImage = BlobManager.ConvertToImage(byAnteprima) Else Me.uPictureViewer.SmallLayoutImage = Nothing
            Else
                bRet = False
            End If
        Catch ex As Exception
            bRet = False

            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' The Finally block runs on success too, but acts only when bRet is False.
            If Not bRet Then
                bRet = priViewPicture(byAnteprima)
            End If

            If Not bRet Then
                Me.uPictureViewer.LargeLayoutImage = Nothing
                Me.uPictureViewer.SmallLayoutImage = Nothing
            End If
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Fallback: the preview bytes serve as both the large and the small image; Nothing or a failed
    ''' conversion gives False.
    ''' </summary>
    Private Function priViewPicture(ByRef byAnteprima() As Byte) As Boolean
        Dim bRet As Boolean = True
        Try
            If Not byAnteprima Is Nothing Then
                Me.uPictureViewer.LargeLayoutImage = BlobManager.ConvertToImage(byAnteprima)
                Me.uPictureViewer.SmallLayoutImage = Me.uPictureViewer.LargeLayoutImage
            Else
                bRet = False
            End If
        Catch ex As Exception
            bRet = False

            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bRet
    End Function

#End Region

#End Region

#Region " Documento Form Interface "

#Region " Form Events "

    ''' <summary>
    ''' Runs only for a sync that was not cancelled. The report manager is keyed by Doc.Tipo and a
    ''' lower-case localisation, defaulting to "it", unlike the upper-case codes used for pictures.
    ''' Empty DS or Note clears the editor text rather than loading empty RTF. The list views run
    ''' after OnSync has filled Local, which priViewBlobs depends on.
    ''' </summary>
    Private Sub frmProDoc_eAfterSync(ByVal sender As Object, ByVal e As CancelEventArgs(Of DocProcedura)) Handles Me.eAfterSync
        If Not e.Cancel Then

            AddHandler Me.eIsModiChanged, AddressOf frmDocProcedura_eIsModiChanged
            AddHandler Me.eBeforeUpdate, AddressOf Me.frmDocProcedura_eBeforeUpdate

            Me.ReportManager = New clReportMan(Current.Doc.Tipo, If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))
            AddHandler Me.ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
            If Not String.IsNullOrEmpty(Current.DS) Then rtfEditorDS.Rtf = Current.DS Else rtfEditorDS.Text = String.Empty
            If Not String.IsNullOrEmpty(Current.Note) Then rtfEditorNote.Rtf = Current.Note Else rtfEditorNote.Text = String.Empty

            Me.priViewBlobs()

            Me.priViewTitoli()

            Me.priViewMansioni()

            Me.priViewAziende()

            Me.priViewConsulenti()

            Me.priViewRelease()
        End If
    End Sub

    Private Sub frmDocProcedura_eIsModiChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Any modification empties the report cache, so the next preview reads current data; a
        ' cache never created is left alone.
        If Not dsLocalCache Is Nothing Then dsLocalCache.Clear()
    End Sub

    Private Sub frmDocProcedura_eBeforeUpdate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    Private Sub frmDocProcedura_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' ReportManager exists only after a successful sync, so it is checked before its handler
        ' is detached.
        If Not Me.ReportManager Is Nothing Then RemoveHandler Me.ReportManager.ePreparingDataForReport, AddressOf Me.ReportManager_ePreparingDataForReport
        RemoveHandler Me.eIsModiChanged, AddressOf Me.frmDocProcedura_eIsModiChanged
        RemoveHandler Me.eBeforeUpdate, AddressOf Me.frmDocProcedura_eBeforeUpdate
    End Sub

#End Region

#Region " Report Support "

    Private Sub ReportManager_ePreparingDataForReport(ByVal sender As Object, ByVal e As Framework.UI.Reports.Events.PrepareDataForReportCancelEventArgs)
        ' Reacts only to this form's own report manager.
        If sender Is Me.ReportManager Then
            ' Switching to a different report class discards cached data; preparing the same class
            ' again keeps it.
            If sReportClassNameOld <> e.ReportClassName Then Me.LocalCache.Clear()

            Me.ReportManager.Parameters.DataSetSource = Me.LocalCache
            Me.ReportManager.ReportParameter(enDefaultReportParameters.FormulaTable.ToString) = BaseApp(Of Jallavik.ADR.App.ADRApp).Current.LocalReportDataSource.Tables("LocalReportFormula")
            ' The formula filter is the literal field reference "{DocProcedura.Localizzazione}",
            ' passed with the formula table from the local report data source.
            Me.ReportManager.ReportParameter(enDefaultReportParameters.FormulaFilter.ToString) = "{DocProcedura.Localizzazione}"
            ' Passing the form's own context lets the report read the same tracked entities,
            ' including the revisions loaded by priViewRelease.
            Me.ReportManager.ReportParameter(enDefaultReportParameters.Context.ToString) = Me.Context
            sReportClassNameOld = e.ReportClassName
        End If
    End Sub

#End Region

#End Region

#Region " Controls Events "
    ''' <summary>
    ''' Copies the editor's RTF into Current.DS only when it differs, then marks the form modified.
    ''' When the plain text is empty, an RTF holding only an image ("\pict") is still stored.
    ''' Otherwise DS becomes Nothing instead of an empty RTF skeleton. If the user deletes all text
    ''' while DS held RTF, DS is set to Nothing once; later empty events find sDS empty and do
    ''' nothing.
    ''' </summary>
    Private Sub rtfEditorDS_RTFTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Me.Current Is Nothing Then
            Dim sDS As String = If(String.IsNullOrEmpty(Me.Current.DS), String.Empty, Me.Current.DS)

            If String.IsNullOrEmpty(rtfEditorDS.Text) Then
                If rtfEditorDS.Rtf.Contains("\pict") Then       'the text contains an image
                    If sDS <> rtfEditorDS.Rtf Then
                        Me.Current.DS = rtfEditorDS.Rtf

                        Me.OnIsModiChanged()
                    End If
                ElseIf Not String.IsNullOrEmpty(sDS) Then
                    Me.Current.DS = Nothing

                    Me.OnIsModiChanged()
                End If
            Else
                If sDS <> rtfEditorDS.Rtf Then
                    Me.Current.DS = rtfEditorDS.Rtf

                    Me.OnIsModiChanged()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rules as rtfEditorDS_RTFTextChanged, applied to rtfEditorNote and Current.Note.
    ''' </summary>
    Private Sub rtfEditorNote_RTFTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Me.Current Is Nothing Then
            Dim sDS As String = If(String.IsNullOrEmpty(Me.Current.Note), String.Empty, Me.Current.Note)

            If String.IsNullOrEmpty(rtfEditorNote.Text) Then
                If rtfEditorNote.Rtf.Contains("\pict") Then       'the text contains an image
                    If sDS <> rtfEditorNote.Rtf Then
                        Me.Current.Note = rtfEditorNote.Rtf

                        Me.OnIsModiChanged()
                    End If
                ElseIf Not String.IsNullOrEmpty(sDS) Then
                    Me.Current.Note = Nothing

                    Me.OnIsModiChanged()
                End If
            Else
                If sDS <> rtfEditorNote.Rtf Then
                    Me.Current.Note = rtfEditorNote.Rtf

                    Me.OnIsModiChanged()
                End If
            End If
        End If
    End Sub

    Private Sub grdResponsabile_eGetRelationWithEntityParent(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of Entities.Main.DocProcedura)))
        ' The sender is passed where a TipoMansione is expected, so this relies on the grid
        ' raising the event with that row's TipoMansione as sender.
        e.Value = Me.OnGetRelMansione(sender)
        ' Cancel tells the grid that no relation exists for that type.
        e.Cancel = e.Value Is Nothing
    End Sub

    Private Sub grdResponsabile_eSetRelationWithEntityParent(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of Entities.Main.TipoMansione))
        ' A successful add is reported through the Binder so the form counts as modified.
        e.Cancel = Me.OnSetRelMansione(e.Value) = False
        If Not e.Cancel Then Me.Binder.OnIsModiChanged()
    End Sub

    Private Sub grdResponsabile_eDelRelationWithEntityParent(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of Entities.Main.DocProcedura)))
        ' A successful removal is reported through the Binder; a Nothing relation cancels.
        e.Cancel = Me.OnDelRelMansione(e.Value) = False
        If Not e.Cancel Then Me.Binder.OnIsModiChanged()
    End Sub

    Private Sub grdPictures_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim rel As relItemFraBLOB = Me.grdPictures.ObjectToEntityBase(Me.grdPictures.SelectedObject)
        ' Del and Ren availability follows the selection before the picture is shown.
        Me.proDisableTableButtons(rel)

        If Not rel Is Nothing AndAlso Not rel.fraBLOB Is Nothing Then
            ' The viewer goes into the detail panel only when an image loaded. On failure the
            ' panel keeps its current control, while the viewer's images have already been
            ' cleared.
            If Me.priViewPicture(rel.fraBLOB.Anteprima, rel.fraBLOB.Oggetto) Then
                cPictureSplitExtender.DetailPanel.InnerControl = Me.uPictureViewer
            End If
        Else
            ' With nothing selected, the detail panel is emptied and shows its EmptyMessage.
            cPictureSplitExtender.DetailPanel.InnerControl = Nothing
        End If
    End Sub

    Private Sub binder_eValidateFieldValue(ByVal sender As Object, ByVal e As UI.Data.FieldValueCancelEventArgs)
        ' Field names are compared upper-cased, so the match ignores case; fields not listed keep
        ' their ErrorMessage.
        Select Case e.Field.ToUpperInvariant
            ' DOC.CI and TITOLO must be non-blank after trimming; whitespace alone fails.
            Case "DOC.CI",
                 "TITOLO" : e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString.Trim), "DOCPROCEDURA", e.Field, Framework.Core.Log.enFieldErrorType.NullValue)
            ' DirectCast requires the value to be a boxed Guid; Guid.Empty counts as missing, like
            ' Nothing.
            Case "DOC.GUIDP_AZIENDA" : e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse DirectCast(e.Value, Guid) = Guid.Empty, "DOCPROCEDURA", e.Field, Framework.Core.Log.enFieldErrorType.NullValue)
            Case "DOC.GUIDP_CONSULENTE" : e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse DirectCast(e.Value, Guid) = Guid.Empty, "DOCPROCEDURA", e.Field, Framework.Core.Log.enFieldErrorType.NullValue)
        End Select
    End Sub

    Private Sub binder_eEnablingControl(ByVal sender As Object, ByVal e As UI.Data.EnablingControlEventArgs)
        If sender Is Me.Binder Then
            ' The handlers are removed before any add, so toggling the enabled state never
            ' subscribes twice. When controls are disabled, read-only editors then stop writing
            ' back to Current.
            RemoveHandler rtfEditorDS.RTFTextChanged, AddressOf Me.rtfEditorDS_RTFTextChanged
            RemoveHandler rtfEditorNote.RTFTextChanged, AddressOf Me.rtfEditorNote_RTFTextChanged
            If e.NewValue Then
                AddHandler rtfEditorDS.RTFTextChanged, AddressOf Me.rtfEditorDS_RTFTextChanged
                AddHandler rtfEditorNote.RTFTextChanged, AddressOf Me.rtfEditorNote_RTFTextChanged
            End If
            rtfEditorDS.ReadOnlyText = Not e.NewValue
            rtfEditorNote.ReadOnlyText = Not e.NewValue

            Me.grdResponsabile.Enabled = e.NewValue
            barBlobsMan.Enabled = e.NewValue
        End If
    End Sub

    Private Sub T1_Selecting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles T1.Selecting
        ' Only real selections are handled; the indication key depends on which page is entered.
        If e.Action = TabControlAction.Selecting Then
            If e.TabPage Is Me.P1 Then
                BaseApp(Of Jallavik.ADR.App.ADRApp).Current.Indicate("HTML_frmDocProcedura_P1_Selected")

            ElseIf e.TabPage Is Me.P2 Then
                BaseApp(Of Jallavik.ADR.App.ADRApp).Current.Indicate("HTML_frmEditScheda_P2_Selected")

            ElseIf e.TabPage Is Me.P3 Then
                BaseApp(Of Jallavik.ADR.App.ADRApp).Current.Indicate("HTML_frmEditScheda_P3_Consulente")

            ElseIf e.TabPage Is Me.P4 Then
                ' Entering P4 builds or refreshes the preview; if that fails, the tab switch is
                ' cancelled.
                If Me.PrintPreviewControl Then
                    BaseApp(Of Jallavik.ADR.App.ADRApp).Current.Indicate("HTML_frmEditScheda_AfterPreview")
                Else
                    e.Cancel = True
                End If

            ElseIf e.TabPage Is Me.P5 Then
                BaseApp(Of Jallavik.ADR.App.ADRApp).Current.Indicate("HTML_frmDocProcedura_P5_Selected")
            End If
        End If
    End Sub

    Private Sub txtrw_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDocCI.GotFocus, txtDocRevisione.GotFocus, _
                                                                                           comDocDtDoc.GotFocus, comTitolo.GotFocus, txtRiferimentiNormativi.GotFocus, grdResponsabile.GotFocus
        Try
            ' The key is built from the control's Name: txtDocCI gives
            ' "HTML_frmDocProcedura_txtDocCI_GotFocus".
            Dim sObjName As String = CType(sender, Control).Name
            Dim sIndication As String = String.Format("HTML_frmDocProcedura_{0}_GotFocus", sObjName)
            BaseApp(Of Jallavik.ADR.App.ADRApp).Current.Indicate(sIndication)
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

#End Region

#Region " Override base Form "

    Protected Overrides Sub proBindControls()
        ' The base call runs first because it is what makes the Binder available here.
        MyBase.proBindControls()

        If Not Me.Binder Is Nothing Then
            AddHandler Me.Binder.eValidatedFieldValue, AddressOf binder_eValidateFieldValue
            AddHandler Me.Binder.eEnablingControl, AddressOf Me.binder_eEnablingControl
            ' A Doc.Stato of "TER", "BLO" or "DEL" forces every bound control off.
            If Me.Current.Doc.Stato = "TER" OrElse Me.Current.Doc.Stato = "BLO" OrElse Me.Current.Doc.Stato = "DEL" Then Me.Binder.EnableControls = False
            ' The editors write back to Current only when editing is allowed.
            If Me.Binder.EnableControls Then
                AddHandler rtfEditorDS.RTFTextChanged, AddressOf Me.rtfEditorDS_RTFTextChanged
                AddHandler rtfEditorNote.RTFTextChanged, AddressOf Me.rtfEditorNote_RTFTextChanged
            End If
        End If

    End Sub

    Protected Overrides Sub proInitControls()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        Try
            ' The date placeholder text is tried first as a native cue banner. When that fails,
            ' ucCustomPaintTextBox paints it instead, without taking its date from the control's
            ' default property.
            Dim sText As String = $"({BaseApp.GetString("Data documento")})"
            If Not Jallavik.Framework.UI.cCueBannerEditControlWindowsVista.SetCueBanner(Me.comDocDtDoc, sText) Then
                Me.cusdtDoc = New Jallavik.Framework.UI.ucCustomPaintTextBox(Me.comDocDtDoc)
                Me.cusdtDoc.ShadowText = sText
                Me.cusdtDoc.GetDateTimeValueFromDefaultProperty = False
            End If

            ' The same near-empty RTF document, with Verdana and Tahoma in its font table, is the
            ' starting content for both editors.
            Dim sRTF As String = "{\rtf1\ansi\ansicpg1252\deff0\deflang1040{\fonttbl{\f0\fnil\fcharset0 Verdana;}{\f1\fnil\fcharset0 Tahoma;}}" &
                Environment.NewLine &
                "{\*\generator Jallavik.Framework.UI.RTF.rtfEditor;}\viewkind4\uc1\pard\qj\f0\fs20\par" &
                Environment.NewLine &
            "}"

            'Disposizioni da apporre
            Me.rtfEditorDS = New UI.RTF.rtfEditor(sRTF)
            ' The editor goes into row 2 of panMain, spanning two columns; the notes editor takes
            ' row 4.
            Me.panMain.Controls.Add(Me.rtfEditorDS, 0, 2)
            Me.panMain.SetColumnSpan(Me.rtfEditorDS, 2)
            Me.rtfEditorDS.Dock = System.Windows.Forms.DockStyle.Fill
            Me.rtfEditorDS.SetChecker(BaseApp.Current.MySpellChecker)
            ' The spell checker is attached and the editor's menu is set to Nothing.
            Me.rtfEditorDS.SetMenu(Nothing)
            Me.rtfEditorDS.TabIndex = 3
            Me.rtfEditorDS.BorderStyle = BorderStyle.Fixed3D
            Me.rtfEditorDS.Name = "rtfEditorDS"
            ' Entering the editor raises the same indication as the bound fields, keyed by the
            ' Name set just above.
            AddHandler Me.rtfEditorDS.Enter, AddressOf Me.txtrw_GotFocus

            'Eventuali note
            Me.rtfEditorNote = New UI.RTF.rtfEditor(sRTF)
            Me.panMain.Controls.Add(Me.rtfEditorNote, 0, 4)
            Me.panMain.SetColumnSpan(Me.rtfEditorNote, 2)
            Me.rtfEditorNote.Dock = System.Windows.Forms.DockStyle.Fill
            Me.rtfEditorNote.SetChecker(BaseApp.Current.MySpellChecker)
            Me.rtfEditorNote.SetMenu(Nothing)
            Me.rtfEditorNote.TabIndex = 4
            Me.rtfEditorNote.BorderStyle = BorderStyle.Fixed3D
            Me.rtfEditorNote.Name = "rtfEditorNote"
            AddHandler Me.rtfEditorNote.Enter, AddressOf Me.txtrw_GotFocus


            ' Tile view with single selection, so the selection always maps to at most one
            ' relation.
            Me.grdPictures = New UI.Grid.ucGrdItemBlob
            Me.grdPictures.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.grdPictures.FullRowSelect = True
            Me.grdPictures.GridLines = True
            Me.grdPictures.HideSelection = False
            Me.grdPictures.MultiSelect = False
            Me.grdPictures.Name = "grdPictures"
            Me.grdPictures.OwnerDraw = True
            Me.grdPictures.TabIndex = 0
            Me.grdPictures.View = System.Windows.Forms.View.Tile
            Me.grdPictures.EmptyListMsg = BaseApp.GetString("Nessuna immagine allegata presente")

            Me.uPictureViewer = New Jallavik.Framework.UI.Reports.ucPictureViewer
            ' The viewer's barDS toolbar is hidden.
            Me.uPictureViewer.barDS.Visible = False
            Me.uPictureViewer.Name = "uPictureViewer"
            Me.uPictureViewer.TabIndex = 0


            ' Wraps panPictures: the toolbar sits above the grid in the main panel, and the detail
            ' panel shows a message until a picture is selected.
            Me.cPictureSplitExtender = New UI.SplitContainerExtender.clSplitContainerExtender(Me.panPictures)
            Me.cPictureSplitExtender.MainPanel.Bars(DockStyle.Top).Add(Me.barBlobsMan)
            Me.cPictureSplitExtender.MainPanel.InnerControl = Me.grdPictures
            Me.cPictureSplitExtender.DetailPanel.EmptyMessage = BaseApp.GetString("Nessuna immagine selezionata")

            ' The base initialisation runs last and inside the Try, so a failure there still
            ' resumes layout in the Finally block.
            MyBase.proInitControls()

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.panMain.ResumeLayout(False)
            Me.panMain.PerformLayout()
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try
    End Sub
#End Region


End Class
End Namespace
