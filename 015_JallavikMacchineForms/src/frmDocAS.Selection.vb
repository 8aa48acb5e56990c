' Backs the selection state of the document form: which document, card (scheda) and VR row are
' current, plus the matching status-bar counters and tree navigation. Setting SelectedDocument
' fills in localisation, CI and Tipologia, and the Tipologia setter then reconfigures labels and
' menus. Setting SelectedCard redraws the applicability and conformity icons through
' priRefreshIcon. ResourceSave writes attached BLOB resources to disk, either from local bytes or
' through a file-sharing download whose completion callback stores the bytes in VirtualCache. The
' proSelectAndUnSelect functions add or remove VR links to norPericolo and norCartello rows,
' creating shadow copies of master rows as needed.
Imports System.Text
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.PGBar
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.Export
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Events
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Datasets
Imports System.Windows.Forms.TreeNode

Partial Public Class frmDocAS
	Inherits frmDoc
	Implements ISupportsEdit,IWinManagerReferenceSelection(Of cemfuDataSet.docFTASSchedaVRRow), IWinManagerReferenceWindow


#Region "... Properties ..."

#Region "... Declarations ..."

#Region "... docFTASScheda ..."

#Region "... Documento e AS ..."

#End Region

#End Region

#End Region

#End Region

#Region "... Menu ..."

#End Region

#Region "... IWinManagerStatusBar ..."

#End Region

#Region "Properties"

#End Region

#Region "... Public Methods ..."

	''' <summary>
	''' Commits any pending grid edit before the selection moves, but only when a row is being
	''' assigned; assigning Nothing skips EndEdit. OnSelectedVRChanged fires only when the reference
	''' actually differs, so assigning the same row twice raises nothing.
	''' </summary>
	Private Property SelectedRow As cemfuDataSet.docFTASSchedaVRRow Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTASSchedaVRRow).SelectedRow
		Get
			Return Me.rowSelectedVR
		End Get
		Set(value As cemfuDataSet.docFTASSchedaVRRow)
			If Not value Is Nothing Then
				Me.grdVR.EndEdit()
			End If
			If Not value Is Me.rowSelectedVR Then
				Me.rowSelectedVR = value
				Me.OnSelectedVRChanged(value)
			End If
		End Set
	End Property

	Public Property SelectedCard As cemfuDataSet.docFTASSchedaRow
		Protected Set(value As cemfuDataSet.docFTASSchedaRow)
			Me.rowSelectedCard = value
			' A card that is not a chapter gets its icon and details redrawn. A chapter instead
			' hides the applicability button, the VR tabs, the note editor and the footer.
			If Not Me.SelectedNode.IsCapitolo Then
				Call Me.priRefreshIcon()
				Call Me.priRefreshCardDetails()
			Else
				Me.buApp.Visible = False
				Me.tabVR.Visible = False
				' The handler is detached while the RTF is cleared so that clearing in code does
				' not count as a user edit, then it is reattached. VB matches the new delegate to
				' the attached one by target and method.
				RemoveHandler Me.rtfEditorNote.RTFTextChanged, New EventHandler(AddressOf Me.rtfEditorNote_RTFTextChanged)
				Me.rtfEditorNote.Rtf = String.Empty
				AddHandler Me.rtfEditorNote.RTFTextChanged, New EventHandler(AddressOf Me.rtfEditorNote_RTFTextChanged)
				Me.rtfEditorNote.Visible = False
				Me.barFooter.Visible = False
			End If
		End Set
		Get
			Return Me.rowSelectedCard
		End Get
	End Property

	Public Property SelectedDocument As cemfuDataSet.FascicoloTecnicoRow
		Protected Set(value As cemfuDataSet.FascicoloTecnicoRow)
			Me.rowSelectedDocument = value
			' Missing values fall back to "IT" and "AS2". Localizzazione is trimmed and
			' upper-cased, Tipo is only upper-cased. Tipologia is assigned last, so its setter's
			' side effects run after CI is already set.
			If Not value Is Nothing Then
				Me.sLocalizzazioneDocumento = If(value.IsLocalizzazioneNull, "IT", value.Localizzazione.Trim().ToUpperInvariant())
				Me.CI = If(value.IsCINull, String.Empty, value.CI)
				Me.Tipologia = If(value.IsTipoNull, "AS2", value.Tipo.ToUpperInvariant())
			Else
				Me.sLocalizzazioneDocumento = String.Empty
				Me.CI = String.Empty
				Me.Tipologia = String.Empty
			End If
		End Set
		Get
			Return Me.rowSelectedDocument
		End Get
	End Property

	Public ReadOnly Property LocalizzazioneDocumento As String
		Get
			Return Me.sLocalizzazioneDocumento
		End Get
	End Property

	Public Property Tipologia As String
		Protected Set
			' The UI is reconfigured only when the value changes. VB string comparison treats
			' Nothing as "", so an initial String.Empty assignment does nothing, while a first
			' "AS2" takes the Else branch.
			If Me.sTipologia <> Value Then
				Me.sTipologia = Value
				If Me.sTipologia = "CKL" Then
					Me.sVRQLocale = BaseApp.GetString("CKL-")
					Me.mnuFileExportField.Visible = False
					Me.labCEN.Text = BaseApp.GetString("Commenti | Altro")
					Me.labNormeA.Text = BaseApp.GetString("Norme") & ":"
				Else
					Me.sVRQLocale = BaseApp.GetString("VRQ-")
					Me.mnuFileExportField.Visible = True
				End If
			End If
		End Set
		Get
			Return Me.sTipologia
		End Get
	End Property

	Public Property FSProfile As clFileSharingProfile
		Set
			' A profile that is present but disabled is handled exactly like Nothing: the field is
			' cleared and the info panel is hidden.
			If Not Value Is Nothing AndAlso Value.Enabled Then
				Me.cFSProfile = Value
				Me.panFSInfo.Visible = True
				Me.panFSInfo.Text = Me.cFSProfile.Server
				Me.panFSInfo.ToolTipText = Me.cFSProfile.ToString
			Else
				Me.cFSProfile = Nothing
				Me.panFSInfo.Visible = False
			End If
		End Set
		Get
			Return Me.cFSProfile
		End Get
	End Property

#Region "IWinManagerUnifiedDoc"

	''' <summary>Contiene il GUIDP della macchina, quando apre questo nodo passa questo valore.</summary>
	''' <value></value>
	''' <returns>Una stringa tipo 4486A714-79A7-4046-9B6F-926EC6015C2E</returns>
	''' <remarks></remarks>
	Public Property GUIDP_Macchina As Guid
		Get
			Return gGUIDP_Macchina
		End Get
		Protected Set(value As Guid)
			gGUIDP_Macchina = value
		End Set
	End Property

	''' <summary>Contiene il GUIDP del progetto, quando apre questo nodo passa questo valore.</summary>
	''' <value></value>
	''' <returns>Una stringa tipo 4486A714-79A7-4046-9B6F-926EC6015C2E</returns>
	''' <remarks>Potrebbe essere vuoto in caso di condivisione del documento da file system</remarks>
	Public Property GUIDP_Progetto As Guid
		Get
			Return gGUIDP_Progetto
		End Get
		Protected Set(value As Guid)
			gGUIDP_Progetto = value
		End Set
	End Property

	''' <summary>Contiene il GUIDP dell'azienda, quando apre questo nodo passa questo valore.</summary>
	''' <value></value>
	''' <returns>Una stringa tipo 4486A714-79A7-4046-9B6F-926EC6015C2E</returns>
	''' <remarks>Potrebbe essere vuoto in caso di condivisione del documento da file system</remarks>
	Public Property GUIDP_Azienda As Guid
		Get
			Return gGUIDP_Azienda
		End Get
		Protected Set(value As Guid)
			gGUIDP_Azienda = value
		End Set
	End Property

	''' <summary>Contiene il GUID dell'elemento del documento che è attualmente selezionato.</summary>
	''' <value></value>
	''' <returns>Una stringa tipo 4486A714-79A7-4046-9B6F-926EC6015C2E</returns>
	''' <remarks></remarks>
	Public Property GUIDSelected As Guid
		Get
			Return Me.gGUIDSelected
		End Get
		Protected Set(value As Guid)
			Me.gGUIDSelected = value
			' Syncing to the tree happens only when isSync is set and the GUID is non-empty. The
			' card is looked up by GUID, and tree nodes are searched recursively by the key
			' GUID_Requisito.ToString. Each match is expanded and selected in turn, so with
			' several matches the last one stays selected.
			If Me.isSync AndAlso Me.gGUIDSelected <> Guid.Empty Then
				Dim rowSchedaAS As cemfuDataSet.docFTASSchedaRow = DirectCast(Me.ConsumerDataSource, cemfuDataSet).docFTASScheda.FindByGUID(Me.gGUIDSelected)
				If Not rowSchedaAS Is Nothing Then
					Dim rowsNode() As TreeNode
					rowsNode = Me.tvStruttura.Nodes.Find(rowSchedaAS.GUID_Requisito.ToString, True)
					For Each nodARequisito In rowsNode
						If Not nodARequisito Is Nothing Then
							nodARequisito.Expand()
							nodARequisito.EnsureVisible()
							Me.tvStruttura.SelectedNode = nodARequisito
						End If
					Next
				End If
			End If
		End Set
	End Property

	''' <summary>Numero di schede nel documento in stato di "Non esaminata"</summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property SchedeNonEsaminate As Integer
		Get
			Return Me.iSchedeNonEsaminate
		End Get
		Set(value As Integer)
			' Each counter setter also writes the value into its status panel and hides the panel
			' at zero. Going from 1 to 0 therefore hides it.
			Me.iSchedeNonEsaminate = value
			Me.panSchedeNonEsaminate.Text = value
			Me.panSchedeNonEsaminate.Visible = value > 0
		End Set
	End Property

	''' <summary>Numero di schede nel documento in stato di "Non Applicabile"</summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property SchedeNonApplicabili As Integer
		Get
			Return Me.iSchedeNonApplicabili
		End Get
		Set(value As Integer)
			Me.iSchedeNonApplicabili = value
			Me.panSchedeNonApplicabili.Text = value
			Me.panSchedeNonApplicabili.Visible = value > 0
		End Set
	End Property

	''' <summary>Numero di schede nel documento in stato di "Applicabile"</summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property SchedeApplicabili As Integer
		Get
			Return Me.iSchedeApplicabili
		End Get
		Set(value As Integer)
			Me.iSchedeApplicabili = value
			Me.panSchedeApplicabili.Text = value
			Me.panSchedeApplicabili.Visible = value > 0
		End Set
	End Property

	''' <summary>Numero di schede nel documento in stato di "Conforme"</summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property SchedeConformi As Integer
		Get
			Return Me.iSchedeConformi
		End Get
		Set(value As Integer)
			Me.iSchedeConformi = value
			Me.panSchedeConformi.Text = value
			Me.panSchedeConformi.Visible = value > 0
		End Set
	End Property

	''' <summary>Numero di schede nel documento in stato di "Non Conforme"</summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property SchedeNonConformi As Integer
		Get
			Return Me.iSchedeNonConformi
		End Get
		Set(value As Integer)
			Me.iSchedeNonConformi = value
			Me.panSchedeNonConformi.Text = value
			Me.panSchedeNonConformi.Visible = value > 0
		End Set
	End Property

	''' <summary>
	''' A Guid.Empty argument saves every fraBLOB row whose Note contains "FS.URL" to a temp file,
	''' with no dialog. The return values are discarded, so this path returns False. Any other GUID
	''' saves that single row through a save dialog and returns its result.
	''' </summary>
	Public Function ResourceSave(gGUID As Guid) As Boolean
		Dim boOK As Boolean
		Dim myData As cemfuDataSet
		Dim rowBLOB As cemfuDataSet.fraBLOBRow

		boOK = False
		myData = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
		If gGUID = Guid.Empty Then
			For Each rowBLOB In myData.fraBLOB.Select(" Note LIKE '%FS.URL%' ", String.Empty)
				Call Me.ResourceSave(rowBLOB, False)
			Next
		Else
			rowBLOB = myData.fraBLOB.FindByGUID(gGUID)
			If Not rowBLOB Is Nothing Then
				boOK = Me.ResourceSave(rowBLOB, True)
			End If
		End If
		Return boOK
	End Function

	''' <summary>
	''' Returns True only if the local write succeeds, or if AppendDownload accepts the download; a
	''' remote file's bytes are handled later in the callback. A profile without download rights
	''' raises event 9965 with its CI. A row without Note stops the process early.
	''' </summary>
	Public Function ResourceSave(rowB As cemfuDataSet.fraBLOBRow, boFileName As Boolean) As Boolean
		Dim boRet As Boolean
		Dim boOK As Boolean
		Dim rowS As clFileStats.StatsRow
		Dim sPath As String
		Dim sServer As String

		boRet = False
		boOK = True
		If Not rowB Is Nothing Then
			' Verifiche preliminari
			If Not Me.FSProfile Is Nothing AndAlso Not Me.FSProfile.CanDownload Then
				Call BaseApp.Current.EventMan.Generate(9965, Me.FSProfile.CI)
				boOK = False
			Else
				boOK = Not rowB.IsNoteNull AndAlso Not String.IsNullOrEmpty(rowB.Note)
			End If
			If boOK Then
				' Note is parsed into FileStats, and the "FS.URL" stat gives the server. An empty
				' server means the bytes are read from the row's Oggetto column.
				Call Me.cBlob.FileStats.ReadString(rowB.Note)
				rowS = Me.cBlob.FileStats.Stats.FindByID("FS.URL")
				sServer = If(rowS Is Nothing, String.Empty, rowS.PropertyValue)
				' Verifiche preliminari
				If Me.FSProfile Is Nothing And sServer <> String.Empty Then
					Call BaseApp.Current.EventMan.Generate(9966, sServer)
					boOK = False
				End If
				If boOK Then
					rowS = Me.cBlob.FileStats.Stats.FindByID(clFileInfo.enInfoType.FileExtension.ToString)
					Dim sNameLoc As String = String.Empty
					Dim sExtLoc As String = String.Empty
					Dim sTypeLoc As String = String.Empty

					If boFileName Then
						Dim rowSName As clFileStats.StatsRow = Me.cBlob.FileStats.Stats.FindByID(clFileInfo.enInfoType.FileName.ToString)
						Dim rowSType As clFileStats.StatsRow = Me.cBlob.FileStats.Stats.FindByID(clFileInfo.enInfoType.FileType.ToString)

						' Chiedere al CallerWindow...
						sNameLoc = If(rowSName Is Nothing, String.Empty, rowSName.PropertyValue)
						' Example: FileType "PDF" and extension ".pdf" give the filter "PDF
						' (*.PDF)|*.pdf" with DefaultExt ".pdf". With no extension stat the
						' pattern is ".*", DefaultExt is left empty and the type label falls back
						' to the localised "Tutti i file".
						sExtLoc = If(rowS Is Nothing, ".*", rowS.PropertyValue)
						sTypeLoc = If(rowSType Is Nothing, BaseApp.GetString("Tutti i file"), rowSType.PropertyValue)
						Dim sFilter As String = sTypeLoc & " (*" & sExtLoc.ToUpperInvariant() & ")|*" & sExtLoc
						With Me.diaSave
							.DefaultExt = If(sExtLoc = ".*", String.Empty, sExtLoc)
							.FileName = sNameLoc
							.Filter = sFilter
							If .ShowDialog() = Windows.Forms.DialogResult.OK Then
								sPath = .FileName
								boOK = Not String.IsNullOrEmpty(sPath)
							Else
								boOK = False
							End If
						End With
					Else
						' The bulk path skips the dialog and writes to a new temp file named with
						' the stored extension, or with an empty one if none is stored.
						sExtLoc = If(rowS Is Nothing, String.Empty, rowS.PropertyValue)
						sPath = TempFiles.AddFile(sExtLoc)
						boOK = True
					End If
					If boOK Then
						If String.IsNullOrEmpty(sServer) Then
							If Not rowB.IsOggettoNull Then
								boRet = Me.cBlob.SaveToFile(rowB.Oggetto, False, sPath)
							End If
						Else
							' The lambda runs when the download finishes. It decrements the
							' traffic counter that CounterUp raised below, so the two stay paired.
							boRet = Me.FSProfile.AppendDownload(rowB.GUID, sPath, sServer, AddressOf Me.FS_CredentialsRequired, Sub(sender As Object, e As TaskCompletedEventArgs)
																								Try
																									' Aggiorno lo stato della connessione tcp/ip
																									clFileSharingConnectionManager.Traffic.CounterDown(Me)
																									' Faccio vedere il lavoro fatto
																									clFileSharingConnectionManager.Traffic.ShowDownload(e.GUID)

																									' On success the downloaded file is read into bytes
																									' and stored in VirtualCache under the download
																									' GUID. An existing row is overwritten; a new row is
																									' added only while it is still Detached. Exceptions
																									' in the callback are reported through EventMan and
																									' never reach the caller.
																									If e.ErrorException Is Nothing Then
																										Dim myData As cemfuDataSet
																										Dim rowVC As cemfuDataSet.VirtualCacheRow

																										myData = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
																										rowVC = myData.VirtualCache.FindByGUID(e.GUID)
																										If rowVC Is Nothing Then
																											rowVC = myData.VirtualCache.NewVirtualCacheRow()
																											rowVC.GUID = e.GUID
																										End If
																										rowVC.Oggetto = Me.cBlob.ConvertToByte(e.LocalFile)
																										If rowVC.RowState = DataRowState.Detached Then
																											myData.VirtualCache.AddVirtualCacheRow(rowVC)
																										End If
																									Else
																										Call BaseApp.Current.EventMan.Display()
																									End If
																								Catch ex As Exception
																									Call BaseApp.Current.EventMan.Generate(ex)
																									Call BaseApp.Current.EventMan.Display()
																								End Try
																							End Sub)
							' Counter and download view are updated only when the download was
							' accepted, matching the CounterDown in the callback.
							If boRet Then
								clFileSharingConnectionManager.Traffic.CounterUp(Me)
								clFileSharingConnectionManager.Traffic.ShowDownload(rowB.GUID)
							End If
						End If
					End If
				End If
			End If
		End If
		Return boRet
	End Function

	''' <summary>
	''' Va al primo nodo disponibile, saltando i capitoli.
	''' Se uno esiste seleziona quello, altrimenti seleziona il primo.
	''' </summary>
	Public Sub GoToFirstNode()
		Dim nodoTrovato As clNodoNorma

		nodoTrovato = Nothing
		' If every node is a chapter, the first node is selected anyway. An empty or missing list
		' leaves the selection unchanged.
		If Me.lisIndexNodes IsNot Nothing AndAlso Me.lisIndexNodes.Count > 0 Then
			For Each nodoNuovo In Me.lisIndexNodes
				If nodoNuovo.IsCapitolo = False Then
					nodoTrovato = nodoNuovo
					Exit For
				End If
			Next
			If nodoTrovato Is Nothing Then   ' Seleziono il primo nodo, preso da Me.lisIndexNodes.
				nodoTrovato = Me.lisIndexNodes.Item(0)
			End If
			Me.tvStruttura.SelectedNode = nodoTrovato
		End If
	End Sub

	''' <summary>
	''' Va all'ultimo nodo disponibile, saltando gli ultimi capitoli.
	''' Se uno esiste seleziona quello, altrimenti seleziona l'ultimo.
	''' </summary>
	Public Sub GoToLastNode()
		Dim nodoTrovato As clNodoNorma
		Dim iUlt As Integer

		nodoTrovato = Nothing
		If Me.lisIndexNodes IsNot Nothing AndAlso Me.lisIndexNodes.Count > 0 Then
			' The list is scanned backwards from the end, falling back to the last node when all
			' are chapters.
			iUlt = Me.lisIndexNodes.Count - 1
			For iIndice = iUlt To 0 Step -1
				If Me.lisIndexNodes.Item(iIndice).IsCapitolo = False Then
					nodoTrovato = Me.lisIndexNodes.Item(iIndice)
					Exit For
				End If
			Next
			If nodoTrovato Is Nothing Then   ' Seleziono l'ultimo nodo, preso da Me.lisIndexNodes.
				nodoTrovato = Me.lisIndexNodes.Item(iUlt)
			End If
			Me.tvStruttura.SelectedNode = nodoTrovato
		End If
	End Sub

	''' <summary>
	''' Vai al nodo successivo non capitolo.
	''' Se lo trova ritorna True mantendo il tabVR.SelectedIndex, altrimenti con False se è già all'ultimo.
	''' </summary>
	''' <param name="node"></param>
	''' <returns></returns>
	Public Function GoToNextNode(ByVal node As clNodoNorma) As Boolean
		Dim boRet As Boolean
		Dim nodoTrovato As clNodoNorma
		Dim iIndice As Integer

		boRet = False
		nodoTrovato = Nothing
		' A node that is not in the list returns False with no change. Example: for [Cap A, Req1,
		' Cap B, Req2], starting at Req1 skips Cap B and selects Req2; starting at Req2 returns
		' False and the selection stays put.
		If Me.lisIndexNodes IsNot Nothing AndAlso Me.lisIndexNodes.Contains(node) = True Then
			iIndice = Me.lisIndexNodes.IndexOf(node)
			Do
				iIndice += 1
				If iIndice >= Me.lisIndexNodes.Count Then
					' Siamo oltre la fine, usciamo.
					Exit Do
				End If
				nodoTrovato = Me.lisIndexNodes.Item(iIndice)
				If nodoTrovato.IsCapitolo = False Then
					Me.tvStruttura.SelectedNode = nodoTrovato
					boRet = True
					Exit Do
				End If
			Loop
		End If
		Return boRet
	End Function

	''' <summary>
	''' Vai al nodo precedente non capitolo.
	''' Se trova un nodo non capitolo ritorna True mantendo il tabVR.SelectedIndex, altrimenti con False se è già il primo.
	''' </summary>
	''' <param name="node"></param>
	''' <returns></returns>
	Public Function GoToPrevNode(ByVal node As clNodoNorma) As Boolean
		Dim boRet As Boolean
		Dim nodoTrovato As clNodoNorma
		Dim iIndice As Integer

		boRet = False
		nodoTrovato = Nothing
		' Mirrors GoToNextNode, walking back from the node and skipping chapters; it returns False
		' when no earlier non-chapter node exists.
		If Me.lisIndexNodes IsNot Nothing AndAlso Me.lisIndexNodes.Contains(node) = True Then
			iIndice = Me.lisIndexNodes.IndexOf(node)
			Do
				iIndice -= 1
				If iIndice < 0 Then
					' Siamo prima dell'inizio, usciamo.
					Exit Do
				End If
				nodoTrovato = Me.lisIndexNodes.Item(iIndice)
				If nodoTrovato.IsCapitolo = False Then
					Me.tvStruttura.SelectedNode = nodoTrovato
					boRet = True
					Exit Do
				End If
			Loop
		End If
		Return boRet
	End Function

#End Region

	Protected ReadOnly Property RTFGenerator As clPreviewRTF
		Get
			' Created on first access and reused afterwards.
			If Me.cRTFGenerator Is Nothing Then
				Me.cRTFGenerator = New clPreviewRTF
			End If
			Return Me.cRTFGenerator
		End Get
	End Property

	Protected ReadOnly Property RTFInternal As ExtendedRichTextBox
		Get
			' Created lazily and kept for the life of the form.
			If Me.cRTFInternal Is Nothing Then
				Me.cRTFInternal = New ExtendedRichTextBox
			End If
			Return Me.cRTFInternal
		End Get
	End Property

	Protected Function GetTipologiaDS() As String
		Dim sTipo As String
		' Only "CKL" gives "Check list"; any other value, including empty, gives "Valutazione".
		sTipo = Me.sTipologia.ToUpperInvariant()
		If sTipo = "CKL" Then
			Return BaseApp.GetString("Check list")
		End If
		Return BaseApp.GetString("Valutazione")
	End Function

	Protected Overridable ReadOnly Property ToolWindowVR As IWinManagerToolWindow
		Get
			Dim ofaToolWindow As OpenToolFormEventArgs
			' The tool window is opened only once. The factory, data source, localisation and
			' Tipologia are read at the moment of the first successful open. If OpenToolLegacy
			' fails, Nothing is returned and the next access tries again.
			If Me.frmToolWindowVR Is Nothing Then
				ofaToolWindow = New OpenToolFormEventArgs(Me)
				ofaToolWindow.Parameters.Item("Factory") = Me.factory
				ofaToolWindow.Parameters.Item("DataSource") = Me.ConsumerDataSource
				ofaToolWindow.Parameters.Item("LocalizzazioneDocumento") = Me.LocalizzazioneDocumento
				ofaToolWindow.Parameters.Item("Tipologia") = Me.Tipologia
				If FormManager.FormManager(Of Core.WinManager.WinManager).Current.OpenToolLegacy(ofaToolWindow) = True Then
					Me.frmToolWindowVR = ofaToolWindow.ToolWindow
				End If
			End If
			Return Me.frmToolWindowVR
		End Get
	End Property

	''' <summary>
	''' Mette in relazione un cemdocDB che è già stato caricato in GUI col pericolo norme.
	''' Se rowVR non è passato usa SelectedRow.
	''' Esegue il lavoro sul DS del padre.
	''' </summary>
	''' <param name="rowPericolo"></param>
	''' <param name="boSelect"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overridable Function proSelectAndUnSelectPericolo(rowVR As cemfuDataSet.docFTASSchedaVRRow, rowPericolo As cemfuDataSet.norPericoloRow, boSelect As Boolean) As Boolean
		Dim boRet As Boolean
		Dim myData As cemfuDataSet
		Dim rowRel As cemfuDataSet.relVRPericoloRow
		Dim relRow As cemfuDataSet.relVRPericoloDataTable
		Dim rowNew As cemfuDataSet.norPericoloRow

		boRet = False
		myData = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
		Try
			If rowVR Is Nothing Then
				rowVR = Me.SelectedRow
			End If
			If Not rowVR Is Nothing AndAlso Not rowPericolo Is Nothing Then
				' A null Stato counts as "CRE". On select, an unlinked row that is not "SHA" is
				' turned into a shadow by GenerateShadowFromMaster, and the link points at that
				' shadow; a "SHA" row is linked as it is. Selecting something already linked
				' returns False and changes nothing.
				Dim sStato As String = If(rowPericolo.IsStatoNull, "CRE", rowPericolo.Stato)

				relRow = myData.relVRPericolo
				rowRel = relRow.FindByGUIDP_VRGUID_norPericolo(rowVR.GUID, rowPericolo.GUID)
				' A master being selected is also already linked when the entry holds one of its shadows.
				If rowRel Is Nothing AndAlso boSelect AndAlso sStato <> "SHA" Then rowRel = rowVR.GetrelVRPericoloRows().FirstOrDefault(Function(r) r.norPericoloRow IsNot Nothing AndAlso Not r.norPericoloRow.IsGUIDP_norPericoloMasterNull AndAlso r.norPericoloRow.GUIDP_norPericoloMaster = rowPericolo.GUID)
				If boSelect = True Then
					If rowRel Is Nothing Then
						rowNew = rowPericolo
						If sStato <> "SHA" Then
							rowNew = DataObjectFactoryAssistant.Instance(Me.factory).GenerateShadowFromMaster(myData, rowPericolo)
						End If
						If Not rowNew Is Nothing Then
							rowRel = relRow.NewrelVRPericoloRow
							rowRel.GUIDP_VR = rowVR.GUID
							rowRel.GUID_norPericolo = rowNew.GUID
							relRow.AddrelVRPericoloRow(rowRel)
							boRet = True
						End If
					End If
				Else
					' Unselect looks only at the exact GUID pair, so unselecting a master whose
					' entry holds its shadow finds no link and returns False. After deleting the
					' link, a "SHA" row is passed to RemoveNotReferencedRecord.
					If Not rowRel Is Nothing Then
						rowRel.Delete
						If sStato = "SHA" Then
							' Cancello lo shadow solo SE
							' non è più utilizzato...
							' In pratica non l'ho clonato, puoi cancellare il record!
							Call DataObjectFactoryAssistant.Instance(Me.factory).RemoveNotReferencedRecord(myData, rowPericolo)
						End If
						boRet = True
					End If
				End If
			End If
		Catch ex As Exception
			' Any exception is logged and reported as False; relation rows changed before the
			' failure stay as they are.
			boRet = False
			' Gestione dell'errore.
			BaseApp.Current.GlobalLogger.Append(ex)
		End Try
		Return boRet
	End Function

	''' <summary>
	''' Mette in relazione un cemdocDB che è già stato caricato in GUI col cartello norme.
	''' Se rowVR non è passato usa SelectedRow.
	''' Esegue il lavoro sul DS del padre.
	''' </summary>
	''' <param name="rowCartello"></param>
	''' <returns></returns>
	'''  <param name="boSelect"></param>
	''' <remarks></remarks>
	Protected Overridable Function proSelectAndUnSelectCartello(rowVR As cemfuDataSet.docFTASSchedaVRRow, rowCartello As cemfuDataSet.norCartelloRow, boSelect As Boolean) As Boolean
		Dim boRet As Boolean
		Dim myData As cemfuDataSet
		Dim rowRel As cemfuDataSet.relVRCartelloRow
		Dim relRow As cemfuDataSet.relVRCartelloDataTable
		Dim rowNew As cemfuDataSet.norCartelloRow

		boRet = False
		myData = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
		Try
			If rowVR Is Nothing Then
				rowVR = Me.SelectedRow
			End If
			If Not rowVR Is Nothing AndAlso Not rowCartello Is Nothing Then
				' Same select and unselect rules as for pericoli, applied to relVRCartello and
				' norCartello rows.
				Dim sStato As String = If(rowCartello.IsStatoNull, "CRE", rowCartello.Stato)

				relRow = myData.relVRCartello
				rowRel = relRow.FindByGUIDP_VRGUID_norCartello(rowVR.GUID, rowCartello.GUID)
				' A master being selected is also already linked when the entry holds one of its shadows.
				If rowRel Is Nothing AndAlso boSelect AndAlso sStato <> "SHA" Then rowRel = rowVR.GetrelVRCartelloRows().FirstOrDefault(Function(r) r.norCartelloRow IsNot Nothing AndAlso Not r.norCartelloRow.IsGUIDP_norCartelloMasterNull AndAlso r.norCartelloRow.GUIDP_norCartelloMaster = rowCartello.GUID)
				If boSelect = True Then
					If rowRel Is Nothing Then
						rowNew = rowCartello
						If sStato <> "SHA" Then
							rowNew = DataObjectFactoryAssistant.Instance(Me.factory).GenerateShadowFromMaster(myData, rowCartello)
						End If
						If Not rowNew Is Nothing Then
							rowRel = relRow.NewrelVRCartelloRow
							rowRel.GUIDP_VR = rowVR.GUID
							rowRel.GUID_norCartello = rowNew.GUID
							relRow.AddrelVRCartelloRow(rowRel)
							boRet = True
						End If
					End If
				Else
					If Not rowRel Is Nothing Then
						rowRel.Delete
						If sStato = "SHA" Then
							' Cancello lo shadow solo SE
							' non è più utilizzato...
							' In pratica non l'ho clonato, puoi cancellare il record!
							Call DataObjectFactoryAssistant.Instance(Me.factory).RemoveNotReferencedRecord(myData, rowCartello)
						End If
						boRet = True
					End If
				End If
			End If
		Catch ex As Exception
			' Exceptions are logged and reported as False, as in the pericolo version.
			boRet = False
			' Gestione dell'errore.
			BaseApp.Current.GlobalLogger.Append(ex)
		End Try
		Return boRet
	End Function

	''' <summary>Aggiorna icona e stato della scheda del requisito in cemfuDB.docFTASScheda.</summary>
	Private Function priRefreshIcon() As Boolean
		Dim boOK As Boolean
		Try
			boOK = True
			' Does nothing for a missing or chapter node. The result is False only when an
			' exception is logged.
			If Not Me.SelectedNode Is Nothing AndAlso Not Me.SelectedNode.IsCapitolo Then
				Dim bApplicabileOrig As Byte = 0

				If Not Me.SelectedCard Is Nothing Then
					' A missing card or a null Applicabile counts as 0. Because of this, the Case
					' 1 branch always has a card to read Conforme from.
					bApplicabileOrig = If(Me.SelectedCard.IsApplicabileNull, 0, Me.SelectedCard.Applicabile)
				End If
				' Applicabile is 1 for applicable, 255 for not applicable and anything else for
				' not examined. Conforme uses 1 and 255 the same way. The footer is hidden only
				' for unexamined applicability, and the conformity button is shown only for
				' applicable cards.
				Select Case bApplicabileOrig
					Case 1 ' Applicabile
						Me.buApp.Image = My.Resources.StatoTERs24
						Me.buApp.Text = BaseApp.GetString("Applicabile")
						Select Case If(Me.SelectedCard.IsConformeNull, 0, Me.SelectedCard.Conforme)
							Case 1 ' Conforme
								Me.picIcona.Image = My.Resources.ReqCon001s48
								Me.buCon.Image = My.Resources.StatoTERs24
								Me.buCon.Text = BaseApp.GetString("Conforme")
							Case 255 ' Non conforme
								Me.picIcona.Image = My.Resources.ReqCon255s48
								Me.buCon.Image = My.Resources.StatoCon255s24
								Me.buCon.Text = BaseApp.GetString("Non conforme")
							Case Else ' 0 - Non verificata
								Me.picIcona.Image = My.Resources.ReqCon000s48
								Me.buCon.Image = My.Resources.StatoZZZs24
								Me.buCon.Text = BaseApp.GetString("Conformità non esaminata")
						End Select
						Me.buCon.Visible = True
						Me.barFooter.Visible = True
					Case 255 ' Non applicabile
						Me.picIcona.Image = My.Resources.ReqApp255s48
						Me.buApp.Image = My.Resources.StatoDELs24
						Me.buApp.Text = BaseApp.GetString("Non applicabile")
						Me.buCon.Visible = False
						Me.barFooter.Visible = True
					Case Else ' 0 - Non verificato
						Me.picIcona.Image = My.Resources.ReqApp000s48
						Me.buApp.Image = My.Resources.StatoZZZs24
						Me.buApp.Text = BaseApp.GetString("Non esaminato")
						Me.buCon.Visible = False
						Me.barFooter.Visible = False
				End Select
				' Icona ed Applicabile.
				Me.buApp.Visible = True
				Me.panIcona.Visible = True

			End If
		Catch ex As Exception
			boOK = False
			' Gestione dell'errore.
			BaseApp.Current.GlobalLogger.Append(ex)
		End Try
		Return boOK
	End Function

	''' <summary>Aggiorna conteggi della barra di stato.</summary>
	Private Sub priRefreshCounters(iIndexOld As Integer, iIndexNew As Integer)
		' Indices run 1 to 5: non esaminate, non applicabili, applicabili, conformi, non conformi.
		' Any other index, such as 0, is ignored. Example: old 1 and new 4 decrement
		' SchedeNonEsaminate and increment SchedeConformi; equal indices change nothing.
		If iIndexNew <> iIndexOld Then
			Select Case iIndexOld 'RimuoviStato
				Case 1
					Me.SchedeNonEsaminate -= 1
				Case 2
					Me.SchedeNonApplicabili -= 1
				Case 3
					Me.SchedeApplicabili -= 1
				Case 4
					Me.SchedeConformi -= 1
				Case 5
					Me.SchedeNonConformi -= 1
			End Select
			Select Case iIndexNew ' AggiungiStato
				Case 1
					Me.SchedeNonEsaminate += 1
				Case 2
					Me.SchedeNonApplicabili += 1
				Case 3
					Me.SchedeApplicabili += 1
				Case 4
					Me.SchedeConformi += 1
				Case 5
					Me.SchedeNonConformi += 1
			End Select
		End If
	End Sub

	''' <summary>
	''' Aggiorna il primo box della barra di stato.
	''' </summary>
	Private Sub priRefreshPanelBar()
		Dim panSelezione As ToolStripStatusLabel

		panSelezione = Nothing
		' The priority is non esaminate, applicabili, conformi, non conformi, then non
		' applicabili. Example: 0 non esaminate, 2 applicabili and 3 conformi pick the applicabili
		' panel. With all counters at zero nothing is picked, and the old highlight is cleared.
		If Me.SchedeNonEsaminate > 0 Then
			panSelezione = Me.panSchedeNonEsaminate
		ElseIf Me.SchedeApplicabili > 0 Then
			panSelezione = Me.panSchedeApplicabili
		ElseIf Me.SchedeConformi > 0 Then
			panSelezione = Me.panSchedeConformi
		ElseIf Me.SchedeNonConformi > 0 Then
			panSelezione = Me.panSchedeNonConformi
		ElseIf Me.SchedeNonApplicabili > 0 Then
			panSelezione = Me.panSchedeNonApplicabili
		End If
		' Border styles are changed only when the highlighted panel switches: the previous panel
		' loses its border and the new one gets an etched left border.
		If Not Me.panFirstPanelScheda Is panSelezione Then ' Cambia.
			If Not Me.panFirstPanelScheda Is Nothing Then
				Me.panFirstPanelScheda.BorderSides = ToolStripStatusLabelBorderSides.None
			End If
			If Not panSelezione Is Nothing Then
				panSelezione.BorderSides = ToolStripStatusLabelBorderSides.Left
				panSelezione.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
			End If
			Me.panFirstPanelScheda = panSelezione
		End If
	End Sub

#End Region

End Class
