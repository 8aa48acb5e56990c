' Keeps the node tree in tvStruttura in step with the norCartello table, manages named collections
' and handles the "CAR" fraBLOB resource linked to the selected node. priFilterRows picks the rows
' by state, working language and selected collection, sorted by NodoSX. priGetDS rebuilds the tree
' from those nested intervals, and priSetDS writes the renumbered intervals back in a depth-first
' walk. SpostaNodo and AggiungiRaccolta change the tree and set IsTreeModi. The Resource* methods
' share SelectedNode, SelectedCartello, SelectedBLOB and diaOpen, and when FSProfile is set they
' queue transfers through priObjectUpload and priObjectDownload.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.DataObjects
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.Data
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Datasets
Imports System.Drawing.Imaging

Partial Public Class frmDocCartello
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc
    Implements Jallavik.Framework.UI.Menu.ISupportsEdit


#Region "Riordinamento nodi"
    ''' <summary>
    ''' Asks for a collection name of at most 255 characters and passes it to the overload only if
    ''' it is non-empty and not already a key of tableRiepilogoRaccolte. Returns the name that was
    ''' added, or an empty string when the user cancels, enters a duplicate or an error occurs.
    ''' </summary>
    Public Function AggiungiRaccolta(ByVal boNodoDefault As Boolean) As String

        Dim sNuovaRaccolta As String

        sNuovaRaccolta = frmGenericInputBox.ShowModal(BaseApp.GetString("Inserimento nuova raccolta"), _
                              BaseApp.GetString("Inserisci un nome da assegnare alla nuova raccolta:"), _
                              BaseApp.GetString("Nuova raccolta"), 255)

        ' Input made only of spaces trims to empty and is treated like a cancel.
        sNuovaRaccolta = sNuovaRaccolta.Trim()
        If String.IsNullOrEmpty(sNuovaRaccolta) = False Then
            ' Semicolons are stripped after the emptiness test. A name such as ";;" therefore
            ' reaches the overload as an empty string, which adds nothing and returns it
            ' unchanged.
            sNuovaRaccolta = sNuovaRaccolta.Replace(";", String.Empty)
            ' Rows.Find searches the table's primary key, so any match means the name already
            ' exists.
            Dim rResult As DataRow = tableRiepilogoRaccolte.Rows.Find(sNuovaRaccolta)
            If rResult IsNot Nothing Then
                ' The duplicate is reported only when Generate returns True; in every case nothing
                ' is added and an empty string comes back.
                If (BaseApp.Current.EventMan.Generate(12927, sNuovaRaccolta)) Then BaseApp.Current.EventMan.Display()
                Return String.Empty
            Else
                Return AggiungiRaccolta(sNuovaRaccolta, boNodoDefault)
            End If
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Registers a collection in three places: a row in tableRiepilogoRaccolte, an entry under
    ''' mnuToolsMoveTo and the selection in comRaccolta. With boNodoDefault it also adds a root
    ''' chapter node. Returns the name, or an empty string if an exception was logged.
    ''' </summary>
    Public Function AggiungiRaccolta(ByVal sNuovaRaccolta As String, ByVal boNodoDefault As Boolean) As String

        Dim sReturnValue As String = String.Empty

        Try

            If String.IsNullOrEmpty(sNuovaRaccolta) = False Then

                Dim rNew As DataRow = tableRiepilogoRaccolte.NewRow()
                rNew("CI") = sNuovaRaccolta
                tableRiepilogoRaccolte.Rows.Add(rNew)
                ' The item's Name is mnuToolsMoveTo.Name followed by the collection name, and its
                ' Tag holds the bare name for the shared click handler.
                Dim nuovoItem As New ToolStripMenuItem(sNuovaRaccolta, Nothing, AddressOf mnuToolsMoveToXXXRaccolta_Click, mnuToolsMoveTo.Name & sNuovaRaccolta)
                nuovoItem.Tag = sNuovaRaccolta
                mnuToolsMoveTo.DropDownItems.Add(nuovoItem)
                Me.IsTreeModi = True
                ' The last combo entry is selected on the assumption that the new row is listed
                ' last.
                Me.comRaccolta.SelectedIndex = Me.comRaccolta.Items.Count - 1

                If boNodoDefault Then

                    ' The default node is a chapter ("CAP") with automatic numbering, InnerIndex 1
                    ' and a fresh GUID, placed in the new collection.
                    Dim nuovoNodo As clNodoCartello = New clNodoCartello

                    nuovoNodo.GroupName = "CAP"
                    nuovoNodo.TipoNumerazione = enTipoNumerazione.Automatica
                    nuovoNodo.GUID = Guid.NewGuid()
                    nuovoNodo.ImageIndex = nuovoNodo.SuggestedIconIndex
                    nuovoNodo.SelectedImageIndex = nuovoNodo.ImageIndex
                    nuovoNodo.GruppoTematico = sNuovaRaccolta
                    nuovoNodo.InnerIndex = 1
                    'Title
                    nuovoNodo.Title = BaseApp.GetStringFormat("Raccolta '{0}'", sNuovaRaccolta)
                    ' The node has no norCartello row yet. priSetDS creates one when FindByGUID
                    ' finds nothing for its GUID.
                    Me.tvStruttura.Nodes.Add(nuovoNodo)

                End If

            End If
            ' An empty input also lands here and is returned as an empty string.
            sReturnValue = sNuovaRaccolta

        Catch ex As Exception
            sReturnValue = String.Empty
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return sReturnValue

    End Function

    ''' <summary>
    ''' Moves SelectedNode. With boLivello False it moves among its siblings: boIncremento True
    ''' moves it down one place, False moves it up. With boLivello True, incrementing makes it the
    ''' first child of the next chapter sibling, and decrementing lifts it to its parent's level,
    ''' just before the parent. A copy is inserted first and the original is then removed by index.
    ''' </summary>
    Public Sub SpostaNodo(ByVal boIncremento As Boolean, ByVal boLivello As Boolean)

        If SelectedNode Is Nothing Then Return

        Try

            Dim NewNode As clNodoCartello
            ' The copy keeps the same GUID, so priSetDS still maps it to the original norCartello
            ' row.
            NewNode = SelectedNode.DuplicateNode(SelectedNode.GUID)

            Dim selectedNodeIndex As Integer = -1, newNodeIndex As Integer = -1

            If boLivello = False Then

                If boIncremento Then
                    ' Moving down inserts the copy after the next sibling and removes the original
                    ' at its unchanged index. With A(0) B(1) C(2), moving A gives index 2: A B A'
                    ' C, then RemoveAt(0) leaves B A' C.
                    selectedNodeIndex = SelectedNode.Index
                    If SelectedNode.NextNode IsNot Nothing Then
                        If SelectedNode.NextNode.NextNode IsNot Nothing Then
                            newNodeIndex = SelectedNode.NextNode.NextNode.Index
                        Else
                            ' When the next sibling is the last one, index+2 is the end of the
                            ' collection. With A(0) B(1), A' goes to 2 and removing 0 leaves B A'.
                            newNodeIndex = selectedNodeIndex + 2
                        End If
                    End If
                Else
                    ' Moving up inserts before the previous sibling, which pushes the original one
                    ' place right. With A(0) B(1) C(2), moving C inserts at 1 (A C' B C) and
                    ' removes at 3 (A C' B).
                    selectedNodeIndex = SelectedNode.Index
                    If SelectedNode.PrevNode IsNot Nothing Then
                        newNodeIndex = SelectedNode.PrevNode.Index
                        selectedNodeIndex = selectedNodeIndex + 1
                    End If
                End If

                ' An index left at -1 (the first node moving up, the last moving down, or no
                ' chapter found) means nothing moves.
                If newNodeIndex >= 0 And selectedNodeIndex >= 0 Then

                    Me.tvStruttura.SuspendLayout()
                    ' Top-level nodes live in tvStruttura.Nodes instead of a parent's Nodes
                    ' collection.
                    If SelectedNode.Parent Is Nothing Then
                        Me.tvStruttura.Nodes.Insert(newNodeIndex, NewNode)
                        Me.tvStruttura.Nodes.RemoveAt(selectedNodeIndex)
                    Else
                        SelectedNode.Parent.Nodes.Insert(newNodeIndex, NewNode)
                        SelectedNode.Parent.Nodes.RemoveAt(selectedNodeIndex)
                    End If
                    Me.tvStruttura.SelectedNode = NewNode

                End If

                ' The selection is re-read and its text refreshed even when nothing moved.
                SelectedNode = tvStruttura.SelectedNode
                SelectedNode.UpdateText()
                Me.tvStruttura.Select()

            Else ' Spostamento di livello

                ' Searches the following siblings for the first chapter. If none is found,
                ' newNodeIndex stays -1 and the node stays where it is.
                If boIncremento Then
                    selectedNodeIndex = SelectedNode.Index
                    If SelectedNode.NextNode IsNot Nothing Then
                        Dim boLast As Boolean = False
                        Dim currentNode As clNodoCartello
                        currentNode = TryCast(SelectedNode.NextNode, clNodoCartello)
                        Do

                            If currentNode Is Nothing Then
                                boLast = True
                            ElseIf currentNode.IsCapitolo Then
                                newNodeIndex = currentNode.Index
                                boLast = True
                            Else
                                currentNode = currentNode.NextNode
                            End If

                        Loop While boLast = False

                    End If
                Else
                    ' The target index is the parent's own position, so the copy lands just before
                    ' its former parent. A root node has no parent and does not move.
                    selectedNodeIndex = SelectedNode.Index
                    If SelectedNode.Parent IsNot Nothing Then
                        newNodeIndex = SelectedNode.Parent.Index

                    End If
                End If

                If newNodeIndex >= 0 And selectedNodeIndex >= 0 Then

                    Me.tvStruttura.SuspendLayout()
                    If boIncremento Then
                        If SelectedNode.Parent Is Nothing Then
                            ' The copy becomes the first child of the chapter found. The chapter
                            ' sits after the original, and the insert goes into a different
                            ' collection, so RemoveAt(selectedNodeIndex) still hits the original.
                            Me.tvStruttura.Nodes(newNodeIndex).Nodes.Insert(0, NewNode)
                            Me.tvStruttura.Nodes.RemoveAt(selectedNodeIndex)
                        Else
                            SelectedNode.Parent.Nodes(newNodeIndex).Nodes.Insert(0, NewNode)
                            SelectedNode.Parent.Nodes.RemoveAt(selectedNodeIndex)
                        End If
                    Else
                        ' Example: root X(0) holding [A, B]. Lifting B inserts B' at 0 among the
                        ' roots (B' X[A, B]), then removes index 1 from X.Nodes, leaving B' X[A].
                        If SelectedNode.Parent IsNot Nothing Then
                            If SelectedNode.Parent.Parent Is Nothing Then
                                Me.tvStruttura.Nodes.Insert(newNodeIndex, NewNode)
                            Else
                                SelectedNode.Parent.Parent.Nodes.Insert(newNodeIndex, NewNode)
                            End If
                            SelectedNode.Parent.Nodes.RemoveAt(selectedNodeIndex)
                        End If
                    End If

                    Me.tvStruttura.SelectedNode = NewNode

                End If

                SelectedNode = Me.tvStruttura.SelectedNode
                SelectedNode.UpdateText()
                Me.tvStruttura.Select()

            End If

            ' The tree is flagged as modified even when no move took place.
            Me.IsTreeModi = True

        Catch ex As Exception
            Me.tvStruttura.ResumeLayout()
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.tvStruttura.ResumeLayout()
        End Try

    End Sub
#End Region

#Region "Gestione BLOB-CAR"

    ''' <summary>
    ''' Creates a new "CAR" resource for SelectedCartello. It first decides whether an existing link
    ''' may be replaced and removes it if so. Without FSProfile the row is filled by priObjectEdit.
    ''' With FSProfile it is filled by a queued upload that needs CanUpload. A declined replacement,
    ''' missing permission or cancelled edit returns True, meaning nothing to do; False is set by
    ''' the exception handler.
    ''' </summary>
    Public Function ResourceNew() As Boolean
        Dim oReturnValue As Boolean = False

        Try

            Dim rAUX As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)
            ' Starts True so that a node with no resource goes straight to creation.
            Dim boCancellaEsistenteCheck As Boolean = True

            'Se l'associazione è gestita con FileSharing verifico se l'utente ha permesso di Info
            If (FSProfile IsNot Nothing) Then

                If (FSProfile.CanUpload) Then

                    If (SelectedCartello IsNot Nothing AndAlso SelectedBLOB IsNot Nothing) Then

                        ' An existing resource is replaced only if event 12930 is shown and
                        ' answered Yes. If Generate returns False, nothing is replaced.
                        boCancellaEsistenteCheck = False

                        If (BaseApp.Current.EventMan.Generate(12930)) Then

                            boCancellaEsistenteCheck = (BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes)

                        End If

                        'Cancello gli eventuali collegamenti precedenti
                        If (boCancellaEsistenteCheck) Then

                            ' The old BLOB is passed to RemoveNotReferencedRecord before the
                            ' cartello's foreign key is cleared.
                            DataObjectFactoryAssistant.Instance(factory).RemoveNotReferencedRecord(Me.ConsumerDataSource,
                                                                                                   SelectedBLOB,
                                                                                                   SelectedCartello)
                            SelectedCartello.SetGUIDF_fraBlobNull()
                            SelectedBLOB = Nothing

                        End If

                    End If

                Else

                    'Messaggio: "Non si hanno i permessi per effettuare la 'Nuova-Modifica' della risorsa '{0}'"
                    BaseApp.Current.EventMan.Generate(9915, FSProfile.CI)
                    ' Without upload rights nothing is removed or created, and the method ends in
                    ' the branch that returns True.
                    boCancellaEsistenteCheck = False

                End If

            ElseIf (SelectedNode IsNot Nothing AndAlso SelectedCartello IsNot Nothing AndAlso SelectedBLOB IsNot Nothing) Then

                boCancellaEsistenteCheck = False

                ' A BLOB row with neither Anteprima nor Oggetto holds nothing, so it is replaced
                ' without asking.
                If (SelectedBLOB.IsAnteprimaNull() AndAlso SelectedBLOB.IsOggettoNull()) Then
                    boCancellaEsistenteCheck = True
                Else
                    'Messaggio: "Il nodo selezionato '{0}' ha già un canale associato. Si vuole sostituirlo con una nuova risorsa associata?"
                    If (BaseApp.Current.EventMan.Generate(12973, SelectedNode.Text)) Then

                        boCancellaEsistenteCheck = (BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes)

                    End If
                End If


                'Cancello gli eventuali collegamenti precedenti
                If (boCancellaEsistenteCheck) Then

                    DataObjectFactoryAssistant.Instance(factory).RemoveNotReferencedRecord(Me.ConsumerDataSource,
                                                                                           SelectedBLOB,
                                                                                           SelectedCartello)
                    SelectedCartello.SetGUIDF_fraBlobNull()
                    SelectedBLOB = Nothing

                End If

            End If

            If boCancellaEsistenteCheck Then

                If (SelectedBLOB Is Nothing) Then

                    Dim rNew As cemfuDataSet.fraBLOBRow = rAUX.fraBLOB.NewfraBLOBRow()
                    rNew.GUID = Guid.NewGuid()
                    rNew.SYS = False
                    rNew.Tipo = "CAR"

                    ' In the file-sharing path the row is added and linked before the upload is
                    ' queued, so the completion callback receives a row that already belongs to
                    ' the table.
                    If (FSProfile IsNot Nothing) Then
                        rAUX.fraBLOB.AddfraBLOBRow(rNew)
                        SelectedCartello.GUIDF_fraBlob = rNew.GUID
                        SelectedBLOB = rNew

                        ' FileName is cleared first because priObjectUpload also returns True when
                        ' the dialog is cancelled. An empty FileName afterwards is the only sign
                        ' of a cancel, and it leads to the new row and link being undone.
                        diaOpen.FileName = String.Empty
                        oReturnValue = Me.priObjectUpload(rNew, SelectedCartello)
                        If (oReturnValue AndAlso String.IsNullOrEmpty(diaOpen.FileName)) Then
                            SelectedCartello.SetGUIDF_fraBlobNull()
                            SelectedBLOB = Nothing
                            rAUX.fraBLOB.RemovefraBLOBRow(rNew)
                        End If
                    Else

                        ' Without file sharing the row is added and linked only if priObjectEdit
                        ' succeeds. A failed edit becomes True with no BLOB selected.
                        oReturnValue = Me.priObjectEdit(rNew)
                        If (oReturnValue) Then
                            rAUX.fraBLOB.AddfraBLOBRow(rNew)
                            SelectedCartello.GUIDF_fraBlob = rNew.GUID
                            SelectedBLOB = rNew
                        Else
                            oReturnValue = True
                            SelectedBLOB = Nothing
                        End If

                    End If

                End If

            Else
                ' No replacement approved: nothing is changed, and this counts as success.
                oReturnValue = True
            End If

        Catch ex As Exception

            oReturnValue = False
            BaseApp.Current.EventMan.Generate(ex)

        End Try

        Return oReturnValue

    End Function

    ''' <summary>
    ''' Stores a JPEG preview for the selected node's resource. The picture comes from the current
    ''' BLOB's Oggetto when boDefault is set and Oggetto exists; otherwise it comes from a file
    ''' chosen in diaOpen. Returns True on a cancel or when no node is selected, and False only
    ''' after an exception.
    ''' </summary>
    Public Function ResourceNewPreview(ByVal boDefault As Boolean) As Boolean
        Dim oReturnValue As Boolean = False

        Try

            If (SelectedNode IsNot Nothing AndAlso SelectedCartello IsNot Nothing) Then

                Dim boImageCheck As Boolean = True
                Dim oNewPicture As Image = Nothing
                If (boDefault AndAlso SelectedBLOB IsNot Nothing AndAlso Not SelectedBLOB.IsOggettoNull) Then

                    oNewPicture = BlobManager.ConvertToImage(SelectedBLOB.Oggetto)

                Else

                    ' A cancelled dialog or an empty file name skips all changes and counts as
                    ' success.
                    If diaOpen.ShowDialog = Windows.Forms.DialogResult.OK AndAlso Not String.IsNullOrEmpty(diaOpen.FileName) Then
                        oNewPicture = System.Drawing.Image.FromFile(diaOpen.FileName)
                    Else
                        boImageCheck = False
                        oReturnValue = True
                    End If

                End If


                If (boImageCheck) Then

                    Dim imgPreview As Image = Me.priGetPreviewFromPicture(oNewPicture, False)

                    ' A BLOB row still in the Added state exists only in this DataSet, so its
                    ' preview is changed in place.
                    If (SelectedBLOB IsNot Nothing AndAlso SelectedBLOB.RowState = DataRowState.Added) Then

                        If (imgPreview Is Nothing) Then
                            SelectedBLOB.SetAnteprimaNull()
                        Else
                            SelectedBLOB.Anteprima = BlobManager.ConvertToByte(imgPreview, ImageFormat.Jpeg)
                        End If

                        ' Raised only for the in-place update, because the copy branch signals the
                        ' change by assigning SelectedBLOB.
                        Me.OnSelectedBLOBChanged()

                    Else

                        ' Any other BLOB row is not edited. A new row copies Oggetto, CI, Note, DS
                        ' and SYS from it, takes the new preview, and replaces it in the link.
                        Dim rNew As cemfuDataSet.fraBLOBRow
                        Dim rAUX As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)
                        rNew = rAUX.fraBLOB.NewfraBLOBRow()

                        rNew.GUID = Guid.NewGuid()

                        rNew.Tipo = "CAR"

                        ' A Deleted row's values cannot be read, so in that case, or when there is
                        ' no BLOB, the copy starts empty with SYS False.
                        If (SelectedBLOB IsNot Nothing AndAlso SelectedBLOB.RowState <> DataRowState.Deleted) Then

                            If (Not SelectedBLOB.IsOggettoNull()) Then rNew.Oggetto = SelectedBLOB.Oggetto
                            If (Not SelectedBLOB.IsCINull()) Then rNew.CI = SelectedBLOB.CI
                            If (Not SelectedBLOB.IsNoteNull()) Then rNew.Note = SelectedBLOB.Note
                            If (Not SelectedBLOB.IsDSNull()) Then rNew.DS = SelectedBLOB.DS
                            If (Not SelectedBLOB.IsSYSNull()) Then rNew.SYS = SelectedBLOB.SYS

                        Else
                            rNew.SYS = False
                        End If

                        If imgPreview IsNot Nothing Then
                            rNew.Anteprima = BlobManager.ConvertToByte(imgPreview, ImageFormat.Jpeg)
                        End If

                        ' The new row is added before the old one goes to
                        ' RemoveNotReferencedRecord, and the foreign key is repointed after that.
                        rAUX.fraBLOB.AddfraBLOBRow(rNew)
                        'Cancello gli eventuali collegamenti precedenti
                        DataObjectFactoryAssistant.Instance(factory).RemoveNotReferencedRecord(Me.ConsumerDataSource,
                                                                                                SelectedBLOB,
                                                                                                SelectedCartello)

                        SelectedCartello.GUIDF_fraBlob = rNew.GUID
                        SelectedBLOB = rNew

                    End If

                    ' Both images are disposed once the bytes have been copied. Image.FromFile
                    ' keeps the source file locked until disposal.
                    If imgPreview IsNot Nothing Then imgPreview.Dispose()
                    If oNewPicture IsNot Nothing Then oNewPicture.Dispose()
                    oReturnValue = True
                End If

            Else
                oReturnValue = True
            End If

        Catch ex As Exception

            oReturnValue = False
            BaseApp.Current.EventMan.Generate(ex)

        End Try

        Return oReturnValue

    End Function

    ''' <summary>
    ''' Queues a download of SelectedBLOB into a temporary file. This needs a file-sharing profile
    ''' with CanDownload. Returns True only when AppendDownload accepts the task, and False when
    ''' there is no BLOB or the download is refused. Exceptions are not caught here.
    ''' </summary>
    Public Function ResourceSave() As Boolean
        Dim oReturnValue As Boolean = False

        Dim boDownloadCheck As Boolean = True

        If SelectedBLOB IsNot Nothing Then

            'Se l'associazione è gestita con FileSharing verifico se l'utente ha permesso di Info
            If (FSProfile IsNot Nothing) Then
                'Verifica autorizzazione di download
                If (FSProfile.CanDownload = False) Then
                    'Messaggio: "Non si hanno i permessi per effettuare il download della risorsa '{0}'"
                    BaseApp.Current.EventMan.Generate(9965, FSProfile.CI)
                    ' Refused rights stop here, before any temporary file is requested.
                    boDownloadCheck = False

                End If

            End If

            If boDownloadCheck Then

                'Recupero i blob legati al preview
                Dim rowStatsFileType As clFileStats.StatsRow = BlobManager.FileStats.Stats.FindByID(clFileInfo.enInfoType.FileExtension.ToString)
                ' Both lookups read BlobManager.FileStats; a missing entry falls back to ".CAR"
                ' for the extension and to an empty string for the URL.
                Dim rowStatsFilePath As clFileStats.StatsRow = BlobManager.FileStats.Stats.FindByID("FS.URL")

                ' TempFiles.AddFile is given the extension and returns the path that
                ' priObjectDownload writes to.
                Dim tempPRFileName As String = TempFiles.AddFile(If(rowStatsFileType Is Nothing, ".CAR", rowStatsFileType.PropertyValue))
                Dim sCanalePath As String = If(rowStatsFilePath Is Nothing, String.Empty, rowStatsFilePath.PropertyValue)

                ' A resource can be downloaded only through a file-sharing profile.
                If (FSProfile Is Nothing) Then
                    'Messaggio: "Non è possibile effettuare il download del canale non associato ad una risorsa non gestita in 'File Sharing'."
                    BaseApp.Current.EventMan.Generate(9966, sCanalePath)
                    boDownloadCheck = False
                End If

                If boDownloadCheck Then

                    'sFileName, URL
                    oReturnValue = Me.priObjectDownload(SelectedBLOB, tempPRFileName, sCanalePath)
                End If
            End If

        End If

        Return oReturnValue

    End Function

    ''' <summary>
    ''' Removes the link between the selected node and its resource after confirmation through event
    ''' 12972. Returns True when the user answers Yes or No and when nothing is selected. Returns
    ''' False when Generate does not show the prompt or an exception occurs.
    ''' </summary>
    Public Function ResourceDelete() As Boolean
        Dim oReturnValue As Boolean = False

        Try

            If (SelectedNode IsNot Nothing AndAlso SelectedCartello IsNot Nothing AndAlso SelectedBLOB IsNot Nothing) Then

                'Messaggio: "Si vuole cancellare il channel associato al nodo '{0}'?"
                If (BaseApp.Current.EventMan.Generate(12972, SelectedNode.Text)) Then

                    If (BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes) Then
                        'Cancello il collegamento al channel
                        DataObjectFactoryAssistant.Instance(factory).RemoveNotReferencedRecord(Me.ConsumerDataSource,
                                                                                               SelectedBLOB,
                                                                                               SelectedCartello)
                        ' The foreign key is cleared after RemoveNotReferencedRecord has received
                        ' the old BLOB.
                        SelectedCartello.SetGUIDF_fraBlobNull()

                        SelectedBLOB = Nothing

                        oReturnValue = True
                    Else
                        oReturnValue = True
                    End If

                End If

            Else
                oReturnValue = True
            End If

        Catch ex As Exception

            oReturnValue = False
            BaseApp.Current.EventMan.Generate(ex)

        End Try

        Return oReturnValue

    End Function

#End Region

#Region "Carica Struttura"

    ''' <summary>
    ''' Rebuilds the tree from rows sorted by NodoSX. The stack holds the chain of open ancestors.
    ''' Each row pops every ancestor whose NodoDX is lower than its own, then becomes a child of the
    ''' remaining top, or a root when the stack is empty. Example: A(1,6) B(2,3) C(4,5) D(7,8) gives
    ''' A[B, C] and D.
    ''' </summary>
    Private Sub priGetDS()

        Try

            Dim rKeyMaster As cemfuDataSet
            Dim rNodo As clNodoCartello
            Dim boLoop As Boolean


            Me.tvStruttura.SuspendLayout()

            Dim objStack As Stack(Of clNodoCartello) = New Stack(Of clNodoCartello)

            rKeyMaster = CType(Me.ConsumerDataSource, cemfuDataSet)

            rNodo = Nothing
            boLoop = False

            For Each r As cemfuDataSet.norCartelloRow In Me.priFilterRows(rKeyMaster.norCartello)

                rNodo = New clNodoCartello
                rNodo.Name = r.GUID.ToString
                rNodo.GUID = r.GUID
                rNodo.Value = r.GUID

                If Not r.IsSYSNull Then
                    rNodo.IsSYS = r.SYS
                End If

                If Not r.IsTipoNull Then
                    rNodo.GroupName = r.Tipo
                Else
                    rNodo.GroupName = "CAP"
                End If

                'Aggiornamento 20100315
                If Not r.IsCINull AndAlso Not r.IsflCIPersonalizzatoNull Then If r.flCIPersonalizzato Then rNodo.CI = r.CI

                If Not r.IsNodoDXNull Then rNodo.NodoDX = r.NodoDX
                If Not r.IsNodoSXNull Then rNodo.NodoSX = r.NodoSX

                If Not r.IsTitoloNull Then rNodo.Title = r.Titolo

                If Not r.IsStatoNull Then rNodo.Stato = r.Stato Else rNodo.Stato = String.Empty
                ' Hidden ("HID") nodes are drawn struck through in grey.
                If rNodo.Stato = "HID" Then
                    rNodo.NodeFont = New Font(Me.tvStruttura.Font, FontStyle.Strikeout)
                    rNodo.ForeColor = SystemColors.GrayText
                End If

                'Aggiornamento 20100521
                rNodo.InnerIndex = r.NumerazioneInterna
                rNodo.InnerIndexCopy = r.NumerazioneInternaCopia
                ' A missing or non-numeric TipoNumerazione falls back to Automatica.
                If Not r.IsTipoNumerazioneNull Then
                    ' TipoNumerazione is stored as text holding the enum's integer, which priSetDS
                    ' writes the same way.
                    If IsNumeric(r.TipoNumerazione) Then
                        rNodo.TipoNumerazione = CType(r.TipoNumerazione, enTipoNumerazione)
                    Else
                        rNodo.TipoNumerazione = enTipoNumerazione.Automatica
                    End If
                Else
                    rNodo.TipoNumerazione = enTipoNumerazione.Automatica
                End If

                'Fine Aggiornamento 20100521

                'Aggiornamento 20100622
                If Not r.IsSeparatoreNull Then
                    rNodo.Separator = r.Separatore
                Else
                    rNodo.Separator = "."
                End If
                'Fine aggiornamento 20100622

                'Aggiornamento 20100322
                rNodo.ImageIndex = rNodo.SuggestedIconIndex
                rNodo.SelectedImageIndex = rNodo.ImageIndex

                If r.IsGruppoTematicoNull() Then
                    ' Rows with no collection are assigned sRaccoltaDefault.
                    rNodo.GruppoTematico = sRaccoltaDefault
                Else
                    rNodo.GruppoTematico = r.GruppoTematico
                End If
                'Fine Aggiornamento 20100322

                boLoop = False
                ' The loop repeats only after a Pop, so it ends once the node has been attached.
                Do
                    If objStack.Count = 0 Then
                        Me.tvStruttura.Nodes.Add(rNodo)
                        objStack.Push(rNodo)
                        boLoop = True
                    Else
                        Dim iCompare As Integer = rNodo.NodoDX
                        Dim nCurrent As clNodoCartello

                        nCurrent = objStack.Peek()
                        ' A right bound above the top's NodoDX means the row lies outside that
                        ' ancestor's interval.
                        If iCompare > nCurrent.NodoDX Then
                            objStack.Pop()
                        Else
                            nCurrent.Nodes.Add(rNodo)
                            'Aggiornamento 20100322
                            objStack.Push(rNodo)
                            rNodo.InnerIndex = rNodo.InnerIndex
                            boLoop = True
                        End If
                    End If
                Loop While boLoop = False
            Next

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.tvStruttura.ResumeLayout()
            ' The freshly loaded tree counts as unmodified, even after a logged exception.
            Me.IsTreeModi = False
        End Try

    End Sub

    ''' <summary>
    ''' Builds a DataTable.Select filter and returns the matching norCartello rows in NodoSX, then
    ''' NodoDX, order, which priGetDS relies on. Example: language "de" and collection "L'uno" give
    ''' " ( Stato &lt;&gt; 'SHA' )  AND ( Localizzazione = 'DE' )  AND ( GruppoTematico = 'L''uno'
    ''' )".
    ''' </summary>
    Private Function priFilterRows(ByVal table As cemfuDataSet.norCartelloDataTable) As cemfuDataSet.norCartelloRow()

        Dim sSelect As String

        'Voci filtro visibilità nodi
        'StatoNodo
        sSelect = " ( Stato <> 'SHA' ) "

        'Lingua di lavoro
        If String.IsNullOrEmpty(BaseApp.Localisation) OrElse BaseApp.Localisation.ToUpperInvariant() = "IT" Then
            ' Only Italian, or no language set, also accepts rows with no Localizzazione.
            sSelect = sSelect & " AND ( Localizzazione = 'IT' or Localizzazione is null ) "
        ElseIf (BaseApp.Localisation.ToUpperInvariant() = "EN") Then
            sSelect = sSelect & " AND ( Localizzazione = 'EN' ) "
        Else
            sSelect = sSelect & String.Format(" AND ( Localizzazione = '{0}' ) ", BaseApp.Localisation.ToUpperInvariant())
        End If

        If (Me.comRaccolta.SelectedItem IsNot Nothing) Then

            Dim oItem As Object = Me.comRaccolta.SelectedItem
            ' The collection filter applies only when the combo item is a DataRowView with a
            ' non-blank CI; otherwise all collections are loaded.
            If (oItem IsNot Nothing AndAlso TypeOf (oItem) Is DataRowView) Then

                Dim rwRaccolta As DataRow = CType(oItem, DataRowView).Row
                Dim sRaccolta As String = If(rwRaccolta.IsNull("CI"), String.Empty, rwRaccolta("CI").ToString().Trim())

                If (String.IsNullOrEmpty(sRaccolta) = False) Then
                    ' Single quotes are doubled so that the name stays a valid string literal in
                    ' the filter expression.
                    sRaccolta = sRaccolta.Replace("'", "''")
                    sSelect = sSelect & String.Format(" AND ( GruppoTematico = '{0}' )", sRaccolta)
                End If

            End If


        End If

        Dim rReturnValue() As DataRow = table.Select(sSelect, " NodoSX ASC, NodoDX ASC ")

        Return CType(rReturnValue, cemfuDataSet.norCartelloRow())

    End Function

    ''' <summary>
    ''' Renumbers every root branch in display order with counters starting at 0, then clears
    ''' IsTreeModi. Rows whose nodes are no longer in the tree are not touched here.
    ''' </summary>
    Private Sub priSetDS()

        Dim rKeyMaster As cemfuDataSet
        Dim iSX As Integer
        Dim iDX As Integer
        Dim r As clNodoCartello

        rKeyMaster = CType(Me.ConsumerDataSource, cemfuDataSet)

        iSX = 0
        iDX = 0

        For Each r In Me.tvStruttura.Nodes

            Me.priSetDS(rKeyMaster, r, iSX, iDX)

        Next

        Me.IsTreeModi = False

    End Sub

    ''' <summary>
    ''' Writes one node and its branch back to norCartello as nested intervals: iSX runs across the
    ''' whole tree (NodoSX on entry, NodoDX after the children) and iDX keeps the last NodoDX written.
    ''' A node without a row gets a new one in the working language. A CI typed on the node is
    ''' stored as customised, otherwise the computed index is stored.
    ''' </summary>
    Private Sub priSetDS(ByRef rKeyMaster As cemfuDataSet, ByRef nNodo As clNodoCartello, ByRef iSX As Integer, ByRef iDX As Integer)

        Dim boAddNode As Boolean = False
        Dim rTable As cemfuDataSet.norCartelloDataTable = rKeyMaster.norCartello
        Dim rRow As cemfuDataSet.norCartelloRow = rTable.FindByGUID(nNodo.GUID)

        If rRow Is Nothing Then
            rRow = rTable.NewnorCartelloRow
            rRow.GUID = nNodo.GUID
            rRow.SYS = False
            If String.IsNullOrEmpty(BaseApp.Localisation) Then
                rRow.Localizzazione = "IT"
            Else
                rRow.Localizzazione = BaseApp.Localisation.ToUpperInvariant
            End If
            boAddNode = True
        End If

        iSX += 1
        ' Each column is written only when it is null or different, so a row whose values already
        ' match is left as it is.
        If rRow.IsNodoSXNull OrElse rRow.NodoSX <> iSX Then rRow.NodoSX = iSX
        If rRow.IsTipoNull OrElse rRow.Tipo <> nNodo.GroupName Then rRow.Tipo = nNodo.GroupName
        If rRow.IsSYSNull OrElse rRow.SYS <> nNodo.IsSYS Then rRow.SYS = nNodo.IsSYS

        Dim boCIPersonalizzato As Boolean = Not String.IsNullOrEmpty(nNodo.CI)
        Dim sCI As String = If(boCIPersonalizzato, nNodo.CI.Trim, nNodo.CompleteIndex)
        ' MaxLength is -1 when unlimited. With MaxLength 10, "1.2.3.4.5.6" is cut to "1.2.3.4.5.".
        If rTable.CIColumn.MaxLength > 0 AndAlso sCI.Length > rTable.CIColumn.MaxLength Then sCI = sCI.Substring(0, rTable.CIColumn.MaxLength)
        If rRow.IsCINull OrElse rRow.CI <> sCI Then rRow.CI = sCI
        If rRow.IsflCIPersonalizzatoNull OrElse rRow.flCIPersonalizzato <> boCIPersonalizzato Then rRow.flCIPersonalizzato = boCIPersonalizzato

        If rRow.IsTitoloNull OrElse rRow.Titolo <> nNodo.Title Then rRow.Titolo = nNodo.Title
        ' boAddNode is tested first, so the unset column of a new row is never read for the
        ' comparison.
        If boAddNode OrElse rRow.NumerazioneInterna <> nNodo.InnerIndex Then rRow.NumerazioneInterna = nNodo.InnerIndex
        If boAddNode OrElse rRow.NumerazioneInternaCopia <> nNodo.InnerIndexCopy Then rRow.NumerazioneInternaCopia = nNodo.InnerIndexCopy
        ' The enum is stored as its integer text, for example 0 becomes "0", which priGetDS reads
        ' back through IsNumeric.
        Dim sTipoNumerazione As String = CStr(CInt(nNodo.TipoNumerazione))
        If rRow.IsTipoNumerazioneNull OrElse rRow.TipoNumerazione <> sTipoNumerazione Then rRow.TipoNumerazione = sTipoNumerazione
        If rRow.IsSeparatoreNull OrElse rRow.Separatore <> nNodo.Separator Then rRow.Separatore = nNodo.Separator
        If rRow.IsGruppoTematicoNull OrElse rRow.GruppoTematico <> nNodo.GruppoTematico Then rRow.GruppoTematico = nNodo.GruppoTematico

        ' A node with no state is shown as CRE and stored so: the loading filter (Stato <> 'SHA') skips Null states
        Dim sStato As String = If(String.IsNullOrEmpty(nNodo.Stato), "CRE", nNodo.Stato)
        If rRow.IsStatoNull OrElse rRow.Stato <> sStato Then rRow.Stato = sStato

        For Each nFiglio As clNodoCartello In nNodo.Nodes
            Me.priSetDS(rKeyMaster, nFiglio, iSX, iDX)
        Next

        ' Example: root A with one child B gives A.NodoSX 1, B.NodoSX 2, B.NodoDX 3, A.NodoDX 4.
        iSX += 1
        If rRow.IsNodoDXNull OrElse rRow.NodoDX <> iSX Then rRow.NodoDX = iSX
        iDX = iSX

        ' A new row joins the table only after all its columns are set.
        If boAddNode Then rTable.AddnorCartelloRow(rRow)

    End Sub

    ''' <summary>
    ''' Allows deleting the selected branch only when three conditions hold: the user's
    ''' authorization ID equals the one for 12975, no node other than SelectedNode is checked, and
    ''' no node in the branch is a system node. Each refusal raises its own event and returns False.
    ''' </summary>
    Private Function priDelCheck() As Boolean

        'Ripristinato nuovo sistema di autorizzazioni
        Dim autorizzazioneRichiesta As clAutorizzazioneUtente
        Dim autorizzazioneAttuale As clAutorizzazioneUtente

        autorizzazioneAttuale = Me.AutorizzazioneUtente
        autorizzazioneRichiesta = clUtente.LibreriaAutorizzazioni(12975)
        If autorizzazioneAttuale.ID <> autorizzazioneRichiesta.ID Then
            'Cancellazione ramo di struttura non autorizzata=
            'Si è richiesto di cancellare un capitolo, ma nel caso della macchina il capitolo non può essere cancellato.
            BaseApp.Current.EventMan.Generate(autorizzazioneRichiesta.ID, autorizzazioneRichiesta, clUtente.CurrentUser.ToString())
            Return False
        Else
            ' Aggiornamento 20120919
            ' Verifica nodi selezionati per cancellazione: può essere cancellato solo se non presenta documenti legati 
            If dicCheckedNodes.Keys.Count > 0 Then
                ' Ci sono nodi spuntati: verifico che sia solo quello corrente
                If dicCheckedNodes.Keys.Count <> 1 OrElse Not dicCheckedNodes.ContainsValue(SelectedNode) Then
                    ' Caso in cui ci siano più nodi spuntati per cancellazione,
                    ' oppure sia presente un nodo spuntato diverso da quello corrente
                    BaseApp.Current.EventMan.Generate(12974)
                    Return False
                End If
            End If
            ' Fine Aggiornamento 20120919
            'Cancellazione ramo di struttura non autorizzata (1/2)
            If Not priDelCheck(SelectedNode) Then
                BaseApp.Current.EventMan.Generate(12976, SelectedNode.Text)
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Searches the node and its descendants depth-first and returns False at the first one with
    ''' IsSYS set.
    ''' </summary>
    Private Function priDelCheck(ByVal nNodo As clNodoCartello) As Boolean

        If nNodo.IsSYS Then
            Return False
        End If

        For Each n As clNodoCartello In nNodo.Nodes

            If priDelCheck(n) = False Then
                Return False
            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' Deletes the norCartello rows of a branch, children before parents. Each node's BLOB link
    ''' goes to RemoveNotReferencedRecord before its row is deleted. Missing or already deleted rows
    ''' are skipped.
    ''' </summary>
    Private Sub priDelNodeDS(ByVal nNodo As clNodoCartello)

        Dim rDoc As cemfuDataSet.norCartelloRow

        For Each tmpNodo As clNodoCartello In nNodo.Nodes
            priDelNodeDS(tmpNodo)
        Next

        rDoc = CType(Me.ConsumerDataSource, cemfuDataSet).norCartello.FindByGUID(nNodo.GUID)

        If rDoc IsNot Nothing AndAlso rDoc.RowState <> DataRowState.Deleted Then

            If rDoc.fraBLOBRow IsNot Nothing AndAlso rDoc.RowState <> DataRowState.Deleted Then

                DataObjectFactoryAssistant.Instance(Me.factory).RemoveNotReferencedRecord(Me.ConsumerDataSource,
                                                                                          rDoc.fraBLOBRow,
                                                                                          rDoc)
            End If

            ' On a row still in the Added state, Delete removes it from the table outright.
            rDoc.Delete()

        End If

    End Sub

#End Region

#Region "Gestione FileSharing"

    ''' <summary>
    ''' Opens diaOpen and queues an upload of the chosen file under the BLOB's GUID. The completion
    ''' callback receives the BLOB row, the cartello row and the node. Returns False only when
    ''' AppendUpload refuses the task; a cancelled dialog still returns True.
    ''' </summary>
    Private Function priObjectUpload(ByVal rowBLOB As cemfuDataSet.fraBLOBRow, ByVal rowCartello As cemfuDataSet.norCartelloRow) As Boolean

        Dim rdsAUX As cemfuDataSet
        Dim tmpNode As clNodoCartello
        Dim boSuccess As Boolean = True

        If (rowBLOB Is Nothing) Then Throw New ArgumentNullException("rowBLOB")

        rdsAUX = CType(ConsumerDataSource, cemfuDataSet)
        ' The node is taken before the dialog opens, so the callback acts on the node that was
        ' selected when the upload was queued, even if the selection changes later.
        tmpNode = Me.SelectedNode

        If (diaOpen.ShowDialog = Windows.Forms.DialogResult.OK) Then

            Dim sFileName As String
            sFileName = diaOpen.FileName

            If (String.IsNullOrEmpty(sFileName) = False) Then

                'Aggiungo il task alla coda
                boSuccess = FSProfile.AppendUpload(rowBLOB.GUID, sFileName, AddressOf FS_CredentialsRequired,
                                                   Sub(sender As Object, e2 As TaskCompletedEventArgs) priObjectUploadComplete(sender, e2, rowBLOB, rowCartello, tmpNode))

                If boSuccess Then

                    ' Only an accepted task locks the node and increments the traffic counter for
                    ' this form.
                    If tmpNode IsNot Nothing Then tmpNode.IsLocked = True

                    clFileSharingConnectionManager.Traffic.CounterUp(Me)
                    clFileSharingConnectionManager.Traffic.ShowUpload(rowBLOB.GUID)

                End If

            End If

        End If

        Return boSuccess

    End Function

    ''' <summary>
    ''' Queues a download of the BLOB into sFileName from sURL and passes the row to the completion
    ''' callback. This needs FSProfile, which ResourceSave checks before calling. Only an accepted
    ''' task updates the traffic counter and display.
    ''' </summary>
    Private Function priObjectDownload(ByVal rowBLOB As cemfuDataSet.fraBLOBRow, ByVal sFileName As String, ByVal sURL As String) As Boolean

        Dim boSuccess As Boolean

        boSuccess = FSProfile.AppendDownload(rowBLOB.GUID, sFileName, sURL, AddressOf FS_CredentialsRequired,
                                             Sub(sender As Object, e2 As TaskCompletedEventArgs) priObjectDownloadComplete(sender, e2, rowBLOB))

        If boSuccess Then

            clFileSharingConnectionManager.Traffic.CounterUp(Me)
            clFileSharingConnectionManager.Traffic.ShowDownload(rowBLOB.GUID)

        End If

        Return boSuccess

    End Function

#End Region
 
End Class
