' Builds the technical-file tree from a nested-set table in which each row carries left (NodoSX)
' and right (NodoDX) numbers, writes the tree back as fresh numbers, and deletes rows together
' with their attachments. It also attaches a chosen file to the selected resource, builds its
' previews, and queues uploads and downloads through the file-sharing profile. priGetDS and
' priSetDS mirror each other: the first rebuilds parent links from the sorted numbers, and the
' second renumbers them by walking the tree depth-first. Before an update the tree is written
' back, and after a sync it is rebuilt. The attachment methods share the current rowBLOB and rowES
' rows, cBlob, picOggetto and picAnteprima, and they do nothing, or return False, until those rows
' are set.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.IO
Imports System.IO.Path
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Files
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Core.WinManager.Tab
Imports Jallavik.Macchine.Core.WinManager.Controls
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Forms.UI

Partial Public Class frmDocFascicoloTecnico
    Inherits Core.WinManager.Forms.frmDoc
    Implements ISupportsEdit

#Region "Treeview"

    ''' <summary>
    ''' Rebuilds the tree from rows sorted by left number. A stack holds the path from the current
    ''' root down to the last placed node. Example with rows (1,6),(2,3),(4,5),(7,8): (1,6) becomes
    ''' a root; 3&lt;6 makes (2,3) its child; 5&gt;=3 pops, then 5&lt;6 makes (4,5) a second child;
    ''' 8&gt;=5 and 8&gt;=6 pop everything, so (7,8) becomes a new root.
    ''' </summary>
    Private Sub priGetDS()

        Try

            Me.tvStruttura.SuspendLayout()

            ' Its top is always the deepest node that might still contain the next row.
            Dim stsRoot As New Stack(Of clNodoFT) '-- stack temporaneo per il treeview

            Dim ds2 As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)

            Dim nNodo As clNodoFT = Nothing
            Dim boAct As Boolean = False

            Dim fts() As cemfuDataSet.FascicoloTecnicoRow = Me.priFilterRows(ds2.FascicoloTecnico)

            For Each rwNodoROW As cemfuDataSet.FascicoloTecnicoRow In fts

                nNodo = New clNodoFT

                With nNodo
                    ' The node name and value are both the row GUID, and priSetDS later uses the
                    ' GUID to find the row again.
                    .Name = rwNodoROW.GUID.ToString
                    .GUID = rwNodoROW.GUID
                    .Value = rwNodoROW.GUID

                    If Not rwNodoROW.IsTipoNull Then
                        .GroupName = rwNodoROW.Tipo
                    End If
                    If Not rwNodoROW.IsCINull Then
                        .CI = rwNodoROW.CI
                    End If
                    If Not rwNodoROW.IsNodoDXNull Then
                        .NodoDX = rwNodoROW.NodoDX
                    End If
                    If Not rwNodoROW.IsNodoSXNull Then
                        .NodoSX = rwNodoROW.NodoSX
                    End If
                    If Not rwNodoROW.IsTitoloNull Then
                        ' priFixDBTitolo may also change the row's Titolo, so loading can leave
                        ' the row modified.
                        .Title = priFixDBTitolo(rwNodoROW)
                    End If

                    ' A null state becomes an empty string so the "HID" test works, and priSetDS
                    ' turns it back into null.
                    If Not rwNodoROW.IsStatoNull Then
                        .Stato = rwNodoROW.Stato
                    Else
                        .Stato = String.Empty
                    End If
                    ' Hidden nodes stay in the tree but are shown struck through and grey;
                    ' priVisibleNodes leaves them and their subtrees out.
                    If nNodo.Stato = "HID" Then
                        .NodeFont = New Font(Me.tvStruttura.Font, FontStyle.Strikeout)
                        .ForeColor = SystemColors.GrayText
                    End If

                    .ImageIndex = Framework.UI.Icons.absIconManager.Current.GetIconIndexFromLibraryForRow(rwNodoROW)
                    .SelectedImageIndex = .ImageIndex
                End With

                '-- Aggiusto struttura Treeview
                boAct = False
                ' Each pass either pops one stack entry or places the node, so the loop ends at
                ' the latest when the stack is empty and the node becomes a root.
                Do
                    If stsRoot.Count = 0 Then
                        Me.tvStruttura.Nodes.Add(nNodo)
                        stsRoot.Push(nNodo)
                        boAct = True
                    Else
                        Dim nCurNodo As clNodoFT = stsRoot.Peek
                        ' Rows come sorted by left number, so a right number at or above the top's
                        ' right number means the node lies outside the top's range.
                        If nNodo.NodoDX >= nCurNodo.NodoDX Then
                            '-- sono allo stesso livello o a un livello inferiore, risalgo
                            stsRoot.Pop()
                        Else
                            '-- sono all'interno del nodo corrente
                            nCurNodo.Nodes.Add(nNodo)
                            stsRoot.Push(nNodo)
                            boAct = True
                        End If
                    End If
                Loop Until boAct
                '--
            Next

        Catch ex As Exception
            ' On an error the tree is left as far as it was built, and the error is only logged.
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' Runs even after a failure, so the freshly loaded tree always counts as unmodified.
            Me.IsTreeModi = False
            Me.tvStruttura.ResumeLayout()
        End Try

    End Sub

    ''' <summary>
    ''' Only the common technical file (no machine GUID) is filtered by language. An empty or "it"
    ''' localisation also accepts rows with no language, "en" accepts only EN, and any other code is
    ''' upper-cased, e.g. "de" gives Localizzazione = 'DE'. For a machine the filter stays empty and
    ''' every row is selected.
    ''' </summary>
    Private Function priFilterRows(ByVal table As cemfuDataSet.FascicoloTecnicoDataTable) As cemfuDataSet.FascicoloTecnicoRow()

        Dim sFilter As String = String.Empty
        If Me.Parameters.ObjectGUID = Guid.Empty Then
            If String.IsNullOrEmpty(BaseApp.Localisation) OrElse BaseApp.Localisation.ToLowerInvariant = "it" Then
                sFilter = " Localizzazione = 'IT' or Localizzazione is null "
            ElseIf BaseApp.Localisation.ToLowerInvariant = "en" Then
                sFilter = " Localizzazione = 'EN' "
            Else
                sFilter = " Localizzazione = '" & BaseApp.Localisation.ToUpperInvariant & "' "
            End If
        End If

        ' Sorting by NodoSX, then NodoDX, is the order the stack in priGetDS depends on. The cast
        ' works because a typed table builds its selected arrays from its own row type.
        Return DirectCast(table.Select(sFilter, " NodoSX ASC, NodoDX ASC "), cemfuDataSet.FascicoloTecnicoRow())

    End Function

    ''' <summary>
    ''' Renumbers the whole tree with one counter shared by all roots, so numbers run on across
    ''' top-level nodes. Example: root A with child B, then root C, gives A=(1,4), B=(2,3), C=(5,6).
    ''' </summary>
    Private Sub priSetDS()

        Dim ds2 As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
        Dim iSX As Integer = 0

        For Each nNodo As clNodoFT In Me.tvStruttura.Nodes
            Me.priSetDS(ds2, nNodo, iSX)
        Next nNodo

        ' The dataset now matches the tree, so the modified flag is cleared.
        Me.IsTreeModi = False

    End Sub

    ''' <summary>
    ''' Recursive worker. iSX is passed by reference so every call moves the same counter: the left
    ''' number is taken before the children and the right number after them.
    ''' </summary>
    Private Sub priSetDS(ByRef ds2 As cemfuDataSet, ByRef nNodo As clNodoFT, ByRef iSX As Integer)

        Dim boAddNode As Boolean = False

        Dim ftTable As cemfuDataSet.FascicoloTecnicoDataTable = ds2.FascicoloTecnico
        '-- cerco il Fascicolo
        Dim ftRow As cemfuDataSet.FascicoloTecnicoRow = ftTable.FindByGUID(nNodo.GUID)
        ' A node with no row yet is new in the tree. It gets a new row tied to the form's machine,
        ' or no machine for the common file.
        If ftRow Is Nothing Then
            ftRow = ftTable.NewFascicoloTecnicoRow
            ftRow.GUID = nNodo.GUID
            If Me.Parameters.ObjectGUID = Guid.Empty Then
                ftRow.SetGUIDP_MacchinaNull()
            Else
                ftRow.GUIDP_Macchina = Me.Parameters.ObjectGUID
            End If
            ' The new row is added to the table only at the end, after both of its numbers are
            ' set.
            boAddNode = True
        End If

        '-- imposto alcuni valori del fascicolo
        iSX += 1
        ' Each field is written only when it is null or differs, so rows whose values already
        ' match are left untouched.
        If ftRow.IsNodoSXNull OrElse ftRow.NodoSX <> iSX Then
            ftRow.NodoSX = iSX
        End If
        If ftRow.IsTipoNull OrElse ftRow.Tipo <> nNodo.GroupName Then
            ftRow.Tipo = nNodo.GroupName
        End If

        ' CI is compared and stored trimmed on both sides, so differences in surrounding spaces
        ' alone don't rewrite it.
        If ftRow.IsCINull OrElse ftRow.CI.Trim <> nNodo.CI.Trim Then
            ftRow.CI = nNodo.CI.Trim
        End If

        If ftRow.IsTitoloNull OrElse ftRow.Titolo <> nNodo.Title Then
            ftRow.Titolo = nNodo.Title
        End If

        ' An empty node state is stored as null, the reverse of the mapping in priGetDS.
        If String.IsNullOrEmpty(nNodo.Stato) Then
            If Not ftRow.IsStatoNull Then ftRow.SetStatoNull()
        ElseIf ftRow.IsStatoNull OrElse ftRow.Stato <> nNodo.Stato Then
            ftRow.Stato = nNodo.Stato
        End If

        ' A language is set only when the row has none, so existing rows keep theirs. An empty
        ' localisation defaults to IT, matching the default filter.
        If ftRow.IsLocalizzazioneNull Then
            If String.IsNullOrEmpty(BaseApp.Localisation) Then
                ftRow.Localizzazione = "IT"
            Else
                ftRow.Localizzazione = BaseApp.Localisation.ToUpperInvariant
            End If
        End If

        ' The children use up counter values between this node's left and right numbers, which
        ' keeps the subtree inside its range.
        For Each nSN As clNodoFT In nNodo.Nodes
            '-- richimo ricorsivo
            Me.priSetDS(ds2, nSN, iSX)
        Next nSN

        iSX += 1
        If ftRow.IsNodoDXNull OrElse ftRow.NodoDX <> iSX Then
            ftRow.NodoDX = iSX
        End If

        '-- aggiungo eventualmente il Fascicolo al Dataset
        If boAddNode Then
            ftTable.AddFascicoloTecnicoRow(ftRow)
        End If

    End Sub

    ''' <summary>
    ''' Marks the node's rows as deleted in the dataset, children first, and does not remove the
    ''' tree nodes themselves. For each external document row of a node, its BLOB row is deleted
    ''' first, then the document row, then the node's own row.
    ''' </summary>
    Private Sub priDelNodeDS(ByVal nNodo As clNodoFT)

        '-- cancello i nodi figlio
        For Each nNodoCh As clNodoFT In nNodo.Nodes
            Me.priDelNodeDS(nNodoCh)
        Next nNodoCh

        '-- cerco il Fascicolo
        Dim ftRow As cemfuDataSet.FascicoloTecnicoRow
        ftRow = DirectCast(Me.ConsumerDataSource, cemfuDataSet).FascicoloTecnico.FindByGUID(nNodo.GUID)
        ' A node that has no row, such as one never saved, is skipped, but its children were still
        ' handled above.
        If Not ftRow Is Nothing Then
            '-- routine di cancellazione dati collegati
            For Each ES As cemfuDataSet.docFTEsternoRow In ftRow.GetdocFTEsternoRows
                If Not ES.fraBLOBRow Is Nothing Then
                    ES.fraBLOBRow.Delete()
                End If
                ES.Delete()
            Next ES
            ftRow.Delete()
        End If

    End Sub

#Region "Attach"

    ''' <summary>
    ''' Shows either the extended dialog or the standard one, and returns the dialog result. The
    ''' chosen file name and the link flag come back through the ByRef parameters. RTF, TXT, PIC and
    ''' CAR always use the standard dialog, and with it the link flag comes back unchanged.
    ''' </summary>
    Private Function priOpenDialog(ByVal boExtendedDialog As Boolean, ByVal sFilter As String, ByRef sFileName As String, ByRef boLinkFile As Boolean) As System.Windows.Forms.DialogResult

        Dim eROut As DialogResult = Windows.Forms.DialogResult.None

        If boExtendedDialog Then
            Try
                If sFilter = "RTF" Or sFilter = "TXT" Then
                    '-- sostituito il dialogo avanzato con quello di default per non presentare l'uilink
                    boExtendedDialog = False
                    '--
                ElseIf sFilter = "PIC" Or sFilter = "CAR" Then
                    '-- sempre dialogo semplice per le immagini
                    boExtendedDialog = False
                    '--
                Else
                    Using dlg As New ucDialogOpenAsLink
                        '-- imposto il titolo con quello ridefinito nella finestra
                        dlg.FileDlgCaption = diaOpen.Title
                        '-- imposto il filtro di selezione
                        Select Case sFilter
                            Case "DOC"
                                dlg.FileDlgFilter = BaseApp.Current.GetDialogFilter("DOC")
                            Case "XLS"
                                dlg.FileDlgFilter = BaseApp.Current.GetDialogFilter("XLS")
                            Case "PPT"
                                dlg.FileDlgFilter = BaseApp.Current.GetDialogFilter("PPT")
                            Case "PDF"
                                dlg.FileDlgFilter = BaseApp.Current.GetDialogFilter("PDF")
                            Case Else
                                dlg.FileDlgFilter = BaseApp.Current.GetDialogFilter("*.*")
                        End Select
                        '-- imposto le proprieta
                        dlg.FileDlgCaption = diaOpen.Title
                        ' The caption is set a second time here with the same value as above.
                        dlg.FileDlgFilterIndex = 0
                        dlg.Link = boLinkFile
                        dlg.FileDlgFileName = sFileName
                        '--
                        eROut = dlg.ShowDialog(Me) '-- apre il dialogo del wiget attivo
                        '--
                        sFileName = dlg.FileDlgFileName
                        '-- scrivo i valori ottenuti nell'oggetto db
                        boLinkFile = dlg.Link
                    End Using
                    '--
                End If

            Catch ex As Exception
                ' Clearing the flag makes the standard dialog below open as a fallback when the
                ' extended one fails.
                boExtendedDialog = False
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End If

        If Not boExtendedDialog Then
            Try
                Select Case sFilter
                    ' Text types share the WRI filter, and both picture types share the PIC
                    ' filter.
                    Case "RTF", "TXT"
                        Me.diaOpen.Filter = BaseApp.Current.GetDialogFilter("WRI")
                    Case "PIC", "CAR"
                        Me.diaOpen.Filter = BaseApp.Current.GetDialogFilter("PIC")
                    Case "DOC"
                        Me.diaOpen.Filter = BaseApp.Current.GetDialogFilter("DOC")
                    Case "XLS"
                        Me.diaOpen.Filter = BaseApp.Current.GetDialogFilter("XLS")
                    Case "PPT"
                        Me.diaOpen.Filter = BaseApp.Current.GetDialogFilter("PPT")
                    Case "PDF"
                        Me.diaOpen.Filter = BaseApp.Current.GetDialogFilter("PDF")
                    Case Else
                        Me.diaOpen.Filter = BaseApp.Current.GetDialogFilter("*.*")
                End Select
                Me.diaOpen.FilterIndex = 0
                '-- mostra dialogo standard
                Me.diaOpen.FileName = sFileName
                '-- in ingresso c'e il nome del file
                eROut = Me.diaOpen.ShowDialog(Me)
                '--
                sFileName = Me.diaOpen.FileName
            Catch ex As Exception
                ' A failure is reported as None, so callers treat it like a cancelled dialog.
                eROut = Windows.Forms.DialogResult.None
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            '--
        End If

        '--
        Return eROut

    End Function

    ''' <summary>
    ''' Queues an upload of the file under the BLOB row's GUID. It returns True without queueing
    ''' anything when either row is missing, and the completion callback does nothing.
    ''' </summary>
    Private Function priObjectUpload(ByVal sTipo As String, ByVal sFileName As String) As Boolean

        '-- scodamento delle richieste di upload
        Dim boReturn As Boolean = True

        '-- solo se gli oggetti db sono stati caricati
        If Me.rowBLOB IsNot Nothing AndAlso Me.rowES IsNot Nothing Then

            Dim cbComplete As EventHandler(Of TaskCompletedEventArgs) = _
                    Sub(sender As Object, e As TaskCompletedEventArgs)
                    End Sub

            boReturn = Me.FSProfile.AppendUpload(Me.rowBLOB.GUID, _
                                                 sFileName, _
                                                 AddressOf FS_CredentialsRequired, _
                                                 cbComplete)

            ' Only a queued upload locks the selected node, raises the traffic counter and shows
            ' the transfer.
            If boReturn Then
                '-- imposto il nodo come bloccato
                If Me.SelectedNode IsNot Nothing Then
                    Me.SelectedNode.IsLocked = True
                End If
                '--
                clFileSharingConnectionManager.Traffic.CounterUp(Me)
                clFileSharingConnectionManager.Traffic.ShowUpload(rowBLOB.GUID)
            End If

        End If

        Return boReturn


    End Function

    ''' <summary>
    ''' Queues a download for the BLOB row's GUID, so rowBLOB must be set first. When the task
    ''' finishes, the callback lowers the traffic counter, updates the transfer view, and either
    ''' opens the local file or shows the error events.
    ''' </summary>
    Private Function priObjectDownload(ByVal sFileName As String, ByVal sURL As String) As Boolean

        Dim cbComplete As EventHandler(Of TaskCompletedEventArgs) = _
                    Sub(sender As Object, e As TaskCompletedEventArgs)
                        clFileSharingConnectionManager.Traffic.CounterDown(Me)
                        clFileSharingConnectionManager.Traffic.ShowDownload(e.GUID)
                        If e.ErrorException Is Nothing Then
                            BaseApp.OpenURL(e.LocalFile)
                        Else
                            BaseApp.Current.EventMan.Display()
                        End If
                    End Sub

        '-- scodamento delle richieste di download
        Dim boReturn As Boolean = Me.FSProfile.AppendDownload(Me.rowBLOB.GUID, _
                                                 sFileName, _
                                                 sURL, _
                                                 AddressOf FS_CredentialsRequired, _
                                                 cbComplete)

        ' The counter goes up only when the request was queued, which pairs it with the
        ' CounterDown in the callback.
        If boReturn Then
            clFileSharingConnectionManager.Traffic.CounterUp(Me)
            clFileSharingConnectionManager.Traffic.ShowDownload(Me.rowBLOB.GUID)
        End If

        Return boReturn

    End Function

#End Region

#Region "Edit"

    ''' <summary>
    ''' Clears the stored object and the shown image. It returns False when no BLOB row is loaded.
    ''' </summary>
    Private Function priObjectEdit(ByVal boNull As Boolean) As Boolean

        Dim boReturn As Boolean = False

        If Me.rowBLOB IsNot Nothing Then

            Me.rowBLOB.SetOggettoNull()
            Me.picOggetto.Image = Nothing

            boReturn = True
        End If

        Return boReturn

    End Function

    ''' <summary>
    ''' Determina le impostazioni in  output che dipendono dal file fornito in input.
    ''' </summary>
    ''' <param name="sTipo">Tipo di file: PIC = picture, DOC,XLS,PPT,RTF,PDF</param>
    ''' <param name="sFileName">Path e nome del file</param>
    ''' <returns>Valore Boolean che determina il successo della procedura</returns>
    ''' <remarks></remarks>
    Private Function priObjectEdit(ByVal sTipo As String, ByVal sFileName As String, ByVal boLinkFile As Boolean) As Boolean

        ' Needs both rows. It stores the path in the document row and the type and file-info XML
        ' in the BLOB row, then fills the object, checksum, text and preview according to the
        ' type.
        Dim boReturn As Boolean = False
        '--
        If Me.rowBLOB IsNot Nothing AndAlso _
            Me.rowES IsNot Nothing Then

            '-- path e nome del file
            Me.rowES.PercorsoRisorsa = sFileName
            '-- tipo del file
            Me.rowBLOB.Tipo = sTipo
            '-- grandezze variabili in funzione del file (CI, Preview e Object)
            Me.rowBLOB.Note = Me.priGetFileInfoXML(sFileName) '-- lo associo alle note

            Select Case sTipo

                ' Images: the display copy has its alpha channel replaced, but the stored bytes
                ' are a JPEG of the original. CI takes the checksum the converter just computed,
                ' and the text field is cleared.
                Case "PIC", "CAR"

                    '-- localizzazione
                    Dim imaOggetto As Image = Image.FromFile(sFileName)

                    '-- variabili in lettura per creare le immagini
                    If imaOggetto IsNot Nothing Then
                        '-- salvo l'immagine di riferimento
                        Try
                            Dim imaReplace As Image = Me.cBlob.ReplaceAlphaChannelWithColour(imaOggetto)
                            Me.picOggetto.Image = imaReplace
                            Me.rowBLOB.Oggetto = Me.cBlob.ConvertToByte(imaOggetto, ImageFormat.Jpeg)
                            Me.rowBLOB.CI = Me.cBlob.LastCRC32
                            Me.rowBLOB.SetDSNull()
                            '-- creo le anteprime
                            Me.priPreviewEdit(imaOggetto)
                        Catch ex As Exception
                            '-- metodo alternativo per la creazione del salvataggio
                            Me.picOggetto.Image = imaOggetto
                            ' Fallback when the JPEG path fails: the original image is shown and
                            ' stored in the converter's default format.
                            Me.rowBLOB.Oggetto = Me.cBlob.ConvertToByte(imaOggetto)
                            Me.rowBLOB.CI = Me.cBlob.LastCRC32
                            Me.rowBLOB.SetDSNull()
                            Me.priPreviewEdit(imaOggetto)
                        End Try
                        ' The original is disposed only when no picture box kept it; in the
                        ' fallback path picOggetto holds it, so it stays alive.
                        If Me.picOggetto.Image IsNot imaOggetto AndAlso Me.picAnteprima.Image IsNot imaOggetto Then
                            imaOggetto.Dispose()
                        End If
                    End If

                ' Text files: the whole content goes into DS, CI becomes the file's CRC32 in hex,
                ' and no binary object is kept.
                Case "RTF", "TXT"
                    '-- utilizzo la descrizione come BLOB
                    Using stmTesto As New StreamReader(sFileName, True)
                        '--
                        Me.rowBLOB.DS = stmTesto.ReadToEnd
                        Me.rowBLOB.CI = Me.cBlob.CRC32.GetCRC32(sFileName, False).ToString("X")
                    End Using
                    '--
                    Me.rowBLOB.SetOggettoNull()
                    '--
                Case Else

                    '-- localizzazione
                    Me.picOggetto.Image = Nothing
                    '-- se e richiesto il link non salvo l'oggetto binario
                    My.Settings.FTLinkFile = boLinkFile
                    ' The link choice is saved in the settings and becomes the default next time.
                    My.Settings.Save()
                    ' Embedding stores the file bytes. Linking keeps only the checksum, and the
                    ' path stays in the document row.
                    If boLinkFile = False Then
                        '-- salvo l'oggetto di riferimento
                        Me.rowBLOB.Oggetto = Me.cBlob.ConvertToByte(sFileName, False)
                        Me.rowBLOB.CI = Me.cBlob.LastCRC32
                    Else
                        '-- salvo il link alfile di riferimento
                        Me.rowBLOB.SetOggettoNull()
                        Me.rowBLOB.CI = Me.cBlob.CRC32.GetCRC32(sFileName, False).ToString("X")
                    End If
                    Me.rowBLOB.SetDSNull()
                    '--
                    Try
                        '-- visualizzo l'icona
                        Dim icoOBJ As Icon = Icon.ExtractAssociatedIcon(sFileName)
                        ' With no icon, False clears the preview instead of keeping an old one.
                        If icoOBJ IsNot Nothing Then
                            '-- creo le anteprime
                            Me.priPreviewEdit(icoOBJ)
                            icoOBJ.Dispose()
                        Else
                            Me.priPreviewEdit(False)
                        End If
                    Catch ex As ArgumentException
                        ' ExtractAssociatedIcon throws ArgumentException for a path it can't use,
                        ' and then the preview is cleared.
                        Me.priPreviewEdit(False)
                    End Try

            End Select

            ' Reports success once the rows are filled, whatever happened to the preview.
            boReturn = True
        End If
        '--
        Return boReturn

    End Function

    ''' <summary>
    ''' Legge da file system una immagine e la copia alle varie scale disponibili nel campo db dell'anteprima.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub priPreviewEdit()

        ' Lets the user pick a picture only for the preview. PIC always opens the standard dialog,
        ' and the image is disposed afterwards because the preview keeps a resized copy.
        If Me.rowBLOB IsNot Nothing Then

            '-- ottiene nome del file
            Dim sFileName As String = String.Empty
            '-- visualizza dialogo apri
            Dim eROut As DialogResult = Me.priOpenDialog(My.Settings.FTExtendedDialog, "PIC", sFileName, False)

            If eROut = Windows.Forms.DialogResult.OK AndAlso Not String.IsNullOrEmpty(sFileName) Then
                '-- localizzazione
                Using imaAnteprima As Image = Image.FromFile(sFileName)
                If imaAnteprima IsNot Nothing Then
                    Me.priPreviewEdit(imaAnteprima)
                End If
                End Using
            End If

        End If

    End Sub

    ''' <summary>
    ''' Fits the image into an iSize square on white. When the BLOB has no embedded object, i.e. a
    ''' link, and the size is above 16, a 16-pixel link badge is drawn at the bottom-left, e.g. at
    ''' y=112 for 128. The result is shown and stored as JPEG in Anteprima.
    ''' </summary>
    Private Sub priPreviewEdit(ByVal imaAnteprima As System.Drawing.Image, ByVal iSize As Integer)

        If imaAnteprima IsNot Nothing AndAlso Me.rowBLOB IsNot Nothing Then
            Dim imaReplace As Image = Me.cBlob.ResizeFixedSize(imaAnteprima, iSize, iSize, Color.White)
            If imaReplace IsNot Nothing Then

                If Me.rowBLOB.IsOggettoNull And iSize > 16 Then

                    Dim g As Graphics = Graphics.FromImage(imaReplace)
                    Try
                        ' A failed badge draw is only logged, and the preview is kept without it.
                        g.DrawImage(My.Resources.FTZZZLNKs16, New PointF(0, (iSize - 16)))
                    Catch ex As Exception
                        BaseApp.Current.GlobalLogger.Append(ex)
                    End Try
                    g.Dispose()

                End If

                Me.picAnteprima.Image = imaReplace
                '-- serializzo l'oggetto
                Me.rowBLOB.Anteprima = Me.cBlob.ConvertToByte(Me.picAnteprima.Image, ImageFormat.Jpeg)
            End If
        End If

    End Sub

    Private Sub priPreviewEdit(ByVal imaAnteprima As System.Drawing.Image)
        ' 128 is the preview size used for images.
        Me.priPreviewEdit(imaAnteprima, 128)
    End Sub

    ''' <summary>
    ''' Clears the stored preview first. True rebuilds it from the current object image, if there is
    ''' one; False also empties the preview box.
    ''' </summary>
    Private Sub priPreviewEdit(ByVal boDefault As Boolean)

        If Me.rowBLOB IsNot Nothing Then

            Me.rowBLOB.SetAnteprimaNull()

            If boDefault Then
                If Me.picOggetto.Image IsNot Nothing Then
                    Me.priPreviewEdit(Me.picOggetto.Image)
                End If
            Else
                Me.picAnteprima.Image = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' Draws the icon at its own size onto a 32x32 white bitmap and builds a 32-pixel preview from
    ''' it. Because 32 is above 16, linked files still get the badge.
    ''' </summary>
    Private Sub priPreviewEdit(ByVal icoSource As Icon)

        If Me.rowBLOB IsNot Nothing Then

            Dim bitBITMAP As New Bitmap(32, 32, PixelFormat.Format32bppArgb)
            Dim g As Graphics = Graphics.FromImage(bitBITMAP)
            Try
                g.Clear(Color.White)
                g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                Dim rectXR As Rectangle = New Rectangle(0, 0, 32, 32)
                g.DrawIconUnstretched(icoSource, rectXR)
                '-- campo immagine non modificato
                Me.priPreviewEdit(bitBITMAP, 32)
                '--
            Finally
                g.Dispose()
                ' The bitmap is kept only if the preview box ended up showing it.
                If Me.picAnteprima.Image IsNot bitBITMAP Then
                    bitBITMAP.Dispose()
                End If
            End Try

        End If

    End Sub

#End Region

#Region "BLANK"

    Private Function priGetFileInfoXML(ByVal sNomeFile As String) As String

        Return Me.priGetFileInfoXML(sNomeFile, Nothing)

    End Function

    ''' <summary>
    ''' Returns the file-info XML stored in the BLOB notes. With task results it also adds the
    ''' file-sharing URL, GUID, relative URL and upload time. Any error yields an empty string, so
    ''' the notes become empty.
    ''' </summary>
    Private Function priGetFileInfoXML(ByVal sNomeFile As String, ByVal e As TaskCompletedEventArgs) As String

        Dim sXMLInfoFile As String = String.Empty

        Try

            Me.cBlob.FileStats.SetFileInfo(sNomeFile)
            '--

            If e IsNot Nothing Then
                Me.cBlob.FileStats.Stats.AddStatsRow("FS.URL", "File Sharing: URL", e.AbsoluteURL)
                Me.cBlob.FileStats.Stats.AddStatsRow("FS.GUID", "File Sharing: GUID", e.GUID.ToString)
                Me.cBlob.FileStats.Stats.AddStatsRow("FS.RelativeURL", "File Sharing: Relative URL", e.RelativeURL)
                Me.cBlob.FileStats.Stats.AddStatsRow("FS.UploadDate", "File Sharing: Upload Date", Now.ToString)
            End If

            sXMLInfoFile = cBlob.FileStats.WriteString

        Catch ex As Exception
            sXMLInfoFile = String.Empty
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return sXMLInfoFile

    End Function

#End Region

    ''' <summary>
    ''' For common rows only (no machine), two specific titles are replaced with other titles inside
    ''' the row itself, so the change is saved on the next update. Machine rows come back unchanged.
    ''' </summary>
    Private Function priFixDBTitolo(ByVal row As cemfuDataSet.FascicoloTecnicoRow) As String

        If row.IsGUIDP_MacchinaNull Then
            '-- se è un Fascicolo comune
            If row.Titolo = "UNI EN 982" Then
                row.Titolo = "UNI EN ISO 4413"
            ElseIf row.Titolo = "UNI EN 983" Then
                row.Titolo = "UNI EN ISO 4414"
            End If

            Return row.Titolo
        Else
            '-- se appartiene al Fascicolo macchina
            Return row.Titolo

        End If

    End Function

    ''' <summary>
    ''' Collects nodes in depth-first pre-order. A hidden node is skipped together with its whole
    ''' subtree, even if its children are not hidden.
    ''' </summary>
    Private Sub priVisibleNodes(ByVal lsRisultato As IList(Of clNodoFT), ByVal col As TreeNodeCollection)

        If lsRisultato Is Nothing OrElse col Is Nothing Then Exit Sub

        For Each nNodo As clNodoFT In col
            If nNodo.Stato <> "HID" Then
                lsRisultato.Add(nNodo)
                Me.priVisibleNodes(lsRisultato, nNodo.Nodes)
            End If
        Next
    End Sub

#End Region

#Region " Events "

    ''' <summary>
    ''' After a sync the tree is rebuilt, and the selected GUID is assigned to itself so its setter
    ''' runs again against the new nodes.
    ''' </summary>
    Private Sub frmDocFascicoloTecnico_eAfterSync(ByVal sender As Object, ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs) Handles Me.eAfterSync
        '--
        Me.priGetDS()
        If Me.GUIDSelected <> Guid.Empty Then
            Me.GUIDSelected = Me.GUIDSelected
        End If
    End Sub

    ''' <summary>
    ''' After saving a machine's file, forms showing that machine are asked to reload.
    ''' </summary>
    Private Sub frmDocFascicoloTecnico_eAfterUpdate(ByVal sender As System.Object, ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs) Handles Me.eAfterUpdate
        '--
        If Me.Parameters.ObjectGUID <> Guid.Empty Then
            Jallavik.Framework.UI.FormManager.FormManager.Current.OnReload("Macchina", Me.Parameters.ObjectGUID)
        End If
    End Sub

    ''' <summary>
    ''' The tree must be written to the dataset before the update so that new nodes and renumbering
    ''' are saved.
    ''' </summary>
    Private Sub frmDocFascicoloTecnico_eBeforeUpdate(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.eBeforeUpdate
        Me.priSetDS()
        '--
    End Sub

#End Region

End Class
