' Builds an EPUB technical dossier from a cemfuDataSet by walking companies, then their projects,
' then their machines, then each machine's dossier entries. Init unzips a template package into
' TempPath and fills the book metadata. Each level writes one HTML page by merging a body into a
' lazily loaded template through Info.SetPage and proSaveFile, and returns the topic that becomes
' the parent of the next level. Info.SubFolder is shared state: machine separators point it at a
' per-machine folder, while company and project separators reset it. priFinalize then rewrites the
' package manifests and zips TempPath into FileName.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.Sharp
Imports Jallavik.Framework.Data
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO

Namespace Export.ePUB

	Public Class commandEPUBFascicoloTecnico
		Inherits commandEPUB
		Implements ICommandExporter

		''' <summary>
		''' Page templates are cached after their first load from the unzipped package. An empty
		''' string means "not loaded yet", so a missing or empty template file is re-read on every
		''' call and that page type is not written.
		''' </summary>
		Dim sSingleSeparatorTemplate As String = String.Empty
		''' <summary>
		''' Shared by the DC and DF pages, which both load empty-dc.html.
		''' </summary>
		Dim sSingleDichiarazioneTemplate As String = String.Empty
		Dim sSingleTargaTemplate As String = String.Empty
		''' <summary>
		''' Shared by the AS requirement cards and the N01/N02 norms page, which both use
		''' empty-vr.html.
		''' </summary>
		Dim sSingleSchedaTemplate As String = String.Empty

		''' <summary>
		''' Backing field for Preview, created on first access.
		''' </summary>
		Dim cPreview As absPreview = Nothing

		''' <summary>
		''' Latches after a successful Init, so the package is unzipped and the metadata set once
		''' per instance. Later SaveFile calls reuse them even if dsExternal has been replaced
		''' since.
		''' </summary>
		Private boInit As Boolean = False
		''' <summary>
		''' While True, the export is deferred. Switching it back to False in the property setter
		''' runs a full SaveFile.
		''' </summary>
		Private boSuspendWriting As Boolean = False

		''' <summary>
		''' Passes Nothing as the key value to the base command.
		''' </summary>
		Public Sub New(ByVal name As String)
			MyBase.New(name, Nothing)
		End Sub
		Public Sub New(ByVal name As String, ByVal keyValue As Object, ByVal ParamArray childTables() As String)
			MyBase.New(name, keyValue, childTables)
		End Sub

		''' <summary>
		''' Default renderer for dossier documents, built once with BLOBMan and this command. Being
		''' Overridable, a derived command can supply another absPreview.
		''' </summary>
		Public Overridable ReadOnly Property Preview As absPreview
			Get
				If cPreview Is Nothing Then
					cPreview = New clPreviewHTMLSimple(BLOBMan, Me)
				End If
				Return cPreview
			End Get
		End Property

#Region "Funzioni Generiche"

		''' <summary>
		''' Returns False without side effects when dsExternal is not a cemfuDataSet. Otherwise the
		''' metadata source is chosen by checking, in order, for a single Macchina, Progetto or
		''' Azienda row. Any exception is logged and leaves boInit False, so the next SaveFile
		''' retries.
		''' </summary>
		Private Function Init() As Boolean
			If Not boInit Then
				Try
					If (Not dsExternal Is Nothing) AndAlso (TypeOf dsExternal Is cemfuDataSet) Then

						Dim ds As cemfuDataSet = dsExternal
						' Everything read later (the opf\empty-*.html templates, content.opf,
						' toc.ncx, the iTunes plist and the cover) comes from this unzipped copy.
						BLOBMan.UnZipFile(My.Application.Info.DirectoryPath & "\Resources\EPUB\default-ft.epub", TempPath)
						Info.Artist = Application.CompanyName

						' The checks run in order, so a dataset with exactly one machine is
						' treated as a single-machine book even if it also holds a single project
						' or company.
						If ds.Macchina.Rows.Count = 1 Then
							'EPUB di macchina singola
							Dim rowMacchina As cemfuDataSet.MacchinaRow = ds.Macchina.Rows(0)
							' With CI "M01 " and Tipo "Press", the title becomes "M01 Press". With
							' a null CI and that Tipo, it becomes " Press".
							Info.Title = If(rowMacchina.IsCINull, String.Empty, rowMacchina.CI.Trim())
							If Not rowMacchina.IsTipoNull Then
								Info.Title &= " " & rowMacchina.Tipo.Trim
							End If
							Info.Genre = If(rowMacchina.IsTipoProdottoNull, BaseApp.GetString("Fascicolo Tecnico"), rowMacchina.TipoProdotto.Trim)
							Info.Description = String.Format(BaseApp.GetString("Fascicolo Tecnico per la macchina {0}"), Info.Title)
							Info.Subject = Info.Description
							Info.Language = "it-it"
							' Book identifier and publication ID both derive from the same row
							' GUID, so re-exporting the same machine yields the same identifiers.
							Info.GUID = GetSimpleGUID(rowMacchina.GUID)
							Info.PubID = GetSimpleGUID(rowMacchina.GUID)

						ElseIf ds.Progetto.Rows.Count = 1 Then
							'EPUB di progetto singolo
							Dim rowProgetto As cemfuDataSet.ProgettoRow = ds.Progetto.Rows(0)
							Info.Title = If(rowProgetto.IsCINull, String.Empty, rowProgetto.CI.Trim)
							If (Not rowProgetto.IsflLineaNull) AndAlso rowProgetto.flLinea Then
								Info.Genre = BaseApp.GetString("Progetto di linea")
							Else
								Info.Genre = BaseApp.GetString("Progetto")
							End If
							Info.Description = String.Format(BaseApp.GetString("Raccolta di macchine per il {0} '{1}'"), Info.Genre.ToLowerInvariant, Info.Title)
							Info.Subject = Info.Description
							Info.Language = "it-it"
							Info.GUID = GetSimpleGUID(rowProgetto.GUID)
							Info.PubID = GetSimpleGUID(rowProgetto.GUID)
						ElseIf ds.Azienda.Rows.Count = 1 Then
							'EPUB di azienda singola
							Dim rowAzienda As cemfuDataSet.AziendaRow = ds.Azienda.Rows(0)
							Info.Title = rowAzienda.RagioneSociale.Trim
							Info.Genre = BaseApp.GetString("Progetti")
							Info.Description = String.Format(BaseApp.GetString("Raccolta di macchine dell'azienda '{0}'"), Info.Title)
							Info.Subject = Info.Description
							Info.Language = "it-it"
							Info.GUID = GetSimpleGUID(rowAzienda.GUID)
							Info.PubID = GetSimpleGUID(rowAzienda.GUID)
						Else
							'EPUB di più aziende (improbabile :-D )
							Info.Title = BaseApp.GetString("Raccolta di macchine")
							Info.Genre = BaseApp.GetString("Progetti")
							Info.Description = BaseApp.GetString("Raccolta di macchine di differenti aziende")
							Info.Subject = Info.Description
							Info.Language = "it-it"
							' No single owner row exists here, so a fresh random GUID is used and
							' the identifiers differ on every export.
							Dim gAll As Guid = System.Guid.NewGuid()
							Info.GUID = GetSimpleGUID(gAll)
							Info.PubID = GetSimpleGUID(gAll)

						End If
						boInit = True
					End If

				Catch ex As Exception
					boInit = False
					BaseApp.Current.GlobalLogger.Append(ex)
				End Try
			End If

			Return boInit
		End Function

#End Region


#Region "Export SingleMache"

		''' <summary>
		''' Adds a top-level topic labelled with the escaped company name, stored as &lt;company
		''' GUID&gt;.html. It then writes a page with the name heading, optional BLOB text, a
		''' contact block, and site/email lines. The topic is returned even when the template is
		''' missing and no page is written.
		''' </summary>
		Private Function priSeparatorAzienda(ByVal rowAzienda As cemfuDataSet.AziendaRow) As ePUBTopic
			Dim sFilename As String = GetSimpleGUID(rowAzienda.GUID) & ".html"
			Dim sText As String
			' Resets the subfolder so the company page sits at the package root, not inside the
			' folder of a machine exported earlier.
			Info.SubFolder = String.Empty

			sText = BaseApp.ReplaceHTMLEntities(rowAzienda.RagioneSociale)
			Dim cChapter As ePUBTopic = Info.AppendTopic(sText, sFilename)
			cChapter.KeyWords = sText


			If sSingleSeparatorTemplate = String.Empty Then
				sSingleSeparatorTemplate = proLoadFile(TempPath & "\opf\empty-separator.html")
			End If

			If sSingleSeparatorTemplate <> String.Empty Then
				Dim sb As New StringBuilder(1024)
				sb.Append("<h1>")
				sb.Append(BaseApp.ReplaceHTMLEntities(rowAzienda.RagioneSociale))
				sb.AppendLine("</h1>")

				' The BLOB section is emitted only when a related fraBLOBRow exists. Its Oggetto
				' bytes are converted to HTML by SimpleHTMLFromByte.
				If Not rowAzienda.fraBLOBRow Is Nothing Then

					sb.AppendLine("<div id=""app""><p>")
					With rowAzienda.fraBLOBRow
						If Not .IsOggettoNull Then
							sb.AppendLine()
							sb.Append(SimpleHTMLFromByte(.Oggetto))
						End If
					End With
					sb.AppendLine("</p></div>")
				End If

				'inizio contatti
				sb.AppendLine("<div id=""con"">")
				' PIVA 
				If Not rowAzienda.IsPIVANull Then
					priAppend(sb, BaseApp.GetString("Partita IVA"), rowAzienda.PIVA)
				End If

				'Indirizzo
				If Not rowAzienda.IsIndirizzoNull Then
					priAppend(sb, BaseApp.GetString("Indirizzo"), rowAzienda.Indirizzo)
				End If

				'Città
				Dim sCitta As String = If(rowAzienda.IsCittaNull, String.Empty, rowAzienda.Citta)
				If Not rowAzienda.IsProvinciaNull Then
					sCitta &= " (" & rowAzienda.Provincia & ")"
				End If
				If Not rowAzienda.IsCAPNull Then
					sCitta &= " " & rowAzienda.CAP
				End If
				If Not rowAzienda.IsNazioneNull Then
					sCitta &= " " & rowAzienda.Nazione
				End If
				sCitta = sCitta.Trim
				If sCitta <> String.Empty Then
					priAppend(sb, BaseApp.GetString("Città"), sCitta)
				End If

				'Tel
				If Not rowAzienda.IsTelNull Then
					priAppend(sb, BaseApp.GetString("Tel."), rowAzienda.Tel)
				End If

				'Fax
				If Not rowAzienda.IsFaxNull Then
					priAppend(sb, BaseApp.GetString("Fax"), rowAzienda.Fax)
				End If

				sb.Append("<br />")
				sb.AppendLine("</div>")
				sb.AppendLine("<div id=""clear""></div>")
				'fine contatti

				If Not rowAzienda.IsSitoNull Then
					sb.Append("<p><i>" & BaseApp.ReplaceHTMLEntities(rowAzienda.Sito) & "</i></p>")
				End If
				If Not rowAzienda.IsEmailNull Then
					sb.Append("<p><i>" & BaseApp.ReplaceHTMLEntities(rowAzienda.Email) & "</i></p>")
				End If

				' SetPage merges the body into the template for this topic. An empty result means
				' nothing is saved.
				Dim sPage As String = Info.SetPage(sSingleSeparatorTemplate, sb.ToString, cChapter)
				If sPage <> String.Empty Then
					proSaveFile(cChapter, sPage)
				End If
			End If

			Return cChapter
		End Function

		''' <summary>
		''' Adds a project topic under the company topic, stored as &lt;project GUID&gt;.html at the
		''' root. When CI is null, the topic label is a single space and the page has no heading.
		''' </summary>
		Private Function priSeparatorProgetto(ByVal rowProgetto As cemfuDataSet.ProgettoRow, ByVal nParent As ePUBTopic) As ePUBTopic
			Dim sFilename As String = GetSimpleGUID(rowProgetto.GUID) & ".html"
			Info.SubFolder = String.Empty
			Dim sText As String = If(rowProgetto.IsCINull, " ", BaseApp.ReplaceHTMLEntities(rowProgetto.CI))
			Dim cChapter As ePUBTopic = Info.AppendTopic(sText, sFilename, nParent)
			cChapter.KeyWords = sText

			If sSingleSeparatorTemplate = String.Empty Then
				sSingleSeparatorTemplate = proLoadFile(TempPath & "\opf\empty-separator.html")
			End If

			If sSingleSeparatorTemplate <> String.Empty Then
				Dim sb As New StringBuilder(1024)
				If Not rowProgetto.IsCINull Then
					sb.Append("<h1>")
					sb.Append(BaseApp.ReplaceHTMLEntities(rowProgetto.CI))
					sb.AppendLine("</h1>")
				End If

				If Not rowProgetto.IsDSNull Then
					sb.Append("<p>" & BaseApp.ReplaceHTMLEntities(rowProgetto.DS) & "</p>")
				End If
				If (Not rowProgetto.IsflLineaNull) AndAlso rowProgetto.flLinea Then
					sb.Append("<p><i>" & BaseApp.GetString("Progetto di linea") & "</i></p>")
				End If

				' Dates are passed as objects so that priAppend formats them with the
				' application's date format.
				If Not rowProgetto.IsdtInizioNull Then
					priAppend(sb, BaseApp.GetString("Inizio"), rowProgetto.dtInizio)
				End If
				If Not rowProgetto.IsdtFineNull Then
					priAppend(sb, BaseApp.GetString("Termine"), rowProgetto.dtFine)
				End If
				If Not rowProgetto.IsdtScadenzaNull Then
					priAppend(sb, BaseApp.GetString("Scadenza"), rowProgetto.dtScadenza)
				End If

				'Genera il file 'vuoto' del separatore
				Dim sPage As String = Info.SetPage(sSingleSeparatorTemplate, sb.ToString, cChapter)
				If Not String.IsNullOrEmpty(sPage) Then
					proSaveFile(cChapter, sPage)
				End If
			End If

			Return cChapter
		End Function

		''' <summary>
		''' Adds a machine topic under the project topic. It also points Info.SubFolder at a folder
		''' named after the machine GUID and creates it under OPF, so the dossier pages written
		''' afterwards belong to that folder until something resets it.
		''' </summary>
		Private Function priSeparatorMacchina(ByVal rowMacchina As cemfuDataSet.MacchinaRow, ByVal nParent As ePUBTopic) As ePUBTopic
			Dim sGUID_Macchina As String = GetSimpleGUID(rowMacchina.GUID)
			Dim sFilename As String = sGUID_Macchina & ".html"
			Info.SubFolder = sGUID_Macchina
			IO.Directory.CreateDirectory(TempPath & "\OPF\" & sGUID_Macchina)

			Dim sCI As String = If(rowMacchina.IsCINull, String.Empty, BaseApp.ReplaceHTMLEntities(rowMacchina.CI).Trim)
			Dim sTipo As String = If(rowMacchina.IsTipoNull, String.Empty, BaseApp.ReplaceHTMLEntities(rowMacchina.Tipo).Trim)
			' The separator appears only when both parts are non-empty. CI "M01" with Tipo "Press"
			' gives "M01 - Press", while CI "M01" with no Tipo gives "M01".
			Dim sSep As String = If(sCI = String.Empty Or sTipo = String.Empty, String.Empty, " - ")

			Dim cChapter As ePUBTopic = Info.AppendTopic(sCI & sSep & sTipo, sFilename, nParent)
			cChapter.KeyWords = cChapter.Text
			' The page lives one folder below the root, so the stylesheet path is made relative to
			' the parent folder.
			cChapter.CSS = "../" & cChapter.CSS

			If String.IsNullOrEmpty(sSingleSeparatorTemplate) Then
				sSingleSeparatorTemplate = proLoadFile(TempPath & "\opf\empty-separator.html")
			End If

			If sSingleSeparatorTemplate <> String.Empty Then
				Dim sb As New StringBuilder(1024)
				If Not rowMacchina.IsCINull Then
					sb.Append("<h1>")
					sb.Append(BaseApp.ReplaceHTMLEntities(rowMacchina.CI))
					sb.AppendLine("</h1>")
				End If

				If Not rowMacchina.IsDSNull Then
					priAppend(sb, BaseApp.GetString("Descrizione"), rowMacchina.DS)
				End If

				If Not rowMacchina.IsTipoProdottoNull Then
					priAppend(sb, BaseApp.GetString("Prodotto"), rowMacchina.TipoProdotto)
				End If
				If Not rowMacchina.IsTipoNull Then
					priAppend(sb, BaseApp.GetString("Tipo"), rowMacchina.Tipo)
				End If

				If Not rowMacchina.IsMatricolaNull Then
					priAppend(sb, BaseApp.GetString("Serie/matricola"), rowMacchina.Matricola)
				End If
				If Not rowMacchina.IsAnnoNull Then
					priAppend(sb, BaseApp.GetString("Anno di costruzione"), rowMacchina.Anno)
				End If
				If Not rowMacchina.IsdtRevisioneNull Then
					priAppend(sb, BaseApp.GetString("Revisione"), rowMacchina.dtRevisione)
				End If

				If Not rowMacchina.IsDenoCommercialeNull Then
					priAppend(sb, BaseApp.GetString("Denominazione commerciale"), rowMacchina.DenoCommerciale)
				End If
				If Not rowMacchina.IsUsoNull Then
					priAppend(sb, BaseApp.GetString("Uso previsto"), rowMacchina.Uso)
				End If

				If Not rowMacchina.IsMarchioNull Then
					priAppend(sb, BaseApp.GetString("Marchio"), rowMacchina.Marchio)
				End If

				'Genera il file 'vuoto' del separatore
				Dim sPage As String = Info.SetPage(sSingleSeparatorTemplate, sb.ToString, cChapter)
				If Not String.IsNullOrEmpty(sPage) Then
					proSaveFile(cChapter, sPage)
				End If
			End If

			Return cChapter

		End Function

		''' <summary>
		''' Adds one dossier entry as a child of the machine topic. NodoDX/NodoSX are passed to
		''' AppendTopic, with 0 when null. Only a visible entry gets a page, and the page type is
		''' chosen by Tipo. The topic is always returned, so the caller can report progress even for
		''' hidden entries.
		''' </summary>
		Private Function priEsportaFT(ByVal rowFT As cemfuDataSet.FascicoloTecnicoRow, ByVal nParent As ePUBTopic) As ePUBTopic
			Dim sFilename As String = GetSimpleGUID(rowFT.GUID) & ".html"

			Dim sTitolo As String = If(rowFT.IsTitoloNull, String.Empty, BaseApp.ReplaceHTMLEntities(rowFT.Titolo).Trim())
			Dim sCI As String = If(rowFT.IsCINull, String.Empty, BaseApp.ReplaceHTMLEntities(rowFT.CI).Trim)
			Dim sSep As String = If(sCI = String.Empty Or sTitolo = String.Empty, String.Empty, " - ")
			Dim sLocalizzaizone As String = If(rowFT.IsLocalizzazioneNull, String.Empty, rowFT.Localizzazione.Trim.ToUpperInvariant)

			Dim gcNodoDX As Integer = If(rowFT.IsNodoDXNull, 0, rowFT.NodoDX)
			Dim gcNodoSX As Integer = If(rowFT.IsNodoSXNull, 0, rowFT.NodoSX)

			Dim cChapter As ePUBTopic = Info.AppendTopic(sCI & sSep & sTitolo, sFilename, nParent, gcNodoDX, gcNodoSX)
			Dim sTipo As String = If(Not rowFT.IsTipoNull, rowFT.Tipo.ToUpperInvariant, String.Empty)
			Dim sStato As String = If(Not rowFT.IsStatoNull, rowFT.Stato.ToUpperInvariant, String.Empty)

			cChapter.KeyWords = cChapter.Text
			cChapter.CSS = "../" & cChapter.CSS
			' Stato "HID" can only hide an entry. It never makes visible a topic that AppendTopic
			' created hidden.
			If cChapter.Visible Then
				cChapter.Visible = (sStato <> "HID")
			End If

			If cChapter.Visible Then
				' Localization is reduced to two values: empty or "it" selects IT, and any other
				' code, e.g. "de" becoming "DE", selects EN for the Preview renderer.
				If sLocalizzaizone = String.Empty Or sLocalizzaizone = "IT" Then
					Preview.Localizzazione = "IT"
				Else
					Preview.Localizzazione = "EN"
				End If

				' DC, DF, AS and MC entries require at least one related document row, because
				' First() throws on an empty array. Unlisted types fall back to a plain separator
				' page.
				Select Case sTipo
					Case "CAP", "S10", "S20", "S30", "S40", "S50", "S60" ' Copertina, Sezioni
						priSeparatorFT(rowFT, cChapter)
					Case "FT1", "FT2", "FT3" 'Foglio
						priSeparatorFT(rowFT, cChapter)
					Case "DC1", "DC2", "DC3", "DC4" ' Dichiarazioni
						priEsportaFTDC(rowFT.GetdocFTDCRows().First(), cChapter)
					Case "DF1", "DI2", "DF2", "DF3" 'Foglio di montaggio
						priEsportaFTDF(rowFT.GetdocFTDFRows().First(), cChapter)
					' Card types get the entry's own separator page first, then one child page per
					' applicable requirement.
					Case "AS1", "AS2", "AX1", "AX2", "CKL" 'Schede
						priSeparatorFT(rowFT, cChapter)
						priEsportaFTAS(rowFT.GetdocFTASRows().First(), cChapter)
					Case "MC1", "MC2" 'Targhe CE
						priEsportaFTMC(rowFT.GetdocFTMCRows().First(), cChapter)
					Case "DOC", "XLS", "PPT", "PDF", "PIC", "RTF", "TXT"
						priSeparatorFT(rowFT, cChapter)
					Case "USR"
						priSeparatorFT(rowFT, cChapter)
					Case "N01", "N02" ' Legenda, Note Legali
						priEsportaNorme(rowFT, cChapter)
					Case Else
						priSeparatorFT(rowFT, cChapter)
				End Select
			End If

			Return cChapter
		End Function

		''' <summary>
		''' Writes a generic page with the topic label as heading and the description when it is not
		''' blank. Returns proSaveFile's result, or False when the template or merged page is empty.
		''' </summary>
		Private Function priSeparatorFT(ByVal rowFT As cemfuDataSet.FascicoloTecnicoRow, ByVal nTopic As ePUBTopic) As Boolean
			Dim boRet As Boolean = False
			If sSingleSeparatorTemplate = String.Empty Then
				sSingleSeparatorTemplate = proLoadFile(TempPath & "\opf\empty-separator.html")
			End If

			If sSingleSeparatorTemplate <> String.Empty Then
				Dim sb As New StringBuilder(1024)

				'Genera il testo del separatore
				sb.Append("<h1>")
				' The topic label is inserted as is, because priEsportaFT already built it from
				' HTML-escaped values.
				sb.Append(nTopic.Text)
				sb.AppendLine("</h1>")
				If Not rowFT.IsDSNull AndAlso Not String.IsNullOrEmpty(rowFT.DS.Trim) Then
					priAppend(sb, BaseApp.GetString("Descrizione"), rowFT.DS)
				End If

				'Genera il file 'vuoto' del separatore
				Dim sPage As String = Info.SetPage(sSingleSeparatorTemplate, sb.ToString, nTopic)
				If sPage <> String.Empty Then
					boRet = proSaveFile(nTopic, sPage)
				End If
			End If

			Return boRet
		End Function

		''' <summary>
		''' Renders a declaration through Preview.GetDC against the whole dataset and saves it into
		''' the entry's own topic. Returns False when the template or merged page is empty.
		''' </summary>
		Private Function priEsportaFTDC(ByVal rowDoc As cemfuDataSet.docFTDCRow, ByVal nTopic As ePUBTopic) As Boolean
			Dim boRet As Boolean = False
			Dim ds As cemfuDataSet = dsExternal

			If sSingleDichiarazioneTemplate = String.Empty Then
				sSingleDichiarazioneTemplate = proLoadFile(TempPath & "\opf\empty-dc.html")
			End If
			If sSingleDichiarazioneTemplate <> String.Empty Then
				Dim sPage As String = Preview.GetDC(rowDoc, ds)
				Dim sSaveData As String = Info.SetPage(sSingleDichiarazioneTemplate, sPage, nTopic)
				If Not String.IsNullOrEmpty(sSaveData) Then
					boRet = proSaveFile(nTopic, sSaveData)
				End If
			End If

			Return boRet
		End Function

		''' <summary>
		''' Same flow as priEsportaFTDC, but rendered by Preview.GetDF while reusing the declaration
		''' template.
		''' </summary>
		Private Function priEsportaFTDF(ByVal rowDoc As cemfuDataSet.docFTDFRow, ByVal nTopic As ePUBTopic) As Boolean
			Dim boRet As Boolean = False
			Dim ds As cemfuDataSet = dsExternal

			If sSingleDichiarazioneTemplate = String.Empty Then
				sSingleDichiarazioneTemplate = proLoadFile(TempPath & "\opf\empty-dc.html")
			End If
			If sSingleDichiarazioneTemplate <> String.Empty Then
				Dim sPage As String = Preview.GetDF(rowDoc, ds)
				Dim sSaveData As String = Info.SetPage(sSingleDichiarazioneTemplate, sPage, nTopic)
				If Not String.IsNullOrEmpty(sSaveData) Then
					boRet = proSaveFile(nTopic, sSaveData)
				End If
			End If
			Return boRet

		End Function

		''' <summary>
		''' Same flow for CE plates, rendered by Preview.GetMC into the plate template.
		''' </summary>
		Private Function priEsportaFTMC(ByVal rowDoc As cemfuDataSet.docFTMCRow, ByVal nTopic As ePUBTopic) As Boolean
			Dim boRet As Boolean = False
			Dim ds As cemfuDataSet = dsExternal

			If sSingleTargaTemplate = String.Empty Then
				sSingleTargaTemplate = proLoadFile(TempPath & "\opf\empty-mc.html")
			End If
			If sSingleTargaTemplate <> String.Empty Then
				Dim sPage As String = Preview.GetMC(rowDoc, ds)
				Dim sSaveData As String = Info.SetPage(sSingleTargaTemplate, sPage, nTopic)
				If Not String.IsNullOrEmpty(sSaveData) Then
					boRet = proSaveFile(nTopic, sSaveData)
				End If
			End If

			Return boRet
		End Function

		''' <summary>
		''' Emits one child page per requirement of the document's norm, in NodoSX order, for
		''' requirements with a non-blank DS whose card for this document is marked Applicabile. The
		''' return value is the save result of the last card only, and stays False when no card is
		''' written.
		''' </summary>
		Private Function priEsportaFTAS(ByVal rowDoc As cemfuDataSet.docFTASRow, ByVal nTopicDoc As ePUBTopic) As Boolean
			Dim boRet As Boolean = False

			Dim gcGUID_Norma As Guid = rowDoc.GUID_Norma
			Dim gcGUID_Doc As Guid = rowDoc.GUID
			Dim sTipoDoc As String = rowDoc.FascicoloTecnicoRow.Tipo

			Dim ds As cemfuDataSet = dsExternal
			' Selects requirements by matching GUIDP_Norma against the GUID's text form, sorted by
			' NodoSX so the pages follow the requirement tree.
			Dim aReq() As cemfuDataSet.RequisitoRow = ds.Requisito.Select(" GUIDP_Norma = '" & gcGUID_Norma.ToString() & "' ", " NodoSX ASC ")

			If sSingleSchedaTemplate = String.Empty Then
				sSingleSchedaTemplate = proLoadFile(TempPath & "\opf\empty-vr.html")
			End If

			If sSingleSchedaTemplate <> String.Empty Then
				For Each rowRequisito As cemfuDataSet.RequisitoRow In aReq
					If Not rowRequisito.IsDSNull AndAlso rowRequisito.DS.Trim <> String.Empty Then
						' Picks this document's card among the requirement's cards. A requirement
						' without one gives Nothing and is skipped.
						Dim rowScheda As cemfuDataSet.docFTASSchedaRow =
						(From scheda In rowRequisito.GetdocFTASSchedaRows() Where scheda.GUIDP_DOC = gcGUID_Doc Select scheda).FirstOrDefault

						If (Not rowScheda Is Nothing) AndAlso (Not rowScheda.IsApplicabileNull) AndAlso (rowScheda.Applicabile()) Then
							Dim sFilename As String = GetSimpleGUID(rowScheda.GUID) & ".html"
							Dim sTitolo As String = If(rowRequisito.IsTitoloNull, String.Empty, BaseApp.ReplaceHTMLEntities(rowRequisito.Titolo).Trim)
							Dim sCI As String = If(rowRequisito.IsCINull, String.Empty, BaseApp.ReplaceHTMLEntities(rowRequisito.CI).Trim)
							Dim sSep As String = If(sCI = String.Empty Or sTitolo = String.Empty, String.Empty, " - ")
							Dim cChapter As ePUBTopic = Info.AppendTopic(sCI & sSep & sTitolo, sFilename, nTopicDoc)
							cChapter.KeyWords = sCI
							cChapter.CSS = "../" & cChapter.CSS

							' Checklist documents (CKL) use the checklist card layout, all other
							' card types the standard one.
							Dim sPage As String = If(sTipoDoc = "CKL", Preview.GetCardVRCKL(rowRequisito, rowScheda), Preview.GetCardVR(rowRequisito, rowScheda))

							Dim SchedaHeader As String = Preview.GetCardHeader(rowScheda)
							Dim sSaveData As String = Info.SetPage(sSingleSchedaTemplate, sPage, cChapter)
							' The card template carries an {appcon} placeholder that SetPage
							' leaves alone. Here it is filled with the card header.
							sSaveData = sSaveData.Replace("{appcon}", SchedaHeader)
							boRet = proSaveFile(cChapter, sSaveData)
						End If
					End If
				Next
			End If

			Return boRet
		End Function

		''' <summary>
		''' Lists the norms linked to the entry's machine, grouped under a heading per Area. When
		''' none are linked, it writes a notice instead. rowFT must have a parent MacchinaRow.
		''' </summary>
		Private Function priEsportaNorme(ByVal rowFT As cemfuDataSet.FascicoloTecnicoRow, ByVal nTopic As ePUBTopic) As Boolean
			Dim boRet As Boolean = False

			If sSingleSchedaTemplate = String.Empty Then
				sSingleSchedaTemplate = proLoadFile(TempPath & "\opf\empty-vr.html")
			End If

			If sSingleSchedaTemplate <> String.Empty Then
				' Inizio creazione pagina

				Dim sb As New Text.StringBuilder(1024)
				Dim ds As cemfuDataSet = dsExternal
				Dim rowMacchina As cemfuDataSet.MacchinaRow = rowFT.MacchinaRow

				Dim dt As cemfuDataSet.NormaDataTable = ds.Norma
				Dim drRelazioni() As cemfuDataSet.relMacchinaNormaRow = rowMacchina.GetrelMacchinaNormaRows()

				' The join emits one row per relation, so a norm linked to the machine twice would
				' be listed twice.
				Dim Results = From nor As cemfuDataSet.NormaRow In dt
							  Join rel As cemfuDataSet.relMacchinaNormaRow In drRelazioni
							  On nor.GUID Equals rel.GUID_Norma
							  Select nor
							  Order By If(nor.IsAreaNull(), String.Empty, nor.Area)

				' This ordering by Area and then CI, with null treated as empty, is the one the
				' loop below sees.
				Dim OrderedResults = From nor As cemfuDataSet.NormaRow In Results
									 Order By If(nor.IsAreaNull(), String.Empty, nor.Area), If(nor.IsCINull(), String.Empty, nor.CI)

				If Not OrderedResults Is Nothing AndAlso OrderedResults.Count > 0 Then

					sb.Append("<p>")
					sb.Append("Norme applicate per la macchina " & If(rowMacchina.IsCINull, String.Empty, BaseApp.ReplaceHTMLEntities(rowMacchina.CI)) & ".")
					sb.AppendLine("</p>")

					Dim sHeader As String = "<div class=""header3""><h3 class=""p_Heading3""><span class=""f_Heading3"">{0}</span></h3></div>"
					Dim sOldGroup As String = String.Empty
					For Each rowNorma As cemfuDataSet.NormaRow In OrderedResults
						Dim sGroup As String = If(rowNorma.IsAreaNull, String.Empty, BaseApp.ReplaceHTMLEntities(rowNorma.Area.Trim))
						Dim sCI As String = If(rowNorma.IsCINull, String.Empty, rowNorma.CI)
						Dim sDS As String = If(rowNorma.IsDSNull, String.Empty, rowNorma.DS)
						' A heading is written only when the escaped area changes and is
						' non-empty. Empty areas sort first, so areas "", "A", "A", "B" produce no
						' heading, then "A", then "B".
						If sGroup <> sOldGroup And sGroup <> String.Empty Then
							sb.AppendFormat(sHeader, sGroup)
							sb.AppendLine()
							sOldGroup = sGroup
						End If
						' CI is the bold label and DS the value. priAppend escapes both.
						priAppend(sb, sCI, sDS)
					Next
				Else
					sb.Append("<p>")
					sb.Append("Nessuna norma selezionata per la macchina " & If(rowMacchina.IsCINull, String.Empty, BaseApp.ReplaceHTMLEntities(rowMacchina.CI)) & ".")
					sb.AppendLine("</p>")

				End If

				' Pagina creata, la salviamo
				Dim sPage As String = Info.SetPage(sSingleSchedaTemplate, sb.ToString, nTopic)
				If Not String.IsNullOrEmpty(sPage) Then
					' The norms page has no header block, so the {appcon} placeholder is removed.
					sPage = sPage.Replace("{appcon}", String.Empty)
					boRet = proSaveFile(nTopic, sPage)
				End If
			End If

			Return boRet
		End Function

#End Region

		''' <summary>
		''' Appends one paragraph with an optional bold label and an escaped value. Dates use the
		''' row-editor date-time format, Booleans become localized true/false words, and anything
		''' else uses ToString, so objValue must not be Nothing. An empty value still yields a
		''' label-only paragraph.
		''' </summary>
		Private Sub priAppend(ByRef sb As StringBuilder, ByVal sField As String, ByVal objValue As Object)
			sb.Append("<p>")
			If sField <> String.Empty Then
				sb.Append("<b>")
				sb.Append(BaseApp.ReplaceHTMLEntities(sField))
				sb.Append("</b>:")
			End If

			Dim sValue As String = String.Empty
			If TypeOf objValue Is Date Then
				sValue = String.Format(BaseApp.Current.ThemeMan.ApplicationDateFormat(Framework.UI.EasyRender.ApplicationUIElement.RowEditorDateTime), objValue)
			ElseIf TypeOf objValue Is Boolean Then
				sValue = If(CBool(objValue), BaseApp.GetString("Vero"), BaseApp.GetString("Falso"))
			Else
				sValue = objValue.ToString()
			End If

			If sValue.ToString <> String.Empty Then
				sb.Append(BaseApp.ReplaceHTMLEntities(sValue))
			End If
			sb.Append("</p>")
		End Sub

		''' <summary>
		''' Must run after all pages are written, since the manifest and TOC are generated from the
		''' topics collected in Info. It returns the zip result.
		''' </summary>
		Private Function priFinalize() As Boolean
			Dim cMD5 As New MD5CryptoServiceProvider

			Dim sContent As String = proLoadFile(TempPath & "\content.opf")
			' The manifest is rewritten before hashing, so Info.Hash reflects the final
			' content.opf.
			Using sw As New StreamWriter(TempPath & "\content.opf", False, System.Text.Encoding.UTF8)
				sw.Write(Info.SetContent(sContent))
			End Using
			Info.Hash = BitConverter.ToString(cMD5.ComputeHash(BLOBMan.ConvertToByte(TempPath & "\content.opf"))).Replace("-", String.Empty)
			' The cover hash is taken before proSaveDefaultCover writes the cover, so it is
			' computed on the cover file as unzipped from the template.
			Info.CoverHash = BitConverter.ToString(cMD5.ComputeHash(BLOBMan.ConvertToByte(TempPath & "\opf\cover.png"))).Replace("-", String.Empty)

			Dim sToc As String = proLoadFile(TempPath & "\toc.ncx")
			Using sw As New StreamWriter(TempPath & "\toc.ncx", False, System.Text.Encoding.UTF8)
				sw.Write(Info.SetTOC(sToc))
			End Using

			Dim sTI As String = proLoadFile(TempPath & "\iTunesMetadata.plist")
			Using sw As New StreamWriter(TempPath & "\iTunesMetadata.plist", False, System.Text.Encoding.UTF8)
				sw.Write(Info.SetiTunesMetadata(sTI))
			End Using

			proSaveDefaultCover(TempPath & "\OPF\cover.png", Info.Title, Info.Description)

			'Cancellazione file temporanei
			File.Delete(TempPath & "\iTunesMetadata.plist")
			File.Delete(TempPath & "\opf\empty-vr.html")
			File.Delete(TempPath & "\opf\empty-separator.html")
			File.Delete(TempPath & "\opf\empty-dc.html")
			File.Delete(TempPath & "\opf\empty-mc.html")
			Return BLOBMan.ZipDirectory(TempPath, FileName)
		End Function

#Region "Interface ICommandExporter"

		''' <summary>
		''' Created on first assignment with an initial capacity of 10.
		''' </summary>
		Private dicExportConfig As Dictionary(Of String, String) = Nothing

		''' <summary>
		''' Reading "*" returns the stored keys joined by commas, e.g. "a,b". An unknown key or an
		''' empty store returns an empty string. Writing ignores an empty key and "*", and
		''' overwrites an existing value.
		''' </summary>
		Public Property ExportConfig(ByVal sKey As String) As String Implements ICommandExporter.ExportConfig
			Get
				Dim sRet As String = String.Empty
				If (Not dicExportConfig Is Nothing) AndAlso dicExportConfig.Count > 0 Then
					If sKey = "*" Then
						For Each sKey In dicExportConfig.Keys
							If Not String.IsNullOrEmpty(sRet) Then
								sRet &= "," & sKey
							Else
								sRet = sKey
							End If
						Next

					ElseIf Not dicExportConfig.TryGetValue(sKey, sRet) Then
						sRet = String.Empty
					End If
				End If

				Return sRet
			End Get
			Set(value As String)
				If Not String.IsNullOrEmpty(sKey) AndAlso sKey <> "*" Then
					If dicExportConfig Is Nothing Then
						dicExportConfig = New Dictionary(Of String, String)(10)
					End If
					If dicExportConfig.ContainsKey(sKey) Then
						dicExportConfig(sKey) = value
					Else
						dicExportConfig.Add(sKey, value)
					End If
				End If
			End Set
		End Property

		''' <summary>
		''' Setting the same value does nothing. Only a change from True to False triggers the
		''' deferred full export.
		''' </summary>
		Public Property SuspendWriting As Boolean Implements ICommandExporter.SuspendWriting
			Get
				Return boSuspendWriting
			End Get
			Set(value As Boolean)
				If boSuspendWriting <> value Then
					boSuspendWriting = value
					If Not boSuspendWriting Then
						SaveFile()
					End If
				End If
			End Set
		End Property

		''' <summary>
		''' This exporter reports False, and its per-row SaveFile overload writes nothing.
		''' </summary>
		Public ReadOnly Property OneByOne As Boolean Implements ICommandExporter.OneByOne
			Get
				Return False
			End Get
		End Property

		''' <summary>
		''' Runs the whole export. Returns False when Init fails, otherwise priFinalize's result;
		''' individual page save results are not collected. The progress stack is cleared first,
		''' then one bar per nesting level is pushed sized to its row count and popped after that
		''' level's loop.
		''' </summary>
		Public Function SaveFile() As Boolean Implements ICommandExporter.SaveFile
			Dim boRet As Boolean = False
			If Init() Then
				Dim ds As cemfuDataSet = dsExternal

				'Aggiungo i files necessari
				Progress.PopAll()
				' Registers the status icons and CE plate image used by the rendered pages.
				Info.AppendPicture("StatoDELs24", "png")
				Info.AppendPicture("StatoTERs24", "png")
				Info.AppendPicture("StatoZZZs24", "png")
				Info.AppendPicture("TargaCE", "png")

				' Companies are sorted by name. Below them, rows are filtered by the parent GUID's
				' text: projects sorted by CI, machines by flLinea and then CI, and entries by
				' NodoSX so the dossier keeps its tree order.
				Dim aAziende() As cemfuDataSet.AziendaRow = CType(ds.Azienda.Select(String.Empty, " RagioneSociale ASC "), cemfuDataSet.AziendaRow())
				Progress.PushProgressBar(aAziende.Length)
				For Each azienda As cemfuDataSet.AziendaRow In aAziende
					Dim gcGUID_Azienda As Guid = azienda.GUID


					Dim cAziendaView As ePUBTopic = priSeparatorAzienda(azienda)
					Dim aPrgs() As cemfuDataSet.ProgettoRow = CType(ds.Progetto.Select("GUIDP_Azienda = '" & gcGUID_Azienda.ToString() & "' ", " CI ASC "), cemfuDataSet.ProgettoRow())
					Progress.PushProgressBar(aPrgs.Length)
					For Each progetto As cemfuDataSet.ProgettoRow In aPrgs
						Dim gcGUID_Progetto As Guid = progetto.GUID

						Dim cPrgView As ePUBTopic = priSeparatorProgetto(progetto, cAziendaView)

						Dim aMacs() As cemfuDataSet.MacchinaRow = CType(ds.Macchina.Select("GUIDP_Progetto = '" & gcGUID_Progetto.ToString() & "' ", " flLinea ASC, CI ASC "), cemfuDataSet.MacchinaRow())
						Progress.PushProgressBar(aMacs.Length)
						For Each macchina As cemfuDataSet.MacchinaRow In aMacs
							Dim gcGUID_Macchina As Guid = macchina.GUID


							Dim cMacView As ePUBTopic = priSeparatorMacchina(macchina, cPrgView)

							Dim aFTs() As cemfuDataSet.FascicoloTecnicoRow = CType(ds.FascicoloTecnico.Select("GUIDP_Macchina = '" & gcGUID_Macchina.ToString() & "' ", " NodoSX ASC "), cemfuDataSet.FascicoloTecnicoRow())
							Progress.PushProgressBar(aFTs.Length)
							For Each rowFT As cemfuDataSet.FascicoloTecnicoRow In aFTs
								Dim cFTView As ePUBTopic = priEsportaFT(rowFT, cMacView)
								If cFTView IsNot Nothing Then
									Progress.UpdateProgressBar(cFTView.Text)
								End If
							Next
							Progress.PopProgressBar()

							Progress.UpdateProgressBar(cMacView.Text)

						Next
						Progress.PopProgressBar()
						Progress.UpdateProgressBar(cPrgView.Text)
						' After a project's machines, SubFolder still points at the last machine
						' folder. It is cleared here before the next project or company is
						' processed.
						Info.SubFolder = String.Empty 'Forzo il nome del Folder su Empty
					Next
					Progress.PopProgressBar()
					Progress.UpdateProgressBar(cAziendaView.Text)
				Next
				Progress.PopProgressBar()
				boRet = priFinalize()

			End If
			Return boRet
		End Function

		''' <summary>
		''' Per-row export is not performed here. It only logs the row's table name and reports
		''' success.
		''' </summary>
		Public Function SaveFile(ByRef row As System.Data.DataRow) As Boolean Implements ICommandExporter.SaveFile
			BaseApp.Current.GlobalLogger.AppendLine("EPUB", "commandEPUBFascicoloTecnico.SaveFile: " & row.Table.TableName)
			Return True
		End Function

		''' <summary>
		''' Sets the destination archive path and runs the full export.
		''' </summary>
		Public Function SaveFile(ByVal sDestinationFileName As String) As Boolean Implements ICommandExporter.SaveFile
			FileName = sDestinationFileName
			Return SaveFile()
		End Function

		''' <summary>
		''' Sets both the destination and the source dataset before exporting. Because Init latches,
		''' a new dataset does not refresh metadata already set on this instance.
		''' </summary>
		Public Function SaveFile(ByVal sDestinationFileName As String, ByRef dsDestination As System.Data.DataSet) As Boolean Implements ICommandExporter.SaveFile
			FileName = sDestinationFileName
			dsExternal = dsDestination
			Return SaveFile()
		End Function

		''' <summary>
		''' Replaces the source dataset and exports to the current FileName.
		''' </summary>
		Public Function SaveFile(ByRef dsDestination As System.Data.DataSet) As Boolean Implements ICommandExporter.SaveFile
			dsExternal = dsDestination
			Return SaveFile()
		End Function

#End Region

	End Class

End Namespace
