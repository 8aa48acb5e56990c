' Builds RTF preview text for technical-file documents: the declaration of conformity, the
' manufacturer or incorporation declaration, and the risk-assessment card of a requirement, and it
' also extracts assessment fields as RTF fragments or plain text. Every document builder replaces
' the shared StringBuilder, writes the RTF header, and appends titled sections through
' priFormatTitle, priFormatBody and priACapo. If an exception occurs, it writes an error
' paragraph, and in Finally it appends the footer that closes the RTF group. The field getters
' join a card's relation rows to the requirement, hazard and sign tables of the same cemfuDataSet,
' and ConvertRTFtoTXT turns stored RTF into plain text for the listing methods.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.Core
Imports Itenso.Rtf
Imports Itenso.Rtf.Parser
Imports Itenso.Rtf.Converter.Text
Imports Itenso.Rtf.Support

Imports Jallavik.Macchine.Core.Data
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Core.UI
Imports System.Drawing
Imports System.Text
Imports Jallavik.Framework.Progress
Imports Jallavik.Macchine.Reports.Obsolete

Namespace Export
  ''' <summary>
  ''' classe che gestisce le operazioni di preview e scrittura di fascicolo tecnico su buffer RTF.
  ''' </summary>
  <Obsolete("Preferire la nuova classe abstract generica absPreviewRTF(Of TDataRow as DataRow)")>
  Public Class clPreviewRTF
    Inherits absPreview

#Region "Variabili private"

    ''' <summary>
    ''' Shared output buffer. GetDC, GetDF, GetCardVR and GetASFields each replace it with a new
    ''' builder, and priACapo and priAppendAzienda write straight into it. Those helpers therefore
    ''' only make sense while one of these builds is running, and one instance cannot build two
    ''' documents at the same time.
    ''' </summary>
    Private sb As StringBuilder = Nothing
    ''' <summary>
    ''' Backing field for Converter. It stays Nothing until the property is first read.
    ''' </summary>
    Private txtConverter As RtfTextConverter = Nothing

#End Region

    ''' <summary>
    ''' Title styles understood by priFormatTitle. NoFormat, or any value not handled there, returns
    ''' the text with no RTF control words added.
    ''' </summary>
    Public Enum enStiliTitolo
      NoFormat = 0
      Grosso = 1
      Piccolo = 2
      PiccoloSenzaGrassetto = 3
      Corpo15GrassettoCentrato = 4
      Corpo10GrassettoCentrato = 5
      Corpo12GrassettoSinistraConRientro = 6
    End Enum

    ''' <summary>
    ''' Body styles understood by priFormatBody. As with the titles, NoFormat falls to Case Else and
    ''' leaves the text untouched.
    ''' </summary>
    Public Enum enStiliCorpo
      NoFormat = 0
      Stile1 = 1
      Stile2 = 2
      Corpo10GrassettoSinistra2TAB = 3
      Corpo10NonGrassetto = 4
      Corpo8NonGrassettoSinistra2TAB = 5
    End Enum

#Region "Proprietà"

    ''' <summary>
    ''' Creates the converter on first read and then hands back that same instance, so every
    ''' ConvertRTFtoTXT call on this object reuses one RtfTextConverter.
    ''' </summary>
    Protected Property Converter() As RtfTextConverter
      Get
        If txtConverter Is Nothing Then
          txtConverter = New RtfTextConverter()
        End If
        Return txtConverter
      End Get
      Private Set(value As RtfTextConverter)
        txtConverter = value
      End Set
    End Property

#End Region

#Region "Overrides"

    ''' <summary>
    ''' Builds the declaration-of-conformity RTF. It first works out the declaration type and the
    ''' property-bag names, then collects the manufacturer-side data, machine data, directives,
    ''' norms and notified-body data into local arrays. Only after that does it write the sections
    ''' in a fixed order. The output always starts with GetHeader and ends with GetFooter, even when
    ''' an exception occurs.
    ''' </summary>
    Overrides Function GetDC(ByVal rowDC As docFTDCRow, ByVal dsCEM As cemfuDataSet) As String
      GetDC = String.Empty
      Dim sAzi(6) As String : Dim sMac(7) As String
      Dim sListDirettive As New List(Of String)
      Dim sAltreDirettive As String = String.Empty
      Dim sNorme(1) As String : Dim sAllegatoIV(3) As String
      Dim iFlagAllegatoIV As Integer = 0
      ' Type 1 and the "DC1" bag names are the defaults. When GUID_Norma is null they are never
      ' changed, so a declaration with no norm is written like a 98/37/CE one.
      Dim iTipoDC As Integer = 1
      Dim sNomePropertyBag1 As String = "ProprietaDC1"
      Dim sNomePropertyBag2 As String = "ReportDC1"

      sb = New StringBuilder(1024)

      sb.Append(GetHeader)
      Try

        Dim rowFT1 As FascicoloTecnicoRow = Nothing
        Dim rowHeader1 As ReportHeaderViewerRow = Nothing
        ' rowHeader1 stays Nothing when there is no parent technical file or when
        ' ReportHeaderViewer has no row for its GUID. In that case the machine values and the
        ' manufacturer block are skipped, but the machine labels are still printed with empty
        ' values.
        If rowDC.FascicoloTecnicoRow IsNot Nothing Then
          rowFT1 = rowDC.FascicoloTecnicoRow
          If rowFT1 IsNot Nothing Then rowHeader1 = dsCEM.ReportHeaderViewer.FindByDocGUID(rowFT1.GUID)
        End If

        If Not rowDC.IsGUID_NormaNull Then
          ' Type 1 only when the norm matches the global GUID registered under "98/37/CE". Any
          ' other norm uses the "DC2" bags, and it becomes type 3 only when the parent technical
          ' file has Tipo "DC3"; otherwise it is type 2.
          If (rowDC.GUID_Norma = BaseApp.Current.GlobalGUID("98/37/CE")) Then
            iTipoDC = 1
            sNomePropertyBag1 = "ProprietaDC1"
            sNomePropertyBag2 = "ReportDC1"
          Else
            sNomePropertyBag1 = "ProprietaDC2"
            sNomePropertyBag2 = "ReportDC2"
            If rowFT1 IsNot Nothing AndAlso Not rowFT1.IsTipoNull AndAlso (rowFT1.Tipo = "DC3") Then
              iTipoDC = 3
            Else
              iTipoDC = 2
            End If
          End If
        End If

        'acquisizione ute
        If iTipoDC <> 1 Then
          ' Data for the person authorised to compile the file is read only for types 2 and 3,
          ' because only those types print that section. Null columns become empty strings so the
          ' concatenation below never sees Nothing.
          If Not rowDC.IsUteNomeNull Then sAzi(0) = rowDC.UteNome Else sAzi(0) = ""
          If Not rowDC.IsUteIndirizzoNull Then sAzi(1) = rowDC.UteIndirizzo Else sAzi(1) = ""
          If Not rowDC.IsUteCittaNull Then sAzi(2) = rowDC.UteCitta Else sAzi(2) = ""
          If Not rowDC.IsUteProvinciaNull Then sAzi(3) = rowDC.UteProvincia Else sAzi(3) = ""
          If Not rowDC.IsUteCAPNull Then sAzi(4) = rowDC.UteCAP Else sAzi(4) = ""
          If Not rowDC.IsUteNazioneNull Then sAzi(5) = rowDC.UteNazione Else sAzi(5) = ""

          ' Builds one locality line from city, province, postcode and country, skipping empty
          ' parts. For example, city "C", province "P", postcode "Z" and country "N" give "C (P) Z
          ' N". With only a country set, Trim removes the leading space.
          sAzi(6) = sAzi(2)
          If Not String.IsNullOrEmpty(sAzi(3)) Then sAzi(6) &= " (" & sAzi(3) & ")"
          If Not String.IsNullOrEmpty(sAzi(4)) Then sAzi(6) &= " " & sAzi(4)
          If Not String.IsNullOrEmpty(sAzi(5)) Then sAzi(6) &= " " & sAzi(5)
          sAzi(6) = sAzi(6).Trim
        End If

        'acquisizione macchina
        If rowHeader1 IsNot Nothing Then

          With rowHeader1

            If Not .IsMacchinaCINull Then sMac(0) = .MacchinaCI
            If iTipoDC <> 1 Then
              If Not .IsMacchinaTipoProdottoNull Then sMac(7) = .MacchinaTipoProdotto
            End If
            If Not .IsMacchinaTipoNull Then sMac(1) = .MacchinaTipo
            If Not rowDC.IsMatricolaNull Then sMac(2) = rowDC.Matricola
            If Not .IsMacchinaAnnoNull Then sMac(3) = (.MacchinaAnno)
            ' The revision date is formatted by the application theme, so its text follows the
            ' application date format rather than the system culture.
            If Not .IsdtRevisioneNull Then sMac(4) = BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(.dtRevisione)
            If Not rowDC.IsDenoCommercialeNull Then sMac(5) = rowDC.DenoCommerciale
            If Not rowDC.IsUsoNull Then sMac(6) = rowDC.Uso

            'acquisizione flag allegato IV e tipo organismo
            If .IsflAllegatoIVNull OrElse (Not .flAllegatoIV) Then
              iFlagAllegatoIV = 0
            Else
              If Not rowDC.IsOrgSceltaNull Then iFlagAllegatoIV = rowDC.OrgScelta
            End If

          End With

        End If

        If iTipoDC = 3 Then

          'DC3 acquisisce le direttive direttamente dalla selezione
          With dsCEM.docFTDCDatoView
            ' For type 3 the directives are the selected "DIR" rows of the current Localizzazione,
            ' in Ordine order. Rows with a null DS are skipped, and an empty result leaves the
            ' directive list empty.
            Dim sPar1 As String = String.Format(" Locale = '{0}' AND Tipo = 'DIR' AND flSelezione = True ", Localizzazione)
            Dim rowsDir() As docFTDCDatoViewRow = .Select(sPar1, " Ordine ASC ")
            If rowsDir IsNot Nothing AndAlso rowsDir.Length > 0 Then
              For Each rowDir As docFTDCDatoViewRow In rowsDir
                If Not rowDir.IsDSNull Then sListDirettive.Add(rowDir.DS)
              Next
            End If
          End With

        Else

          'acquisizione direttive dal propertybag delle direttive
          With BaseApp.Current.LocaleDataSet.Tables(sNomePropertyBag1)
            Dim bgo As DataRow = Nothing
            ' Rows.Find needs a primary key on the locale table named by sNomePropertyBag1. Key 10
            ' is always looked up, and keys 20, 30, 40 and 50 only when flNorma01 to flNorma04 are
            ' set. For example, with only flNorma02 true, keys 10 and 30 give two directive lines.
            ' A missing key adds nothing.
            bgo = .Rows.Find(10)
            If bgo IsNot Nothing Then
              ' Each directive text comes from proTrans, which is given the label key, the DS text
              ' of the bag row as default, the report bag name and True.
              sListDirettive.Add(proTrans("labDirettiva00", bgo("DS").ToString(), sNomePropertyBag2, True))
            End If

            If Not rowDC.IsflNorma01Null AndAlso rowDC.flNorma01 Then
              bgo = .Rows.Find(20)
              If bgo IsNot Nothing Then
                sListDirettive.Add(proTrans("labDirettiva01", bgo("DS").ToString(), sNomePropertyBag2, True))
              End If
            End If

            If Not rowDC.IsflNorma02Null AndAlso rowDC.flNorma02 Then
              bgo = .Rows.Find(30)
              If bgo IsNot Nothing Then
                sListDirettive.Add(proTrans("labDirettiva02", bgo("DS").ToString(), sNomePropertyBag2, True))
              End If
            End If

            If Not rowDC.IsflNorma03Null AndAlso rowDC.flNorma03 Then
              bgo = .Rows.Find(40)
              If bgo IsNot Nothing Then
                sListDirettive.Add(proTrans("labDirettiva03", bgo("DS").ToString(), sNomePropertyBag2, True))
              End If
            End If

            If Not rowDC.IsflNorma04Null AndAlso rowDC.flNorma04 Then
              bgo = .Rows.Find(50)
              If bgo IsNot Nothing Then
                sListDirettive.Add(proTrans("labDirettiva04", bgo("DS").ToString(), sNomePropertyBag2, True))
              End If
            End If

          End With

        End If

        'acquisizioni campi memo
        If Not rowDC.IsAltreDirettiveNull Then sAltreDirettive = sosEOL(rowDC.AltreDirettive.Trim())
        'acquisizioni norme
        If Not rowDC.IsNormeTDSNull Then sNorme(0) = rowDC.NormeTDS
        If Not rowDC.IsNormeNDSNull Then sNorme(1) = rowDC.NormeNDS

        'acquisizioni allegato IV
        If Not iFlagAllegatoIV = 0 Then
          ' The notified body's name, number, address and certificate are read only when a body
          ' was chosen. Columns left unset stay Nothing, and the later IsNullOrEmpty checks skip
          ' them.
          If Not rowDC.IsOrgNomeNull Then sAllegatoIV(0) = rowDC.OrgNome
          If Not rowDC.IsOrgNumeroNull Then sAllegatoIV(1) = rowDC.OrgNumero
          If Not rowDC.IsOrgIndirizzoNull Then sAllegatoIV(2) = rowDC.OrgIndirizzo
          If Not rowDC.IsOrgCENull Then sAllegatoIV(3) = rowDC.OrgCE
        End If

        'intestazione
        sb.Append(priFormatTitle(proTrans("labTitolo", "DICHIARAZIONE CE DI CONFORMITÀ", sNomePropertyBag2), enStiliTitolo.Corpo15GrassettoCentrato))

        ' Type 1 cites Annex IIa of 98/37/CE and the other types cite 2006/42/CE. In the second
        ' call no bag name is passed to proTrans.
        If iTipoDC = 1 Then
          sb.Append(priFormatTitle(proTrans("labSottoTitolo", "All. IIa Dir. 98/37/CE", sNomePropertyBag2), enStiliTitolo.Corpo10GrassettoCentrato))
        Else
          sb.Append(priFormatTitle(proTrans("labSottoTitolo", "All. IIa Dir. 2006/42/CE"), enStiliTitolo.Corpo10GrassettoCentrato))
        End If
        '----------------------------------------------------------------------------
        'azienda
        priACapo()
        sb.Append(priFormatTitle(proTrans("labAzienda", "IL FABBRICANTE", sNomePropertyBag2), enStiliTitolo.Corpo12GrassettoSinistraConRientro))
        'azienda: produttore
        If rowHeader1 IsNot Nothing Then priAppendAzienda(rowHeader1)

        '----------------------------------------------------------------------------
        'macchina
        priACapo(2)
        sb.Append(priFormatTitle(proTrans("labMacchina", "DICHIARA CHE LA MACCHINA", sNomePropertyBag2), enStiliTitolo.Corpo12GrassettoSinistraConRientro))
        'macchina CI
        sb.Append(priFormatBody(proTrans("labMacchinaCI", "Descrizione", sNomePropertyBag2) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        ' A recurring pattern: the bold label style starts a new indented paragraph, and the value
        ' style only changes size and weight, so the value stays on the same line as its label. An
        ' empty value leaves the label alone, and priACapo then ends the line.
        If Not String.IsNullOrEmpty(sMac(0)) Then sb.Append(priFormatBody(sMac(0), enStiliCorpo.Corpo10NonGrassetto))
        priACapo()

        ' The product type line, like the trade name below, is written only for types 2 and 3.
        ' sMac(7) is only filled for those types anyway.
        If iTipoDC <> 1 Then
          'macchina tipo prodotto
          sb.Append(priFormatBody(proTrans("labMacchinaTipoProdotto", "Prodotto") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
          If Not String.IsNullOrEmpty(sMac(7)) Then sb.Append(priFormatBody(sMac(7), enStiliCorpo.Corpo10NonGrassetto))
          priACapo()
        End If

        'macchina tipo modello
        sb.Append(priFormatBody(proTrans("labMacchinaTipo", "Modello", sNomePropertyBag2) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        If Not String.IsNullOrEmpty(sMac(1)) Then sb.Append(priFormatBody(sMac(1), enStiliCorpo.Corpo10NonGrassetto))
        priACapo()

        'macchina matricola
        sb.Append(priFormatBody(proTrans("labDocDCMatricola", "Serie/matricola", sNomePropertyBag2) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        If Not String.IsNullOrEmpty(sMac(2)) Then sb.Append(priFormatBody(sMac(2), enStiliCorpo.Corpo10NonGrassetto))
        priACapo()

        'macchina anno
        sb.Append(priFormatBody(proTrans("labMacchinaAnno", "Anno di costruzione", sNomePropertyBag2) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        If Not String.IsNullOrEmpty(sMac(3)) Then sb.Append(priFormatBody(sMac(3), enStiliCorpo.Corpo10NonGrassetto))
        priACapo()

        'macchina revisione
        sb.Append(priFormatBody(proTrans("labMacchinaRevisione", "Revisione", sNomePropertyBag2) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        If Not String.IsNullOrEmpty(sMac(4)) Then sb.Append(priFormatBody(sMac(4), enStiliCorpo.Corpo10NonGrassetto))

        If iTipoDC <> 1 Then
          'macchina denominazione commerciale
          priACapo()
          sb.Append(priFormatBody(proTrans("labDocDCDeno", "Denominazione commerciale") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
          If Not String.IsNullOrEmpty(sMac(5)) Then sb.Append(priFormatBody(sMac(5), enStiliCorpo.Corpo10NonGrassetto))
        End If

        'macchina uso previsto
        priACapo()
        sb.Append(priFormatBody(proTrans("labDocDCUso", "Uso previsto", sNomePropertyBag2) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        If Not String.IsNullOrEmpty(sMac(6)) Then sb.Append(priFormatBody(sMac(6), enStiliCorpo.Corpo10NonGrassetto))
        '----------------------------------------------------------------------------
        'direttive
        priACapo(2)
        sb.Append(priFormatTitle(proTrans("labDirettive", "È CONFORME ALLE DIRETTIVE", sNomePropertyBag2), enStiliTitolo.Corpo12GrassettoSinistraConRientro))
        ' Each non-empty directive becomes a bold "- " followed by its text and an explicit \par,
        ' so every directive sits in its own paragraph. Empty entries are dropped without leaving
        ' a blank line.
        If sListDirettive.Count > 0 Then
          For Each sTmp As String In sListDirettive
            If Not String.IsNullOrEmpty(sTmp) Then
              sb.Append(priFormatBody("- ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
              sb.AppendLine(priFormatBody(sTmp, enStiliCorpo.Corpo10NonGrassetto) & "\par")
            End If
          Next
        End If

        ' sAltreDirettive already had its line breaks turned into \par by sosEOL, so a multi-line
        ' memo keeps its lines inside the RTF body.
        If Not String.IsNullOrEmpty(sAltreDirettive) Then
          priACapo()
          sb.Append(priFormatTitle(proTrans("labAltreDirettive", "ALTRE DIRETTIVE"), enStiliTitolo.Corpo12GrassettoSinistraConRientro))
          sb.AppendLine(priFormatBody(sAltreDirettive, enStiliCorpo.Corpo10NonGrassetto) & "\par")
        End If

        '----------------------------------------------------------------------------
        'norme
        priACapo()

        'norme armonizzate
        If iTipoDC = 1 Then
          ' Type 1 uses the harmonised-norms wording of 98/37/CE, ending with a colon. The other
          ' types use the "Riferimento" wording, which already ends with a colon, so only a space
          ' is appended.
          sb.Append(priFormatBody(proTrans("labNormeTDS", "Ed è conforme alle norme tecniche armonizzate", sNomePropertyBag2) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        Else
          sb.Append(priFormatBody(proTrans("labNormeTDS", "Riferimento norme armonizzate:") & " ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        End If

        If Not String.IsNullOrEmpty(sNorme(0)) Then sb.Append(priFormatBody(sNorme(0), enStiliCorpo.Corpo10NonGrassetto))
        priACapo()
        'specifiche tecniche
        If iTipoDC = 1 Then
          sb.Append(priFormatBody(proTrans("labNormeNDS", "E alle norme e specificazioni tecniche nazionali", sNomePropertyBag2) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        Else
          sb.Append(priFormatBody(proTrans("labNormeNDS", "Riferimento specifiche tecniche:") & " ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        End If

        If Not String.IsNullOrEmpty(sNorme(1)) Then sb.Append(priFormatBody(sNorme(1), enStiliCorpo.Corpo10NonGrassetto))

        ' The authorised-person block is written only for types 2 and 3. It reuses the locality
        ' line built into sAzi(6).
        If iTipoDC <> 1 Then
          '----------------------------------------------------------------------------
          'ute
          priACapo(2)
          sb.Append(priFormatTitle(proTrans("labUte", "E AUTORIZZA A COSTITUIRE IL FASCICOLO TECNICO"), enStiliTitolo.Corpo12GrassettoSinistraConRientro))
          'ute nome
          sb.Append(priFormatBody(proTrans("labUteNome", "Nominativo") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
          If Not String.IsNullOrEmpty(sAzi(0)) Then sb.Append(priFormatBody(sAzi(0), enStiliCorpo.Corpo10NonGrassetto))
          priACapo()
          'ute indirizzo
          sb.Append(priFormatBody(proTrans("labUteIndirizzo", "Indirizzo") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
          If Not String.IsNullOrEmpty(sAzi(1)) Then sb.Append(priFormatBody(sAzi(1), enStiliCorpo.Corpo10NonGrassetto))
          priACapo()
          'ute citta
          sb.Append(priFormatBody(proTrans("labUteCitta", "Città") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
          If Not String.IsNullOrEmpty(sAzi(6)) Then sb.Append(priFormatBody(sAzi(6), enStiliCorpo.Corpo10NonGrassetto))

        End If

        ' Chosen body 1 adds the EC type-examination heading and, further down, the certificate
        ' number. For type 1, choice 2 means transmission and 3 means verification. For the other
        ' types, 2 means the full quality assurance system, and 3 adds no heading.
        If Not iFlagAllegatoIV = 0 Then

          '----------------------------------------------------------------------------
          'allegato iv

          'A: Esame CE del Tipo
          If iFlagAllegatoIV = 1 Then
            ' Two \par give a blank line before the procedure heading, and this happens only when
            ' a heading is actually written.
            priACapo(2)
            sb.Append(priFormatTitle(proTrans(String.Empty, "Esame CE del Tipo", sNomePropertyBag2), enStiliTitolo.Corpo12GrassettoSinistraConRientro))
          End If

          ' B: Trasmissione
          ' C: Verifica
          If iTipoDC = 1 Then
            If iFlagAllegatoIV = 2 Then
              priACapo(2)
              sb.Append(priFormatTitle(proTrans(String.Empty, "Trasmissione", sNomePropertyBag2), enStiliTitolo.Corpo12GrassettoSinistraConRientro))
            End If
            If iFlagAllegatoIV = 3 Then
              priACapo(2)
              sb.Append(priFormatTitle(proTrans(String.Empty, "Verifica", sNomePropertyBag2), enStiliTitolo.Corpo12GrassettoSinistraConRientro))
            End If

          Else

            'H: Sistema di Garanzia Qualità Totale
            If iFlagAllegatoIV = 2 Then
              priACapo(2)
              sb.Append(priFormatTitle(proTrans(String.Empty, "Sistema di Garanzia Qualità Totale"), enStiliTitolo.Corpo12GrassettoSinistraConRientro))
            End If
          End If

          'organismo: nome
          sb.Append(priFormatBody(proTrans("labOrgNome", "Organismo notificato:", sNomePropertyBag2) & " ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
          If Not String.IsNullOrEmpty(sAllegatoIV(0)) Then sb.Append(priFormatBody(sAllegatoIV(0), enStiliCorpo.Corpo10NonGrassetto))
          'organismo: numero
          If iTipoDC <> 1 Then
            ' The notified body's identification number is printed only for the types other than
            ' type 1.
            priACapo()
            sb.Append(priFormatBody(proTrans("labOrgNumero", "Numero") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
            If Not String.IsNullOrEmpty(sAllegatoIV(1)) Then sb.Append(priFormatBody(sAllegatoIV(1), enStiliCorpo.Corpo10NonGrassetto))
          End If
          'organismo: indirizzo
          priACapo()
          sb.Append(priFormatBody(proTrans("labOrgIndirizzo", "Indirizzo") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
          If Not String.IsNullOrEmpty(sAllegatoIV(2)) Then sb.Append(priFormatBody(sAllegatoIV(2), enStiliCorpo.Corpo10NonGrassetto))
          'organismo: numero attestato
          If iFlagAllegatoIV = 1 Then
            priACapo()
            sb.Append(priFormatBody(proTrans("labOrgCE", "Numero attestato") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
            If Not String.IsNullOrEmpty(sAllegatoIV(3)) Then sb.Append(priFormatBody(sAllegatoIV(3), enStiliCorpo.Corpo10NonGrassetto))
          End If

        End If

        ' Closing line: place and date. For example, Luogo "X" gives "X " followed by the
        ' formatted dtDoc. If both are null, an empty body paragraph is still written.
        priACapo(2)

        Dim sTmpData As String = String.Empty
        If Not rowDC.IsLuogoNull Then sTmpData = rowDC.Luogo & " "
        If Not rowDC.IsdtDocNull Then sTmpData &= BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowDC.dtDoc)
        sb.Append(priFormatBody(sTmpData, enStiliCorpo.Corpo10NonGrassetto))

      Catch ex As Exception
        ' The exception text goes through proEscapeRTF before it is embedded. Whatever was
        ' appended before the failure remains above this message.
        Dim sTmp As String = "Si è verificata un'eccezione in fase di generazione dell'anteprima. \par\par" & Environment.NewLine & Environment.NewLine & proEscapeRTF(ex.Message)
        sb.AppendLine(priFormatBody(sTmp, enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        sb.AppendLine(priFormatBody("Contattare Jallavik s.r.l. per assistenza.", enStiliCorpo.Corpo10NonGrassetto))

      Finally
        ' Appending the footer in Finally closes the group opened by GetHeader on both the success
        ' and the failure path, so the caller always receives a complete RTF document.
        sb.Append(GetFooter)
        GetDC = sb.ToString()
      End Try
      Return GetDC
    End Function

    ''' <summary>
    ''' Builds the manufacturer or incorporation declaration RTF. The flow matches GetDC: choose the
    ''' type, collect the values, then write the sections between header and footer. There are only
    ''' two types and there is no directive list or notified-body section.
    ''' </summary>
    Overrides Function GetDF(ByVal rowDF As docFTDFRow, ByVal dsCEM As cemfuDataSet) As String
      GetDF = String.Empty

      sb = New StringBuilder(1024)

      sb.Append(GetHeader)
      Try
        Dim sAzi(6) As String : Dim sMac(6) As String : Dim sNormDF(1) As String
        Dim sNomePropertyBag As String = "ReportDF1"
        Dim iTipoDF As Integer = 1

        Dim rowFT1 As FascicoloTecnicoRow = Nothing
        Dim rowHeader1 As ReportHeaderViewerRow = Nothing
        If rowDF.FascicoloTecnicoRow IsNot Nothing Then
          rowFT1 = rowDF.FascicoloTecnicoRow
          If rowFT1 IsNot Nothing Then rowHeader1 = dsCEM.ReportHeaderViewer.FindByDocGUID(rowFT1.GUID)
        End If

        ' A norm equal to the "98/37/CE" global GUID, or no norm at all, gives type 1 with bag
        ' "ReportDF1". Any other norm gives type 2 with "ReportDF2", which switches the wording to
        ' the partly completed machinery declaration.
        If Not rowDF.IsGUID_NormaNull Then
          If (rowDF.GUID_Norma = BaseApp.Current.GlobalGUID("98/37/CE")) Then
            iTipoDF = 1
            sNomePropertyBag = "ReportDF1"
          Else
            iTipoDF = 2
            sNomePropertyBag = "ReportDF2"
          End If
        End If

        'acquisizione ute
        If iTipoDF = 2 Then
          With rowDF
            If Not .IsUteNomeNull Then sAzi(0) = .UteNome Else sAzi(0) = String.Empty
            If Not .IsUteIndirizzoNull Then sAzi(1) = .UteIndirizzo Else sAzi(1) = String.Empty
            If Not .IsUteCittaNull Then sAzi(2) = .UteCitta Else sAzi(2) = String.Empty
            If Not .IsUteProvinciaNull Then sAzi(3) = .UteProvincia Else sAzi(3) = String.Empty
            If Not .IsUteCAPNull Then sAzi(4) = .UteCAP Else sAzi(4) = String.Empty
            If Not .IsUteNazioneNull Then sAzi(5) = .UteNazione Else sAzi(5) = String.Empty
          End With
          ' Same locality composition as in GetDC, here comparing against String.Empty. The array
          ' slots were all set just above, so none of them is Nothing at this point.
          sAzi(6) = sAzi(2)
          If sAzi(3) <> String.Empty Then sAzi(6) &= " (" & sAzi(3) & ")"
          If sAzi(4) <> String.Empty Then sAzi(6) &= " " & sAzi(4)
          If sAzi(5) <> String.Empty Then sAzi(6) &= " " & sAzi(5)
          sAzi(6) = sAzi(6).Trim
        End If

        ' Without a header row, every sMac slot stays Nothing. Nothing <> String.Empty is False in
        ' Visual Basic, so the value checks below skip them without error.
        If rowHeader1 IsNot Nothing Then
          With rowHeader1
            If Not .IsMacchinaCINull Then sMac(0) = .MacchinaCI
            If Not .IsMacchinaTipoNull Then sMac(1) = .MacchinaTipo
            If Not rowDF.IsMatricolaNull Then sMac(2) = rowDF.Matricola
            If Not .IsMacchinaAnnoNull Then sMac(3) = (.MacchinaAnno)
            If Not .IsdtRevisioneNull Then sMac(4) = BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(.dtRevisione)
            If Not rowDF.IsDenoCommercialeNull Then sMac(5) = rowDF.DenoCommerciale
            If Not rowDF.IsUsoNull Then sMac(6) = rowDF.Uso
          End With
        End If

        If Not rowDF.IsNormeTDSNull Then sNormDF(0) = rowDF.NormeTDS
        If Not rowDF.IsNormeNDSNull Then sNormDF(1) = rowDF.NormeNDS

        'intestazione
        If iTipoDF = 2 Then
          ' The title and subtitle name Annex IIb of 2006/42/CE for type 2, and of 98/37/CE for
          ' type 1.
          sb.Append(priFormatTitle(proTrans("labTitolo", "DICHIARAZIONE DI INCORPORAZIONE", sNomePropertyBag), enStiliTitolo.Corpo15GrassettoCentrato))
          sb.Append(priFormatTitle(proTrans("labSottoTitolo", "All. IIb Dir. 2006/42/CE", sNomePropertyBag), enStiliTitolo.Corpo10GrassettoCentrato))
        Else
          sb.Append(priFormatTitle(proTrans("labTitolo", "DICHIARAZIONE DEL FABBRICANTE", sNomePropertyBag), enStiliTitolo.Corpo15GrassettoCentrato))
          sb.Append(priFormatTitle(proTrans("labSottoTitolo", "All. IIb Dir. 98/37/CE", sNomePropertyBag), enStiliTitolo.Corpo10GrassettoCentrato))
        End If
        priACapo()
        '----------------------------------------------------------------------------
        'azienda
        sb.Append(priFormatTitle(proTrans("labAzienda", "IL FABBRICANTE", sNomePropertyBag), enStiliTitolo.Corpo12GrassettoSinistraConRientro))
        'azienda: produttore
        If rowHeader1 IsNot Nothing Then priAppendAzienda(rowHeader1)

        '----------------------------------------------------------------------------
        'ute
        If iTipoDF = 2 Then
          ' For type 2 only, the person authorised to compile the relevant technical documentation
          ' comes right after the manufacturer and before the machine.
          priACapo(2)
          sb.Append(priFormatTitle(proTrans("labUte", "DOCUMENTAZIONE TECNICA PERTINENTE AUTORIZZATA A COSTITUIRE DA", sNomePropertyBag), enStiliTitolo.Corpo12GrassettoSinistraConRientro))
          'ute nome
          sb.Append(priFormatBody(proTrans("labUteNome", "Nominativo", sNomePropertyBag) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
          If sAzi(0) <> String.Empty Then sb.Append(priFormatBody(sAzi(0), enStiliCorpo.Corpo10NonGrassetto))
          priACapo()
          'ute indirizzo
          sb.Append(priFormatBody(proTrans("labUteIndirizzo", "Indirizzo", sNomePropertyBag) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
          If sAzi(1) <> String.Empty Then sb.Append(priFormatBody(sAzi(1), enStiliCorpo.Corpo10NonGrassetto))
          priACapo()
          'ute citta
          sb.Append(priFormatBody(proTrans("labUteCitta", "Città", sNomePropertyBag) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
          If sAzi(6) <> String.Empty Then sb.Append(priFormatBody(sAzi(6), enStiliCorpo.Corpo10NonGrassetto))

        End If
        '----------------------------------------------------------------------------
        'macchina
        priACapo(2)
        ' Type 2 calls the product a partly completed machine and also prints its trade name. Type
        ' 1 uses the plain machine wording.
        If iTipoDF = 2 Then
          sb.Append(priFormatTitle(proTrans("labMacchina", "DICHIARA CHE LA QUASI-MACCHINA", sNomePropertyBag), enStiliTitolo.Corpo12GrassettoSinistraConRientro))
        Else
          sb.Append(priFormatTitle(proTrans("labMacchina", "DICHIARA CHE LA MACCHINA", sNomePropertyBag), enStiliTitolo.Corpo12GrassettoSinistraConRientro))
        End If
        'macchina CI
        sb.Append(priFormatBody(proTrans("labMacchinaCI", "Descrizione", sNomePropertyBag) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        If sMac(0) <> String.Empty Then sb.Append(priFormatBody(sMac(0), enStiliCorpo.Corpo10NonGrassetto))
        priACapo()

        'macchina tipo
        sb.Append(priFormatBody(proTrans("labMacchinaTipo", "Modello", sNomePropertyBag) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        If sMac(1) <> String.Empty Then sb.Append(priFormatBody(sMac(1), enStiliCorpo.Corpo10NonGrassetto))
        priACapo()
        'macchina matricola
        sb.Append(priFormatBody(proTrans("labDocDCMatricola", "Serie/matricola", sNomePropertyBag) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        If sMac(2) <> String.Empty Then sb.Append(priFormatBody(sMac(2), enStiliCorpo.Corpo10NonGrassetto))
        priACapo()

        'macchina anno
        sb.Append(priFormatBody(proTrans("labMacchinaAnno", "Anno di costruzione", sNomePropertyBag) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        If sMac(3) <> String.Empty Then sb.Append(priFormatBody(sMac(3), enStiliCorpo.Corpo10NonGrassetto))
        priACapo()

        'macchina revisione
        sb.Append(priFormatBody(proTrans("labMacchinaRevisione", "Revisione", sNomePropertyBag) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        If sMac(4) <> String.Empty Then sb.Append(priFormatBody(sMac(4), enStiliCorpo.Corpo10NonGrassetto))

        If iTipoDF = 2 Then
          'macchina deno commerciale
          priACapo()
          sb.Append(priFormatBody(proTrans("labDocDFDeno", "Denominazione commerciale", sNomePropertyBag) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
          If sMac(5) <> String.Empty Then sb.Append(priFormatBody(sMac(5), enStiliCorpo.Corpo10NonGrassetto))
        End If

        'macchina uso previsto
        priACapo()
        sb.Append(priFormatBody(proTrans("labDocDCUso", "Uso previsto", sNomePropertyBag) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        If sMac(6) <> String.Empty Then sb.Append(priFormatBody(sMac(6), enStiliCorpo.Corpo10NonGrassetto))
        '----------------------------------------------------------------------------
        'norme
        priACapo(2)
        'norme applicate
        If iTipoDF = 2 Then
          sb.Append(priFormatBody(proTrans("labNormeTDS", "Rispetta i seguenti Requisiti Essenziali applicati:", sNomePropertyBag) & " ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        Else
          sb.Append(priFormatBody(proTrans("labNormeTDS", "È conforme alle norme tecniche armonizzate", sNomePropertyBag) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        End If

        If sNormDF(0) <> String.Empty Then sb.Append(priFormatBody(sNormDF(0), enStiliCorpo.Corpo10NonGrassetto))
        priACapo()
        If iTipoDF = 2 Then
          sb.Append(priFormatBody(proTrans("labNormeNDS", "È conforme alle direttive comunitarie:", sNomePropertyBag) & " ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        Else
          sb.Append(priFormatBody(proTrans("labNormeNDS", "E alle norme e specificazioni tecniche nazionali", sNomePropertyBag) & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        End If

        If sNormDF(1) <> String.Empty Then sb.Append(priFormatBody(sNormDF(1), enStiliCorpo.Corpo10NonGrassetto))

        Dim sTmp2 As String = String.Empty

        If iTipoDF = 2 Then
          ' The type 2 closing statement is three translated pieces: the Annex VII B commitment,
          ' the word "VIETA", and the condition that forbids putting the machine into service.
          ' They are joined by explicit \par so that each part is its own line inside one bold
          ' body paragraph.
          sTmp2 = proTrans("labDivieto1", "La documentazione tecnica pertinente è stata compilata in conformità dell'allegato VII B, e si impegna a trasmettere, in risposta a una richiesta adeguatamente motivata delle autorità nazionali, informazioni pertinenti la quasi-macchina", sNomePropertyBag) & Environment.NewLine & "\par" & Environment.NewLine & proTrans("labVieta", "VIETA", sNomePropertyBag) & " " & Environment.NewLine & "\par" & Environment.NewLine & proTrans("labDivieto2", "la messa in servizio finché la macchina finale in cui deve essere incorporata non sia stata dichiarata conforme, se del caso, alle disposizioni della presente direttiva.", sNomePropertyBag)
          priACapo(2)
          sb.Append(priFormatBody(sTmp2, enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        Else
          ' Type 1 has the same three-part layout with the 98/37/CE wording: the machine is meant
          ' to be incorporated, it is forbidden to run it on its own, and the condition that lifts
          ' that ban.
          sTmp2 = proTrans("labDivieto1", "È DESTINATA AD ESSERE INCORPORATA IN ALTRA MACCHINA (O ASSEMBLATA CON ALTRA MACCHINA) E QUINDI", sNomePropertyBag) & " " & Environment.NewLine & "\par" & Environment.NewLine & proTrans("labVieta", "VIETA", sNomePropertyBag) & " " & Environment.NewLine & "\par" & Environment.NewLine & proTrans("labDivieto2", "LA MESSA IN FUNZIONE IN MODO INDIPENDENTE PRIMA CHE IL SISTEMA COMPLETO SIA DICHIARATO CONFORME ALLA DIRETTIVA 98/37/CE", sNomePropertyBag)
          priACapo(2)
          sb.Append(priFormatBody(sTmp2, enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        End If

        priACapo(2)

        Dim sTmpData As String = String.Empty
        If Not rowDF.IsLuogoNull Then sTmpData = rowDF.Luogo & " "
        If Not rowDF.IsdtDocNull Then sTmpData &= BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowDF.dtDoc)
        sb.Append(priFormatBody(sTmpData, enStiliCorpo.Corpo10NonGrassetto))

      Catch ex As Exception
        Dim sTmp As String = "Si è verificata un'eccezione in fase di generazione dell'anteprima. \par\par" & Environment.NewLine & Environment.NewLine & proEscapeRTF(ex.Message)
        sb.AppendLine(priFormatBody(sTmp, enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        sb.AppendLine(priFormatBody("Contattare Jallavik s.r.l. per assistenza.", enStiliCorpo.Corpo10NonGrassetto))
      Finally
        sb.Append(GetFooter)
        GetDF = sb.ToString()
      End Try
      Return GetDF
    End Function

    Overrides Function GetMC(rowMC As docFTMCRow, dsCEM As cemfuDataSet) As String
      GetMC = String.Empty
    End Function

    ''' <summary>
    ''' Builds the RTF card of one requirement. First come its sheet title, heading and description,
    ''' then the card's A, B and C norm texts, and then one block per risk-evaluation row. Field
    ''' values come from GetVRFields in RTF mode. Either argument may be Nothing, and its part is
    ''' then skipped.
    ''' </summary>
    Overrides Function GetCardVR(rowReq As RequisitoRow, rowScheda As docFTASSchedaRow) As String
      GetCardVR = String.Empty
      sb = New StringBuilder(1024)
      sb.Append(GetHeader)
      Try
        If rowReq IsNot Nothing Then
          'Header
          sb.Append(priFormatTitle("Scheda " & rowReq.Scheda, enStiliTitolo.Corpo15GrassettoCentrato))
          priACapo()
          'titolo
          sb.Append(priFormatTitle("Req. " & rowReq.CI & " - " & rowReq.Titolo, enStiliTitolo.Corpo12GrassettoSinistraConRientro))
          ' After the requirement heading, the description DS is appended as stored, with no style
          ' wrapper and no null check, followed by a blank line.
          priACapo()
          'descrizione
          sb.Append(rowReq.DS)
          priACapo(2)
        End If
        If rowScheda IsNot Nothing Then
          ' Each of the three norm sections appears only when its column is not null. The label
          ' and the value share one paragraph, followed by a blank line.
          If Not rowScheda.IsNormeANull Then
            'header "Norme A"
            sb.Append(priFormatBody("Norme A: ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
            sb.Append(priFormatBody(rowScheda.NormeA, enStiliCorpo.Corpo10NonGrassetto))
            priACapo(2)
          End If
          If Not rowScheda.IsNormeBCNull Then
            'header "Norme B"
            sb.Append(priFormatBody("Norme B: ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
            sb.Append(priFormatBody(rowScheda.NormeBC, enStiliCorpo.Corpo10NonGrassetto))
            priACapo(2)
          End If
          If Not rowScheda.IsNormeCNull Then
            'header "Norme C"
            sb.Append(priFormatBody("Norme C: ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
            sb.Append(priFormatBody(rowScheda.NormeC, enStiliCorpo.Corpo10NonGrassetto))
            priACapo(2)
          End If
          ' One block per evaluation row of the card. It starts with the row's CI as a title, and
          ' each section is written only when its value or source column is present.
          For Each rowSchedaVR As docFTASSchedaVRRow In rowScheda.GetdocFTASSchedaVRRows()
            'CI
            Dim sValoreCampo As String = String.Empty
            sb.Append(priFormatTitle(rowSchedaVR.CI, enStiliTitolo.Corpo12GrassettoSinistraConRientro))
            ''condizione operativa
            sValoreCampo = GetVRFields(enASFieldTypes.CondizioneOperativa, rowSchedaVR, False)
            ' This section and those for hazards and signs are written only when the computed text
            ' is non-empty. The later sections instead test their source column and then fetch the
            ' value.
            If Not String.IsNullOrEmpty(sValoreCampo) Then
              sb.Append(priFormatBody("Condizione operativa", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
              priACapo()
              sb.Append(priFormatBody(sValoreCampo, enStiliCorpo.Corpo8NonGrassettoSinistra2TAB))
              priACapo(2)
              sValoreCampo = String.Empty
            End If
            ''situazione o evento pericoloso | pericoli
            sValoreCampo = GetVRFields(enASFieldTypes.Pericoli, rowSchedaVR, False)
            If Not String.IsNullOrEmpty(sValoreCampo) Then
              ''tipo pericolo
              sb.Append(priFormatBody("Situazioni pericolose | Eventi pericolosi | Pericoli", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
              priACapo()
              sb.Append(priFormatBody(sValoreCampo, enStiliCorpo.Corpo8NonGrassettoSinistra2TAB))
              priACapo()
              sValoreCampo = String.Empty
            End If
            'localizzione
            If Not rowSchedaVR.IsLocalizzazionePericoloNull Then
              sb.Append(priFormatBody("Zona pericolosa", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
              priACapo()
              sb.Append(priFormatBody(GetVRFields(enASFieldTypes.Localizzazione, rowSchedaVR, False), enStiliCorpo.Stile2))
              priACapo()
            End If
            'stima rischio primo momento
            If Not rowSchedaVR.IsStimaRischioInizialeNull Then
              ' The risk estimate text comes from the stima parsers in GetVRFields, with its
              ' optional note after two \par.
              sb.Append(priFormatBody("Stima del rischio iniziale", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
              priACapo()
              sb.Append(priFormatBody(GetVRFields(enASFieldTypes.StimaRischio1, rowSchedaVR, False), enStiliCorpo.Corpo8NonGrassettoSinistra2TAB))
              priACapo(2)
            End If

            'provvedimenti
            If Not rowSchedaVR.IsProvvedimentiNull Then
              sb.Append(priFormatBody("Misure di protezione | Protezioni | Misure di protezione complementari", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
              priACapo()
              sb.Append(priFormatBody(GetVRFields(enASFieldTypes.Provvedimenti, rowSchedaVR, False), enStiliCorpo.Stile2))
              priACapo()
            End If
            'informazioni per l'uso
            If Not rowSchedaVR.IsIndicazioniManualeNull Then
              sb.Append(priFormatBody("Indicazioni istruzioni", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
              priACapo()
              sb.Append(priFormatBody(GetVRFields(enASFieldTypes.Indicazioni, rowSchedaVR, False), enStiliCorpo.Stile2))
              priACapo()
            End If
            'segnaletica di sicurezza
            sValoreCampo = GetVRFields(enASFieldTypes.Segnaletica, rowSchedaVR, False)
            If Not String.IsNullOrEmpty(sValoreCampo) Then
              sb.Append(priFormatBody("Segnaletica", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
              priACapo()
              sb.Append(priFormatBody(sValoreCampo, enStiliCorpo.Corpo8NonGrassettoSinistra2TAB))
              priACapo()
              sValoreCampo = String.Empty
            End If
            'stima rischio secondo momento
            If Not rowSchedaVR.IsStimaRischioFinaleNull Then
              sb.Append(priFormatBody("Stima del rischio finale/residuo", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
              priACapo()
              sb.Append(priFormatBody(GetVRFields(enASFieldTypes.StimaRischio2, rowSchedaVR, False), enStiliCorpo.Corpo8NonGrassettoSinistra2TAB))
              priACapo(2)
            End If

            'NOTE RESIDUE O RISCHIO RESIDUO
            If Not rowSchedaVR.IsRischioResiduoNull Then
              sb.Append(priFormatBody("Rischio residuo", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
              priACapo()
              sb.Append(priFormatBody(GetVRFields(enASFieldTypes.RischioResiduo, rowSchedaVR, False), enStiliCorpo.Stile2))
              priACapo()
            End If
            'note
            If Not rowSchedaVR.IsNoteNull Then
              sb.Append(priFormatBody("Note", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
              priACapo()
              sb.Append(priFormatBody(GetVRFields(enASFieldTypes.Note, rowSchedaVR, False), enStiliCorpo.Stile2))
              priACapo()
            End If
          Next
        End If

      Catch ex As Exception
        Dim sMessaggio As String = "Si è verificata un'eccezione in fase di generazione del testo RTF. \par\par" & Environment.NewLine & Environment.NewLine & proEscapeRTF(ex.Message)
        priACapo()
        sb.AppendLine(priFormatBody(sMessaggio, enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        sb.AppendLine(priFormatBody("Contattare Jallavik s.r.l. per assistenza.", enStiliCorpo.Corpo10NonGrassetto))
      Finally
        sb.Append(GetFooter())
        GetCardVR = sb.ToString()
      End Try
    End Function

    Overrides Function GetCardVRCKL(rowReq As RequisitoRow, rowScheda As docFTASSchedaRow) As String
      GetCardVRCKL = String.Empty
    End Function

    Overrides Function GetCardHeader(rowScheda As docFTASSchedaRow) As String
      GetCardHeader = String.Empty
    End Function

    ''' <summary>
    ''' Returns one field of an evaluation row. In RTF mode the raw stored text is returned, and
    ''' with boPlainText True it is passed through ConvertRTFtoTXT. List fields go to the dedicated
    ''' getters. An unknown field, or a Nothing row, gives an empty string, and an exception is
    ''' logged and returns whatever was set before it.
    ''' </summary>
    Overrides Function GetVRFields(iCampo As enASFieldTypes, rowVR As docFTASSchedaVRRow, boPlainText As Boolean) As String
      GetVRFields = String.Empty
      Try
        If rowVR IsNot Nothing Then
          Select Case iCampo
            Case enASFieldTypes.CondizioneOperativa
              ' Operating conditions are joined with "; ", and the first one is capitalised. For
              ' example, flCondOp01 and flCondOp03 set plus Condizioni "Pulizia" give "Normale;
              ' emergenza; pulizia", since free text is lower-cased.
              If Not rowVR.IsflCondOp01Null AndAlso rowVR.flCondOp01 Then GetVRFields = "Normale"
              If Not rowVR.IsflCondOp02Null AndAlso rowVR.flCondOp02 Then
                GetVRFields = If(String.IsNullOrEmpty(GetVRFields), "Manutenzione", GetVRFields & "; manutenzione")
              End If
              If Not rowVR.IsflCondOp03Null AndAlso rowVR.flCondOp03 Then
                GetVRFields = If(String.IsNullOrEmpty(GetVRFields), "Emergenza", GetVRFields & "; emergenza")
              End If
              If Not rowVR.IsCondizioniNull Then
                GetVRFields = If(String.IsNullOrEmpty(GetVRFields), rowVR.Condizioni.ToLowerInvariant, GetVRFields + "; " + rowVR.Condizioni.ToLowerInvariant)
              End If

            Case enASFieldTypes.Indicazioni
              If Not rowVR.IsIndicazioniManualeNull Then
                GetVRFields = rowVR.IndicazioniManuale
                GetVRFields = If(boPlainText, ConvertRTFtoTXT(GetVRFields), GetVRFields)
              End If

            Case enASFieldTypes.Localizzazione
              If Not rowVR.IsLocalizzazionePericoloNull Then
                GetVRFields = rowVR.LocalizzazionePericolo
                GetVRFields = If(boPlainText, ConvertRTFtoTXT(GetVRFields), GetVRFields)
              End If

            ' Valutazione shares the Note column, so both field types return the same text.
            Case enASFieldTypes.Note, enASFieldTypes.Valutazione
              If Not rowVR.IsNoteNull Then
                GetVRFields = rowVR.Note
                GetVRFields = If(boPlainText, ConvertRTFtoTXT(GetVRFields), GetVRFields)
              End If

            Case enASFieldTypes.Pericoli
              GetVRFields = GetVRFieldPericoli(rowVR, boPlainText)

            Case enASFieldTypes.Requisiti
              GetVRFields = GetVRFieldRequisiti(rowVR, boPlainText)

            Case enASFieldTypes.Provvedimenti
              If Not rowVR.IsProvvedimentiNull Then
                GetVRFields = rowVR.Provvedimenti
                GetVRFields = If(boPlainText, ConvertRTFtoTXT(GetVRFields), GetVRFields)
              End If

            Case enASFieldTypes.RischioResiduo
              If Not rowVR.IsRischioResiduoNull Then
                GetVRFields = rowVR.RischioResiduo
                GetVRFields = If(boPlainText, ConvertRTFtoTXT(GetVRFields), GetVRFields)
              End If

            Case enASFieldTypes.Segnaletica
              Dim imaTmp As Image = Nothing
              ' A width of 0 keeps GetVRFieldSegnaletica from loading sign images, so only the
              ' text list is produced and imaTmp stays Nothing.
              GetVRFields = GetVRFieldSegnaletica(rowVR, boPlainText, 0, Color.White, imaTmp)

            Case enASFieldTypes.StimaRischio1, enASFieldTypes.StimaRischio2
              Dim sStima As String = String.Empty : Dim sNota As String = String.Empty
              ' The initial and the final estimate follow the same rule. A note is attached only
              ' when its estimate exists, and it is prefixed by two \par so that it starts on a
              ' new paragraph after the parsed estimate.
              If iCampo = enASFieldTypes.StimaRischio1 Then
                If Not rowVR.IsStimaRischioInizialeNull Then
                  sStima = rowVR.StimaRischioIniziale
                  If Not rowVR.IsNoteStimaRischioInizialeNull Then
                    sNota = "\par\par" + Environment.NewLine + rowVR.NoteStimaRischioIniziale
                  End If
                End If
              ElseIf iCampo = enASFieldTypes.StimaRischio2 Then
                If Not rowVR.IsStimaRischioFinaleNull Then
                  sStima = rowVR.StimaRischioFinale
                  If Not rowVR.IsNoteStimaRischioFinaleNull Then
                    sNota = "\par\par" + Environment.NewLine + rowVR.NoteStimaRischioFinale
                  End If
                End If
              End If
              If Not String.IsNullOrEmpty(sStima) Then
                ' Estimates containing the "SRv3" marker go to the ISO parser. All others go to
                ' the CALVIVAN parser.
                If sStima.Contains("SRv3") Then
                  Dim iso As New clISOStimaParser(sStima)
                  GetVRFields = iso.ToFormattedString("RTF") & sNota
                Else
                  Dim calvivan As New clCALVIVANStimaParser
                  ' The non-ISO parser formats the raw estimate string, and the note is appended
                  ' after it. An empty estimate skips both parsers, so a note alone is never
                  ' returned.
                  GetVRFields = calvivan.ToStringExternal(sStima) & sNota
                End If
              End If
          End Select
        End If
      Catch ex As Exception
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try
    End Function

    ''' <summary>
    ''' Lists the requirements linked to an evaluation row through its relation rows, ordered by
    ''' NodoSX, with a null NodoSX sorting as 0. Each entry is "CI - Titolo", or whichever of the
    ''' two is present. Rows with neither are skipped, and a requirement linked twice appears twice.
    ''' </summary>
    Overrides Function GetVRFieldRequisiti(rowVR As docFTASSchedaVRRow, boPlainText As Boolean) As String
      GetVRFieldRequisiti = String.Empty
      Dim sbReqFin As StringBuilder = Nothing
      Try
        ' The requirement table is taken from the row's own DataSet, so the row must belong to a
        ' cemfuDataSet, otherwise the cast fails into the Catch.
        Dim tabRequisito As RequisitoDataTable = CType(rowVR.Table.DataSet, cemfuDataSet).Requisito
        ' Deleted rows are filtered out before the join, because reading the columns of a deleted
        ' DataRow throws.
        Dim reqTmp = From req In tabRequisito Where If(req.RowState = DataRowState.Deleted, False, True)

        'ricerca dei requisiti di scheda tecnica del pericolo
        Dim reqTmp2 = reqTmp.Join(rowVR.GetrelVRRequisitoRows(), Function(req) req.GUID, Function(rel) rel.GUID_Requisito, Function(req, rel) req)
        Dim reqSched = From req In reqTmp2 Order By If(req.IsNodoSXNull, 0, req.NodoSX)

        ' Count runs the whole query. If it is 0, sbReqFin stays Nothing and the method returns an
        ' empty string.
        If reqSched IsNot Nothing AndAlso reqSched.Count > 0 Then
          For Each reqRow In reqSched
            Dim sTmpValue As String = String.Empty
            Dim sTmpCI As String = If(reqRow.IsCINull, String.Empty, reqRow.CI)
            Dim sTmpTitolo As String = If(reqRow.IsTitoloNull, String.Empty, reqRow.Titolo)
            If Not String.IsNullOrEmpty(sTmpCI) AndAlso Not String.IsNullOrEmpty(sTmpTitolo) Then
              sTmpValue = String.Format("{0} - {1}", sTmpCI, sTmpTitolo)
            ElseIf Not String.IsNullOrEmpty(sTmpCI) Then
              sTmpValue = sTmpCI
            ElseIf Not String.IsNullOrEmpty(sTmpTitolo) Then
              sTmpValue = sTmpTitolo
            End If

            If Not String.IsNullOrEmpty(sTmpValue) Then
              ' The first entry creates the builder, and later ones are preceded by a separator.
              ' For example, "1.1 - A" then "1.2" gives "1.1 - A", a newline and "1.2" in plain
              ' text, or "1.1 - A\par" plus a newline and "1.2" in RTF.
              If sbReqFin Is Nothing Then
                sbReqFin = New StringBuilder(sTmpValue)
              Else
                If boPlainText Then sbReqFin.AppendLine() Else sbReqFin.AppendLine("\par")
                sbReqFin.Append(sTmpValue)
              End If
            End If
          Next
        End If

      Catch ex As Exception
        ' Any failure discards the partial list, so the caller gets an empty string rather than a
        ' truncated one.
        sbReqFin = Nothing
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try
      '-----------------------------------------------------------------------------------------------
      'ripresa della stringa
      If sbReqFin IsNot Nothing Then
        GetVRFieldRequisiti = sbReqFin.ToString()
        Return GetVRFieldRequisiti
      End If
      Return String.Empty
    End Function

    ''' <summary>
    ''' Same join, ordering and entry format as GetVRFieldRequisiti, applied to the hazards linked
    ''' through relVRPericolo rows.
    ''' </summary>
    Overrides Function GetVRFieldPericoli(rowVR As docFTASSchedaVRRow, boPlainText As Boolean) As String
      GetVRFieldPericoli = String.Empty
      Dim sbPerFin As StringBuilder = Nothing
      Try
        Dim tabPericolo As norPericoloDataTable = CType(rowVR.Table.DataSet, cemfuDataSet).norPericolo
        Dim perTmp = From per In tabPericolo Where If(per.RowState = DataRowState.Deleted, False, True)

        '------------------------------------------------------------------------------------------------------
        'ricerca dei pericoli di scheda tecnica del pericolo
        Dim perSchede = perTmp.Join(rowVR.GetrelVRPericoloRows(), Function(per) per.GUID, Function(rel) rel.GUID_norPericolo, Function(per, rel) per)
        Dim perSched = From per In perSchede Order By If(per.IsNodoSXNull, 0, per.NodoSX)

        If perSched IsNot Nothing AndAlso perSched.Count > 0 Then
          For Each perRow In perSched
            Dim sTmpValue As String = String.Empty
            Dim sTmpCI As String = If(perRow.IsCINull, String.Empty, perRow.CI)
            Dim sTmpTitolo As String = If(perRow.IsTitoloNull, String.Empty, perRow.Titolo)
            If Not String.IsNullOrEmpty(sTmpCI) AndAlso Not String.IsNullOrEmpty(sTmpTitolo) Then
              sTmpValue = String.Format("{0} - {1}", sTmpCI, sTmpTitolo)
            ElseIf Not String.IsNullOrEmpty(sTmpCI) Then
              sTmpValue = sTmpCI
            ElseIf Not String.IsNullOrEmpty(sTmpTitolo) Then
              sTmpValue = sTmpTitolo
            End If

            If Not String.IsNullOrEmpty(sTmpValue) Then
              If sbPerFin Is Nothing Then
                sbPerFin = New StringBuilder(sTmpValue)
              Else
                If boPlainText Then sbPerFin.AppendLine() Else sbPerFin.AppendLine("\par")
                sbPerFin.Append(sTmpValue)
              End If
            End If
          Next
        End If

      Catch ex As Exception
        sbPerFin = Nothing
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try
      '-----------------------------------------------------------------------------------------------
      'ripresa della stringa
      If sbPerFin IsNot Nothing Then
        GetVRFieldPericoli = sbPerFin.ToString()
        Return GetVRFieldPericoli
      End If
      Return String.Empty
    End Function

    ''' <summary>
    ''' Lists the safety signs linked to an evaluation row, with the same ordering and entry text as
    ''' the other list getters. When iWidth is greater than 0, it also builds a combined image
    ''' through GetCartelliImage and returns it in imaRitorno. With iWidth 0 no previews are loaded
    ''' and imaRitorno is left as passed.
    ''' </summary>
    Overrides Function GetVRFieldSegnaletica(rowVR As docFTASSchedaVRRow, boPlainText As Boolean, iWidth As Integer, _
                                             colBackground As Color, ByRef imaRitorno As Image) As String
      GetVRFieldSegnaletica = String.Empty
      Dim sbLisFin As StringBuilder = Nothing
      Try

        Dim tabCartello As norCartelloDataTable = CType(rowVR.Table.DataSet, cemfuDataSet).norCartello
        Dim carTmp = From car In tabCartello Where If(car.RowState = DataRowState.Deleted, False, True)

        '------------------------------------------------------------------------------------------------------
        'ricerca dei cartelli o segnali di scheda tecnica del pericolo
        Dim carSchede = carTmp.Join(rowVR.GetrelVRCartelloRows(), Function(car) car.GUID, Function(rel) rel.GUID_norCartello, Function(car, rel) car)
        Dim carSched = From car In carSchede Order By If(car.IsNodoSXNull, 0, car.NodoSX)

        If carSched IsNot Nothing AndAlso carSched.Count > 0 Then
          ' The dictionary is keyed by sign row, so a sign linked twice is listed once here,
          ' unlike in the requirement and hazard lists.
          Dim dicImageCartello As New Dictionary(Of DataRow, Image)(carSched.Count + 1)

          For Each carRow In carSched
            If Not dicImageCartello.ContainsKey(carRow) Then
              Dim imaCartello As Image = Nothing
              ' A preview image is decoded from the BLOB row's Anteprima only when an image is
              ' wanted and one is stored. Otherwise the key maps to Nothing, so it is still listed
              ' in the text.
              If iWidth > 0 AndAlso carRow.fraBLOBRow IsNot Nothing Then
                Dim fraTmp As fraBLOBRow = carRow.fraBLOBRow
                If Not fraTmp.IsAnteprimaNull Then
                  imaCartello = BLOBMan.ConvertToImage(fraTmp.Anteprima)
                End If
              End If
              dicImageCartello.Add(carRow, imaCartello)
            End If
          Next

          ' The keys are typed as DataRow, so CI and Titolo are read by column name with IsNull
          ' rather than through the typed properties.
          For Each carKey As DataRow In dicImageCartello.Keys
            Dim sTmpValue As String = String.Empty
            Dim sTmpCI As String = If(carKey.IsNull("CI"), String.Empty, carKey("CI").ToString)
            Dim sTmpTitolo As String = If(carKey.IsNull("Titolo"), String.Empty, carKey("Titolo").ToString)
            If Not String.IsNullOrEmpty(sTmpCI) AndAlso Not String.IsNullOrEmpty(sTmpTitolo) Then
              sTmpValue = String.Format("{0} - {1}", sTmpCI, sTmpTitolo)
            ElseIf Not String.IsNullOrEmpty(sTmpCI) Then
              sTmpValue = sTmpCI
            ElseIf Not String.IsNullOrEmpty(sTmpTitolo) Then
              sTmpValue = sTmpTitolo
            End If

            If Not String.IsNullOrEmpty(sTmpValue) Then
              If sbLisFin Is Nothing Then
                sbLisFin = New StringBuilder(sTmpValue)
              Else
                If boPlainText Then sbLisFin.AppendLine() Else sbLisFin.AppendLine("\par")
                sbLisFin.Append(sTmpValue)
              End If
            End If
          Next

          ' The image is built from every collected sign, including those with no preview, using
          ' the requested width and background colour.
          If iWidth > 0 Then imaRitorno = GetCartelliImage(dicImageCartello, iWidth, colBackground)
        End If

      Catch ex As Exception
        sbLisFin = Nothing
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try
      '-----------------------------------------------------------------------------------------------
      'ripresa della stringa
      If sbLisFin IsNot Nothing Then
        GetVRFieldSegnaletica = sbLisFin.ToString()
        Return GetVRFieldSegnaletica
      End If
      Return String.Empty
    End Function

    ''' <summary>
    ''' Maps a fully qualified field identifier to a field type and delegates to the overload below.
    ''' Any identifier not listed, including an empty one, selects Tutti.
    ''' </summary>
    Overrides Function GetASFields(sCampo As String, tRequisiti As RequisitoDataTable, boPlainText As Boolean) As String
      Dim iCampoASTipo As enASFieldTypes = enASFieldTypes.Tutti
      Select Case sCampo
        Case "CEM412.docFTASSchedaVR.IndicazioniManuale.Mod"
          iCampoASTipo = enASFieldTypes.Indicazioni
        Case "CEM412.docFTASSchedaVR.LocalizzazionePericolo.Mod"
          iCampoASTipo = enASFieldTypes.Localizzazione
        Case "CEM412.docFTASSchedaVR.Note.Mod"
          iCampoASTipo = enASFieldTypes.Note
        Case "CEM412.docFTASSchedaVR.Provvedimenti.Mod"
          iCampoASTipo = enASFieldTypes.Provvedimenti
        Case "CEM412.docFTASSchedaVR.RischioResiduo.Mod"
          iCampoASTipo = enASFieldTypes.RischioResiduo
        Case Else
          iCampoASTipo = enASFieldTypes.Tutti
      End Select
      Return GetASFields(iCampoASTipo, tRequisiti, boPlainText)
    End Function

    ''' <summary>
    ''' Builds a plain-text listing of assessment fields for every requirement that is not of type
    ''' 'CAP', sorted by Scheda. For an applicable card it gathers the chosen fields from every
    ''' evaluation row. For an excluded card it uses the card note, but only when Note alone is
    ''' requested. Requirements with no text produce nothing.
    ''' </summary>
    Overrides Function GetASFields(iCampo As enASFieldTypes, tRequisiti As RequisitoDataTable, boPlainText As Boolean) As String
      GetASFields = String.Empty
      sb = New StringBuilder(1024)
      Try
        If tRequisiti IsNot Nothing AndAlso tRequisiti.Rows.Count > 0 Then
          Dim rowsTmp() As RequisitoRow = CType(tRequisiti.Select(" Tipo <> 'CAP' ", " Scheda ASC "), RequisitoRow())
          ' Each entry is "CI - Titolo", then the gathered text, then a blank line. The AppendLine
          ' after AppendFormat adds one more line break between entries.
          Dim sFormatResult As String = "{0} - {1} " & Environment.NewLine & "{2} " & Environment.NewLine & Environment.NewLine
          If rowsTmp.Length > 0 Then
            Dim iTmpMin As enASFieldTypes = iCampo
            Dim iTmpMax As enASFieldTypes = iCampo
            ' Fields are chosen by looping over the enum's numeric values from iTmpMin to iTmpMax.
            ' For a single field the range is just that field. For Tutti it runs from Tutti's
            ' value up to Note's value, so which fields are included depends on the enum's numeric
            ' order.
            If iCampo = enASFieldTypes.Tutti Then iTmpMax = enASFieldTypes.Note
            For Each reqRow As RequisitoRow In rowsTmp
              For Each schROW As docFTASSchedaRow In reqRow.GetdocFTASSchedaRows()
                If Not schROW.IsApplicabileNull Then
                  Dim sTmpReqCI As String = String.Empty : Dim sTmpReqTitolo As String = String.Empty
                  Dim sTmpResult As String = String.Empty
                  ' An excluded card contributes its own note, converted to plain text, only when
                  ' exactly Note is requested. Under Tutti, excluded cards add nothing.
                  If schROW.Applicabile = enFTASAppStatus.Escluso And iCampo = enASFieldTypes.Note Then
                    If Not schROW.IsNoteNull AndAlso schROW.Note <> String.Empty Then
                      If Not reqRow.IsCINull Then sTmpReqCI = reqRow.CI.Trim()
                      If Not reqRow.IsTitoloNull Then sTmpReqTitolo = reqRow.Titolo.Trim()
                      sTmpResult = ConvertRTFtoTXT(schROW.Note).Trim()
                    End If
                  ElseIf schROW.Applicabile = enFTASAppStatus.Applicabile Then
                    If Not reqRow.IsCINull Then sTmpReqCI = reqRow.CI.Trim()
                    If Not reqRow.IsTitoloNull Then sTmpReqTitolo = reqRow.Titolo.Trim()
                    For Each schVRRow As docFTASSchedaVRRow In schROW.GetdocFTASSchedaVRRows
                      For c As enASFieldTypes = iTmpMin To iTmpMax
                        Dim sTmpValue As String = String.Empty
                        Select Case c
                          Case enASFieldTypes.Indicazioni
                            If Not schVRRow.IsIndicazioniManualeNull Then sTmpValue = schVRRow.IndicazioniManuale
                          Case enASFieldTypes.Localizzazione
                            If Not schVRRow.IsLocalizzazionePericoloNull Then sTmpValue = schVRRow.LocalizzazionePericolo
                          Case enASFieldTypes.Note
                            If Not schVRRow.IsNoteNull Then sTmpValue = schVRRow.Note
                          Case enASFieldTypes.Provvedimenti
                            If Not schVRRow.IsProvvedimentiNull Then sTmpValue = schVRRow.Provvedimenti
                          Case enASFieldTypes.RischioResiduo
                            If Not schVRRow.IsRischioResiduoNull Then sTmpValue = schVRRow.RischioResiduo
                        End Select
                        ' Values from all fields and all evaluation rows of one card are converted
                        ' to trimmed plain text and joined with newlines into a single block.
                        If Not String.IsNullOrEmpty(sTmpValue) Then
                          If Not String.IsNullOrEmpty(sTmpResult) Then
                            sTmpResult &= Environment.NewLine
                          End If
                          sTmpResult &= ConvertRTFtoTXT(sTmpValue).Trim
                        End If
                      Next
                    Next
                  End If
                  If Not String.IsNullOrEmpty(sTmpResult) Then
                    sb.AppendFormat(sFormatResult, sTmpReqCI, sTmpReqTitolo, sTmpResult)
                    sb.AppendLine()
                  End If
                End If
              Next
            Next
          End If
        End If
      Catch ex As Exception
        BaseApp.Current.GlobalLogger.Append(ex)
      Finally
        ' The builder's content is returned even after a logged exception, so a failure yields the
        ' entries written so far.
        GetASFields = sb.ToString()
      End Try

    End Function

#End Region

#Region "MetodiPublic"

    ''' <summary>
    ''' Parses the given RTF and interprets it into the shared Converter, then reads its plain text.
    ''' Any parse or interpretation error is logged and yields an empty string.
    ''' </summary>
    Function ConvertRTFtoTXT(ByVal sOriginalRTF) As String
      Dim sString As String = String.Empty
      Try
        Dim rtfGroup As IRtfGroup = RtfParserTool.Parse(sOriginalRTF)
        RtfInterpreterTool.Interpret(rtfGroup, Converter)
        sString = Converter.PlainText
      Catch ex As Exception
        sString = String.Empty
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try
      Return sString
    End Function

    ''' <summary>
    ''' Opens the RTF document group with ANSI code page 1252, Tahoma as font 0 and Arial as font 1,
    ''' and puts the application window title in the generator group. The group is left open for
    ''' GetFooter to close.
    ''' </summary>
    Function GetHeader() As String
      Return "{\rtf1\ansi\ansicpg1252\deff0\deflang1040{\fonttbl{\f0\fswiss\fprq2\fcharset0 Tahoma;}" _
           & "{\f1\fswiss\fcharset0 Arial;}}{\*\generator " & BaseApp.Current.WindowsTitle & ";}\viewkind4\uc1"
    End Function

    ''' <summary>
    ''' Closes the group opened by GetHeader. Every builder calls it exactly once, in its Finally
    ''' block.
    ''' </summary>
    Function GetFooter() As String
      Return Environment.NewLine & "}"
    End Function

    Function sosSLASH(ByVal sOri As String) As String
      sosSLASH = sOri
    End Function

    ''' <summary>
    ''' Turns plain line breaks into RTF paragraphs. For example, "a" + NewLine + "b" becomes
    ''' "a\par" + NewLine + "b".
    ''' </summary>
    Function sosEOL(ByVal sOri As String) As String
      sosEOL = Replace(sOri, Environment.NewLine, "\par" & Environment.NewLine)
    End Function

    ''' <summary>
    ''' Adds a space after each semicolon. For example, "EN1;EN2" becomes "EN1; EN2", and existing
    ''' "; " pairs become ";  ".
    ''' </summary>
    Function sosNorme(ByVal sOri As String) As String
      sosNorme = Replace(sOri, ";", "; ")
    End Function

#End Region

#Region "MetodiPrivate"

    ''' <summary>
    ''' Writes the manufacturer block as three label/value lines: company name, address and
    ''' locality. Values are passed through proEscapeRTF, and empty ones leave just the label. The
    ''' locality is written only when the city is set, for example "C (P) Z N " from city, province,
    ''' postcode and country. The method always returns True.
    ''' </summary>
    Private Function priAppendAzienda(ByVal rowHeader As ReportHeaderViewerRow) As Boolean
      With rowHeader
        'produttore ragione sociale
        sb.Append(priFormatBody(proTrans("labAziendaRagioneSociale", "Azienda") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        If .AziendaRagioneSociale.Trim <> String.Empty Then
          sb.Append(priFormatBody(proEscapeRTF(.AziendaRagioneSociale), enStiliCorpo.Corpo10NonGrassetto))
        End If
        priACapo()
        'produttore indirizzo
        sb.Append(priFormatBody(proTrans("labAziendaIndirizzo", "Indirizzo") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        If Not .IsAziendaIndirizzoNull AndAlso .AziendaIndirizzo.Trim <> String.Empty Then
          sb.Append(priFormatBody(proEscapeRTF(.AziendaIndirizzo), enStiliCorpo.Corpo10NonGrassetto))
        End If
        priACapo()
        'produttore luogo
        sb.Append(priFormatBody(proTrans("labAziendaCitta", "Città") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB))
        If Not .IsAziendaCittaNull AndAlso .AziendaCitta.Trim <> String.Empty Then
          Dim sTmp As String = .AziendaCitta & " "
          If Not .IsAziendaProvinciaNull AndAlso .AziendaProvincia.Trim <> String.Empty Then sTmp &= "(" & .AziendaProvincia & ") "
          If Not .IsAziendaCAPNull AndAlso .AziendaCAP.Trim <> String.Empty Then sTmp &= .AziendaCAP & " "
          If Not .IsAziendaNazioneNull AndAlso .AziendaNazione.Trim <> String.Empty Then sTmp &= .AziendaNazione
          sb.Append(priFormatBody(proEscapeRTF(sTmp), enStiliCorpo.Corpo10NonGrassetto))
        End If
      End With
      Return True
    End Function

    ''' <summary>
    ''' Appends iVolte paragraph marks, each on its own text line. A count of 0 or less appends
    ''' nothing.
    ''' </summary>
    Private Sub priACapo(ByVal iVolte As Integer)
      For i As Integer = 1 To iVolte
        sb.AppendLine("\par")
      Next
    End Sub

    Private Sub priACapo()
      priACapo(1)
    End Sub

    ''' <summary>
    ''' Wraps text as a title paragraph. Every style starts a new paragraph with \pard and ends it
    ''' with \par. Font sizes are in RTF half-points, so \fs30 is 15 pt, and \li284 indents by 284
    ''' twips, about half a centimetre.
    ''' </summary>
    Private Function priFormatTitle(sTesto As String, iOption As enStiliTitolo) As String
      Select Case iOption
        Case enStiliTitolo.Grosso
          ' Grosso writes a bold title at the larger size from priGetSize, then turns bold off and
          ' switches to the smaller size in an empty paragraph, so that the following text starts
          ' unbolded.
          priFormatTitle = "\pard\b\f0\fs" & priGetSize(2) & " " & sTesto & "\par" & Environment.NewLine _
                         & "\b0\fs" & priGetSize(1) & "\par" & Environment.NewLine
        Case enStiliTitolo.Piccolo
          priFormatTitle = "\pard\fs" & priGetSize(1) & "\li284\b " & sTesto & "\par" & Environment.NewLine
        Case enStiliTitolo.PiccoloSenzaGrassetto
          priFormatTitle = "\pard\fs" & priGetSize(1) & "\li284\b0 " & sTesto & "\par" & Environment.NewLine
        Case enStiliTitolo.Corpo15GrassettoCentrato
          ' The centred title styles switch bold on and do not switch it off. The next body or
          ' title style must set its own weight, as all the labelled styles do.
          priFormatTitle = "\pard\qc\b\f0\fs30 " & sTesto & "\par" & Environment.NewLine 'corpo 15
        Case enStiliTitolo.Corpo10GrassettoCentrato
          priFormatTitle = "\pard\qc\b\f0\fs20 " & sTesto & "\par" & Environment.NewLine 'corpo 10
        Case enStiliTitolo.Corpo12GrassettoSinistraConRientro
          ' This style turns bold off before \par, so later text is not bold unless it asks for
          ' it.
          priFormatTitle = "\pard\b\f0\fs24\li284 " & sTesto & "\b0\par" & Environment.NewLine 'corpo 12
        Case Else
          priFormatTitle = sTesto
      End Select
    End Function

    ''' <summary>
    ''' Wraps body text. Stile1 and the two "2TAB" styles start a new paragraph indented 568 twips,
    ''' about 1 cm. Corpo10NonGrassetto only changes size and weight, so it continues the current
    ''' paragraph. Only Stile1 closes its own paragraph.
    ''' </summary>
    Private Function priFormatBody(sTesto As String, iOption As enStiliCorpo) As String
      Select Case iOption
        Case enStiliCorpo.Stile1
          priFormatBody = "\pard\fs" & priGetSize(1) & "\li568\b0 " & sTesto & "\par" & Environment.NewLine
        Case enStiliCorpo.Stile2
          priFormatBody = Replace(sTesto, "\uc1\pard", "\pard\li568")
        Case enStiliCorpo.Corpo10GrassettoSinistra2TAB
          ' Bold label at 10 pt (\fs20). Bold is turned off right after the label, so a value
          ' appended next is plain.
          priFormatBody = "\pard\fs20\li568\b " & sTesto & "\b0"
        Case enStiliCorpo.Corpo8NonGrassettoSinistra2TAB
          priFormatBody = "\pard\fs17\li568\b0 " & sTesto
        Case enStiliCorpo.Corpo10NonGrassetto
          ' Value style at 10 pt with no paragraph break, meant to follow a label on the same
          ' line.
          priFormatBody = "\fs20\b0 " & sTesto
        Case Else
          priFormatBody = sTesto
      End Select
    End Function

    ''' <summary>
    ''' Returns an RTF half-point size. When iZoomPar is 0, option 1 gives 16 (8 pt) and any other
    ''' option gives 22 (11 pt). For any other zoom value, option 1 gives 20 (10 pt) and others give
    ''' 24 (12 pt).
    ''' </summary>
    Private Overloads Function priGetSize(iOption As Integer, iZoomPar As Integer) As Integer
      Select Case iZoomPar
        Case 0
          If iOption = 1 Then priGetSize = 16 Else priGetSize = 22
        Case Else
          If iOption = 1 Then priGetSize = 20 Else priGetSize = 24
      End Select
    End Function

    Private Overloads Function priGetSize(iOption As Integer) As Integer
      ' Uses the Zoom value of the base class as the zoom parameter.
      priGetSize = priGetSize(iOption, Zoom)
    End Function

#End Region

#Region "Constructor"

    Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the BLOB manager to the base constructor.
    ''' </summary>
    Sub New(ByVal blob As clBLOBMan)
      MyBase.New(blob)
    End Sub

#End Region

  End Class

End Namespace
