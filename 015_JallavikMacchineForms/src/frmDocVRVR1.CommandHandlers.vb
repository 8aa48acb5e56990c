' Routes editor, grid and tree commands of this form into edits on the typed cemfuDataSet held in
' ConsumerDataSource. Most handlers take the affected field row as sender and call a private
' helper that returns success as a Boolean. They store the negation of that result in e.Cancel,
' and on success ask grdAR to redraw that field by its GUID. Picture and model commands find the
' field row through the GUID of the first cell of a grid row. The edit-interface members copy
' clipboard records in under new GUIDs, add all requirement nodes of the current norm to the
' selection, and open a tool window for the current field that is created on first use and kept.
Imports System.Drawing.Imaging
Imports Aga.Controls.Tree
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.UI.Trees
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Factories
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Macchine.Forms.UI.Trees
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Events
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Interfaces

Partial Public Class frmDocVRVR1
    Inherits frmDocVR
    Implements ISupportsEditExtended
    Implements IWinManagerReferenceWindow
    Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow)

#Region " Internals "

#End Region

#Region " Envents Manage "

    ''' <summary>
    ''' The integer payload goes straight to the tree's Navigate; nothing is checked here.
    ''' </summary>
    Private Sub command_Navigate(ByVal sender As Object, ByVal e As EventArgs(Of Integer))
        tvStruttura.Navigate(e.Value)
    End Sub

    ''' <summary>
    ''' Only a DataRow payload with a GUID column yields a GUID. Any other payload leaves
    ''' Guid.Empty, which clears SelectedRequisito instead of selecting anything. A non-empty GUID
    ''' is passed as the SelectedGUID parameter to ActivateWithParameters. When that returns False,
    ''' the form brings itself forward instead.
    ''' </summary>
    Private Sub command_SelectObject(ByVal sender As Object, ByVal e As EventArgs(Of Object))
        Dim gGuid As Guid = Guid.Empty
        If Not e.Value Is Nothing AndAlso TypeOf (e.Value) Is DataRow Then
            Dim rRow As DataRow = CType(e.Value, DataRow)
            If rRow.Table.Columns.Contains("GUID") Then
                Dim gValue = rRow("GUID")
                gGuid = CType(gValue, Guid)
            End If
        End If
        If gGuid = Guid.Empty Then
            SelectedRequisito = Nothing
        Else
            'ATTENZIONE --> non riesco a riciclare la Parameters perchè essendo una proprietà non inizializzata dava una null-reference-exception
            Dim args As New OpenDocFormEventArgs(String.Empty)
            args.Parameters(enDefaultParameters.SelectedGUID.ToString()) = gGuid
            If Not Me.ActivateWithParameters(args) Then
                ' A floating form sits inside a separate float window, so that window is activated
                ' before the form itself. Each link in the chain is checked because any of them
                ' may be unset.
                If DockState = DockState.Float AndAlso Not FloatPane Is Nothing AndAlso Not FloatPane.FloatWindow Is Nothing Then FloatPane.FloatWindow.Activate()
                Activate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The six select/unselect handlers share one shape. A sender that is not an AR field row is
    ''' ignored, and e.Cancel keeps whatever value the raiser gave it. The Boolean passed to the
    ''' helper sets the direction: True to select, False to unselect. A False result from the helper
    ''' becomes e.Cancel = True, so the raiser can revert, and only a successful change redraws the
    ''' field.
    ''' </summary>
    Private Sub command_SelectMasterCartello(ByVal sender As Object, ByVal e As CancelEventArgs(Of cemfuDataSet.norCartelloRow))
        If Not sender Is Nothing AndAlso TypeOf (sender) Is cemfuDataSet.docFTVRSchedaARCampoRow Then
            Dim ARCampoRow As cemfuDataSet.docFTVRSchedaARCampoRow = sender
            e.Cancel = Not priSelectAndUnSelectCartello(ARCampoRow, e.Value, True)
            If Not e.Cancel Then
                ' The grid schema is keyed by field GUID, so only this field's entry is rebuilt.
                grdAR.RefreshSchema(ARCampoRow.GUID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as above, with False telling the helper to remove the link to the given sign
    ''' row.
    ''' </summary>
    Private Sub command_UnSelectShadowCartello(ByVal sender As Object, ByVal e As CancelEventArgs(Of cemfuDataSet.norCartelloRow))
        If Not sender Is Nothing AndAlso TypeOf (sender) Is cemfuDataSet.docFTVRSchedaARCampoRow Then
            Dim ARCampoRow As cemfuDataSet.docFTVRSchedaARCampoRow = sender
            e.Cancel = Not priSelectAndUnSelectCartello(ARCampoRow, e.Value, False)
            If Not e.Cancel Then
                grdAR.RefreshSchema(ARCampoRow.GUID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the sign handlers, applied to hazard rows through
    ''' priSelectAndUnSelectPericolo.
    ''' </summary>
    Private Sub command_SelectMasterPericolo(ByVal sender As Object, ByVal e As CancelEventArgs(Of cemfuDataSet.norPericoloRow))
        If Not sender Is Nothing AndAlso TypeOf (sender) Is cemfuDataSet.docFTVRSchedaARCampoRow Then
            Dim ARCampoRow As cemfuDataSet.docFTVRSchedaARCampoRow = sender
            e.Cancel = Not priSelectAndUnSelectPericolo(ARCampoRow, e.Value, True)
            If Not e.Cancel Then
                grdAR.RefreshSchema(ARCampoRow.GUID)
            End If
        End If
    End Sub

    Private Sub command_UnSelectShadowPericolo(ByVal sender As Object, ByVal e As CancelEventArgs(Of cemfuDataSet.norPericoloRow))
        If Not sender Is Nothing AndAlso TypeOf (sender) Is cemfuDataSet.docFTVRSchedaARCampoRow Then
            Dim ARCampoRow As cemfuDataSet.docFTVRSchedaARCampoRow = sender
            e.Cancel = Not priSelectAndUnSelectPericolo(ARCampoRow, e.Value, False)
            If Not e.Cancel Then
                grdAR.RefreshSchema(ARCampoRow.GUID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern applied to requirement rows; True adds the link.
    ''' </summary>
    Private Sub command_SelectRequisito(ByVal sender As Object, ByVal e As CancelEventArgs(Of cemfuDataSet.RequisitoRow))
        If Not sender Is Nothing AndAlso TypeOf (sender) Is cemfuDataSet.docFTVRSchedaARCampoRow Then
            Dim ARCampoRow As cemfuDataSet.docFTVRSchedaARCampoRow = sender
            e.Cancel = Not priSelectAndUnSelectRequisito(ARCampoRow, e.Value, True)
            If Not e.Cancel Then
                grdAR.RefreshSchema(ARCampoRow.GUID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' False asks priSelectAndUnSelectRequisito to drop the link; the grid is refreshed only if it
    ''' succeeded.
    ''' </summary>
    Private Sub command_UnSelectRequisito(ByVal sender As Object, ByVal e As CancelEventArgs(Of cemfuDataSet.RequisitoRow))
        If Not sender Is Nothing AndAlso TypeOf (sender) Is cemfuDataSet.docFTVRSchedaARCampoRow Then
            Dim ARCampoRow As cemfuDataSet.docFTVRSchedaARCampoRow = sender
            e.Cancel = Not priSelectAndUnSelectRequisito(ARCampoRow, e.Value, False)
            If Not e.Cancel Then
                grdAR.RefreshSchema(ARCampoRow.GUID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' e.Cancel is forced to False first, so this command never reports cancellation, even when the
    ''' sender is not a field row. The stored value and the new text are compared with a null Valore
    ''' read as an empty string, so an unchanged value writes nothing and redraws nothing.
    ''' </summary>
    Private Sub command_ChangeValue(ByVal sender As Object, ByVal e As CancelEventArgs(Of String))
        e.Cancel = False
        If Not sender Is Nothing AndAlso TypeOf (sender) Is cemfuDataSet.docFTVRSchedaARCampoRow Then
            Dim uARCampoRow As cemfuDataSet.docFTVRSchedaARCampoRow = sender
            Dim uARCampo As grdCampiRtfDataGridView.clCampo = grdAR.Schema(uARCampoRow.GUID)
            ' Example: a stored null with e.Value "" compares "" to "" and is skipped. A stored
            ' "A" with e.Value "" takes the empty branch and sets the column to DBNull, never to
            ' an empty string.
            If If(uARCampoRow.IsValoreNull, String.Empty, uARCampoRow.Valore) <> e.Value Then
                If String.IsNullOrEmpty(e.Value) Then
                    uARCampoRow.SetValoreNull()
                    ' The grid may have no schema entry for this GUID, so the editor copy is
                    ' updated only when one exists. This keeps the row and the editor in step.
                    If Not uARCampo Is Nothing Then
                        'ATTENZIONE --> acquisizione da DB ed eliminazione da editor
                        uARCampo.Valore = Nothing
                    End If
                Else
                    uARCampoRow.Valore = e.Value
                    If Not uARCampo Is Nothing Then
                        'ATTENZIONE --> acquisizione da DB ed aggiornamento editor
                        uARCampo.Valore = e.Value
                    End If
                End If
                grdAR.RefreshSchema(uARCampoRow.GUID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The image is stored by priAddPicture. Its failure becomes e.Cancel = True, and nothing is
    ''' redrawn in that case.
    ''' </summary>
    Private Sub command_AddPicture(ByVal sender As Object, ByVal e As CancelEventArgs(Of Drawing.Image))
        e.Cancel = False
        If Not sender Is Nothing AndAlso TypeOf (sender) Is cemfuDataSet.docFTVRSchedaARCampoRow Then
            Dim uARCampoRow As cemfuDataSet.docFTVRSchedaARCampoRow = sender
            e.Cancel = Not priAddPicture(uARCampoRow, e.Value)
            If Not e.Cancel Then
                grdAR.RefreshSchema(uARCampoRow.GUID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The sender is an attachment row, not a field row. The owning field is looked up through
    ''' GUIDP_RTFField so that the redraw uses the field GUID the grid is keyed by.
    ''' </summary>
    Private Sub command_EditPictureText(ByVal sender As Object, ByVal e As CancelEventArgs(Of String))
        e.Cancel = False
        If Not sender Is Nothing AndAlso TypeOf (sender) Is cemfuDataSet.relRTFAllegatoRow Then
            Dim uImageCampo As cemfuDataSet.relRTFAllegatoRow = sender
            Dim uRTFCampo As cemfuDataSet.docFTVRSchedaARCampoRow = CType(ConsumerDataSource, cemfuDataSet).docFTVRSchedaARCampo.FindByGUID(uImageCampo.GUIDP_RTFField)
            e.Cancel = Not priEditPictureText(uRTFCampo, uImageCampo, e.Value)
            If Not e.Cancel Then
                grdAR.RefreshSchema(uRTFCampo.GUID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other picture handlers, e.Cancel is not reset first. A sender that is not an
    ''' attachment row leaves the raiser's value unchanged.
    ''' </summary>
    Private Sub command_DeletePicture(ByVal sender As Object, ByVal e As ComponentModel.CancelEventArgs)
        If Not sender Is Nothing AndAlso TypeOf (sender) Is cemfuDataSet.relRTFAllegatoRow Then
            Dim uImageCampo As cemfuDataSet.relRTFAllegatoRow = sender
            Dim uRTFCampo As cemfuDataSet.docFTVRSchedaARCampoRow = CType(ConsumerDataSource, cemfuDataSet).docFTVRSchedaARCampo.FindByGUID(uImageCampo.GUIDP_RTFField)
            e.Cancel = Not priDeletePicture(uRTFCampo, uImageCampo)
            If Not e.Cancel Then
                grdAR.RefreshSchema(uRTFCampo.GUID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The row index comes from the editor's EditingControlRowIndex when an rtfEditor raised the
    ''' command, otherwise from the grid's current row. Integer.MinValue marks "no row", so the iRow
    ''' &gt;= 0 test skips everything. The image is passed on through the delegate registered as
    ''' "AddPicture", with the field row as sender and the same args object, so that handler's
    ''' cancel result is read back here.
    ''' </summary>
    Private Sub command_InsertPictureInSelection(ByVal sender As Object, ByVal e As CancelEventArgs(Of Drawing.Image))
        Dim rtfEditor As rtfEditor = Nothing
        Dim iRow As Integer = Integer.MinValue
        If Not sender Is Nothing AndAlso TypeOf (sender) Is rtfEditor Then
            rtfEditor = sender
            iRow = rtfEditor.EditingControlRowIndex
        Else
            iRow = If(grdAR.CurrentRow Is Nothing, Integer.MinValue, grdAR.CurrentRow.Index)
        End If
        If iRow >= 0 Then
            'ATTENZIONE --> il controllo della visibilità del comando è demandato al rtfEditor
            Dim cell As DataGridViewGeneralCell = CType(grdAR.Rows(iRow).Cells(0), DataGridViewGeneralCell)
            Dim uRTFCampo As cemfuDataSet.docFTVRSchedaARCampoRow = CType(ConsumerDataSource, cemfuDataSet).docFTVRSchedaARCampo.FindByGUID(cell.GUID)
            Dim handler As EventHandler(Of EventArgs) = Me.CommandDelegate("AddPicture")
            If Not handler Is Nothing Then
                handler(uRTFCampo, e)
                ' A cancelled insert triggers BaseApp.Current.EventMan.Display() before this
                ' handler returns.
                If e.Cancel Then BaseApp.Current.EventMan.Display()
                ' An editor caller always gets e.Cancel = True, even after a successful insert,
                ' whereas a grid-row caller sees the delegate's own result.
                If Not rtfEditor Is Nothing Then e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the picker filter from the template and a prefix taken from the field's Titolo. The
    ''' prefix stays "*" when there is no editor row or no title. On OK, e.Value receives the chosen
    ''' RTF and e.Cancel becomes False. If the dialog is closed any other way, the args are left as
    ''' the raiser set them. Any exception sets e.Cancel and is logged.
    ''' </summary>
    Private Sub command_InsertModelInSelection(ByVal sender As Object, ByVal e As CancelEventArgs(Of String))
        Try
            Dim iRow As Integer = Integer.MinValue
            'ATTENZIONE --> forzare il nome del controllo con lo stesso usato per la netpaste e nei modelli
            Dim sModelName As String = "CEM476.docFTVRSchedaARCampo.{0}.Mod"
            Dim sPrefix As String = "*"
            ' Only an rtfEditor sender supplies a row. Any other sender leaves iRow at MinValue,
            ' and the picker opens with the "*" prefix.
            If Not sender Is Nothing AndAlso TypeOf (sender) Is rtfEditor Then iRow = CType(sender, rtfEditor).EditingControlRowIndex
            If iRow >= 0 Then
                Dim cell As DataGridViewGeneralCell = CType(grdAR.Rows(iRow).Cells(0), DataGridViewGeneralCell)
                Dim ARCampoRow As cemfuDataSet.docFTVRSchedaARCampoRow = CType(ConsumerDataSource, cemfuDataSet).docFTVRSchedaARCampo.FindByGUID(cell.GUID)
                If Not ARCampoRow Is Nothing AndAlso Not ARCampoRow.IsTitoloNull Then
                    'ATTENZIONE --> forzature a causa del filtro della classe INI.vb
                    sPrefix = ARCampoRow.Titolo.Replace(" ", String.Empty).ToUpperInvariant
                    ' Example: Titolo "Zona 'A' di lavoro" loses its spaces and is upper-cased to
                    ' "ZONA'A'DILAVORO", then loses its quotes to become "ZONAADILAVORO".
                    sPrefix = sPrefix.Replace("'"c, String.Empty)
                    sPrefix = sPrefix.Replace(""""c, String.Empty)
                    ' The template length still includes the three characters of "{0}", so the cap
                    ' is measured on the unformatted text. With this 35-character template the
                    ' prefix is cut to at most 220 characters.
                    If sPrefix.Length + sModelName.Length > 255 Then sPrefix = sPrefix.Substring(0, 255 - sModelName.Length)
                End If
            End If
            Using frmPicker As New frmToolModelli()
                'ATTENZIONE --> forzare il nome del controllo con lo stesso usato per la netpaste e nei modelli
                frmPicker.Filter = String.Format(sModelName, sPrefix)
                If frmPicker.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    e.Value = frmPicker.SelectedRTF
                    e.Cancel = False
                End If
            End Using
        Catch ex As Exception
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same picker as command_InsertModelInSelection, but the row comes from the grid's current
    ''' row. boRTF chooses between the RTF and the plain-text form of the selection; it is only
    ''' read, despite being ByRef. Returns an empty string when there is no current row, the dialog
    ''' is not confirmed, or an exception occurs.
    ''' </summary>
    Private Function command_InsertModel(ByRef boRTF As Boolean) As String
        Dim sModel As String = String.Empty
        Try
            Dim iRow As Integer = If(grdAR.CurrentRow Is Nothing, Integer.MinValue, grdAR.CurrentRow.Index)
            If iRow >= 0 Then
                'ATTENZIONE --> il controllo della visibilità del comando è demandato al rtfEditor
                Dim cell As DataGridViewGeneralCell = CType(grdAR.Rows(iRow).Cells(0), DataGridViewGeneralCell)
                Dim ARCampoRow As cemfuDataSet.docFTVRSchedaARCampoRow = CType(ConsumerDataSource, cemfuDataSet).docFTVRSchedaARCampo.FindByGUID(cell.GUID)
                Dim sPrefix As String = "*"
                Using frmPicker As New frmToolModelli()
                    'ATTENZIONE --> forzare il nome del controllo con lo stesso usato per la netpaste
                    Dim sname As String = "CEM476.docFTVRSchedaARCampo.{0}.Mod"
                    ' The prefix rules must match the ones in command_InsertModelInSelection,
                    ' since both produce the same filter format.
                    If Not ARCampoRow Is Nothing AndAlso Not ARCampoRow.IsTitoloNull Then
                        'ATTENZIONE --> forzature a causa del filtro della classe INI.vb
                        sPrefix = ARCampoRow.Titolo.Replace(" ", String.Empty).ToUpperInvariant
                        sPrefix = sPrefix.Replace("'"c, String.Empty)
                        sPrefix = sPrefix.Replace(""""c, String.Empty)
                        If sPrefix.Length + sname.Length > 255 Then sPrefix = sPrefix.Substring(0, 255 - sname.Length)
                    End If
                    frmPicker.Filter = String.Format(sname, sPrefix)
                    If frmPicker.ShowDialog() = DialogResult.OK Then
                        sModel = If(boRTF, frmPicker.SelectedRTF, frmPicker.SelectedTXT)
                    End If
                End Using
            End If
        Catch ex As Exception
            sModel = String.Empty
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return sModel
    End Function

#End Region

#Region " ISupportEdit "

    ''' <summary>
    ''' The event is raised only when the base Events list holds a handler under this key. The state
    ''' is wrapped in EventArgs(Of enEditMenuState).
    ''' </summary>
    Protected Overridable Sub OnGettingISupportsEditState(ByVal sender As ISupportsEdit, ByVal state As enEditMenuState) Implements ISupportsEditExtended.OnGettingISupportsEditState
        If MyBase.Events("GettingISupportsEditState") IsNot Nothing Then
            Dim ev As New EventArgs(Of enEditMenuState)(state)
            RaiseEvent GettingISupportsEditState(sender, ev)
        End If
    End Sub

    ''' <summary>
    ''' Reads a cemfuDataSet in CLIPFORMAT from the clipboard and imports each AR record with its
    ''' field rows into ConsumerDataSource. Links, norms, requirements and attachments are
    ''' re-pointed to new field GUIDs. Every row gets AcceptChanges before SetAdded, because
    ''' DataRow.SetAdded accepts only Unchanged rows. ImportRow keeps the row state, so each copy
    ''' arrives as Added whatever its state in the clipboard.
    ''' </summary>
    Public Overloads Sub Paste() Implements ISupportsEditExtended.Paste
        Try
            If CanPaste Then
                Dim dsClipboard As cemfuDataSet = CType(Clipboard.GetData(CLIPFORMAT), cemfuDataSet)
                Dim dsConsumer As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)
                For Each uARRow As cemfuDataSet.docFTVRSchedaARRow In dsClipboard.docFTVRSchedaAR
                    Dim gARGUID As Guid = Guid.NewGuid()
                    ' This loop walks the field rows of the record currently being pasted in
                    ' the clipboard dataset and attaches each one to it. Each field gets a
                    ' fresh GUID.
                    Dim uARCampoRows() As cemfuDataSet.docFTVRSchedaARCampoRow = CType(dsClipboard.docFTVRSchedaARCampo.Select(String.Format(" GUIDP_AR = '{0}' ", uARRow.GUID.ToString)), cemfuDataSet.docFTVRSchedaARCampoRow())
                    For Each uRTFCampoRow As cemfuDataSet.docFTVRSchedaARCampoRow In uARCampoRows
                        Dim gARCampoGUID As Guid = Guid.NewGuid()
                        'ATTENZIONE --> pre-elaborazione dei cartelli
                        For Each uARCampoCartelloRow As cemfuDataSet.relARCampoCartelloRow In uRTFCampoRow.GetrelARCampoCartelloRows()
                            Dim uCartelloRow As cemfuDataSet.norCartelloRow = uARCampoCartelloRow.norCartelloRow
                            ' The link keeps the existing master GUID unless a copy is made below.
                            ' A sign already present in the consumer is therefore reused as is.
                            Dim gCartelloGUID As Guid = uARCampoCartelloRow.GUID_norCartello
                            'ATTENZIONE --> se non è mai stato copiato, lo aggiungo altrimenti mantengo codice e dati
                            If Not uCartelloRow Is Nothing AndAlso dsConsumer.norCartello.FindByGUID(gCartelloGUID) Is Nothing Then
                                'NOTA: posso copiare anche le immagini nel livello padre "norCartello", altrimenti solo nel caso figlio "relARCampoCartello"
                                '      tanto l'archivio "norCartello" non gestisce immagini
                                Dim uFrameRow As cemfuDataSet.fraBLOBRow = uCartelloRow.fraBLOBRow
                                ' The frame row is imported only if the consumer lacks it.
                                ' AcceptChanges beforehand makes it arrive Unchanged rather than
                                ' as a new insert.
                                If Not uFrameRow Is Nothing AndAlso dsConsumer.fraBLOB.FindByGUID(uFrameRow.GUID) Is Nothing Then
                                    'ATTENZIONE --> devo prendere anche i cartelli/etichette (bitmap/stream) se non li aveva già
                                    uFrameRow.AcceptChanges()
                                    dsConsumer.fraBLOB.ImportRow(uFrameRow)
                                End If
                                'NOTA: personalizzazione tabelle master (coppie Key/Shadow)
                                gCartelloGUID = Guid.NewGuid
                                ' The GUID is replaced after the frame check, which uses the
                                ' clipboard row's own frame reference. Example: master X missing
                                ' in the consumer becomes Y, Stato "SHA", Added, and the link
                                ' below is set to Y.
                                uCartelloRow.GUID = gCartelloGUID
                                uCartelloRow.Stato = "SHA" 'ATTENZIONE
                                uCartelloRow.AcceptChanges()
                                uCartelloRow.SetAdded()
                                'ATTENZIONE --> aggiunge una riga con ObjectState "Unchanged" in presenza di relazioni con ON DELETE CASCADE
                                dsConsumer.norCartello.ImportRow(uCartelloRow)
                            End If
                            ' The link row is re-pointed both to the master row (original or
                            ' shadow copy) and to the field's new GUID.
                            uARCampoCartelloRow.GUID_norCartello = gCartelloGUID
                            uARCampoCartelloRow.GUIDP_ARCampo = gARCampoGUID
                            uARCampoCartelloRow.AcceptChanges()
                            'ATTENZIONE --> forzo lo stato a "Added" indipendentemente dal tipo di operazione che l'ha generato
                            uARCampoCartelloRow.SetAdded()
                            'ATTENZIONE --> aggiunge una riga con ObjectState "Modified" in presenza di relazioni con ON DELETE CASCADE
                            dsConsumer.relARCampoCartello.ImportRow(uARCampoCartelloRow)
                        Next
                        'ATTENZIONE --> pre-elaborazione delle norme specifiche (Identiche per tutti i Campi)
                        For Each uARCampoNormaRow As cemfuDataSet.relARCampoNormaRow In uRTFCampoRow.GetrelARCampoNormaRows()
                            ' Norm links are only re-parented; no master row is copied for them.
                            uARCampoNormaRow.GUIDP_ARCampo = gARCampoGUID
                            uARCampoNormaRow.AcceptChanges()
                            'ATTENZIONE --> forzo lo stato a "Added" indipendentemente dal tipo di operazione che l'ha generato
                            uARCampoNormaRow.SetAdded()
                            'ATTENZIONE --> aggiunge una riga con ObjectState "Modified" in presenza di relazioni con ON DELETE CASCADE
                            dsConsumer.relARCampoNorma.ImportRow(uARCampoNormaRow)
                        Next
                        ' Hazards follow the sign pattern without the frame step. A missing master
                        ' becomes an Added "SHA" copy under a new GUID.
                        For Each uARCampoPericoloRow As cemfuDataSet.relARCampoPericoloRow In uRTFCampoRow.GetrelARCampoPericoloRows()
                            Dim uPericoloRow As cemfuDataSet.norPericoloRow = uARCampoPericoloRow.norPericoloRow
                            Dim gPericoloGUID As Guid = uARCampoPericoloRow.GUID_norPericolo
                            'ATTENZIONE --> se non è mai stato copiato, lo aggiungo altrimenti mantengo codice e dati
                            If Not uPericoloRow Is Nothing AndAlso dsConsumer.norPericolo.FindByGUID(gPericoloGUID) Is Nothing Then
                                'NOTA: personalizzazione tabelle master (coppie Key/Shadow)
                                gPericoloGUID = Guid.NewGuid
                                uPericoloRow.GUID = gPericoloGUID
                                uPericoloRow.Stato = "SHA" 'ATTENZIONE
                                uPericoloRow.AcceptChanges()
                                uPericoloRow.SetAdded()
                                'ATTENZIONE --> aggiunge una riga con ObjectState "Unchanged" in presenza di relazioni con ON DELETE CASCADE
                                dsConsumer.norPericolo.ImportRow(uPericoloRow)
                            End If
                            uARCampoPericoloRow.GUID_norPericolo = gPericoloGUID
                            uARCampoPericoloRow.GUIDP_ARCampo = gARCampoGUID
                            uARCampoPericoloRow.AcceptChanges()
                            'ATTENZIONE --> forzo lo stato a "Added" indipendentemente dal tipo di operazione che l'ha generato
                            uARCampoPericoloRow.SetAdded()
                            'ATTENZIONE --> aggiunge una riga con ObjectState "Modified" in presenza di relazioni con ON DELETE CASCADE
                            dsConsumer.relARCampoPericolo.ImportRow(uARCampoPericoloRow)
                        Next
                        'ATTENZIONE --> pre-elaborazione dei Requisiti (NON Identiche per ogni singolo Campo)
                        For Each uARCampoRequisitsoRow As cemfuDataSet.relARCampoRequisitoRow In uRTFCampoRow.GetrelARCampoRequisitoRows()
                            ' Requirement links are re-parented to the new field GUID like the
                            ' norm links, with no master copy.
                            uARCampoRequisitsoRow.GUIDP_ARCampo = gARCampoGUID
                            uARCampoRequisitsoRow.AcceptChanges()
                            'ATTENZIONE --> forzo lo stato a "Added" indipendentemente dal tipo di operazione che l'ha generato
                            uARCampoRequisitsoRow.SetAdded()
                            'ATTENZIONE --> aggiunge una riga con ObjectState "Modified" in presenza di relazioni con ON DELETE CASCADE
                            dsConsumer.relARCampoRequisito.ImportRow(uARCampoRequisitsoRow)
                        Next
                        ' Attachments are found by a Select filter on the field's current GUID.
                        ' Like the relation lookups above, this must run before that GUID is
                        ' replaced a few lines below.
                        Dim uARCampoAllegatoRows() As cemfuDataSet.relRTFAllegatoRow = CType(dsClipboard.relRTFAllegato.Select(String.Format(" GUIDP_RTFField = '{0}' ", uRTFCampoRow.GUID.ToString)), cemfuDataSet.relRTFAllegatoRow())
                        If Not uARCampoAllegatoRows Is Nothing AndAlso uARCampoAllegatoRows.Length > 0 Then
                            For Each uARCampoAllegatoRow As cemfuDataSet.relRTFAllegatoRow In uARCampoAllegatoRows
                                uARCampoAllegatoRow.GUIDP_RTFField = gARCampoGUID
                                uARCampoAllegatoRow.AcceptChanges()
                                'ATTENZIONE --> forzo lo stato a "Added" indipendentemente dal tipo di operazione che l'ha generato
                                uARCampoAllegatoRow.SetAdded()
                                'ATTENZIONE --> aggiunge una riga con ObjectState "Modified" in presenza di relazioni con ON DELETE CASCADE
                                dsConsumer.relRTFAllegato.ImportRow(uARCampoAllegatoRow)
                            Next
                        End If
                        ' The field row takes its new GUID only after its children have been read
                        ' through the old one, then it is attached to the new AR GUID.
                        uRTFCampoRow.GUID = gARCampoGUID
                        uRTFCampoRow.GUIDP_AR = gARGUID
                        uRTFCampoRow.AcceptChanges()
                        'ATTENZIONE --> forzo lo stato a "Added" indipendentemente dal tipo di operazione che l'ha generato
                        uRTFCampoRow.SetAdded()
                        'ATTENZIONE --> aggiunge una riga con ObjectState "Modified" in presenza di relazioni con ON DELETE CASCADE
                        dsConsumer.docFTVRSchedaARCampo.ImportRow(uRTFCampoRow)
                    Next
                    uARRow.GUID = gARGUID
                    ' The pasted record is attached to SelectedCard, whatever card it was copied
                    ' from.
                    uARRow.GUIDP_VRScheda = SelectedCard.GUID
                    ' CI is taken from cCount.GetAR against SelectedCard, once per pasted record.
                    uARRow.CI = cCount.GetAR(Nothing, SelectedCard)
                    uARRow.AcceptChanges()
                    'ATTENZIONE --> forzo lo stato a "Added" indipendentemente dal tipo di operazione che l'ha generato
                    uARRow.SetAdded()
                    'ATTENZIONE --> aggiunge una riga con ObjectState "Modified" in presenza di relazioni con ON DELETE CASCADE
                    dsConsumer.docFTVRSchedaAR.ImportRow(uARRow)
                Next
                ' Re-displays the current requirement so that the imported rows show up.
                priViewRequisito(SelectedRequisito)
            End If
        Catch ex As Exception
            ' Errors are only logged. Rows imported before the failure stay in ConsumerDataSource.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Public Overloads Sub Undo() Implements ISupportsEditExtended.Undo
    End Sub

    Public Overloads Sub Redo() Implements ISupportsEditExtended.Redo
    End Sub

    ''' <summary>
    ''' Adds the GUID of every requirement of SelectedVR1's norm, ordered by NodoSX, to
    ''' lisNodeSelection, creating the list on first use and skipping duplicates. Guid.Empty is used
    ''' when the norm is null. Earlier selections are kept.
    ''' </summary>
    Public Overloads Sub SelectAll() Implements ISupportsEditExtended.SelectAll
        Try
            If CanSelectAll Then
                Dim uVR1GUID As Guid
                If SelectedVR1.IsGUID_NormaNull Then uVR1GUID = Guid.Empty Else uVR1GUID = SelectedVR1.GUID_Norma
                Dim RequisitoRows() As cemfuDataSet.RequisitoRow = CType(ConsumerDataSource, cemfuDataSet).Requisito.Select(String.Format(" GUIDP_Norma = '{0}' ", uVR1GUID.ToString), " NodoSX ")
                If Not RequisitoRows Is Nothing AndAlso RequisitoRows.Length > 0 Then
                    For Each uRow As cemfuDataSet.RequisitoRow In RequisitoRows
                        If lisNodeSelection Is Nothing Then
                            lisNodeSelection = New List(Of Guid) From {uRow.GUID}
                        ElseIf Not lisNodeSelection.Contains(uRow.GUID) Then
                            lisNodeSelection.Add(uRow.GUID)
                        End If
                    Next
                    If Not lisNodeSelection Is Nothing AndAlso lisNodeSelection.Count > 0 Then
                        ' The count covers every GUID in the list, including those selected before
                        ' this call, and the inner tree control is repainted to show them.
                        SchedeSelezionate = lisNodeSelection.Count
                        tvStruttura.tvStruttura.Refresh()
                    Else
                        SchedeSelezionate = 0
                    End If
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handled only when the tree is not focused or has no selected node. The field GUID comes from
    ''' the first cell of the grid's current row, or Guid.Empty when there is none.
    ''' </summary>
    Public Overloads Sub ShowProperties() Implements ISupportsEditExtended.ShowProperties
        If CanShowProperties Then
            'ATTENZIONE --> Gestione apertura proprietà
            If Not tvStruttura.Focused OrElse tvStruttura.SelectedNode Is Nothing Then
                Dim iRow As Integer = If(grdAR.CurrentRow Is Nothing, Integer.MinValue, grdAR.CurrentRow.Index)
                Dim gGUIDARCampo As Guid = Guid.Empty
                Dim iTab As Integer = 0
                If iRow >= 0 Then
                    Dim iCell As DataGridViewGeneralCell = CType(grdAR.Rows(iRow).Cells(0), DataGridViewGeneralCell)
                    gGUIDARCampo = iCell.GUID
                End If
                ShowToolWindowARCampo(gGUIDARCampo)
            End If
        End If
    End Sub

#End Region

#Region " ToolWindowARCampo "

    ''' <summary>
    ''' On first Get, requests a tool window whose placement depends on this form's dock state. A
    ''' floating form places it aligned right at a 0.25 proportion; otherwise it is docked right.
    ''' The window is stored only when OpenToolLegacy returns True, so a failed open leaves the
    ''' field Nothing and the next Get tries again. Set closes any current window with Close(True)
    ''' before storing the new value, so assigning Nothing closes and clears it.
    ''' </summary>
    Protected Overridable Property ToolWindowARCampo() As IWinManagerToolWindow
        Get
            If frmToolWindowARCampo Is Nothing Then
                Dim tool As New OpenToolFormEventArgs(Me)
                If Me.DockState = DockState.Float Then
                    tool.OptionalDockState = DockState.Unknown
                    tool.OptionalAlignmentProportion = 0.25
                    tool.OptionalAlignment = DockAlignment.Right
                Else
                    tool.OptionalDockState = DockState.DockRight
                End If
                ' These named parameters are passed only when the window is created, so later
                ' changes to SelectedVR1 or SelectedVR2 are not sent again through this path.
                tool.Parameters("Factory") = factory
                tool.Parameters("DataSource") = ConsumerDataSource
                tool.Parameters("LocalizzazioneDocumento") = LocalizzazioneDocumento
                tool.Parameters("SelectedVR1") = SelectedVR1
                tool.Parameters("SelectedVR2") = SelectedVR2
                If Global.Jallavik.Framework.UI.FormManager.FormManager(Of Global.Jallavik.Macchine.Core.WinManager.WinManager).Current.OpenToolLegacy(tool) Then
                    frmToolWindowARCampo = tool.ToolWindow
                End If
            End If
            Return frmToolWindowARCampo
        End Get
        Set(ByVal value As IWinManagerToolWindow)
            If Not frmToolWindowARCampo Is Nothing Then
                frmToolWindowARCampo.Close(True)
                frmToolWindowARCampo = Nothing
            End If
            frmToolWindowARCampo = value
        End Set
    End Property

#End Region

#Region "IWinManagerReference"

    Sub ShowToolWindowARCampo(ByVal gGUIDARCampo As Guid)
        ' Reading the property may create the window. If creation failed, the property returns
        ' Nothing and the request is dropped; otherwise ShowItem receives the GUID, which may be
        ' Guid.Empty.
        Dim framePicker As IWinManagerToolWindow = ToolWindowARCampo
        If Not framePicker Is Nothing Then
            framePicker.ShowItem(gGUIDARCampo)
        End If
    End Sub

#End Region

End Class
