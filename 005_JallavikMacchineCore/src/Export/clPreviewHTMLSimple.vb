' Renders simple HTML fragments for three documents built from docFTDC, docFTDF and docFTMC rows
' (the last a CE marking plate), and for risk-assessment cards built from requirement and card
' rows. GetDC, GetDF, GetMC, GetCardVR and GetCardVRCKL each replace the shared sb builder on
' entry; GetCardHeader and the relation helpers build into local builders, and GetVRFields builds
' a plain string. Each pass gathers column values into string arrays, entity-encoding them, then
' appends headings and label/value paragraphs through priFormatTitle and priFormatBody, which add
' the tags and CSS classes. Rich-text columns go through the converter given to the constructor
' and exposed as Helper. Exceptions are logged through the global logger rather than rethrown, so
' callers receive partial or empty text.
Imports System.Data.DataSet
Imports System.Linq
Imports System.Text

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Core.UI

Namespace Export
''' <summary>
''' Implements the absPreview overrides with HTML output. When their boPlainText argument is True,
''' the risk-field helpers return plain text instead.
''' </summary>
Public Class clPreviewHTMLSimple
	Inherits absPreview

#Region " Constants, Fields, Member Variables ..."
	''' <summary>
	''' Converter for RTF columns and images. The constructor sets it once, and it is read only
	''' through Helper. If it is Nothing, each Helper call raises an exception inside the caller's
	''' Try, which logs it and returns partial or empty text.
	''' </summary>
	Private cHelper As IRtfToSimpleHtmlConverter = Nothing
	''' <summary>
	''' Output builder shared by GetDC, GetDF, GetMC, GetCardVR, GetCardVRCKL and priAppendAzienda.
	''' Each of those Get methods assigns a fresh builder on entry. priAppendAzienda only writes
	''' into the current one, so it must run inside one of them, and calls on one instance must not
	''' overlap.
	''' </summary>
	Private sb As StringBuilder = Nothing

	''' <summary>
	''' Heading styles for priFormatTitle. Values 1 to 6 give bare h1–h6 tags followed by a line
	''' break. The Header values give h tags with p_Heading/f_Heading classes, and HeaderH1 and
	''' HeaderH3 are also wrapped in a div. The Dic values give the p_DicHeading classes. Any value
	''' without its own Case, such as None, HeaderH5 or HeaderH6, renders as a plain paragraph.
	''' </summary>
	Public Enum enStiliTitolo
		None = 0
		H1 = 1
		H2 = 2
		H3 = 3
		H4 = 4
		H5 = 5
		H6 = 6

		HeaderH1 = 100
		HeaderH2 = 200
		HeaderH3 = 300
		HeaderH4 = 400
		HeaderH5 = 500
		HeaderH6 = 600

		DicH1 = 1000
		DicH2 = 2000
		DicH5 = 5000
		DicH6 = 6000
	End Enum

	''' <summary>
	''' Bit flags combined with Or and tested one by one in priFormatBody; the trailing comments
	''' give the HTML tag letter each flag produces. Only None makes priFormatBody add a paragraph,
	''' so any set flag yields inline markup meant to sit inside another paragraph.
	''' </summary>
	<Flags()> Public Enum enStiliCorpo As Short
		None = 0					'0	'
		Bold = 1					'1	'b
		Italic = 2				'2	'i
		Underline = 4			'4	'u
		StrikeThrough = 8	'8	's
	End Enum

#End Region

#Region " Ereditati da clPreviewBase ..."
	''' <summary>
	''' Builds the HTML for the declaration held in a docFTDC row. A first pass walks the
	''' FascicoloTecnico, Macchina, Progetto and Azienda parents, picks the directive variant and
	''' copies the needed columns, already encoded, into small arrays. A second pass prints sections
	''' in a fixed order: title, manufacturer, machine, directives, norms, Ute block, notified body,
	''' then place and date. Sections with empty values are left out rather than printed blank.
	''' </summary>
	Public Overrides Function GetDC(rowDC As cemfuDataSet.docFTDCRow, dsCEM As cemfuDataSet) As String
		Dim sRitorno As String = String.Empty
		' sDESE slots 0 to 5 hold the UteNome, UteIndirizzo, UteCitta, UteProvincia, UteCAP and
		' UteNazione columns; slot 6 is the combined city line built from slots 2 to 5.
		Dim sDESE() As String = New String(6) {}
		' sDEMA slots: 0 CI, 1 Tipo, 2 Matricola, 3 Anno, 4 formatted revision date, 5
		' DenoCommerciale, 6 Uso, 7 TipoProdotto. A slot stays Nothing when its column is null,
		' and the IsNullOrEmpty checks used when printing treat that as empty.
		Dim sDEMA() As String = New String(7) {}
		Dim colCAT As New List(Of String)
		Dim sAD As String = String.Empty
		' sREND slot 0 holds NormeTDS and slot 1 holds NormeNDS.
		Dim sREND() As String = New String(1) {}
		' sOCN slots hold OrgNome, OrgNumero, OrgIndirizzo and OrgCE, in that order.
		Dim sOCN() As String = New String(3) {}
		' Copy of OrgScelta. It stays 0, and the whole notified-body section is skipped, unless
		' the machine has flAllegatoIV set and OrgScelta is not null.
		Dim nOCSCE As Integer = 0

		' Defaults used when GUID_Norma is null: the row is then treated as variant 1, with the
		' DC1 property and report tables.
		Dim nTipoDir As Integer = 1
		Dim sProprietaGUID As String = "ProprietaDC1"
		Dim sReportGUID As String = "ReportDC1"

		' A fresh builder per call. The Finally block returns its contents, so a failure part-way
		' through still yields the sections appended before it.
		sb = New StringBuilder(1024)
		Try
			'*** Recupero i dati necessari ...
			Dim rowFT As cemfuDataSet.FascicoloTecnicoRow = Nothing
			Dim rowMC As cemfuDataSet.MacchinaRow = Nothing
			Dim rowAZ As cemfuDataSet.AziendaRow = Nothing
			' Any parent may be missing. rowFT, rowMC and rowAZ then stay Nothing, and later steps
			' test them before use, so a declaration without a machine or company still renders
			' its other sections.
			If (rowDC.FascicoloTecnicoRow IsNot Nothing) Then
				rowFT = rowDC.FascicoloTecnicoRow
				If (rowFT IsNot Nothing) AndAlso (rowFT.MacchinaRow IsNot Nothing) Then
					rowMC = rowFT.MacchinaRow
					If (rowMC.ProgettoRow IsNot Nothing) Then
						rowAZ = rowMC.ProgettoRow.AziendaRow
					End If
				End If
			End If

			' Variant selection. A GUID_Norma equal to the value GlobalGUID returns for "98/37/CE"
			' gives variant 1. Any other non-null value gives variant 2, or variant 3 when the
			' parent FascicoloTecnico has Tipo "DC3"; variants 2 and 3 share the DC2 tables.
			' Example: another GUID with rowFT.Tipo = "DC3" gives nTipoDir = 3 and sProprietaGUID
			' = "ProprietaDC2".
			If (Not rowDC.IsGUID_NormaNull) Then
				If (rowDC.GUID_Norma = BaseApp.Current.GlobalGUID("98/37/CE")) Then
					nTipoDir = 1
					sProprietaGUID = "ProprietaDC1"
					sReportGUID = "ReportDC1"
				Else
					sProprietaGUID = "ProprietaDC2"
					sReportGUID = "ReportDC2"
					If (rowFT IsNot Nothing) AndAlso (Not rowFT.IsTipoNull) AndAlso (rowFT.Tipo = "DC3") Then
						nTipoDir = 3
					Else
						nTipoDir = 2
					End If
				End If
			End If

			' The Ute columns are only read for variants 2 and 3, which are also the only ones
			' that print them; in variant 1 sDESE stays all Nothing.
			If (nTipoDir <> 1) Then
				If (Not rowDC.IsUteNomeNull) Then
					sDESE(0) = BaseApp.ReplaceHTMLEntities(rowDC.UteNome)
				Else
					sDESE(0) = String.Empty
				End If
				If (Not rowDC.IsUteIndirizzoNull) Then
					sDESE(1) = BaseApp.ReplaceHTMLEntities(rowDC.UteIndirizzo)
				Else
					sDESE(1) = String.Empty
				End If
				If (Not rowDC.IsUteCittaNull) Then
					sDESE(2) = BaseApp.ReplaceHTMLEntities(rowDC.UteCitta)
				Else
					sDESE(2) = String.Empty
				End If
				If (Not rowDC.IsUteProvinciaNull) Then
					sDESE(3) = BaseApp.ReplaceHTMLEntities(rowDC.UteProvincia)
				Else
					sDESE(3) = String.Empty
				End If
				If (Not rowDC.IsUteCAPNull) Then
					sDESE(4) = BaseApp.ReplaceHTMLEntities(rowDC.UteCAP)
				Else
					sDESE(4) = String.Empty
				End If
				If (Not rowDC.IsUteNazioneNull) Then
					sDESE(5) = BaseApp.ReplaceHTMLEntities(rowDC.UteNazione)
				Else
					sDESE(5) = String.Empty
				End If

				' Composes the city line, adding each part only when present. Example: Citta
				' "Town", Provincia "PR", CAP "12345", Nazione "Land" give "Town (PR) 12345 Land".
				' With Citta empty the line would start " (PR)", which Trim turns into "(PR) 12345
				' Land".
				sDESE(6) = sDESE(2)
				If (Not String.IsNullOrEmpty(sDESE(3))) Then
					sDESE(6) = sDESE(6) + " (" + sDESE(3) + ")"
				End If
				If (Not String.IsNullOrEmpty(sDESE(4))) Then
					sDESE(6) = sDESE(6) + " " + sDESE(4)
				End If
				If (Not String.IsNullOrEmpty(sDESE(5))) Then
					sDESE(6) = sDESE(6) + " " + sDESE(5)
				End If
				sDESE(6) = sDESE(6).Trim()
			End If

			' Most machine fields come from the Macchina row, but Matricola, DenoCommerciale and
			' Uso come from the declaration row; all of them are skipped when there is no machine
			' row. Anno is converted with ToString and not encoded. The revision date is put in
			' the application date format before encoding.
			If (rowMC IsNot Nothing) Then
				If (Not rowMC.IsCINull) Then
					sDEMA(0) = BaseApp.ReplaceHTMLEntities(rowMC.CI)
				End If
				If (nTipoDir <> 1) AndAlso (Not rowMC.IsTipoProdottoNull) Then
					sDEMA(7) = BaseApp.ReplaceHTMLEntities(rowMC.TipoProdotto)
				End If
				If (Not rowMC.IsTipoNull) Then
					sDEMA(1) = BaseApp.ReplaceHTMLEntities(rowMC.Tipo)
				End If
				If (Not rowDC.IsMatricolaNull) Then
					sDEMA(2) = BaseApp.ReplaceHTMLEntities(rowDC.Matricola)
				End If
				If (Not rowMC.IsAnnoNull) Then
					sDEMA(3) = rowMC.Anno.ToString()
				End If
				If (Not rowMC.IsdtRevisioneNull) Then
					sDEMA(4) = BaseApp.ReplaceHTMLEntities(BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowMC.dtRevisione))
				End If
				If (Not rowDC.IsDenoCommercialeNull) Then
					sDEMA(5) = BaseApp.ReplaceHTMLEntities(rowDC.DenoCommerciale)
				End If
				If (Not rowDC.IsUsoNull) Then
					sDEMA(6) = BaseApp.ReplaceHTMLEntities(rowDC.Uso)
				End If

				' The OrgScelta choice only counts when flAllegatoIV is non-null and True;
				' otherwise nOCSCE stays 0, even if the declaration row has its notified-body
				' columns filled.
				If (Not rowMC.IsflAllegatoIVNull) Then
					If (rowMC.flAllegatoIV) Then
						If (Not rowDC.IsOrgSceltaNull) Then
							nOCSCE = rowDC.OrgScelta
						End If
					End If
				End If

			End If

			' Variant 3 lists directives from docFTDCDato child rows instead of the property
			' table. It takes the rows of Tipo 'DIR' for the current Localizzazione and this
			' declaration's GUID, sorted by Ordine, and each one with a non-null DS adds its text.
			If (nTipoDir = 3) Then
				Dim tblDatiDirettive As cemfuDataSet.docFTDCDatoDataTable = dsCEM.docFTDCDato
				' DataTable.Select with the sort string returns the matching rows ordered by
				' Ordine. An empty result leaves colCAT empty, and the directive list is then not
				' printed.
				Dim sFilter As String = String.Format(" Localizzazione = '{0}' AND Tipo = 'DIR' AND GUIDP_docFTDC = '{1}' ", Localizzazione, rowDC.GUID.ToString())
				Dim row() As cemfuDataSet.docFTDCDatoRow = tblDatiDirettive.Select(sFilter, " Ordine ASC ")

				If (row IsNot Nothing) AndAlso (row.Length > 0) Then
					For Each dirDC As cemfuDataSet.docFTDCDatoRow In row
						If (Not dirDC.IsDSNull) Then
							colCAT.Add(BaseApp.ReplaceHTMLEntities(dirDC.DS))
						End If
					Next
				End If
			Else
				' Variants 1 and 2 take directive texts from the locale table named by
				' sProprietaGUID. Rows.Find looks up by the table's primary key, so that table
				' must have one. The row with key 10 is always tried; keys 20, 30, 40 and 50 are
				' tried only when flNorma01, flNorma02, flNorma03 and flNorma04 are True. A key
				' that is not found adds nothing.
				Dim tblProprieta As DataTable = BaseApp.Current.LocaleDataSet.Tables(sProprietaGUID)
				Dim rowProprieta As DataRow = Nothing

				rowProprieta = tblProprieta.Rows.Find(10)
				If (rowProprieta IsNot Nothing) Then
					' The property row's DS text goes in the second argument of proTrans, the slot
					' that elsewhere carries the literal default text; the result is encoded
					' before being listed.
					colCAT.Add(BaseApp.ReplaceHTMLEntities(proTrans("labDirettiva00", rowProprieta("DS").ToString(), sReportGUID, True)))
				End If
				If (Not rowDC.IsflNorma01Null) AndAlso (rowDC.flNorma01) Then
					rowProprieta = tblProprieta.Rows.Find(20)
					If (rowProprieta IsNot Nothing) Then
						colCAT.Add(BaseApp.ReplaceHTMLEntities(proTrans("labDirettiva01", rowProprieta("DS").ToString(), sReportGUID, True)))
					End If
				End If
				If (Not rowDC.IsflNorma02Null) AndAlso (rowDC.flNorma02) Then
					rowProprieta = tblProprieta.Rows.Find(30)
					If (rowProprieta IsNot Nothing) Then
						colCAT.Add(BaseApp.ReplaceHTMLEntities(proTrans("labDirettiva02", rowProprieta("DS").ToString(), sReportGUID, True)))
					End If
				End If
				If (Not rowDC.IsflNorma03Null) AndAlso (rowDC.flNorma03) Then
					rowProprieta = tblProprieta.Rows.Find(40)
					If (rowProprieta IsNot Nothing) Then
						colCAT.Add(BaseApp.ReplaceHTMLEntities(proTrans("labDirettiva03", rowProprieta("DS").ToString(), sReportGUID, True)))
					End If
				End If
				If (Not rowDC.IsflNorma04Null) AndAlso (rowDC.flNorma04) Then
					rowProprieta = tblProprieta.Rows.Find(50)
					If (rowProprieta IsNot Nothing) Then
						colCAT.Add(BaseApp.ReplaceHTMLEntities(proTrans("labDirettiva04", rowProprieta("DS").ToString(), sReportGUID, True)))
					End If
				End If
			End If
			' AltreDirettive is trimmed before encoding, so a value made only of spaces becomes
			' empty and the other-directives section is left out.
			If (Not rowDC.IsAltreDirettiveNull) Then
				sAD = BaseApp.ReplaceHTMLEntities(rowDC.AltreDirettive.Trim())
			End If

			If (Not rowDC.IsNormeTDSNull) Then
				sREND(0) = BaseApp.ReplaceHTMLEntities(rowDC.NormeTDS)
			End If
			If (Not rowDC.IsNormeNDSNull) Then
				sREND(1) = BaseApp.ReplaceHTMLEntities(rowDC.NormeNDS)
			End If

			' The notified-body columns are only read when an OrgScelta choice was taken above.
			If (nOCSCE <> 0) Then
				If (Not rowDC.IsOrgNomeNull) Then
					sOCN(0) = BaseApp.ReplaceHTMLEntities(rowDC.OrgNome)
				End If
				If (Not rowDC.IsOrgNumeroNull) Then
					sOCN(1) = BaseApp.ReplaceHTMLEntities(rowDC.OrgNumero)
				End If
				If (Not rowDC.IsOrgIndirizzoNull) Then
					sOCN(2) = BaseApp.ReplaceHTMLEntities(rowDC.OrgIndirizzo)
				End If
				If (Not rowDC.IsOrgCENull) Then
					sOCN(3) = BaseApp.ReplaceHTMLEntities(rowDC.OrgCE)
				End If
			End If

			'*** Stampa dei dati ...

			'DICHIARAZIONE CE DI CONFORMITÀ
			sb.Append(priFormatTitle(proTrans("labTitolo", "DICHIARAZIONE CE DI CONFORMITÀ", sReportGUID), enStiliTitolo.DicH1))

			'All. IIa Dir. 98/37/CE
			If (nTipoDir = 1) Then
				' The subtitle follows the variant: the 98/37/CE text for variant 1, the
				' 2006/42/CE text for variants 2 and 3.
				sb.Append(priFormatTitle(proTrans("labSottoTitolo", "All. IIa Dir. 98/37/CE", sReportGUID), enStiliTitolo.DicH5))
			Else
				sb.Append(priFormatTitle(proTrans("labSottoTitolo", "All. IIa Dir. 2006/42/CE"), enStiliTitolo.DicH5))
			End If

			'IL FABBRICANTE ...
			sb.AppendLine("<p></p>")
			' The manufacturer block comes from the Azienda row reached through Progetto; without
			' it only the heading is printed. priAppendAzienda appends straight into sb, which is
			' why it must run here, after sb was created.
			sb.Append(priFormatTitle(proTrans("labAzienda", "IL FABBRICANTE", sReportGUID), enStiliTitolo.DicH2))
			If (rowAZ IsNot Nothing) Then priAppendAzienda(rowAZ)

			sb.AppendLine("<p></p>")

			'DICHIARA CHE LA MACCHINA...
			sb.AppendLine(priFormatTitle(proTrans("labMacchina", "DICHIARA CHE LA MACCHINA", sReportGUID), enStiliTitolo.DicH2))
			' Label/value idiom used throughout. The inner priFormatBody encodes the label and
			' wraps it in <b>, with no paragraph because a style flag is set. The outer call, with
			' boReplace False, adds <p> without encoding again, since the value was encoded when
			' collected. Example: label "Descrizione" and sDEMA(0) "Press" give
			' "<p><b>Descrizione: </b>Press</p>".
			If (Not String.IsNullOrEmpty(sDEMA(0))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labMacchinaCI", "Descrizione", sReportGUID) + ": ", enStiliCorpo.Bold) + sDEMA(0), False))
			' TipoProdotto (slot 7) and, below, DenoCommerciale (slot 5) are printed only for
			' variants 2 and 3. Description, model, serial, year, revision and Uso appear in every
			' variant.
			If (nTipoDir <> 1) AndAlso (Not String.IsNullOrEmpty(sDEMA(7))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labMacchinaTipoProdotto", "Prodotto", sReportGUID) + ": ", enStiliCorpo.Bold) + sDEMA(7), False))
			If (Not String.IsNullOrEmpty(sDEMA(1))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labMacchinaTipo", "Modello", sReportGUID) + ": ", enStiliCorpo.Bold) + sDEMA(1), False))
			If (Not String.IsNullOrEmpty(sDEMA(2))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labDocDCMatricola", "Serie/matricola", sReportGUID) + ": ", enStiliCorpo.Bold) + sDEMA(2), False))
			If (Not String.IsNullOrEmpty(sDEMA(3))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labMacchinaAnno", "Anno di costruzione", sReportGUID) + ": ", enStiliCorpo.Bold) + sDEMA(3), False))
			If (Not String.IsNullOrEmpty(sDEMA(4))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labMacchinaRevisione", "Revisione", sReportGUID) + ": ", enStiliCorpo.Bold) + sDEMA(4), False))
			If (nTipoDir <> 1) AndAlso (Not String.IsNullOrEmpty(sDEMA(5))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labDocDCDeno", "Denominazione commerciale", sReportGUID) + ": ", enStiliCorpo.Bold) + sDEMA(5), False))
			If (Not String.IsNullOrEmpty(sDEMA(6))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labDocDCUso", "Uso previsto", sReportGUID) + ": ", enStiliCorpo.Bold) + sDEMA(6), False))

			sb.AppendLine("<p></p>")

			'È CONFORME ALLE DIRETTIVE
			sb.AppendLine(priFormatTitle(proTrans("labDirettive", "È CONFORME ALLE DIRETTIVE", sReportGUID), enStiliTitolo.DicH2))
			' The directive list is only opened when at least one text was collected, and empty
			' strings are skipped inside it. If every collected entry is empty, the list still
			' comes out as an empty <ul></ul>.
			If (colCAT.Count > 0) Then
				sb.AppendLine("<ul>")
				For Each cat As String In colCAT
					If (Not String.IsNullOrEmpty(cat)) Then
						sb.Append("<li>")
						sb.Append(cat)
						sb.AppendLine("</li>")
					End If
				Next
				sb.AppendLine("</ul>")
			End If

			'Altre Direttive ...
			If (Not String.IsNullOrEmpty(sAD)) Then
				' Free-text other directives get their own heading and paragraph, printed only
				' when the trimmed, encoded text is non-empty; boReplace False avoids encoding the
				' value a second time.
				sb.AppendLine(priFormatTitle(proTrans("labAltreDirettive", "ALTRE DIRETTIVE"), enStiliTitolo.DicH2))
				sb.AppendLine(priFormatBody(sAD, False))
			End If

			sb.AppendLine("<p></p>")

			'Rispettando le seguenti NORME TECNICHE ...
			If (Not String.IsNullOrEmpty(sREND(0))) Then
				' Norm labels depend on the variant. Variant 1 uses a sentence followed by ": ".
				' Variants 2 and 3 use a reference label that already ends in a colon, so only a
				' space is added.
				If (nTipoDir = 1) Then
					sb.AppendLine(priFormatBody(priFormatBody(proTrans("labNormeTDS", "Ed è conforme alle norme tecniche armonizzate", sReportGUID) + ": ", enStiliCorpo.Bold) + sREND(0), False))
				Else
					sb.AppendLine(priFormatBody(priFormatBody(proTrans("labNormeTDS", "Riferimento norme armonizzate:", sReportGUID) + " ", enStiliCorpo.Bold) + sREND(0), False))
				End If
			End If
			If (Not String.IsNullOrEmpty(sREND(1))) Then
				If (nTipoDir = 1) Then
					sb.AppendLine(priFormatBody(priFormatBody(proTrans("labNormeNDS", "E alle norme e specificazioni tecniche nazionali", sReportGUID) + ": ", enStiliCorpo.Bold) + sREND(1), False))
				Else
					sb.AppendLine(priFormatBody(priFormatBody(proTrans("labNormeNDS", "Riferimento specifiche tecniche:", sReportGUID) + " ", enStiliCorpo.Bold) + sREND(1), False))
				End If
			End If

			' The Ute block appears only for variants 2 and 3. It lists name, address and the
			' combined city line in sDESE(6) rather than the separate city parts.
			If (nTipoDir <> 1) Then
				sb.AppendLine("<p></p>")
				'E AUTORIZZA A COSTITUIRE IL FASCICOLO TECNICO
				sb.AppendLine(priFormatTitle(proTrans("labUte", "E AUTORIZZA A COSTITUIRE IL FASCICOLO TECNICO"), enStiliTitolo.DicH2))
				If (Not String.IsNullOrEmpty(sDESE(0))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labUteNome", "Nominativo", sReportGUID) + ": ", enStiliCorpo.Bold) + sDESE(0), False))
				If (Not String.IsNullOrEmpty(sDESE(1))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labUteIndirizzo", "Indirizzo", sReportGUID) + ": ", enStiliCorpo.Bold) + sDESE(1), False))
				If (Not String.IsNullOrEmpty(sDESE(6))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labUteCitta", "Città", sReportGUID) + ": ", enStiliCorpo.Bold) + sDESE(6), False))
			End If

			' The heading depends on nOCSCE and the variant. A value of 1 prints the Esame CE del
			' Tipo heading in any variant. A value of 2 prints Trasmissione in variant 1 and the
			' quality-system heading otherwise. A value of 3 prints Verifica only in variant 1.
			' Any other combination prints no heading, but the details below still follow.
			If (nOCSCE <> 0) Then
				sb.AppendLine("<p></p>")
				If (nOCSCE = 1) Then sb.AppendLine(priFormatTitle(proTrans(String.Empty, "Esame CE del Tipo", sReportGUID), enStiliTitolo.H3))
				If (nTipoDir = 1) Then
					If (nOCSCE = 2) Then sb.AppendLine(priFormatTitle(proTrans(String.Empty, "Trasmissione", sReportGUID), enStiliTitolo.H3))
					If (nOCSCE = 3) Then sb.AppendLine(priFormatTitle(proTrans(String.Empty, "Verifica", sReportGUID), enStiliTitolo.H3))
				Else
					If (nOCSCE = 2) Then sb.AppendLine(priFormatTitle(proTrans(String.Empty, "Sistema di Garanzia Qualità Totale"), enStiliTitolo.H3))
				End If

				If (Not String.IsNullOrEmpty(sOCN(0))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labOrgNome", "Organismo notificato:", sReportGUID) + " ", enStiliCorpo.Bold) + sOCN(0), False))
				' Numero is shown only outside variant 1, and the certificate number in sOCN(3)
				' only when nOCSCE is 1. Name and address are shown whenever present.
				If (nTipoDir <> 1) AndAlso (Not String.IsNullOrEmpty(sOCN(1))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labOrgNumero", "Numero", sReportGUID) + ": ", enStiliCorpo.Bold) + sOCN(1), False))
				If (Not String.IsNullOrEmpty(sOCN(2))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labOrgIndirizzo", "Indirizzo", sReportGUID) + ": ", enStiliCorpo.Bold) + sOCN(2), False))
				If (nOCSCE = 1) AndAlso (Not String.IsNullOrEmpty(sOCN(3))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labOrgCE", "Numero attestato", sReportGUID) + ": ", enStiliCorpo.Bold) + sOCN(3), False))
			End If

			'*** Luogo e Data ... 
			sb.AppendLine("<p></p>")
			' Place and date share one paragraph. Example: Luogo "Town" with a dtDoc value gives
			' "Town " followed by the formatted date. With no date the place keeps its trailing
			' space, with no place the date stands alone, and with neither the result is
			' "<p></p>". The date string is not entity-encoded.
			Dim sLuogoData As String = String.Empty
			If (Not rowDC.IsLuogoNull) Then sLuogoData = BaseApp.ReplaceHTMLEntities(rowDC.Luogo) + " "
			If (Not rowDC.IsdtDocNull) Then sLuogoData = sLuogoData + BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowDC.dtDoc)
			sb.Append(priFormatBody(sLuogoData, False))

		Catch ex As Exception
			' The empty assignment is overwritten in the Finally block, so after a logged
			' exception the caller still gets whatever sb held at that point.
			sRitorno = String.Empty
			BaseApp.Current.GlobalLogger.Append(ex)
		Finally
			sRitorno = sb.ToString()

		End Try

		Return sRitorno
	End Function

	''' <summary>
	''' Builds the HTML for a docFTDF row with the same two-pass structure as GetDC, but with only
	''' two variants. Variant 2 is used when GUID_Norma differs from the 98/37/CE GUID; variant 1 is
	''' used otherwise or when it is null. Variant 2 adds the incorporation title, the Ute block
	''' before the machine, a quasi-machine heading and the 2006/42 wording. There is no directive
	''' list and no notified-body section.
	''' </summary>
	Public Overrides Function GetDF(rowDF As cemfuDataSet.docFTDFRow, dsCEM As cemfuDataSet) As String
		Dim sRitorno As String = String.Empty
		sb = New StringBuilder(1024)
		Dim sDESE() As String = New String(6) {}
		Dim sDEMA() As String = New String(6) {}
		Dim sNO() As String = New String(1) {}
		Dim nTipoDir As Integer = 1
		Dim sReportGUID As String = "ReportDF1"

		Try
			'*** Recupero i dati necessari ...
			Dim rowFT As cemfuDataSet.FascicoloTecnicoRow = Nothing
			Dim rowMC As cemfuDataSet.MacchinaRow = Nothing
			Dim rowAZ As cemfuDataSet.AziendaRow = Nothing
			If (rowDF.FascicoloTecnicoRow IsNot Nothing) Then
				rowFT = rowDF.FascicoloTecnicoRow
				If (rowFT IsNot Nothing) AndAlso (rowFT.MacchinaRow IsNot Nothing) Then
					rowMC = rowFT.MacchinaRow
					If (rowMC.ProgettoRow IsNot Nothing) Then
						rowAZ = rowMC.ProgettoRow.AziendaRow
					End If
				End If
			End If
			' Unlike GetDC, FascicoloTecnico.Tipo is not consulted, so there is no third variant
			' here.
			If (Not rowDF.IsGUID_NormaNull) Then
				If (rowDF.GUID_Norma = BaseApp.Current.GlobalGUID("98/37/CE")) Then
					nTipoDir = 1
					sReportGUID = "ReportDF1"
				Else
					nTipoDir = 2
					sReportGUID = "ReportDF2"
				End If
			End If

			' Only variant 2 reads and prints the Ute columns; sDESE(6) is then composed exactly
			' as in GetDC, e.g. "Town (PR) 12345 Land".
			If (nTipoDir = 2) Then
				With rowDF
					If (Not rowDF.IsUteNomeNull) Then
						sDESE(0) = BaseApp.ReplaceHTMLEntities(rowDF.UteNome)
					Else
						sDESE(0) = String.Empty
					End If
					If (Not rowDF.IsUteIndirizzoNull) Then
						sDESE(1) = BaseApp.ReplaceHTMLEntities(rowDF.UteIndirizzo)
					Else
						sDESE(1) = String.Empty
					End If
					If (Not rowDF.IsUteCittaNull) Then
						sDESE(2) = BaseApp.ReplaceHTMLEntities(rowDF.UteCitta)
					Else
						sDESE(2) = String.Empty
					End If
					If (Not rowDF.IsUteProvinciaNull) Then
						sDESE(3) = BaseApp.ReplaceHTMLEntities(rowDF.UteProvincia)
					Else
						sDESE(3) = String.Empty
					End If
					If (Not rowDF.IsUteCAPNull) Then
						sDESE(4) = BaseApp.ReplaceHTMLEntities(rowDF.UteCAP)
					Else
						sDESE(4) = String.Empty
					End If
					If (Not rowDF.IsUteNazioneNull) Then
						sDESE(5) = BaseApp.ReplaceHTMLEntities(rowDF.UteNazione)
					Else
						sDESE(5) = String.Empty
					End If
				End With

				sDESE(6) = sDESE(2)
				' Comparing with <> String.Empty is enough here, because slots 0 to 5 were all
				' given non-Nothing values above.
				If (sDESE(3) <> String.Empty) Then sDESE(6) = sDESE(6) + " (" + sDESE(3) + ")"
				If (sDESE(4) <> String.Empty) Then sDESE(6) = sDESE(6) + " " + sDESE(4)
				If (sDESE(5) <> String.Empty) Then sDESE(6) = sDESE(6) + " " + sDESE(5)
				sDESE(6) = sDESE(6).Trim()
			End If

			' sDEMA has seven slots here, without the TipoProdotto slot used by GetDC. Matricola,
			' DenoCommerciale and Uso still come from the document row and are skipped when the
			' machine row is missing.
			If (rowMC IsNot Nothing) Then
				With rowMC
					If (Not rowMC.IsCINull) Then
						sDEMA(0) = BaseApp.ReplaceHTMLEntities(rowMC.CI)
					End If
					If (Not rowMC.IsTipoNull) Then
						sDEMA(1) = BaseApp.ReplaceHTMLEntities(rowMC.Tipo)
					End If
					If (Not rowDF.IsMatricolaNull) Then
						sDEMA(2) = BaseApp.ReplaceHTMLEntities(rowDF.Matricola)
					End If
					If (Not rowMC.IsAnnoNull) Then
						sDEMA(3) = rowMC.Anno.ToString()
					End If
					If (Not rowMC.IsdtRevisioneNull) Then
						sDEMA(4) = BaseApp.ReplaceHTMLEntities(BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowMC.dtRevisione))
					End If
					If (Not rowDF.IsDenoCommercialeNull) Then
						sDEMA(5) = BaseApp.ReplaceHTMLEntities(rowDF.DenoCommerciale)
					End If
					If (Not rowDF.IsUsoNull) Then
						sDEMA(6) = BaseApp.ReplaceHTMLEntities(rowDF.Uso)
					End If
				End With
			End If

			If (Not rowDF.IsNormeTDSNull) Then
				sNO(0) = BaseApp.ReplaceHTMLEntities(rowDF.NormeTDS)
			End If
			If (Not rowDF.IsNormeNDSNull) Then
				sNO(1) = BaseApp.ReplaceHTMLEntities(rowDF.NormeNDS)
			End If

			'*** Stampa dei dati ...

			'DICHIARAZIONE DI INCORPORAZIONE
			If (nTipoDir = 2) Then
				sb.Append(priFormatTitle(proTrans("labTitolo", "DICHIARAZIONE DI INCORPORAZIONE", sReportGUID), enStiliTitolo.DicH1))
				sb.Append(priFormatTitle(proTrans("labSottoTitolo", "All. IIb Dir. 2006/42/CE"), enStiliTitolo.DicH5))
			Else
				sb.Append(priFormatTitle(proTrans("labTitolo", "DICHIARAZIONE DEL FABBRICANTE", sReportGUID), enStiliTitolo.DicH1))
				sb.Append(priFormatTitle(proTrans("labSottoTitolo", "All. IIb Dir. 98/37/CE", sReportGUID), enStiliTitolo.DicH5))
			End If

			'Il fabbricante...
			sb.AppendLine("<p></p>")
			sb.Append(priFormatTitle(proTrans("labAzienda", "IL FABBRICANTE", sReportGUID), enStiliTitolo.DicH2))
			If (rowAZ IsNot Nothing) Then priAppendAzienda(rowAZ)

			' In this document the Ute block comes right after the manufacturer and before the
			' machine, whereas GetDC prints it after the norms.
			If (nTipoDir = 2) Then
				'*** Dati Utente ...
				sb.AppendLine("<p></p>")
				sb.AppendLine(priFormatTitle(proTrans("labUte", "DOCUMENTAZIONE TECNICA PERTINENTE AUTORIZZATA A COSTITUIRE DA"), enStiliTitolo.DicH2))
				If (Not String.IsNullOrEmpty(sDESE(0))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labUteNome", "Nominativo", sReportGUID) + ": ", enStiliCorpo.Bold) + sDESE(0), False))
				If (Not String.IsNullOrEmpty(sDESE(1))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labUteIndirizzo", "Indirizzo", sReportGUID) + ": ", enStiliCorpo.Bold) + sDESE(1), False))
				If (Not String.IsNullOrEmpty(sDESE(6))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labUteCitta", "Città", sReportGUID) + ": ", enStiliCorpo.Bold) + sDESE(6), False))
			End If

			With rowDF
				sb.AppendLine("<p></p>")

				'La Quasi-Macchina (è la quasi il fatto)
				If (nTipoDir = 2) Then
					sb.AppendLine(priFormatTitle(proTrans("labMacchina", "DICHIARA CHE LA QUASI-MACCHINA", sReportGUID), enStiliTitolo.DicH2))
				Else
					sb.AppendLine(priFormatTitle(proTrans("labMacchina", "DICHIARA CHE LA MACCHINA", sReportGUID), enStiliTitolo.DicH2))
				End If

				If (Not String.IsNullOrEmpty(sDEMA(0))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labMacchinaCI", "Descrizione", sReportGUID) + ": ", enStiliCorpo.Bold) + sDEMA(0), False))
				If (Not String.IsNullOrEmpty(sDEMA(1))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labMacchinaTipo", "Modello", sReportGUID) + ": ", enStiliCorpo.Bold) + sDEMA(1), False))
				If (Not String.IsNullOrEmpty(sDEMA(2))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labDocDCMatricola", "Serie/matricola", sReportGUID) + ": ", enStiliCorpo.Bold) + sDEMA(2), False))
				If (Not String.IsNullOrEmpty(sDEMA(3))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labMacchinaAnno", "Anno di costruzione", sReportGUID) + ": ", enStiliCorpo.Bold) + sDEMA(3), False))
				If (Not String.IsNullOrEmpty(sDEMA(4))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labMacchinaRevisione", "Revisione", sReportGUID) + ": ", enStiliCorpo.Bold) + sDEMA(4), False))
				If (nTipoDir = 2) AndAlso (Not String.IsNullOrEmpty(sDEMA(5))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labDocDCDeno", "Denominazione commerciale", sReportGUID) + ": ", enStiliCorpo.Bold) + sDEMA(5), False))
				' The VB <> comparison treats a Nothing slot as equal to String.Empty, so this
				' test behaves like the IsNullOrEmpty tests on the lines above.
				If (sDEMA(6) <> String.Empty) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labDocDCUso", "Uso previsto", sReportGUID) + ": ", enStiliCorpo.Bold) + sDEMA(6), False))
			End With

			sb.AppendLine("<p></p>")

			' NormeTDS and NormeNDS keep their slots but change labels by variant. Variant 2
			' presents them as applied essential requirements and Community directives; variant 1
			' presents them as harmonized and national technical norms.
			If (Not String.IsNullOrEmpty(sNO(0))) Then
				If (nTipoDir = 2) Then
					sb.AppendLine(priFormatBody(priFormatBody(proTrans("labNormeTDS", "Rispetta i seguenti Requisiti Essenziali applicati:", sReportGUID) + " ", enStiliCorpo.Bold) + sNO(0), False))
				Else
					sb.AppendLine(priFormatBody(priFormatBody(proTrans("labNormeTDS", "È conforme alle norme tecniche armonizzate", sReportGUID) + ": ", enStiliCorpo.Bold) + sNO(0), False))
				End If
			End If

			If (Not String.IsNullOrEmpty(sNO(1))) Then
				'E' conforme alle direttive comunitarie <-> E alle norme e specificazioni tecniche nazionali ... 
				If (nTipoDir = 2) Then
					sb.AppendLine(priFormatBody(priFormatBody(proTrans("labNormeNDS", "È conforme alle direttive comunitarie:", sReportGUID) + " ", enStiliCorpo.Bold) + sNO(1), False))
				Else
					sb.AppendLine(priFormatBody(priFormatBody(proTrans("labNormeNDS", "E alle norme e specificazioni tecniche nazionali", sReportGUID) + ": ", enStiliCorpo.Bold) + sNO(1), False))
				End If
			End If

			' The closing statement is three translated texts joined by line breaks and <br />
			' tags. It is passed with boReplace False so the <br /> tags survive. The Bold flag
			' wraps it in <b> without a paragraph, which is why explicit <p> and </p> lines
			' surround it. The proTrans results are not entity-encoded on this path.
			Dim sDivieto As String = String.Empty
			If (nTipoDir = 2) Then
				sDivieto = proTrans("labDivieto1", "La documentazione tecnica pertinente è stata compilata in conformità dell'allegato VII B, e si impegna a trasmettere, in risposta a una richiesta adeguatamente motivata delle autorità nazionali, informazioni pertinenti la quasi-macchina", sReportGUID) + Environment.NewLine + "<br />" + Environment.NewLine + proTrans("labVieta", "VIETA", sReportGUID) + " " + Environment.NewLine + "<br />" + Environment.NewLine + proTrans("labDivieto2", "la messa in servizio finché la macchina finale in cui deve essere incorporata non sia stata dichiarata conforme, se del caso, alle disposizioni della presente direttiva.", sReportGUID)
			Else
				sDivieto = proTrans("labDivieto1", "È DESTINATA AD ESSERE INCORPORATA IN ALTRA MACCHINA (O ASSEMBLATA CON ALTRA MACCHINA) E QUINDI", sReportGUID) + " " + Environment.NewLine + "<br />" + Environment.NewLine + proTrans("labVieta", "VIETA", sReportGUID) + " " + Environment.NewLine + "<br />" + Environment.NewLine + proTrans("labDivieto2", "LA MESSA IN FUNZIONE IN MODO INDIPENDENTE PRIMA CHE IL SISTEMA COMPLETO SIA DICHIARATO CONFORME ALLA DIRETTIVA 98/37/CE", sReportGUID)
			End If
			sb.AppendLine("<p>")
			sb.AppendLine(priFormatBody(sDivieto, enStiliCorpo.Bold, False))
			sb.AppendLine("</p>")

			sb.AppendLine("<p></p>")

			'*** Luogo e Data ... 
			Dim sLuogoData As String = String.Empty
			If (Not rowDF.IsLuogoNull) Then sLuogoData = BaseApp.ReplaceHTMLEntities(rowDF.Luogo) + " "
			If (Not rowDF.IsdtDocNull) Then sLuogoData = sLuogoData + BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowDF.dtDoc)
			sb.Append(priFormatBody(sLuogoData, False))

		Catch ex As Exception
			sRitorno = String.Empty
			BaseApp.Current.GlobalLogger.Append(ex)
		Finally
			sRitorno = sb.ToString()
		End Try

		Return sRitorno
	End Function

	''' <summary>
	''' Builds a CE marking plate from a docFTMC row. It writes a header, then a targa div holding
	''' an optional logo div, the CE image, the company lines, the machine description, model,
	''' serial and year, and a bulleted list of extra data rows. A place-and-date paragraph follows
	''' outside that div.
	''' </summary>
	Public Overrides Function GetMC(rowMC As cemfuDataSet.docFTMCRow, dsCEM As cemfuDataSet) As String
		Dim sRitorno As String = String.Empty
		sb = New StringBuilder(1024)
		Dim sDEMA() As String = New String(7) {}
		Dim sReportGUID As String = "ReportZZZ"

		Try
			'*** Recupero i dati necessari ...
			Dim rowFT As cemfuDataSet.FascicoloTecnicoRow = Nothing
			' Here rowMC is the docFTMC parameter and the machine row is rowMA, whereas in GetDC
			' and GetDF rowMC names the machine.
			Dim rowMA As cemfuDataSet.MacchinaRow = Nothing
			Dim rowAZ As cemfuDataSet.AziendaRow = Nothing
			If (rowMC.FascicoloTecnicoRow IsNot Nothing) Then
				rowFT = rowMC.FascicoloTecnicoRow
				If (rowFT IsNot Nothing) AndAlso (rowFT.MacchinaRow IsNot Nothing) Then
					rowMA = rowFT.MacchinaRow
					If (rowMA.ProgettoRow IsNot Nothing) Then
						rowAZ = rowMA.ProgettoRow.AziendaRow
					End If
				End If
			End If

			' Matricola comes from the plate row and the other plate fields from the machine row;
			' all of them are skipped when the machine is missing.
			If (rowMA IsNot Nothing) Then
				With rowMA
					If (Not rowMA.IsCINull) Then
						sDEMA(0) = BaseApp.ReplaceHTMLEntities(rowMA.CI)
					End If
					If (Not rowMA.IsTipoNull) Then
						sDEMA(1) = BaseApp.ReplaceHTMLEntities(rowMA.Tipo)
					End If
					If (Not rowMC.IsMatricolaNull) Then
						sDEMA(2) = BaseApp.ReplaceHTMLEntities(rowMC.Matricola)
					End If
					If (Not rowMA.IsAnnoNull) Then
						sDEMA(3) = rowMA.Anno.ToString()
					End If
					If (Not rowMA.IsdtRevisioneNull) Then
						sDEMA(4) = BaseApp.ReplaceHTMLEntities(BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowMA.dtRevisione))
					End If
					If (Not rowMC.IsDenoCommercialeNull) Then
						sDEMA(5) = BaseApp.ReplaceHTMLEntities(rowMC.DenoCommerciale)
					End If
					If (Not rowMC.IsUsoNull) Then
						sDEMA(6) = BaseApp.ReplaceHTMLEntities(rowMC.Uso)
					End If
				End With
			End If

			'*** Stampa dei dati ...

			'Targhetta per la marcatura CE - Fix 20/01/2015
			sb.AppendLine(priFormatTitle(proTrans("labEtichettaMarcaturaCE", "Targa marcatura CE", sReportGUID), enStiliTitolo.HeaderH1, True))
			' Everything from here to the closing div after the data list sits inside the targa
			' div; the clear div follows the logo and CE image divs.
			sb.AppendLine("<div id=""targa"">")
			' The logo div is emitted, with no content of its own, only when the company has a
			' linked fraBLOB row.
			If (rowAZ IsNot Nothing) AndAlso (rowAZ.fraBLOBRow IsNot Nothing) Then
				sb.AppendLine("<div id=""targalogo"">")
				sb.AppendLine("</div>")
			End If
			sb.AppendLine("<div id=""targace"">")
			' The CE image is referenced by a relative path, so TargaCE.png must sit one folder
			' above the page that shows this HTML.
			sb.AppendLine("<img src=""../TargaCE.png"" alt=""CE"" />")
			sb.AppendLine("</div>")
			sb.AppendLine("<div id=""clear""></div>")

			If (rowAZ IsNot Nothing) Then
				' Company lines pass raw column values to priFormatTitle, which encodes them with
				' its default boReplace True. Each line becomes a DicH5 or DicH6 heading.
				sb.AppendLine(priFormatTitle(rowAZ.RagioneSociale, enStiliTitolo.DicH5))
				If (Not rowAZ.IsIndirizzoNull) AndAlso (Not String.IsNullOrEmpty(rowAZ.Indirizzo.Trim())) Then sb.AppendLine(priFormatTitle(rowAZ.Indirizzo, enStiliTitolo.DicH6))

				' The city line is only printed when Citta is non-blank. The other parts are
				' appended with trailing spaces and no Trim. Example: "Town", "PR", "12345",
				' "Land" give "Town (PR) 12345 Land"; without Nazione the line ends "12345 " with
				' a trailing space.
				If (Not rowAZ.IsCittaNull) AndAlso (Not String.IsNullOrEmpty(rowAZ.Citta.Trim())) Then
					Dim sCit As String = rowAZ.Citta + " "
					If (Not rowAZ.IsProvinciaNull) AndAlso (Not String.IsNullOrEmpty(rowAZ.Provincia.Trim())) Then sCit = sCit + "(" + rowAZ.Provincia + ") "
					If (Not rowAZ.IsCAPNull) AndAlso (Not String.IsNullOrEmpty(rowAZ.CAP.Trim())) Then sCit = sCit + rowAZ.CAP + " "
					If (Not rowAZ.IsNazioneNull) AndAlso (Not String.IsNullOrEmpty(rowAZ.Nazione.Trim())) Then sCit = sCit + rowAZ.Nazione
					sb.AppendLine(priFormatTitle(sCit, enStiliTitolo.DicH6))
				End If

				If (Not rowAZ.IsTelNull) AndAlso (Not String.IsNullOrEmpty(rowAZ.Tel.Trim())) Then sb.AppendLine(priFormatTitle(rowAZ.Tel, enStiliTitolo.DicH6))
			End If

			' The machine description becomes a HeaderH3 heading. The other fields use the same
			' bold label/value idiom as GetDC, with labels that already end in a colon followed by
			' a space.
			If (Not String.IsNullOrEmpty(sDEMA(0))) Then sb.AppendLine(priFormatTitle(sDEMA(0), enStiliTitolo.HeaderH3))
			If (Not String.IsNullOrEmpty(sDEMA(1))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labMacchinaTipoTarga", "Modello:", sReportGUID) + " ", enStiliCorpo.Bold) + sDEMA(1), False))
			If (Not String.IsNullOrEmpty(sDEMA(2))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labMacchinaMatricolaTarga", "Serie/matricola:", sReportGUID) + " ", enStiliCorpo.Bold) + sDEMA(2), False))
			If (Not String.IsNullOrEmpty(sDEMA(3))) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labMacchinaAnnoTarga", "Anno costruzione:", sReportGUID) + " ", enStiliCorpo.Bold) + sDEMA(3), False))

			' Extra plate data comes from the child docFTMCDato rows, with no sorting applied. The
			' <ul> opens whenever there is at least one child row. Rows without Dato are skipped,
			' and a null Valore leaves the value empty after the colon.
			Dim rowsDAT() As cemfuDataSet.docFTMCDatoRow = rowMC.GetdocFTMCDatoRows()
			If (rowsDAT IsNot Nothing) AndAlso (rowsDAT.Length > 0) Then
				sb.AppendLine("<ul>")
				For Each rowDat As cemfuDataSet.docFTMCDatoRow In rowsDAT
					If (Not rowDat.IsDatoNull) Then
						Dim sDato As String = BaseApp.ReplaceHTMLEntities(rowDat.Dato)
						Dim sValore As String = String.Empty
						If (Not rowDat.IsValoreNull) Then sValore = BaseApp.ReplaceHTMLEntities(rowDat.Valore)
						sb.Append("<li>")
						' The label is bolded with boReplace False because it was already encoded;
						' the outer call adds the paragraph inside the list item. Example: Dato
						' "Power" and Valore "5 kW" give "<li><p><b>Power</b>: 5 kW</p></li>".
						sb.Append(priFormatBody(priFormatBody(sDato, enStiliCorpo.Bold, False) + ": " + sValore, False))
						sb.AppendLine("</li>")
					End If
				Next
				sb.AppendLine("</ul>")
			End If

			sb.AppendLine("</div>")

			'*** Luogo e Data ... 
			sb.AppendLine("<p></p>")
			Dim sLuogoData As String = String.Empty
			' The place slot is filled from the FascicoloTecnico row's CI rather than a Luogo
			' column, and that text is not entity-encoded; the date follows as in the other
			' documents.
			If (rowFT IsNot Nothing) AndAlso (Not rowFT.IsCINull) Then sLuogoData = rowFT.CI + " "
			If (Not rowMC.IsdtDocNull) Then sLuogoData = sLuogoData + BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowMC.dtDoc)
			sb.Append(priFormatBody(sLuogoData, False))

		Catch ex As Exception
			sRitorno = String.Empty
			BaseApp.Current.GlobalLogger.Append(ex)

		Finally
			sRitorno = sb.ToString()

		End Try

		Return sRitorno
	End Function

	''' <summary>
	''' Renders one risk-assessment card. It prints rowReq.DS converted from RTF, then any NormeA,
	''' NormeBC or NormeC references. It then prints either one block per linked risk row, when
	''' Applicabile is 1, or the card's own note. Each risk block prints its sections in a fixed
	''' order. rowReq and rowScheda may each be Nothing, and the parts that need them are then left
	''' out.
	''' </summary>
	Public Overrides Function GetCardVR(rowReq As cemfuDataSet.RequisitoRow, rowScheda As cemfuDataSet.docFTASSchedaRow) As String
		Dim sRitorno As String = String.Empty
		Dim sReportGUID As String = "ReportAxX"
		sb = New StringBuilder(1024)

		Try
			'*** Stampo il nome del requisito (testo in formato RTF) ...
			If (rowReq IsNot Nothing) Then sb.AppendLine(Helper.SimpleHTMLFromRTF(rowReq.DS))

			' The three norm references are printed as label/value paragraphs, with the value
			' encoded at this point. Null columns are skipped, but an empty string still produces
			' a line with an empty value.
			If (rowScheda IsNot Nothing) Then
				'*** Se il requisito ha normative associate ...
				If (Not rowScheda.IsNormeANull) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labNormeA", "Norme A", sReportGUID), enStiliCorpo.Bold, False) + ": " + BaseApp.ReplaceHTMLEntities(rowScheda.NormeA), False))
				If (Not rowScheda.IsNormeBCNull) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labNormeBC", "Norme B", sReportGUID), enStiliCorpo.Bold, False) + ": " + BaseApp.ReplaceHTMLEntities(rowScheda.NormeBC), False))
				If (Not rowScheda.IsNormeCNull) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labNormeC", "Norme C", sReportGUID), enStiliCorpo.Bold, False) + ": " + BaseApp.ReplaceHTMLEntities(rowScheda.NormeC), False))

				' Applicabile equal to 1 selects the detailed risk listing. Any other value, or
				' null, falls through to the card note, which is printed only when it is not blank
				' after Trim.
				If (Not rowScheda.IsApplicabileNull) AndAlso (rowScheda.Applicabile = 1) Then
					'*** ... e compilato (applicabile = 1) ...
					Dim rowsVR() As cemfuDataSet.docFTASSchedaVRRow = rowScheda.GetdocFTASSchedaVRRows()
					' Risk rows are sorted by CI, with a null CI treated as empty, so rows without
					' CI come first. The query is deferred: Count() enumerates it once, and the
					' For Each enumerates it again.
					Dim tblVR = From vrq As cemfuDataSet.docFTASSchedaVRRow In rowsVR Order By If(vrq.IsCINull, String.Empty, vrq.CI)
					If (tblVR IsNot Nothing) AndAlso (tblVR.Count() > 0) Then
						'Stampo tutti i suoi rischi/requisiti ...
						For Each vrq As cemfuDataSet.docFTASSchedaVRRow In tblVR
							' Each risk block opens with a HeaderH2 heading that combines the CI
							' of the risk row with the CI of the requirement. Example: "R1" under
							' "1.1.2" gives "R1 (1.1.2)", and "R1 ()" when rowReq is Nothing or
							' its CI is null. sField then carries each section's text and is
							' cleared after printing.
							Dim sField As String = String.Empty

							'*** Stampo il CI del rischio ...
							sb.AppendLine(priFormatTitle(String.Concat(If(vrq.IsCINull, String.Empty, vrq.CI), " (", If(rowReq Is Nothing OrElse rowReq.IsCINull, String.Empty, rowReq.CI), ")"), enStiliTitolo.HeaderH2))

							'*** Condizione operativa ...
							sField = GetVRFields(enASFieldTypes.CondizioneOperativa, vrq, False)
							' The operating-condition text is already encoded by GetVRFields, so
							' it is wrapped with boReplace False.
							If (Not String.IsNullOrEmpty(sField)) Then
								sb.AppendLine(priFormatTitle(proTrans("labCondizioneOperativa", "Condizione operativa", sReportGUID), enStiliTitolo.HeaderH3, False))
								sb.AppendLine(priFormatBody(sField, False))
								sField = String.Empty
							End If

							'*** Pericoli, situazioni/eventi Pericolosi ...
							sField = GetVRFields(enASFieldTypes.Pericoli, vrq, False)
							If (Not String.IsNullOrEmpty(sField)) Then
								sb.AppendLine(priFormatTitle(proTrans("labPericoli", "Situazioni pericolose | Eventi pericolosi | Pericoli", sReportGUID), enStiliTitolo.HeaderH3, False))
								' The hazards text is appended as-is because GetVRFieldPericoli
								' already returns a complete <ul> list.
								sb.AppendLine(sField)
								sField = String.Empty
							End If

							'*** Informazioni sulla localizzazione ...
							If (Not vrq.IsLocalizzazionePericoloNull) Then
								' This section and the others gated on a column test IsNull rather
								' than the converted text. A non-null but empty RTF value
								' therefore still prints the heading, followed by whatever the
								' converter returns.
								sb.AppendLine(priFormatTitle(proTrans("labLocalizzazione", "Zona pericolosa", sReportGUID), enStiliTitolo.HeaderH3, False))
								sb.AppendLine(GetVRFields(enASFieldTypes.Localizzazione, vrq, False))
							End If

							'*** Stima del Rischio Iniziale ... 
							sField = GetVRFields(enASFieldTypes.StimaRischio1, vrq, False)
							' The initial estimate is converted before the null test but printed
							' only when StimaRischioIniziale is non-null. The heading appears even
							' if parsing yields an empty string.
							If (Not vrq.IsStimaRischioInizialeNull) Then
								sb.AppendLine(priFormatTitle(proTrans("labStimaInizialeISO", "Stima del rischio iniziale", sReportGUID), enStiliTitolo.HeaderH3, False))
								sb.AppendLine(sField)
								sField = String.Empty
							End If

							'*** Provvedimenti per Ridurre il Rischio ...
							If (Not vrq.IsProvvedimentiNull) Then
								sb.AppendLine(priFormatTitle(proTrans("labProvvedimenti", "Misure di protezione | Protezioni | Misure di protezione complementari", sReportGUID), enStiliTitolo.HeaderH3, False))
								sb.AppendLine(GetVRFields(enASFieldTypes.Provvedimenti, vrq, False))
							End If

							'*** Indicazioni per Informare (Indicazioni/Segnali) ...
							If (Not vrq.IsIndicazioniManualeNull) Then
								sb.AppendLine(priFormatTitle(proTrans("labIndicazioniIstruzioni", "Indicazioni istruzioni", sReportGUID), enStiliTitolo.HeaderH3, False))
								sb.AppendLine(GetVRFields(enASFieldTypes.Indicazioni, vrq, False))
							End If

							'*** Segnaletica stabilita da norme ... 
							sField = GetVRFields(enASFieldTypes.Segnaletica, vrq, False)
							' Signage is shown only when GetVRFieldSegnaletica produced text. That
							' text may include an embedded image of the signs, whose Image object
							' GetVRFields disposes once the string is built.
							If (sField <> String.Empty) Then
								sb.AppendLine(priFormatTitle(proTrans("labSegnaletica", "Segnaletica", sReportGUID), enStiliTitolo.HeaderH3, False))
								sb.AppendLine(sField)
								sField = String.Empty
							End If

							'*** Stima del Rischio Finale ... 
							sField = GetVRFields(enASFieldTypes.StimaRischio2, vrq, False)
							' The final estimate follows the same pattern as the initial one,
							' using StimaRischioFinale and its notes.
							If (Not vrq.IsStimaRischioFinaleNull) Then
								sb.AppendLine(priFormatTitle(proTrans("labStimaFinaleISO", "Stima del rischio finale/residuo", sReportGUID), enStiliTitolo.HeaderH3, False))
								sb.AppendLine(sField)
								sField = String.Empty
							End If

							'*** Rischio Residuo ... 
							If (Not vrq.IsRischioResiduoNull) Then
								sb.AppendLine(priFormatTitle(proTrans("labRischioResiduo", "Rischio residuo", sReportGUID), enStiliTitolo.HeaderH3, False))
								sb.AppendLine(GetVRFields(enASFieldTypes.RischioResiduo, vrq, False))
							End If

							'*** Note... 
							If (Not vrq.IsNoteNull) Then
								sb.AppendLine(priFormatTitle(proTrans("labNote", "Note", sReportGUID), enStiliTitolo.HeaderH3, False))
								sb.AppendLine(GetVRFields(enASFieldTypes.Note, vrq, False))
							End If

						Next
					End If

				ElseIf (Not rowScheda.IsNoteNull) AndAlso (Not String.IsNullOrEmpty(rowScheda.Note.Trim())) Then
					' The card note is RTF and goes through Helper like the per-risk fields; its
					' heading uses the labNoteScheda key rather than labNote.
					sb.AppendLine(priFormatTitle(proTrans("labNoteScheda", "Note", sReportGUID), enStiliTitolo.HeaderH3, False))
					sb.AppendLine(Helper.SimpleHTMLFromRTF(rowScheda.Note))
				End If
			End If

		Catch ex As Exception
			' As in the document builders, the Finally block returns sb's contents, so text
			' appended before an exception is kept.
			sRitorno = String.Empty
			BaseApp.Current.GlobalLogger.Append(ex)

		Finally
			sRitorno = sb.ToString()

		End Try

		Return sRitorno
	End Function

	''' <summary>
	''' Checklist version of GetCardVR. NormeA is printed under a Commenti label. Each linked risk
	''' row shows only its related requirements and its Note column as the Valutazione. Headings use
	''' HeaderH4, each preceded by a paragraph holding a line break that separates the blocks. The
	''' Applicabile and card-note fallback rules are the same as in GetCardVR.
	''' </summary>
	Public Overrides Function GetCardVRCKL(rowReq As cemfuDataSet.RequisitoRow, rowScheda As cemfuDataSet.docFTASSchedaRow) As String
		Dim sRitorno As String = String.Empty
		Dim sReportGUID As String = "ReportAxX"
		sb = New StringBuilder(1024)

		Try
			'*** Stampo il nome del requisito (testo in formato RTF) ...
			If (rowReq IsNot Nothing) Then sb.AppendLine(Helper.SimpleHTMLFromRTF(rowReq.DS))

			If (rowScheda IsNot Nothing) Then
				'*** Se il requisito ha normative associate ...
				If (Not rowScheda.IsNormeANull) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labCommenti", "Commenti", sReportGUID), enStiliCorpo.Bold, False) + ": " + BaseApp.ReplaceHTMLEntities(rowScheda.NormeA), False))
				If (Not rowScheda.IsApplicabileNull) AndAlso (rowScheda.Applicabile = 1) Then
					'*** ... e compilato (applicabile = 1) ...
					Dim rowsVR() As cemfuDataSet.docFTASSchedaVRRow = rowScheda.GetdocFTASSchedaVRRows()
					Dim tblVR = From vrq As cemfuDataSet.docFTASSchedaVRRow In rowsVR Order By If(vrq.IsCINull, String.Empty, vrq.CI)
					If (tblVR IsNot Nothing) AndAlso (tblVR.Count() > 0) Then
						'Stampo tutti i suoi rischi/requisiti ...
						For Each vrq As cemfuDataSet.docFTASSchedaVRRow In tblVR
							Dim sField As String = String.Empty

							'*** Stampo il CI del rischio ...
							sb.AppendLine("<p><br /></p>")
							sb.AppendLine(priFormatTitle(String.Concat(If(vrq.IsCINull, String.Empty, vrq.CI), " (", If(rowReq Is Nothing OrElse rowReq.IsCINull, String.Empty, rowReq.CI), ")"), enStiliTitolo.HeaderH4))

							'*** Presunzione di conformità ...
							sField = GetVRFields(enASFieldTypes.Requisiti, vrq, False)
							If (Not String.IsNullOrEmpty(sField)) Then
								sb.AppendLine(priFormatTitle(proTrans("labRESS", "Presunzione Conformità RESS", sReportGUID), enStiliTitolo.HeaderH3, False))
								sb.AppendLine(sField)
								sField = String.Empty
							End If

							'*** Valutazione ...
							If (Not vrq.IsNoteNull) Then
								sb.AppendLine(priFormatTitle(proTrans("labValutazione", "Valutazione", sReportGUID), enStiliTitolo.HeaderH3, False))
								' Valutazione is read from the same Note column as
								' enASFieldTypes.Note in GetVRFields, so the IsNoteNull gate
								' matches what is printed.
								sb.AppendLine(GetVRFields(enASFieldTypes.Valutazione, vrq, False))
							End If

						Next
					End If

				ElseIf (Not rowScheda.IsNoteNull) AndAlso (Not String.IsNullOrEmpty(rowScheda.Note.Trim())) Then
					sb.AppendLine(priFormatTitle(proTrans("labValutazioneScheda", "Valutazione", sReportGUID), enStiliTitolo.HeaderH3, False))
					sb.AppendLine(Helper.SimpleHTMLFromRTF(rowScheda.Note))
				End If
			End If

		Catch ex As Exception
			sRitorno = String.Empty
			BaseApp.Current.GlobalLogger.Append(ex)

		Finally
			sRitorno = sb.ToString()

		End Try

		Return sRitorno
	End Function

	''' <summary>
	''' Returns the status strip for a card: an app div with an icon and text for Applicabile, a con
	''' div for Conforme, then a clear div. It builds into its own sbRit rather than sb, so it
	''' leaves the shared builder alone. It returns an empty string when rowScheda is Nothing, and
	''' whatever was built so far after a logged exception.
	''' </summary>
	Public Overrides Function GetCardHeader(rowScheda As cemfuDataSet.docFTASSchedaRow) As String
		Dim sbRit As New StringBuilder(512)

		Try
			If (rowScheda IsNot Nothing) Then
				' In each icon tag, {0} is the image path and {1} the alt text, which is the
				' numeric status as a string, e.g. "1" for the applicable icon.
				Dim sFormat As String = "<img src=""{0}"" alt=""{1}"" />"
				' A null Applicabile counts as 0. Only 0, 1 and 255 have a Case, so any other
				' value leaves the header empty. Cases 0 and 255 still print an empty con div.
				Dim iApp As Integer = If(Not rowScheda.IsApplicabileNull, rowScheda.Applicabile, 0)

				Select Case (iApp)
					Case 0
						sbRit.AppendLine("<div id=""app"">")
						sbRit.AppendFormat(sFormat, "../StatoZZZs24.png", iApp.ToString())
						sbRit.AppendLine("Non esaminato")
						sbRit.AppendLine("</div>")
						sbRit.AppendLine("<div id=""con"">")
						sbRit.AppendLine("</div>")
						sbRit.AppendLine("<div id=""clear""></div>")

					Case 1
						sbRit.AppendLine("<div id=""app"">")
						sbRit.AppendFormat(sFormat, "../StatoTERs24.png", iApp.ToString())
						sbRit.AppendLine("Applicabile")
						sbRit.AppendLine("</div>")

						' Conforme is read only for applicable cards and counts as 0 when null. A
						' value of 1 prints Conforme and 255 prints Non conforme. Every other
						' value, including 0, prints Non esaminato with the icon used for
						' unexamined cards.
						Dim iC As Integer = If(Not rowScheda.IsConformeNull, rowScheda.Conforme, 0)
						Select Case (iC)
							Case 1
								sbRit.AppendLine("<div id=""con"">")
								sbRit.AppendLine("Conforme")
								sbRit.AppendFormat(sFormat, "../StatoTERs24.png", iC.ToString())
								sbRit.AppendLine("</div>")

							Case 255
								sbRit.AppendLine("<div id=""con"">")
								sbRit.AppendLine("Non conforme")
								sbRit.AppendFormat(sFormat, "../StatoDELs24.png", iC.ToString())
								sbRit.AppendLine("</div>")

							Case Else
								sbRit.AppendLine("<div id=""con"">")
								sbRit.AppendLine("Non esaminato")
								sbRit.AppendFormat(sFormat, "../StatoZZZs24.png", iC.ToString())
								sbRit.AppendLine("</div>")
						End Select

						sbRit.AppendLine("<div id=""clear""></div>")

					Case 255
						sbRit.AppendLine("<div id=""app"">")
						sbRit.AppendFormat(sFormat, "../StatoDELs24.png", iApp.ToString())
						sbRit.AppendLine("Non applicabile")
						sbRit.AppendLine("</div>")
						sbRit.AppendLine("<div id=""con"">")
						sbRit.AppendLine("</div>")
						sbRit.AppendLine("<div id=""clear""></div>")
				End Select
			End If

		Catch ex As Exception
			BaseApp.Current.GlobalLogger.Append(ex)

		End Try

		Return sbRit.ToString()
	End Function

	''' <summary>
	''' Returns one field of a risk row, as HTML by default or as plain text when boPlainText is
	''' True. Fields stored as RTF go through Helper; list fields use the GetVRField helpers; risk
	''' estimates go through a parser chosen by the estimate text. A null rowVR or a field kind with
	''' no Case gives an empty string. An exception returns whatever sRitorno held before it.
	''' </summary>
	Public Overrides Function GetVRFields(iCampo As enASFieldTypes, rowVR As cemfuDataSet.docFTASSchedaVRRow, boPlainText As Boolean) As String
		Dim sRitorno As String = String.Empty

		Try
			If (rowVR IsNot Nothing) Then
				'*** Ritorno il campo richiesto ...
				Select Case (iCampo)
					Case enASFieldTypes.CondizioneOperativa
						' Operating conditions join the set flags and the free text with "; ",
						' capitalizing only the first item. Example: flCondOp01 and flCondOp03
						' True with Condizioni "startup" give "Normale; emergenza; startup"; with
						' only flCondOp02 True the result is "Manutenzione". Encoding happens once
						' at the end, and only for HTML output.
						If (Not rowVR.IsflCondOp01Null) AndAlso (rowVR.flCondOp01) Then sRitorno = "Normale"
						If (Not rowVR.IsflCondOp02Null) AndAlso (rowVR.flCondOp02) Then sRitorno = If(String.IsNullOrEmpty(sRitorno), "Manutenzione", sRitorno + "; manutenzione")
						If (Not rowVR.IsflCondOp03Null) AndAlso (rowVR.flCondOp03) Then sRitorno = If(String.IsNullOrEmpty(sRitorno), "Emergenza", sRitorno + "; emergenza")
						If (Not rowVR.IsCondizioniNull) Then sRitorno = If(String.IsNullOrEmpty(sRitorno), rowVR.Condizioni, sRitorno + "; " + rowVR.Condizioni)
						If (Not boPlainText) Then sRitorno = BaseApp.ReplaceHTMLEntities(sRitorno)

					' Indicazioni, Localizzazione, Note, Provvedimenti and RischioResiduo share
					' one pattern. A non-null column goes through Helper.PlainTextFromRTF or
					' Helper.SimpleHTMLFromRTF, according to boPlainText; a null column gives an
					' empty string.
					Case enASFieldTypes.Indicazioni
						If (Not rowVR.IsIndicazioniManualeNull) Then
							sRitorno = rowVR.IndicazioniManuale

							'*** Passaggio per conversione RTF -> Semplice ...
							sRitorno = If(boPlainText, Helper.PlainTextFromRTF(sRitorno), Helper.SimpleHTMLFromRTF(sRitorno))
						End If

					Case enASFieldTypes.Localizzazione
						If (Not rowVR.IsLocalizzazionePericoloNull) Then
							sRitorno = rowVR.LocalizzazionePericolo

							'*** Passaggio per conversione RTF -> Semplice ...
							sRitorno = If(boPlainText, Helper.PlainTextFromRTF(sRitorno), Helper.SimpleHTMLFromRTF(sRitorno))
						End If
					' Valutazione is served from the same Note column as Note.
					Case enASFieldTypes.Note, enASFieldTypes.Valutazione
						If (Not rowVR.IsNoteNull) Then
							sRitorno = rowVR.Note

							'*** Passaggio per conversione RTF -> Semplice ...
							sRitorno = If(boPlainText, Helper.PlainTextFromRTF(sRitorno), Helper.SimpleHTMLFromRTF(sRitorno))
						End If

					' Hazards and requirements are built from relation tables by their own
					' methods, which receive boPlainText unchanged.
					Case enASFieldTypes.Pericoli
						sRitorno = GetVRFieldPericoli(rowVR, boPlainText)

					Case enASFieldTypes.Requisiti
						sRitorno = GetVRFieldRequisiti(rowVR, boPlainText)

					Case enASFieldTypes.Provvedimenti
						If (Not rowVR.IsProvvedimentiNull) Then
							sRitorno = rowVR.Provvedimenti

							'*** Passaggio per conversione RTF -> Semplice ...
							sRitorno = If(boPlainText, Helper.PlainTextFromRTF(sRitorno), Helper.SimpleHTMLFromRTF(sRitorno))
						End If

					Case enASFieldTypes.RischioResiduo
						If (Not rowVR.IsRischioResiduoNull) Then
							sRitorno = rowVR.RischioResiduo

							'*** Passaggio per conversione RTF -> Semplice ...
							sRitorno = If(boPlainText, Helper.PlainTextFromRTF(sRitorno), Helper.SimpleHTMLFromRTF(sRitorno))
						End If

					Case enASFieldTypes.Segnaletica
						' Signage is requested with width 220 on a white background.
						' GetVRFieldSegnaletica returns the composite image through imaRit, and
						' that image is disposed here once the returned string has been produced.
						Dim imaRit As Image = Nothing
						sRitorno = GetVRFieldSegnaletica(rowVR, boPlainText, 220, Color.White, imaRit)
						If (imaRit IsNot Nothing) Then imaRit.Dispose()

					' Both estimates read a stored estimate string plus optional RTF notes. The
					' notes are only read when the estimate itself is non-null, and they are
					' converted to simple HTML even when boPlainText is True.
					Case enASFieldTypes.StimaRischio1, enASFieldTypes.StimaRischio2
						Dim sSD As String = String.Empty
						Dim sNote As String = String.Empty

						If (iCampo = enASFieldTypes.StimaRischio1) Then
							If (Not rowVR.IsStimaRischioInizialeNull) Then
								sSD = rowVR.StimaRischioIniziale
								If (Not rowVR.IsNoteStimaRischioInizialeNull) Then sNote = Helper.SimpleHTMLFromRTF(rowVR.NoteStimaRischioIniziale)
							End If
						ElseIf (iCampo = enASFieldTypes.StimaRischio2) Then
							If (Not rowVR.IsStimaRischioFinaleNull) Then
								sSD = rowVR.StimaRischioFinale
								If (Not rowVR.IsNoteStimaRischioFinaleNull) Then sNote = Helper.SimpleHTMLFromRTF(rowVR.NoteStimaRischioFinale)
							End If
						End If

						' An empty or missing estimate leaves sRitorno empty, so any notes are
						' dropped along with it.
						If (Not String.IsNullOrEmpty(sSD)) Then
							' Estimates containing "SRv3" go through clISOStimaParser, which also
							' draws a table image. All others go through clCALVIVANStimaParser. The
							' notes follow the estimate paragraph.
							If (sSD.Contains("SRv3")) Then
								'*** Utenza INAIL ...
								Dim obj As New clISOStimaParser(sSD)
								' The parser output is wrapped in a paragraph, and the converted
								' notes are appended after it, outside that paragraph.
								sRitorno = "<p>" + CStr(obj.ToFormattedString("HTMLSIMPLE")) + "</p>" + sNote

								' The table image gets its own paragraph only when DrawTable
								' returns one. If the image conversion throws, the Catch leaves
								' sRitorno holding the estimate and notes without the image.
								Dim imaSS As Image = obj.DrawTable()
								If (imaSS IsNot Nothing) Then sRitorno = sRitorno + "<p>" + Helper.SimpleHTMLFromImage(imaSS) + "</p>"
								If (imaSS IsNot Nothing) Then imaSS.Dispose()
							Else
								'*** Utenza Jallavik+ ...
								Dim obj As New clCALVIVANStimaParser(sSD)
								' This parser is switched to simple HTML output before formatting,
								' and the estimate string is passed both to its constructor and to
								' ToStringExternal.
								obj.OutputFormat = clCALVIVANStimaParser.enOutputFormat.SimpleHtml
								sRitorno = "<p>" + obj.ToStringExternal(sSD) + "</p>" + sNote
							End If
						End If

				End Select
			End If

		Catch ex As Exception
			BaseApp.Current.GlobalLogger.Append(ex)

		End Try

		Return sRitorno
	End Function

	''' <summary>
	''' Lists the requirements linked to a risk row through relVRRequisito, sorted by NodoSX with
	''' null as 0. HTML output is a &lt;ul&gt; with one encoded &lt;li&gt; per label; plain output
	''' is the raw labels separated by line breaks. Example: labels "A" and "B" give
	''' "&lt;ul&gt;&lt;li&gt;A&lt;/li&gt;", a newline, "&lt;li&gt;B&lt;/li&gt;&lt;/ul&gt;" and a
	''' newline, or "A", a newline, "B". No labels, or an error, give an empty string.
	''' </summary>
	Public Overrides Function GetVRFieldRequisiti(rowVR As cemfuDataSet.docFTASSchedaVRRow, boPlainText As Boolean) As String
		Dim sbRit As StringBuilder = Nothing

		Try
			' Deleted rows are filtered out before the join, because reading a field of a Deleted
			' DataRow throws. The requirement table is taken from the DataSet that owns rowVR's
			' table, so rowVR must belong to a cemfuDataSet.
			Dim tblRequisiti = From req As cemfuDataSet.RequisitoRow In CType(rowVR.Table.DataSet, cemfuDataSet).Requisito Where Not req.RowState = DataRowState.Deleted
												 Join rel As cemfuDataSet.relVRRequisitoRow In rowVR.GetrelVRRequisitoRows()
												 On req.GUID Equals rel.GUID_Requisito
												 Select req
												 Order By If(req.IsNodoSXNull, 0, req.NodoSX)

			If (tblRequisiti IsNot Nothing) AndAlso (tblRequisiti.Count() > 0) Then
				For Each req As cemfuDataSet.RequisitoRow In tblRequisiti
					Dim sDS As String = String.Empty
					Dim sCI As String = If(req.IsCINull, String.Empty, req.CI)
					Dim sTI As String = If(req.IsTitoloNull, String.Empty, req.Titolo)

					' Label rule: when both CI and Titolo are present the label is "CI - Titolo";
					' otherwise it is whichever one is present, and rows with neither are skipped.
					' Example: CI "1.2" and Titolo "Guards" give "1.2 - Guards".
					If (Not String.IsNullOrEmpty(sCI)) AndAlso (Not String.IsNullOrEmpty(sTI)) Then
						sDS = String.Format("{0} - {1}", sCI, sTI)
					ElseIf (Not String.IsNullOrEmpty(sCI)) Then
						sDS = sCI
					ElseIf (Not String.IsNullOrEmpty(sTI)) Then
						sDS = sTI
					End If

					If (Not String.IsNullOrEmpty(sDS)) Then
						' The builder is created on the first label, so a risk with links but no
						' usable labels returns an empty string instead of an empty list.
						If (sbRit Is Nothing) Then
							If boPlainText Then
								sbRit = New StringBuilder(sDS)
							Else
								sbRit = New StringBuilder(String.Format("<ul><li>{0}</li>", BaseApp.ReplaceHTMLEntities(sDS)))
							End If
						Else
							sbRit.AppendLine()
							If boPlainText Then
								sbRit.Append(sDS)
							Else
								sbRit.AppendFormat("<li>{0}</li>", BaseApp.ReplaceHTMLEntities(sDS))
							End If
						End If
					End If
				Next
				If (sbRit IsNot Nothing) Then
					If (Not boPlainText) Then sbRit.AppendLine("</ul>")
				End If
			End If

		Catch ex As Exception
			' On error the partial list is discarded, so callers receive an empty string.
			sbRit = Nothing
			BaseApp.Current.GlobalLogger.Append(ex)

		End Try

		If (sbRit IsNot Nothing) Then
			Return sbRit.ToString()
		Else
			Return String.Empty
		End If
	End Function

	''' <summary>
	''' Same construction as GetVRFieldRequisiti, over norPericolo rows linked through
	''' relVRPericolo. Deleted rows are excluded and the rest sorted by NodoSX. Labels are built
	''' from CI and Titolo and output as an HTML list or plain lines. No labels or an error give an
	''' empty string.
	''' </summary>
	Public Overrides Function GetVRFieldPericoli(rowVR As cemfuDataSet.docFTASSchedaVRRow, boPlainText As Boolean) As String
		Dim sbRit As StringBuilder = Nothing

		Try
			Dim tblPericoli = From per As cemfuDataSet.norPericoloRow In CType(rowVR.Table.DataSet, cemfuDataSet).norPericolo Where Not per.RowState = DataRowState.Deleted
												Join rel As cemfuDataSet.relVRPericoloRow In rowVR.GetrelVRPericoloRows()
												On per.GUID Equals rel.GUID_norPericolo
												Select per
												Order By If(per.IsNodoSXNull, 0, per.NodoSX)

			If (tblPericoli IsNot Nothing) AndAlso (tblPericoli.Count() > 0) Then
				For Each per As cemfuDataSet.norPericoloRow In tblPericoli
					Dim sDS As String = String.Empty
					Dim sCI As String = If(per.IsCINull, String.Empty, per.CI)
					Dim sTI As String = If(per.IsTitoloNull, String.Empty, per.Titolo)

					If (Not String.IsNullOrEmpty(sCI)) AndAlso (Not String.IsNullOrEmpty(sTI)) Then
						sDS = String.Format("{0} - {1}", sCI, sTI)
					ElseIf (Not String.IsNullOrEmpty(sCI)) Then
						sDS = sCI
					ElseIf (Not String.IsNullOrEmpty(sTI)) Then
						sDS = sTI
					End If

					If (Not String.IsNullOrEmpty(sDS)) Then
						If (sbRit Is Nothing) Then
							If boPlainText Then
								sbRit = New StringBuilder(sDS)
							Else
								sbRit = New StringBuilder(String.Format("<ul><li>{0}</li>", BaseApp.ReplaceHTMLEntities(sDS)))
							End If
						Else
							sbRit.AppendLine()
							If boPlainText Then
								sbRit.Append(sDS)
							Else
								sbRit.AppendFormat("<li>{0}</li>", BaseApp.ReplaceHTMLEntities(sDS))
							End If
						End If
					End If
				Next
				If (sbRit IsNot Nothing) Then
					If (Not boPlainText) Then sbRit.AppendLine("</ul>")
				End If
			End If

		Catch ex As Exception
			sbRit = Nothing
			BaseApp.Current.GlobalLogger.Append(ex)

		End Try

		If (sbRit IsNot Nothing) Then
			Return sbRit.ToString()
		Else
			Return String.Empty
		End If
	End Function

	''' <summary>
	''' Same list construction as the other relation helpers, over norCartello rows linked through
	''' relVRCartello, plus optional preview images. For HTML output with a positive iWidth,
	''' GetCartelliImage composes the previews into one image, returned through imaRitorno and
	''' embedded after the list. The caller owns that image and disposes it, as GetVRFields does;
	''' otherwise imaRitorno is not assigned.
	''' </summary>
	Public Overrides Function GetVRFieldSegnaletica(rowVR As cemfuDataSet.docFTASSchedaVRRow, boPlainText As Boolean, iWidth As Integer, colBackground As Color, ByRef imaRitorno As Image) As String
		Dim sbRit As StringBuilder = Nothing

		Try
			Dim tblCartelli = From car As cemfuDataSet.norCartelloRow In CType(rowVR.Table.DataSet, cemfuDataSet).norCartello Where Not car.RowState = DataRowState.Deleted
												Join rel As cemfuDataSet.relVRCartelloRow In rowVR.GetrelVRCartelloRows()
												On car.GUID Equals rel.GUID_norCartello
												Select car
												Order By If(car.IsNodoSXNull, 0, car.NodoSX)

			If (tblCartelli IsNot Nothing) AndAlso (tblCartelli.Count() > 0) Then

				'*** Copio la tabella virtuale (che ha per campi "Parent_Data" di tipo norCartelloRow) dentro
				'    un dictionary (per avere le chiavi e assegnare l'immagine)
				Dim dctCartelli As Dictionary(Of DataRow, Image) = New Dictionary(Of DataRow, Image)(tblCartelli.Count() + 1)
				Dim imaMacchina As Image = Nothing

				'*** Carico la lista dei cartelli ...
				For Each dhCar As cemfuDataSet.norCartelloRow In tblCartelli
					If Not dctCartelli.ContainsKey(dhCar) Then
						imaMacchina = Nothing

						'*** Carico l'immagine richiesta ... 
						If (iWidth > 0) Then
							' A preview is loaded only when iWidth is positive and the sign has a
							' fraBLOB row with a non-null Anteprima, which BLOBMan converts to an
							' Image.
							If (dhCar.fraBLOBRow IsNot Nothing) Then
								Dim rowBLOB As cemfuDataSet.fraBLOBRow = dhCar.fraBLOBRow
								If (Not rowBLOB.IsAnteprimaNull) Then imaMacchina = BLOBMan.ConvertToImage(rowBLOB.Anteprima)
							End If
						End If

						'*** Aggiungo il cartello al dictionary (se non già esistente!) ... 
						dctCartelli.Add(dhCar, imaMacchina)
					End If
				Next

				For Each rowCAR As DataRow In dctCartelli.Keys
					Dim sDS As String = String.Empty
					' The keys are typed as DataRow, so CI and Titolo are read by column name with
					' IsNull checks instead of the typed accessors; the label rule is the same as
					' for requirements.
					Dim sCI As String = If(rowCAR.IsNull("CI"), String.Empty, rowCAR("CI").ToString())
					Dim sTI As String = If(rowCAR.IsNull("Titolo"), String.Empty, rowCAR("Titolo").ToString())

					If (Not String.IsNullOrEmpty(sCI)) AndAlso (Not String.IsNullOrEmpty(sTI)) Then
						sDS = String.Format("{0} - {1}", sCI, sTI)
					ElseIf (Not String.IsNullOrEmpty(sCI)) Then
						sDS = sCI
					ElseIf (Not String.IsNullOrEmpty(sTI)) Then
						sDS = sTI
					End If

					If (Not String.IsNullOrEmpty(sDS)) Then
						If (sbRit Is Nothing) Then
							If boPlainText Then
								sbRit = New StringBuilder(sDS)
							Else
								sbRit = New StringBuilder(String.Format("<ul><li>{0}</li>", BaseApp.ReplaceHTMLEntities(sDS)))
							End If
						Else
							sbRit.AppendLine()
							If boPlainText Then
								sbRit.Append(sDS)
							Else
								sbRit.AppendFormat("<li>{0}</li>", BaseApp.ReplaceHTMLEntities(sDS))
							End If
						End If
					End If
				Next
				If (sbRit IsNot Nothing) Then
					If (Not boPlainText) Then
						sbRit.AppendLine("</ul>")

						'*** Aggiungo la tabella virtuale con i cartelli ... 
						If (iWidth > 0) Then
							' The composite image is only built for HTML output with a positive
							' width and at least one label; a Nothing result adds no paragraph.
							imaRitorno = GetCartelliImage(dctCartelli, iWidth, colBackground)

							If (imaRitorno IsNot Nothing) Then sbRit.AppendFormat("<p>{0}</p>", Helper.SimpleHTMLFromImage(imaRitorno))
						End If
					End If
				End If
			End If

		Catch ex As Exception
			sbRit = Nothing
			BaseApp.Current.GlobalLogger.Append(ex)

		End Try

		If (sbRit IsNot Nothing) Then
			Return sbRit.ToString()
		Else
			Return String.Empty
		End If
	End Function

	''' <summary>
	''' Maps a qualified field-name string to an enASFieldTypes value. Only the five listed names
	''' are recognized; any other name maps to Tutti. The call is then forwarded to the enum
	''' overload.
	''' </summary>
	Public Overrides Function GetASFields(sCampo As String, tRequisiti As cemfuDataSet.RequisitoDataTable, boPlainText As Boolean) As String
		Dim nCampo As enASFieldTypes = enASFieldTypes.Tutti
		Select Case sCampo
			Case "CEM412.docFTASSchedaVR.IndicazioniManuale.Mod"
				nCampo = enASFieldTypes.Indicazioni

			Case "CEM412.docFTASSchedaVR.LocalizzazionePericolo.Mod"
				nCampo = enASFieldTypes.Localizzazione

			Case "CEM412.docFTASSchedaVR.Note.Mod"
				nCampo = enASFieldTypes.Note

			Case "CEM412.docFTASSchedaVR.Provvedimenti.Mod"
				nCampo = enASFieldTypes.Provvedimenti

			Case "CEM412.docFTASSchedaVR.RischioResiduo.Mod"
				nCampo = enASFieldTypes.RischioResiduo

			Case Else
				nCampo = enASFieldTypes.Tutti

		End Select

		Return GetASFields(nCampo, tRequisiti, boPlainText)
	End Function

	''' <summary>
	''' Returns an empty string for every field kind, so both GetASFields overloads produce no
	''' output in this class.
	''' </summary>
	Public Overrides Function GetASFields(iCampo As enASFieldTypes, tRequisiti As cemfuDataSet.RequisitoDataTable, boPlainText As Boolean) As String
		'*** Non gestito ... 
		Return String.Empty
	End Function

#End Region

#Region " Properties & Methods Implementation ..."
	''' <summary>
	''' Every method here reaches the converter through this property rather than the field. Because
	''' it is Overridable, a derived class can replace the converter used throughout.
	''' </summary>
	Public Overridable ReadOnly Property Helper() As IRtfToSimpleHtmlConverter
		Get
			Return cHelper
		End Get
	End Property

#End Region

#Region " Public ..."

#End Region

#Region " Protected ..."

#End Region

#Region " Private ..."
	''' <summary>
	''' Appends the company name, address and city line to sb as bold label/value paragraphs,
	''' encoding each value here. Address and city are skipped when blank after Trim. The city line
	''' is built as in GetMC, e.g. "Town (PR) 12345 Land", with trailing spaces kept. The return
	''' value is always True.
	''' </summary>
	Private Function priAppendAzienda(ByVal rowAzienda As cemfuDataSet.AziendaRow) As Boolean
		With rowAzienda
			sb.AppendLine(priFormatBody(priFormatBody(proTrans("labAziendaRagioneSociale", "Azienda") + ": ", enStiliCorpo.Bold) + BaseApp.ReplaceHTMLEntities(.RagioneSociale), False))
			If (Not .IsIndirizzoNull) AndAlso (.Indirizzo.Trim() <> String.Empty) Then sb.AppendLine(priFormatBody(priFormatBody(proTrans("labAziendaIndirizzo", "Indirizzo") + ": ", enStiliCorpo.Bold) + BaseApp.ReplaceHTMLEntities(.Indirizzo), False))
			If (Not .IsCittaNull) AndAlso (.Citta.Trim() <> String.Empty) Then
				Dim sCit As String = .Citta + " "
				If (Not .IsProvinciaNull) AndAlso (.Provincia.Trim() <> String.Empty) Then sCit = sCit + "(" + .Provincia + ") "
				If (Not .IsCAPNull) AndAlso (.CAP.Trim() <> String.Empty) Then sCit = sCit + .CAP + " "
				If (Not .IsNazioneNull) AndAlso (.Nazione.Trim() <> String.Empty) Then sCit = sCit + .Nazione
				sb.AppendLine(priFormatBody(priFormatBody(proTrans("labAziendaCitta", "Città") + ": ", enStiliCorpo.Bold) + BaseApp.ReplaceHTMLEntities(sCit), False))
			End If
		End With

		Return True
	End Function

	''' <summary>
	''' Shorthand that encodes the text before wrapping it.
	''' </summary>
	Private Function priFormatTitle(ByVal sTesto As String, ByVal iOption As enStiliTitolo) As String
		Return priFormatTitle(sTesto, iOption, True)
	End Function

	''' <summary>
	''' Optionally encodes the text, then wraps it in the markup for the style. Plain H1–H6 and the
	''' fallback paragraph end with a line break, while the class-styled variants do not. Example:
	''' "Title" with H3 gives "&lt;h3&gt;Title&lt;/h3&gt;" plus a newline.
	''' </summary>
	Private Function priFormatTitle(ByVal sTesto As String, ByVal iOption As enStiliTitolo, ByVal boReplace As Boolean) As String
		Dim sRitorno As String = If(boReplace, BaseApp.ReplaceHTMLEntities(sTesto), sTesto)

		Select Case (iOption)
			Case enStiliTitolo.H1
				sRitorno = "<h1>" + sRitorno + "</h1>" + Environment.NewLine
			Case enStiliTitolo.H2
				sRitorno = "<h2>" + sRitorno + "</h2>" + Environment.NewLine
			Case enStiliTitolo.H3
				sRitorno = "<h3>" + sRitorno + "</h3>" + Environment.NewLine
			Case enStiliTitolo.H4
				sRitorno = "<h4>" + sRitorno + "</h4>" + Environment.NewLine
			Case enStiliTitolo.H5
				sRitorno = "<h5>" + sRitorno + "</h5>" + Environment.NewLine
			Case enStiliTitolo.H6
				sRitorno = "<h6>" + sRitorno + "</h6>" + Environment.NewLine

			Case enStiliTitolo.HeaderH1
				sRitorno = "<div class=""header""><h1 class=""p_Heading1""><span class=""f_Heading1"">" + sRitorno + "</span></h1></div>"
			Case enStiliTitolo.HeaderH2
				sRitorno = "<h2 class=""p_Heading2""><span class=""f_Heading2"">" + sRitorno + "</span></h2>"
			Case enStiliTitolo.HeaderH3
				sRitorno = "<div class=""header3""><h3 class=""p_Heading3""><span class=""f_Heading3"">" + sRitorno + "</span></h3></div>"
			Case enStiliTitolo.HeaderH4
				sRitorno = "<h4 class=""p_Heading2""><span class=""f_Heading2"">" + sRitorno + "</span></h4>"

			Case enStiliTitolo.DicH1
				sRitorno = "<div class=""header3""><h1 class=""p_DicHeading1""><span class=""f_DicHeading1"">" + sRitorno + "</span></h1></div>"
			Case enStiliTitolo.DicH2
				sRitorno = "<h2 class=""p_DicHeading2""><span class=""f_DicHeading2"">" + sRitorno + "</span></h2>"
			Case enStiliTitolo.DicH5
				sRitorno = "<h5 class=""p_DicHeading5""><span class=""f_DicHeading5"">" + sRitorno + "</span></h5>"
			Case enStiliTitolo.DicH6
				sRitorno = "<h6 class=""p_DicHeading6""><span class=""f_DicHeading6"">" + sRitorno + "</span></h6>"

			Case Else
				sRitorno = "<p>" + sRitorno + "</p>" + Environment.NewLine
		End Select

		Return sRitorno
	End Function

	''' <summary>
	''' Encodes the text and wraps it in a paragraph.
	''' </summary>
	Private Function priFormatBody(ByVal sTesto As String) As String
		Return priFormatBody(sTesto, enStiliCorpo.None, True)
	End Function

	''' <summary>
	''' Encodes and applies the style flags; any flag other than None means no paragraph is added.
	''' </summary>
	Private Function priFormatBody(ByVal sTesto As String, ByVal iOption As enStiliCorpo) As String
		Return priFormatBody(sTesto, iOption, True)
	End Function

	''' <summary>
	''' Plain paragraph with optional encoding, used for values that were already encoded when
	''' collected.
	''' </summary>
	Private Function priFormatBody(ByVal sTesto As String, ByVal boReplace As Boolean) As String
		Return priFormatBody(sTesto, enStiliCorpo.None, boReplace)
	End Function

	''' <summary>
	''' Applies the flags in a fixed nesting order: bold innermost, then italic, strike-through, and
	''' underline outermost. Example: Bold Or Italic on "x" gives
	''' "&lt;i&gt;&lt;b&gt;x&lt;/b&gt;&lt;/i&gt;". Only None adds a &lt;p&gt; wrapper, which is why
	''' callers style a label first and then wrap label plus value in a second call with None.
	''' </summary>
	Private Function priFormatBody(ByVal sTesto As String, ByVal iOption As enStiliCorpo, ByVal boReplace As Boolean) As String
		Dim sRitorno As String = If(boReplace, BaseApp.ReplaceHTMLEntities(sTesto), sTesto)

		If ((iOption And enStiliCorpo.Bold) = enStiliCorpo.Bold) Then sRitorno = "<b>" + sRitorno + "</b>"
		If ((iOption And enStiliCorpo.Italic) = enStiliCorpo.Italic) Then sRitorno = "<i>" + sRitorno + "</i>"
		If ((iOption And enStiliCorpo.StrikeThrough) = enStiliCorpo.StrikeThrough) Then sRitorno = "<s>" + sRitorno + "</s>"
		If ((iOption And enStiliCorpo.Underline) = enStiliCorpo.Underline) Then sRitorno = "<u>" + sRitorno + "</u>"

		If (iOption = enStiliCorpo.None) Then sRitorno = "<p>" + sRitorno + "</p>"

		Return sRitorno
	End Function

#End Region

#Region " Nested Classes "


#End Region

#Region " Event Handlers "

#End Region

#Region " Constructors & Finalizers "
	''' <summary>
	''' Converter-only constructor; the base receives Nothing in place of a BLOB manager.
	''' </summary>
	Public Sub New(ByVal help As IRtfToSimpleHtmlConverter)
		Me.New(Nothing, help)
	End Sub

	''' <summary>
	''' Passes the BLOB manager to absPreview and keeps the converter for Helper; neither argument
	''' is checked here.
	''' </summary>
	Public Sub New(ByVal blob As clBLOBMan, ByVal help As IRtfToSimpleHtmlConverter)
		MyBase.New(blob)
		Me.cHelper = help
	End Sub

#End Region

End Class
End Namespace
