' The document and resource helpers of the technical-file window. frmDocFascicoloTecnico calls them from its tree
' selection, its resource toolbar and menus and its UI commands (show the selected document and its resource, new
' note, open/print/save/delete the resource, open the original of a linked file). They do
' the same jobs as the other-version window frmDocFT2
' (priViewDocument, priViewExternalDocument, priViewBlobDocument, priNewNote, priOpenResource,
' priOpenResourceOriginal, priSaveObjectToFile, priDelResource), on this window's own rows and controls.
Imports System.IO
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Icons

Partial Public Class frmDocFascicoloTecnico

#Region " Visualizzazione "

    ''' <summary>
    ''' Loads the selected node's document (rowFT) and its resource, and enables the resource bar for
    ''' a document (not a chapter).
    ''' </summary>
    Private Sub priRefreshDatiDocumento()
        Try
            Dim ds As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
            rowFT = If(nSelectedNode Is Nothing, Nothing, ds.FascicoloTecnico.FindByGUID(nSelectedNode.GUID))
            If rowFT Is Nothing AndAlso nSelectedNode IsNot Nothing AndAlso Me.EnableControls Then
                ' A node added since the last save gets its row now, so that a resource can be attached
                ' to it; the tree save renumbers it with the others.
                Dim iSX As Integer = 0
                Me.priSetDS(ds, nSelectedNode, iSX)
                rowFT = ds.FascicoloTecnico.FindByGUID(nSelectedNode.GUID)
            End If
            rowES = If(rowFT Is Nothing, Nothing, ds.docFTEsterno.FindByGUID(rowFT.GUID))
            rowBLOB = If(rowES Is Nothing, Nothing, rowES.fraBLOBRow)
            Me.barTipo.Enabled = rowFT IsNot Nothing AndAlso Not nSelectedNode.IsCapitolo
            priRefreshDatiDocumentoEsterno()
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the resource of the selected document: a note (text of the BLOB or, for a note without
    ''' BLOB, PercorsoRisorsa) in the editor, a picture in the object box, the preview, and the resource
    ''' commands that apply to it.
    ''' </summary>
    Private Sub priRefreshDatiDocumentoEsterno()
        RemoveHandler rtfEditorNote.RTFTextChanged, AddressOf rtfEditorNote_RTFTextChanged
        Try
            If rowES IsNot Nothing AndAlso rowES.RowState = DataRowState.Deleted Then rowES = Nothing
            If rowBLOB IsNot Nothing AndAlso (rowBLOB.RowState = DataRowState.Deleted OrElse rowBLOB.RowState = DataRowState.Detached) Then rowBLOB = Nothing
            If rowBLOB Is Nothing AndAlso rowES IsNot Nothing Then rowBLOB = rowES.fraBLOBRow

            Dim sTipo As String = String.Empty
            Dim sNote As String = String.Empty
            Dim sRTF As String = Nothing
            Me.picOggetto.Image = Nothing
            Me.picAnteprima.Image = Nothing

            If rowBLOB IsNot Nothing Then
                sTipo = If(rowBLOB.IsTipoNull, "USR", rowBLOB.Tipo.ToUpperInvariant)
                sNote = If(rowBLOB.IsNoteNull, String.Empty, rowBLOB.Note.Trim)
                ' cBlob.FileStats describes the shown resource from here on: ResourceExecute,
                ' OpenOriginal and ResourceSave read name, type and path from it.
                Me.cBlob.FileStats.ReadString(sNote)
                If Not rowBLOB.IsAnteprimaNull Then Me.picAnteprima.Image = Me.cBlob.ConvertToImage(rowBLOB.Anteprima, False)
                Select Case sTipo
                    Case "RTF", "TXT"
                        sRTF = If(rowBLOB.IsDSNull, String.Empty, rowBLOB.DS)
                    Case "PIC", "CAR"
                        If Not rowBLOB.IsOggettoNull Then Me.picOggetto.Image = Me.cBlob.ConvertToImage(rowBLOB.Oggetto, False)
                End Select
            ElseIf rowES IsNot Nothing Then
                sTipo = "RTF"
                sRTF = If(rowES.IsPercorsoRisorsaNull, String.Empty, rowES.PercorsoRisorsa)
            End If

            If sRTF IsNot Nothing Then
                Try
                    If String.IsNullOrEmpty(sRTF) Then
                        rtfEditorNote.Rtf = sEmptyRTF
                    ElseIf sRTF.StartsWith("{\rtf") Then
                        rtfEditorNote.Rtf = sRTF
                    Else
                        rtfEditorNote.Rtf = sEmptyRTF
                        rtfEditorNote.Text = sRTF
                    End If
                Catch ex As Exception
                    rtfEditorNote.Text = sRTF
                End Try
            Else
                rtfEditorNote.Rtf = sEmptyRTF
            End If
            Me.panEditor.Visible = sRTF IsNot Nothing
            Me.picOggetto.Visible = sRTF Is Nothing AndAlso Me.picOggetto.Image IsNot Nothing

            ' Resource commands: a stored object can be opened and saved; a link or a file-sharing
            ' resource (no object) can open its original, and download when it has a repository URL.
            Dim boDoc As Boolean = rowFT IsNot Nothing AndAlso nSelectedNode IsNot Nothing AndAlso Not nSelectedNode.IsCapitolo
            Dim boObject As Boolean = rowBLOB IsNot Nothing AndAlso Not rowBLOB.IsOggettoNull
            Dim boFS As Boolean = sNote.Contains("FS.URL")
            Me.buNewResource.Enabled = boDoc AndAlso Me.EnableControls
            Me.buOpenResource.Enabled = boObject OrElse (rowBLOB IsNot Nothing AndAlso Not rowBLOB.IsDSNull)
            Me.buSaveResource.Enabled = boObject
            Me.buDeleteResource.Enabled = (rowES IsNot Nothing OrElse rowBLOB IsNot Nothing) AndAlso Me.EnableControls
            Me.buOpenOriginal.Visible = rowBLOB IsNot Nothing AndAlso rowBLOB.IsOggettoNull AndAlso Not boFS
            Me.buOpenOriginal.Enabled = Me.buOpenOriginal.Visible
            Me.mnuOpenOriRO.Enabled = Me.buOpenOriginal.Visible
            Me.buDownload.Visible = boFS
            Me.buDownload.Enabled = boFS
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            AddHandler rtfEditorNote.RTFTextChanged, AddressOf rtfEditorNote_RTFTextChanged
        End Try
    End Sub

#End Region

#Region " Risorse "

    ''' <summary>
    ''' Makes the selected document a note: an external row without BLOB whose RTF text is kept in
    ''' PercorsoRisorsa, empty or (boInsertRTF) read from a chosen RTF file. An existing resource is
    ''' replaced only when the user confirms.
    ''' </summary>
    Public Function NoteNew(ByVal boInsertRTF As Boolean) As Boolean
        Dim boRet As Boolean = False
        Try
            If rowFT Is Nothing OrElse Not Me.EnableControls Then Return True
            If rowBLOB IsNot Nothing OrElse (rowES IsNot Nothing AndAlso Not rowES.IsPercorsoRisorsaNull) Then
                ' The same question ResourceNew asks before replacing a resource.
                If BaseApp.Current.EventMan.Generate(12331) Then
                    If BaseApp.Current.EventMan.Display <> enMsgBoxResult.yes Then Return True
                End If
            End If

            Dim sRTF As String = sEmptyRTF
            If boInsertRTF Then
                Dim sFile As String = String.Empty
                Dim boLink As Boolean = False
                If priOpenDialog(False, "RTF", sFile, boLink) <> DialogResult.OK OrElse String.IsNullOrEmpty(sFile) Then Return True
                Using New clWaitCursor
                    Using sr As New StreamReader(sFile, True)
                        sRTF = sr.ReadToEnd
                    End Using
                End Using
            End If

            Dim ds As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
            If rowES Is Nothing Then
                rowES = ds.docFTEsterno.NewdocFTEsternoRow
                rowES.GUID = rowFT.GUID
                rowES.dtDoc = Now
                rowES.SetdtFineNull()
                rowES.flCifrato = False
                rowES.flCompresso = False
                rowES.flPwdLettura = False
                rowES.flPwdScrittura = False
                ds.docFTEsterno.AdddocFTEsternoRow(rowES)
            End If
            If rowBLOB IsNot Nothing Then
                rowES.SetGUIDF_fraBLOBNull()
                If rowBLOB.GetdocFTEsternoRows.Length = 0 Then rowBLOB.Delete()
                rowBLOB = Nothing
            End If
            rowES.PercorsoRisorsa = sRTF
            rowFT.Tipo = "RTF"

            DirectCast(Me.SelectedNode, Framework.UI.ucDBTreeView.dbTreeNode).GroupName = "RTF"
            Me.SelectedNode.ImageIndex = absIconManager.Current.GetIconIndexFromLibraryForRow(rowFT)
            Me.SelectedNode.SelectedImageIndex = Me.SelectedNode.ImageIndex

            priRefreshDatiDocumentoEsterno()
            boRet = True
        Catch ex As Exception
            boRet = False
            BaseApp.Current.EventMan.Generate(ex)
        End Try
        Return boRet
    End Function

    ''' <summary>
    ''' Writes the resource to a new temporary file with its extension and hands it to the system with
    ''' the verb ("open", "openas", "printto"; "notepad.exe" opens it as text). Opened for editing
    ''' (not boReadonly), the window waits until the user is done and reads the file back.
    ''' </summary>
    Public Function ResourceExecute(ByVal boReadonly As Boolean, ByVal sCmd As String) As Boolean
        Const STR_NAME As String = "<senzanome>"
        Dim boRes As Boolean = True
        Try
            If rowBLOB Is Nothing OrElse rowES Is Nothing Then Return True
            Dim sName As String = BaseApp.GetString(STR_NAME)
            Dim sType As String = String.Empty
            Dim sVerb As String = sCmd
            If sVerb = "notepad.exe" Then
                sType = "TXT"
                sVerb = String.Empty
            Else
                Dim rowStat As clFileStats.StatsRow = Me.cBlob.FileStats.Stats.FindByID(clFileInfo.enInfoType.FileExtension.ToString)
                If rowStat IsNot Nothing AndAlso Not rowStat.IsPropertyValueNull Then sType = rowStat.PropertyValue
                rowStat = Me.cBlob.FileStats.Stats.FindByID(clFileInfo.enInfoType.FileName.ToString)
                If rowStat IsNot Nothing AndAlso Not rowStat.IsPropertyValueNull Then sName = rowStat.PropertyValue
                If String.IsNullOrEmpty(sType) AndAlso Not rowBLOB.IsTipoNull Then
                    Select Case rowBLOB.Tipo.ToUpperInvariant
                        Case "RTF", "TXT" : sType = rowBLOB.Tipo.ToUpperInvariant
                    End Select
                End If
            End If
            If String.IsNullOrEmpty(sType) Then
                BaseApp.Current.EventMan.Generate(12321, sName)
                Return False
            End If

            If boReadonly Then
                If BaseApp.Current.EventMan.Generate(12320, sName) Then
                    If BaseApp.Current.EventMan.Display <> enMsgBoxResult.yes Then Return True
                End If
            End If

            Dim sFile As String = TempFiles.AddFile(sType)
            If Not priSaveObjectToFile(sFile) OrElse Not File.Exists(sFile) Then Return False

            Dim si As New ProcessStartInfo(sFile)
            If sVerb = "openas" Then
                si.ErrorDialog = True
            ElseIf Not String.IsNullOrEmpty(sVerb) Then
                ' Only a verb registered for the extension is used; otherwise the default action.
                Dim boKnown As Boolean = False
                For Each sKnown As String In si.Verbs
                    If String.Equals(sKnown, sVerb, StringComparison.OrdinalIgnoreCase) Then boKnown = True
                Next
                If Not boKnown Then sVerb = String.Empty
            End If
            si.Verb = sVerb
            si.WindowStyle = ProcessWindowStyle.Maximized
            Process.Start(si)

            If Not boReadonly AndAlso Me.EnableControls Then
                Dim frmOwner As Form = If(Me.ParentForm, Me)
                Dim fsState As FormWindowState = frmOwner.WindowState
                frmOwner.WindowState = FormWindowState.Minimized
                frmOwner.Enabled = False
                Dim iResult As DialogResult
                Using frmWait As New frmResourceWait
                    iResult = frmWait.ShowDialog(Me)
                End Using
                frmOwner.WindowState = fsState
                frmOwner.Enabled = True
                If iResult = DialogResult.OK AndAlso File.Exists(sFile) Then
                    Using New clWaitCursor
                        Me.priObjectEdit(If(rowBLOB.IsTipoNull, sType, rowBLOB.Tipo), sFile, False)
                    End Using
                    priRefreshDatiDocumentoEsterno()
                End If
            End If
            boRes = True
        Catch ex As Exception
            BaseApp.Current.EventMan.Generate(BaseApp.GetString("Si è verificata un'eccezione nel corso dell'apertura della risorsa esterna"), ex)
            boRes = False
        End Try
        Return boRes
    End Function

    ''' <summary>
    ''' Opens the original file of a linked resource (its local path in the file info).
    ''' </summary>
    Public Function OpenOriginal() As Boolean
        Dim boRes As Boolean = True
        Dim sFileName As String = String.Empty
        Try
            If rowBLOB IsNot Nothing AndAlso rowES IsNot Nothing Then
                Dim rowStat As clFileStats.StatsRow = Me.cBlob.FileStats.Stats.FindByID(clFileInfo.enInfoType.FullFileName.ToString)
                If rowStat IsNot Nothing AndAlso Not rowStat.IsPropertyValueNull Then
                    sFileName = rowStat.PropertyValue
                    If File.Exists(sFileName) Then
                        BaseApp.OpenURL(sFileName)
                    Else
                        boRes = False
                        BaseApp.Current.EventMan.Generate(12323, sFileName)
                    End If
                Else
                    boRes = False
                    BaseApp.Current.EventMan.Generate(12324)
                End If
            End If
        Catch ex As Exception
            boRes = False
            BaseApp.Current.EventMan.Generate(12325, ex, sFileName)
        End Try
        Return boRes
    End Function

    ''' <summary>
    ''' Saves the resource to a file the user chooses; a file-sharing resource is downloaded from its
    ''' repository address instead.
    ''' </summary>
    Public Function ResourceSave() As Boolean
        Dim boRet As Boolean = False
        Try
            If rowBLOB Is Nothing OrElse rowES Is Nothing Then Return True
            Dim rowStatURL As clFileStats.StatsRow = Me.cBlob.FileStats.Stats.FindByID("FS.URL")
            Dim sURL As String = If(rowStatURL Is Nothing OrElse rowStatURL.IsPropertyValueNull, String.Empty, rowStatURL.PropertyValue)
            If Not String.IsNullOrEmpty(sURL) Then
                If Me.FSProfile Is Nothing Then
                    BaseApp.Current.EventMan.Generate(9966, sURL)
                    Return False
                End If
                If Not Me.FSProfile.CanDownload Then
                    BaseApp.Current.EventMan.Generate(9965, Me.FSProfile.CI)
                    Return False
                End If
            End If

            Dim rowStat As clFileStats.StatsRow = Me.cBlob.FileStats.Stats.FindByID(clFileInfo.enInfoType.FileName.ToString)
            Dim rowStatExt As clFileStats.StatsRow = Me.cBlob.FileStats.Stats.FindByID(clFileInfo.enInfoType.FileExtension.ToString)
            Dim sExt As String = If(rowStatExt Is Nothing OrElse rowStatExt.IsPropertyValueNull, String.Empty, rowStatExt.PropertyValue)
            Me.diaSave.FileName = If(rowStat Is Nothing OrElse rowStat.IsPropertyValueNull, String.Empty, rowStat.PropertyValue)
            Me.diaSave.Filter = If(String.IsNullOrEmpty(sExt), String.Empty, String.Format("*.{0}|*.{0}|", sExt.TrimStart("."c))) & "*.*|*.*"
            If Me.diaSave.ShowDialog(Me) <> DialogResult.OK OrElse String.IsNullOrEmpty(Me.diaSave.FileName) Then Return True

            If Not String.IsNullOrEmpty(sURL) Then
                boRet = Me.priObjectDownload(Me.diaSave.FileName, sURL)
            Else
                boRet = priSaveObjectToFile(Me.diaSave.FileName)
            End If
        Catch ex As Exception
            boRet = False
            BaseApp.Current.EventMan.Generate(ex)
        End Try
        Return boRet
    End Function

    ''' <summary>
    ''' Deletes the resource of the selected document (the external row and its BLOB) after the user
    ''' confirms; the document stays.
    ''' </summary>
    Public Function ResourceDel() As Boolean
        Dim boRet As Boolean = True
        Try
            If (rowES Is Nothing AndAlso rowBLOB Is Nothing) OrElse Not Me.EnableControls Then Return True
            If BaseApp.Current.EventMan.Generate(12972, If(Me.SelectedNode Is Nothing, String.Empty, Me.SelectedNode.Text)) Then
                If BaseApp.Current.EventMan.Display <> enMsgBoxResult.yes Then Return True
            End If
            If rowBLOB IsNot Nothing Then
                If rowES IsNot Nothing Then rowES.SetGUIDF_fraBLOBNull()
                If rowBLOB.GetdocFTEsternoRows.Length = 0 Then rowBLOB.Delete()
                rowBLOB = Nothing
            End If
            If rowES IsNot Nothing Then
                rowES.Delete()
                rowES = Nothing
            End If
            Me.picOggetto.Image = Nothing
            Me.picAnteprima.Image = Nothing
            priRefreshDatiDocumentoEsterno()
        Catch ex As Exception
            boRet = False
            BaseApp.Current.EventMan.Generate(ex)
            BaseApp.Current.EventMan.Display()
        End Try
        Return boRet
    End Function

    ''' <summary>
    ''' Writes the resource's content to sFile: the stored object (compressed when the row says so),
    ''' or the text of a note. False when there is nothing stored locally.
    ''' </summary>
    Private Function priSaveObjectToFile(ByVal sFile As String) As Boolean
        If rowBLOB Is Nothing Then Return False
        If Not rowBLOB.IsOggettoNull Then
            Dim boCompresso As Boolean = rowES IsNot Nothing AndAlso Not rowES.IsflCompressoNull AndAlso rowES.flCompresso
            Return Me.cBlob.SaveToFile(rowBLOB.Oggetto, boCompresso, sFile)
        End If
        If Not rowBLOB.IsDSNull Then
            File.WriteAllText(sFile, rowBLOB.DS)
            Return True
        End If
        Return False
    End Function

#End Region

End Class
