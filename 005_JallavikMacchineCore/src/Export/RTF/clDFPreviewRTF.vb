' Renders one declaration record from a typed dataset row as RTF preview text, choosing between
' layouts. ToFormattedString finds the row's technical-file row and its report header. It then
' passes one shared StringBuilder to proAppendDF3 when the file's Tipo is "DF3", and to
' proAppendDF2 otherwise; proAppendDF2 splits again into a 98/37/CE layout or a second layout by
' GUID_Norma. Each section method first copies nullable row fields into local string arrays, then
' writes titles, label/value rows and fixed paragraphs through the proAppend helpers it calls.
' Both methods overwrite the field behind LocaleTableName before their first proTrans call, and
' Header and Footer wrap the output only when there is no Parent.
#Region " Imports "

Option Explicit On

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework

#End Region ' Imports

Namespace Export.RTF

  ''' <summary>
  ''' Preview in formato RTF/DF 
  ''' </summary>
  Public Class clDFPreviewRTF(Of TDataRow As cemfuDataSet.docFTDFRow)
    Inherits absPreviewRTF(Of TDataRow)

    ''' <summary>
    ''' Starts as ReportDF2 and is overwritten by every proAppendDF2 or proAppendDF3 call. It is
    ''' instance state that carries over between renders, so a fresh instance reports ReportDF2
    ''' until something is rendered, and afterwards it reports the layout last used.
    ''' </summary>
    Private sLocaleTableName As String = "ReportDF2"
    Public Overrides ReadOnly Property LocaleTableName As String
      Get
        Return sLocaleTableName
      End Get
    End Property

    ''' <summary>
    ''' One declaration of incorporation as RTF: the form of a technical file of type DF3 through proAppendDF3, the directives' forms through proAppendDF2.
    ''' </summary>
    Public Overrides Function ToFormattedString(ByVal rowSource As TDataRow) As String
        Dim sb As New System.Text.StringBuilder(1024)
        ' With a Parent set, neither Header nor Footer is written, so the result is a bare
        ' fragment of RTF body text.
        If Parent Is Nothing Then sb.Append(Header)
        Try
            ' The null check sits inside Try so that, on a top-level preview, a missing row
            ' becomes exception text in the output instead of escaping to the caller.
            If rowSource Is Nothing Then Throw New ArgumentNullException("rowSource")
            ' CType throws InvalidCastException if the row's table belongs to a DataSet of another
            ' type; for a top-level preview that also ends in the Catch below.
            Dim dsCEM As cemfuDataSet = CType(rowSource.Table.DataSet, cemfuDataSet)
            Dim rowDoc As cemfuDataSet.FascicoloTecnicoRow = rowSource.FascicoloTecnicoRow
            ' rowHeader stays Nothing when there is no technical-file row or when FindByDocGUID
            ' finds no header for its GUID; both section methods check it before every header
            ' access.
            Dim rowHeader As cemfuDataSet.ReportHeaderViewerRow = If(rowDoc Is Nothing, Nothing, dsCEM.ReportHeaderViewer.FindByDocGUID(rowDoc.GUID))
            ' Only a non-null Tipo equal to "DF3" selects the DF3 layout; a missing rowDoc, a null
            ' Tipo or any other value goes to proAppendDF2. This also means rowDoc is never
            ' Nothing inside proAppendDF3, which reads rowDoc.CI and rowDoc.DS without a check.
            If rowDoc IsNot Nothing AndAlso Not rowDoc.IsTipoNull AndAlso rowDoc.Tipo = "DF3" Then
                Me.proAppendDF3(sb, rowSource, dsCEM, rowDoc, rowHeader)
            Else
                Me.proAppendDF2(sb, rowSource, dsCEM, rowDoc, rowHeader)
            End If
        Catch ex As Exception When Parent Is Nothing
            ' Reached only when Parent is Nothing because of the When filter; with a Parent, the
            ' exception propagates unchanged and no Footer is appended.
            proAppendException(sb, ex)
        Finally
            ' Runs after either the normal content or the exception text, so a top-level result is
            ' closed by Footer even when rendering failed.
            If Parent Is Nothing Then sb.Append(Footer)
        End Try
        Return sb.ToString()
    End Function

#Region " Helpers "

    ''' <summary>
    ''' Genera la sezione dichiarativa del DF: Direttiva 98/37/CE (Allegato IIb) e Dir 2006/42/CE (Allegato IIb) Quasi-Macchine
    ''' </summary>
    Protected Overridable Sub proAppendDF2(ByRef sb As Text.StringBuilder,
                                           rowSource As TDataRow,
                                           dsCEM As cemfuDataSet,
                                           rowDoc As cemfuDataSet.FascicoloTecnicoRow,
                                           rowHeader As cemfuDataSet.ReportHeaderViewerRow)

      ' ivTipoDF starts as 1. A row with a null GUID_Norma gets the 98/37/CE layout, and
      ' sLocaleTableName becomes ReportDF1 to match it.
      Dim ivTipoDF As Integer = 1
      sLocaleTableName = "ReportDF1"

      ' Index 6 is a derived one-line city string built from indexes 2 to 5, and only in the
      ' ivTipoDF = 2 branch; in the 98/37/CE layout the array stays all Nothing and is never
      ' printed.
      Dim vsUte(0 To 6) As String ' Nome|Indirizzo|Citta|Provincia|CAP|Nazione|CittaF
      Dim vsMacc(0 To 6) As String ' CI|Tipo|Matricola|Anno|Revisione|Deno-Comm|Uso
      Dim vsNorme(0 To 1) As String ' TDS|NDS

      ' Tipo DF in base alla norma
      If Not rowSource.IsGUID_NormaNull() Then
        ' Any non-null GUID_Norma other than the "98/37/CE" entry selects layout 2, so every other
        ' norm gets the 2006/42/CE wording and ReportDF2.
        If rowSource.GUID_Norma = Framework.App.BaseApp.Current.GlobalGUID("98/37/CE") Then
          ivTipoDF = 1
          sLocaleTableName = "ReportDF1"
        Else
          ivTipoDF = 2
          sLocaleTableName = "ReportDF2"
        End If
      End If

      ' ##=== UTE
      If ivTipoDF = 2 Then

        ' Each UTE field becomes String.Empty when null, so the concatenation below never meets
        ' Nothing and later IsNullOrEmpty checks treat null and blank alike.
        If Not rowSource.IsUteNomeNull Then
          vsUte(0) = rowSource.UteNome
        Else
          vsUte(0) = String.Empty
        End If
        If Not rowSource.IsUteIndirizzoNull Then
          vsUte(1) = rowSource.UteIndirizzo
        Else
          vsUte(1) = String.Empty
        End If
        If Not rowSource.IsUteCittaNull Then
          vsUte(2) = rowSource.UteCitta
        Else
          vsUte(2) = String.Empty
        End If
        If Not rowSource.IsUteProvinciaNull Then
          vsUte(3) = rowSource.UteProvincia
        Else
          vsUte(3) = String.Empty
        End If
        If Not rowSource.IsUteCAPNull Then
          vsUte(4) = rowSource.UteCAP
        Else
          vsUte(4) = String.Empty
        End If
        If Not rowSource.IsUteNazioneNull Then
          vsUte(5) = rowSource.UteNazione
        Else
          vsUte(5) = String.Empty
        End If

        ' City line is Citta, then "(Provincia)", CAP and Nazione, each added only if non-empty.
        ' Example: Milano, MI, 20100, Italia gives "Milano (MI) 20100 Italia"; with Citta empty
        ' and only Provincia MI the text is " (MI)", which Trim turns into "(MI)".
        vsUte(6) = vsUte(2)
        If Not String.IsNullOrEmpty(vsUte(3)) Then vsUte(6) &= " (" & vsUte(3) & ")"
        If Not String.IsNullOrEmpty(vsUte(4)) Then vsUte(6) &= " " & vsUte(4)
        If Not String.IsNullOrEmpty(vsUte(5)) Then vsUte(6) &= " " & vsUte(5)
        vsUte(6) = vsUte(6).Trim()

      End If

      ' ##== MACCHINA
      If rowHeader IsNot Nothing Then
        ' All machine slots, including Matricola, DenoCommerciale and Uso that come from
        ' rowSource, are filled only when a header row exists; without one every vsMacc slot stays
        ' Nothing and only the labels get printed.
        If Not rowHeader.IsMacchinaCINull Then
          vsMacc(0) = rowHeader.MacchinaCI
        End If
        If Not rowHeader.IsMacchinaTipoNull Then
          vsMacc(1) = rowHeader.MacchinaTipo
        End If
        If Not rowSource.IsMatricolaNull Then
          vsMacc(2) = rowSource.Matricola
        End If
        If Not rowHeader.IsMacchinaAnnoNull Then
          vsMacc(3) = rowHeader.MacchinaAnno
        End If
        If Not rowHeader.IsdtRevisioneNull() Then
          ' The revision date is turned into text here through ThemeMan, so the printed revision
          ' follows the application's date format setting.
          vsMacc(4) = Framework.App.BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowHeader.dtRevisione)
        End If
        If Not rowSource.IsDenoCommercialeNull Then
          vsMacc(5) = rowSource.DenoCommerciale
        End If
        If Not rowSource.IsUsoNull Then
          vsMacc(6) = rowSource.Uso
        End If
      End If

      ' ## NORME
      If Not rowSource.IsNormeTDSNull Then
        ' Norme fields are read from rowSource whether or not a header exists, unlike the machine
        ' fields above.
        vsNorme(0) = rowSource.NormeTDS
      End If
      If Not rowSource.IsNormeNDSNull Then
        vsNorme(1) = rowSource.NormeNDS
      End If

      ' ##== SEZIONE DICHIARATIVA ###=============================================================

      If ivTipoDF = 2 Then
        ' Both layouts pass the same keys labTitolo and labSottoTitolo to proTrans, differing only
        ' in the Italian text and in the LocaleTableName value set above.
        proAppendTitle(sb, proTrans("labTitolo", "DICHIARAZIONE DI INCORPORAZIONE"), enStiliTitolo.Corpo15GrassettoCentrato)
        proAppendTitle(sb, proTrans("labSottoTitolo", "All. IIb Dir. 2006/42/CE"), enStiliTitolo.Corpo10GrassettoCentrato)
      Else
        proAppendTitle(sb, proTrans("labTitolo", "DICHIARAZIONE DEL FABBRICANTE"), enStiliTitolo.Corpo15GrassettoCentrato)
        proAppendTitle(sb, proTrans("labSottoTitolo", "All. IIb Dir. 98/37/CE"), enStiliTitolo.Corpo10GrassettoCentrato)
      End If
      proAppendLine(sb)

      ' === AZIENDA =======================================================================================================================================
      proAppendTitle(sb, proTrans("labAzienda", "IL FABBRICANTE"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
      ' The company block depends entirely on the header row; without it only the IL FABBRICANTE
      ' title is written.
      If rowHeader IsNot Nothing Then proAppendAzienda(sb, rowHeader)
      If ivTipoDF = 2 Then

        proAppendLine(sb, 2)
        proAppendTitle(sb, proTrans("labUte", "DOCUMENTAZIONE TECNICA PERTINENTE AUTORIZZATA A COSTITUIRE DA"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
        ' Every row writes its label even when the value is empty, so the form keeps the same rows
        ' when data is missing; the value follows only if non-empty.
        proAppendText(sb, proTrans("labUteNome", "Nominativo") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(vsUte(0)) Then proAppendText(sb, vsUte(0), enStiliCorpo.Corpo10NonGrassetto)
        proAppendLine(sb)
        proAppendText(sb, proTrans("labUteIndirizzo", "Indirizzo") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(vsUte(1)) Then proAppendText(sb, vsUte(1), enStiliCorpo.Corpo10NonGrassetto)
        proAppendLine(sb)
        proAppendText(sb, proTrans("labUteCitta", "Città") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        ' Prints the combined city line from vsUte(6), not the raw Citta.
        If Not String.IsNullOrEmpty(vsUte(6)) Then proAppendText(sb, vsUte(6), enStiliCorpo.Corpo10NonGrassetto)

      End If


      ' === QUASI-MACCHINA ====================================================================================================================================

      proAppendLine(sb, 2)
      If ivTipoDF = 2 Then
        proAppendTitle(sb, proTrans("labMacchina", "DICHIARA CHE LA QUASI-MACCHINA"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
      Else
        proAppendTitle(sb, proTrans("labMacchina", "DICHIARA CHE LA MACCHINA"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
      End If

      proAppendText(sb, proTrans("labMacchinaCI", "Descrizione") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If Not String.IsNullOrEmpty(vsMacc(0)) Then proAppendText(sb, vsMacc(0), enStiliCorpo.Corpo10NonGrassetto)

      proAppendLine(sb)
      proAppendText(sb, proTrans("labMacchinaTipo", "Modello") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If Not String.IsNullOrEmpty(vsMacc(1)) Then proAppendText(sb, vsMacc(1), enStiliCorpo.Corpo10NonGrassetto)

      proAppendLine(sb)
      proAppendText(sb, proTrans("labDocDCMatricola", "Serie/matricola") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If Not String.IsNullOrEmpty(vsMacc(2)) Then proAppendText(sb, vsMacc(2), enStiliCorpo.Corpo10NonGrassetto)

      proAppendLine(sb)
      proAppendText(sb, proTrans("labMacchinaAnno", "Anno di costruzione") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If Not String.IsNullOrEmpty(vsMacc(3)) Then proAppendText(sb, vsMacc(3), enStiliCorpo.Corpo10NonGrassetto)

      proAppendLine(sb)
      proAppendText(sb, proTrans("labMacchinaRevisione", "Revisione") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If Not String.IsNullOrEmpty(vsMacc(4)) Then proAppendText(sb, vsMacc(4), enStiliCorpo.Corpo10NonGrassetto)

      ' Denominazione commerciale is a layout-2-only row; in the 98/37/CE form vsMacc(5) is
      ' collected but never printed.
      If ivTipoDF = 2 Then
        proAppendLine(sb)
        proAppendText(sb, proTrans("labDocDFDeno", "Denominazione commerciale") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(vsMacc(5)) Then proAppendText(sb, vsMacc(5), enStiliCorpo.Corpo10NonGrassetto)
      End If
      proAppendLine(sb)
      proAppendText(sb, proTrans("labDocDCUso", "Uso previsto") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If Not String.IsNullOrEmpty(vsMacc(6)) Then proAppendText(sb, vsMacc(6), enStiliCorpo.Corpo10NonGrassetto)

      ' === NORME =====================================================================================================================================

      proAppendLine(sb, 2)
      If ivTipoDF = 2 Then
        ' Label punctuation differs per layout: layout 2 texts already end with a colon and get a
        ' space appended, while the 98/37/CE texts get ": " appended.
        proAppendText(sb, proTrans("labNormeTDS", "Rispetta i seguenti Requisiti Essenziali applicati:") & " ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      Else
        proAppendText(sb, proTrans("labNormeTDS", "È conforme alle norme tecniche armonizzate") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      End If
      If Not String.IsNullOrEmpty(vsNorme(0)) Then proAppendText(sb, vsNorme(0), enStiliCorpo.Corpo10NonGrassetto)

      proAppendLine(sb)
      If ivTipoDF = 2 Then
        proAppendText(sb, proTrans("labNormeNDS", "È conforme alle direttive comunitarie:") & " ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      Else
        proAppendText(sb, proTrans("labNormeNDS", "E alle norme e specificazioni tecniche nazionali") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      End If
      If Not String.IsNullOrEmpty(vsNorme(1)) Then proAppendText(sb, vsNorme(1), enStiliCorpo.Corpo10NonGrassetto)


      ' === DIVIETI  ==================================================================================================================================

      Dim vsNota As String = String.Empty

      If ivTipoDF = 2 Then
        ' The paragraph is assembled in its own builder so the three translated pieces and the RTF
        ' \par control words between them go out as one bold text run. AppendLine only adds line
        ' breaks to the RTF source, which RTF ignores; each \par is what starts a new paragraph in
        ' the rendered document.
        Dim sb2 As New Text.StringBuilder(proTrans("labDivieto1", "La documentazione tecnica pertinente è stata compilata in conformità dell'allegato VII B, e si impegna a trasmettere, in risposta a una richiesta adeguatamente motivata delle autorità nazionali, informazioni pertinenti la quasi-macchina"))
        sb2.Append(" ")
        sb2.AppendLine()
        sb2.AppendLine("\par")
        sb2.Append(proTrans("labVieta", "VIETA"))
        sb2.Append(" ")
        sb2.AppendLine()
        sb2.AppendLine("\par")
        sb2.Append(proTrans("labDivieto2", "la messa in servizio finché la macchina finale in cui deve essere incorporata non sia stata dichiarata conforme, se del caso, alle disposizioni della presente direttiva."))
        proAppendLine(sb, 2)
        proAppendText(sb, sb2.ToString(), enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      Else
        ' Same assembly as the layout-2 branch, with the 98/37/CE wording under the same label
        ' keys labDivieto1, labVieta and labDivieto2.
        Dim sb2 As New Text.StringBuilder(proTrans("labDivieto1", "È DESTINATA AD ESSERE INCORPORATA IN ALTRA MACCHINA (O ASSEMBLATA CON ALTRA MACCHINA) E QUINDI"))
        sb2.Append(" ")
        sb2.AppendLine()
        sb2.AppendLine("\par")
        sb2.Append(proTrans("labVieta", "VIETA"))
        sb2.Append(" ")
        sb2.AppendLine()
        sb2.AppendLine("\par")
        sb2.Append(proTrans("labDivieto2", "LA MESSA IN FUNZIONE IN MODO INDIPENDENTE PRIMA CHE IL SISTEMA COMPLETO SIA DICHIARATO CONFORME ALLA DIRETTIVA 98/37/CE"))
        proAppendLine(sb, 2)
        proAppendText(sb, sb2.ToString(), enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      End If

      ' === LUOGO DATA ================================================================================================================================
      proAppendLine(sb, 2)
      vsNota = String.Empty

      ' Place and date share one line: Luogo plus a trailing space, then the formatted dtDoc. With
      ' no Luogo only the date is written; with neither, an empty string is still appended.
      If Not rowSource.IsLuogoNull Then vsNota = rowSource.Luogo & " "
      If Not rowSource.IsdtDocNull Then vsNota &= Framework.App.BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowSource.dtDoc)
      proAppendText(sb, vsNota, enStiliCorpo.Corpo10NonGrassetto)

    End Sub

    ''' <summary>
    ''' Genera la sezione dichiarativa del DF: Regolamento (UE) 2023/1230 (Allegato V parte B) Quasi-Macchine
    ''' </summary>
    Protected Overridable Sub proAppendDF3(ByRef sb As Text.StringBuilder,
                                           rowSource As TDataRow,
                                           dsCEM As cemfuDataSet,
                                           rowDoc As cemfuDataSet.FascicoloTecnicoRow,
                                           rowHeader As cemfuDataSet.ReportHeaderViewerRow)


      ' A null flMandatario counts as False, so the MANDATARIO block and its UTE fields are
      ' skipped unless the flag is explicitly set.
      Dim flMandatario As Boolean = Not rowSource.IsflMandatarioNull() AndAlso rowSource.flMandatario

      Dim vsUte(0 To 6) As String ' Nome|Indirizzo|Citta|Provincia|CAP|Nazione|CittaF
      ' Two slots more than in proAppendDF2: index 7 holds the header's MacchinaTipoProdotto and
      ' index 8 holds Rintracciabilita from rowSource.
      Dim vsMacc(0 To 8) As String ' CI|Tipo|Matricola|Anno|Revisione|Deno-Comm|Uso|TipoProdotto|Rintracciabilita
      ' A null flConforme reads as False and selects the labConformeNO sentence.
      Dim ifConformeTitle As Boolean = Not rowSource.IsflConformeNull() AndAlso rowSource.flConforme
      ' RESS takes index 0 here, so TDS and NDS sit one index higher than in proAppendDF2, and
      ' Legislazione takes index 3.
      Dim vsNorme(0 To 3) As String ' RESS|TDS|NDS|LEGISLAZIONE
      ' Records only whether the header names a logo GUID; the image itself is not written, and
      ' the form shows SI or NO instead.
      Dim flLogo As Boolean = rowHeader IsNot Nothing AndAlso Not rowHeader.IsMacchinaLogoGUIDNull()
      ' Trimmed so that a whitespace-only value counts as empty and the transmission row is left
      ' without a value.
      Dim vsTrasmissione As String = If(rowSource.IsTrasmissioneNull(), String.Empty, rowSource.Trasmissione.Trim())

      ' Fixed for this layout regardless of the norm, and set before any proTrans call in this
      ' method.
      sLocaleTableName = "ReportDF3"

      ' Uso UTE
      If (flMandatario) Then

        ' Same null-to-empty copying and city-line composition as in proAppendDF2, here driven by
        ' flMandatario instead of the layout type.
        If Not rowSource.IsUteNomeNull Then
          vsUte(0) = rowSource.UteNome
        Else
          vsUte(0) = String.Empty
        End If
        If Not rowSource.IsUteIndirizzoNull Then
          vsUte(1) = rowSource.UteIndirizzo
        Else
          vsUte(1) = String.Empty
        End If
        If Not rowSource.IsUteCittaNull Then
          vsUte(2) = rowSource.UteCitta
        Else
          vsUte(2) = String.Empty
        End If
        If Not rowSource.IsUteProvinciaNull Then
          vsUte(3) = rowSource.UteProvincia
        Else
          vsUte(3) = String.Empty
        End If
        If Not rowSource.IsUteCAPNull Then
          vsUte(4) = rowSource.UteCAP
        Else
          vsUte(4) = String.Empty
        End If
        If Not rowSource.IsUteNazioneNull Then
          vsUte(5) = rowSource.UteNazione
        Else
          vsUte(5) = String.Empty
        End If

        vsUte(6) = vsUte(2)
        If Not String.IsNullOrEmpty(vsUte(3)) Then vsUte(6) &= " (" & vsUte(3) & ")"
        If Not String.IsNullOrEmpty(vsUte(4)) Then vsUte(6) &= " " & vsUte(4)
        If Not String.IsNullOrEmpty(vsUte(5)) Then vsUte(6) &= " " & vsUte(5)
        vsUte(6) = vsUte(6).Trim()

      End If

      ' ##== MACCHINA
      If rowHeader IsNot Nothing Then
        ' As in proAppendDF2, the rowSource fields Matricola, DenoCommerciale, Uso and
        ' Rintracciabilita are collected only when a header row exists.
        If Not rowHeader.IsMacchinaCINull Then
          vsMacc(0) = rowHeader.MacchinaCI
        End If
        If Not rowHeader.IsMacchinaTipoNull Then
          vsMacc(1) = rowHeader.MacchinaTipo
        End If
        If Not rowSource.IsMatricolaNull Then
          vsMacc(2) = rowSource.Matricola
        End If
        If Not rowHeader.IsMacchinaAnnoNull Then
          vsMacc(3) = rowHeader.MacchinaAnno
        End If
        If Not rowHeader.IsdtRevisioneNull() Then
          vsMacc(4) = Framework.App.BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowHeader.dtRevisione)
        End If
        If Not rowSource.IsDenoCommercialeNull Then
          vsMacc(5) = rowSource.DenoCommerciale
        End If
        If Not rowSource.IsUsoNull Then
          vsMacc(6) = rowSource.Uso
        End If
        If Not rowHeader.IsMacchinaTipoProdottoNull Then
          vsMacc(7) = rowHeader.MacchinaTipoProdotto
        End If
        If Not rowSource.IsRintracciabilitaNull() Then
          vsMacc(8) = rowSource.Rintracciabilita
        End If
      End If

      ' ## NORME
      If Not rowSource.IsRESSNull Then
        vsNorme(0) = rowSource.RESS
      End If
      If Not rowSource.IsNormeTDSNull() Then
        vsNorme(1) = rowSource.NormeTDS
      End If
      If Not rowSource.IsNormeNDSNull() Then
        vsNorme(2) = rowSource.NormeNDS
      End If
      If Not rowSource.IsLegislazioneNull() Then
        vsNorme(3) = rowSource.Legislazione
      End If


      ' ##== SEZIONE DICHIARATIVA ###=============================================================

      If Not rowDoc.IsCINull Then
        ' The declaration reference line appears only when the technical-file row has a CI.
        proAppendTitle(sb, proTrans("stringCI", "Rif. Dichiarazione:") & " " & rowDoc.CI, enStiliTitolo.Corpo10GrassettoCentrato)
      End If
      proAppendTitle(sb, proTrans("labTitolo", "DICHIARAZIONE DI INCORPORAZIONE (UE) QUASI MACCHINE"), enStiliTitolo.Corpo15GrassettoCentrato)
      proAppendTitle(sb, proTrans("labSottoTitolo", "All. V p. B Regolamento (UE) 2023/1230"), enStiliTitolo.Corpo10GrassettoCentrato)
      proAppendLine(sb)

      ' === AZIENDA =======================================================================================================================================
      proAppendTitle(sb, proTrans("labAzienda", "FABBRICANTE"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
      If rowHeader IsNot Nothing Then
        proAppendAzienda(sb, rowHeader)
      End If
      If (flMandatario) Then

        proAppendLine(sb, 2)
        proAppendTitle(sb, proTrans("labUte", "MANDATARIO"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
        proAppendText(sb, proTrans("labUteNome", "Nominativo") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(vsUte(0)) Then proAppendText(sb, vsUte(0), enStiliCorpo.Corpo10NonGrassetto)
        proAppendLine(sb)
        proAppendText(sb, proTrans("labUteIndirizzo", "Indirizzo") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(vsUte(1)) Then proAppendText(sb, vsUte(1), enStiliCorpo.Corpo10NonGrassetto)
        proAppendLine(sb)
        proAppendText(sb, proTrans("labUteCitta", "Città") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(vsUte(6)) Then proAppendText(sb, vsUte(6), enStiliCorpo.Corpo10NonGrassetto)

      End If

      ' === QUASI-MACCHINA ====================================================================================================================================

      proAppendLine(sb, 2)
      proAppendTitle(sb, proTrans("labMacchina", "QUASI-MACCHINA"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)

      ' Print order differs from slot order: slot 7 (Prodotto correlato) follows slot 0 directly,
      ' and slot 8 is moved to the next section.
      proAppendText(sb, proTrans("labMacchinaCI", "Nome quasi-macchina") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If Not String.IsNullOrEmpty(vsMacc(0)) Then proAppendText(sb, vsMacc(0), enStiliCorpo.Corpo10NonGrassetto)
      proAppendLine(sb)
      proAppendText(sb, proTrans("labMacchinaTipoProdotto", "Prodotto correlato") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If Not String.IsNullOrEmpty(vsMacc(7)) Then proAppendText(sb, vsMacc(7), enStiliCorpo.Corpo10NonGrassetto)
      proAppendLine(sb)
      proAppendText(sb, proTrans("labMacchinaTipo", "Tipo/modello") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If Not String.IsNullOrEmpty(vsMacc(1)) Then proAppendText(sb, vsMacc(1), enStiliCorpo.Corpo10NonGrassetto)
      proAppendLine(sb)
      proAppendText(sb, proTrans("labDocDFMatricola", "Lotto/matricola/serie") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If Not String.IsNullOrEmpty(vsMacc(2)) Then proAppendText(sb, vsMacc(2), enStiliCorpo.Corpo10NonGrassetto)
      proAppendLine(sb)
      proAppendText(sb, proTrans("labMacchinaAnno", "Anno di costruzione (N)") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If Not String.IsNullOrEmpty(vsMacc(3)) Then proAppendText(sb, vsMacc(3), enStiliCorpo.Corpo10NonGrassetto)
      proAppendLine(sb)
      proAppendText(sb, proTrans("labMacchinaRevisione", "Revisione") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If Not String.IsNullOrEmpty(vsMacc(4)) Then proAppendText(sb, vsMacc(4), enStiliCorpo.Corpo10NonGrassetto)
      proAppendLine(sb)
      proAppendText(sb, proTrans("labDocDFDeno", "Denominazione commerciale (N)") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If Not String.IsNullOrEmpty(vsMacc(5)) Then proAppendText(sb, vsMacc(5), enStiliCorpo.Corpo10NonGrassetto)
      proAppendLine(sb)
      proAppendText(sb, proTrans("labDocDFUso", "Uso previsto (N)") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If Not String.IsNullOrEmpty(vsMacc(6)) Then proAppendText(sb, vsMacc(6), enStiliCorpo.Corpo10NonGrassetto)


      ' This section pairs the traceability value with an SI/NO indicator for an attached image.
      proAppendLine(sb, 2)
      proAppendTitle(sb, proTrans("labDirettive", "Oggetto della Dichiarazione"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)

      proAppendText(sb, proTrans("labRintracciabilita", "Identificazione quasi-macchina/rintracciabilità") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If Not String.IsNullOrEmpty(vsMacc(8)) Then proAppendText(sb, vsMacc(8), enStiliCorpo.Corpo10NonGrassetto)

      proAppendLine(sb)
      proAppendText(sb, proTrans("labImmagineAllegata", "Immagine allegata (N)") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If flLogo Then
        proAppendText(sb, proTrans("stringSI", "SI"), enStiliCorpo.Corpo10NonGrassetto)
      Else
        proAppendText(sb, proTrans("stringNO", "NO"), enStiliCorpo.Corpo10NonGrassetto)
      End If

      proAppendLine(sb, 2)
      proAppendTitle(sb, proTrans("labRESSSezione", "Requisiti essenziali di sicurezza e di tutela della salute applicati e rispettati (All. III):"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
      proAppendText(sb, proTrans("labRESS", "RESS applicati e rispettati") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If Not String.IsNullOrEmpty(vsNorme(0)) Then proAppendText(sb, vsNorme(0), enStiliCorpo.Corpo10NonGrassetto)

      proAppendLine(sb, 2)
      proAppendTitle(sb, proTrans("labConformeSezione", "La Documentazione Tecnica è stata compilata in conformità dell'allegato IV, parte B."), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
      ' An empty run in the label style comes before the conformity sentence, the same
      ' label-then-value pattern used by the rows above.
      proAppendText(sb, String.Empty, enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If ifConformeTitle Then
        proAppendText(sb, proTrans("labConformeSI", "La quasi-macchina è conforme rispetto ad altra normativa di armonizzazione dell'Unione pertinente (1)"), enStiliCorpo.Corpo10NonGrassetto)
      Else
        proAppendText(sb, proTrans("labConformeNO", "La quasi-macchina NON è conforme rispetto ad altra normativa di armonizzazione dell'Unione pertinente (1)"), enStiliCorpo.Corpo10NonGrassetto)
      End If
      proAppendLine(sb)
      ' \i and \i0 are RTF control words that switch italic on and off around the footnote text,
      ' written in the Corpo8 style.
      proAppendText(sb, "\i " & proTrans("labConformeNota", "(1) Se del caso") & "\i0", enStiliCorpo.Corpo8NonGrassettoSinistra2TAB)
      proAppendLine(sb)
      proAppendText(sb, proTrans("labLegislazione", "Normativa di armonizzazione dell'Unione") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      ' vsNorme(3) holds Legislazione and is printed here, ahead of the standards section, even
      ' though it is the last slot.
      If Not String.IsNullOrEmpty(vsNorme(3)) Then proAppendText(sb, vsNorme(3), enStiliCorpo.Corpo10NonGrassetto)

      proAppendLine(sb, 2)
      proAppendTitle(sb, proTrans("labNormeSezione", "Norme armonizzate/specifiche tecniche applicate (2)"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
      proAppendText(sb, proTrans("labNormeTDS", "Norme armonizzate/specifiche tecniche applicate/specifiche comuni Commissione applicate") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      ' Slots 1 and 2 carry NormeTDS and NormeNDS; footnote (2) below is tied to this section
      ' title.
      If Not String.IsNullOrEmpty(vsNorme(1)) Then proAppendText(sb, vsNorme(1), enStiliCorpo.Corpo10NonGrassetto)
      proAppendLine(sb)
      proAppendText(sb, proTrans("labNormeNDS", "Parti di norme armonizzate/specifiche comuni Commissione applicate") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If Not String.IsNullOrEmpty(vsNorme(2)) Then proAppendText(sb, vsNorme(2), enStiliCorpo.Corpo10NonGrassetto)
      proAppendLine(sb)
      proAppendText(sb, "\i " & proTrans("labNormeNota", "(2) Deve essere indicata la data") & "\i0", enStiliCorpo.Corpo8NonGrassettoSinistra2TAB)

      ' === DIVIETI  ==================================================================================================================================

      proAppendLine(sb, 2)
      ' This paragraph and the closing one below are written as titles rather than body text;
      ' footnote marker (3) ties it to the transmission row that follows.
      proAppendTitle(sb, proTrans("labDivieto1", "Si impegna a trasmettere (3), in risposta a una richiesta adeguatamente motivata da parte delle autorità nazionali, informazioni pertinenti sulle quasi-macchine."), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
      proAppendText(sb, proTrans("labDivietoNota", "(3) Modalità di trasmissione") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      If Not String.IsNullOrEmpty(vsTrasmissione) Then proAppendText(sb, vsTrasmissione, enStiliCorpo.Corpo10NonGrassetto)

      proAppendLine(sb, 2)
      proAppendTitle(sb, proTrans("labDivieto2", "La quasi-macchina non deve essere messa in servizio finché la macchina finale in cui deve essere incorporata non è stata dichiarata conforme al presente regolamento."), enStiliTitolo.Corpo12GrassettoSinistraConRientro)


      proAppendLine(sb)
      proAppendText(sb, proTrans("labDS", "Informazioni supplementari") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
      ' DS is read from the technical-file row, not from rowSource.
      If Not rowDoc.IsDSNull() Then proAppendText(sb, rowDoc.DS, enStiliCorpo.Corpo10NonGrassetto)

      proAppendLine(sb)
      ' The (N) note explains the marker that appears on several machine and object labels above.
      proAppendText(sb, "\i " & proTrans("labCampiNota", "(N) Dati integrativi") & "\i0", enStiliCorpo.Corpo8NonGrassettoSinistra2TAB)

      proAppendLine(sb, 2)
      proAppendTitle(sb, proTrans("labDisclaimer", "La presente Dichiarazione di Incorporazione è rilasciata sotto l'esclusiva responsabilità del fabbricante"), enStiliTitolo.Corpo12GrassettoCentrato)

      proAppendLine(sb)
      Dim vsLuogo As String = String.Empty
      ' The final line joins Luogo, the formatted dtDoc and Firma, the first two each followed by
      ' a space. Missing parts are skipped, so with Firma null the line ends in a space, and with
      ' all three null an empty text is still appended.
      If Not rowSource.IsLuogoNull Then vsLuogo = rowSource.Luogo & " "
      If Not rowSource.IsdtDocNull Then vsLuogo &= Framework.App.BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowSource.dtDoc) & " "
      If Not rowSource.IsFirmaNull Then vsLuogo &= rowSource.Firma
      proAppendText(sb, vsLuogo, enStiliCorpo.Corpo10CorsivoSinistra2TAB)

    End Sub

#End Region ' Helpers

#Region " Standard "

    ''' <summary>
    ''' Parameterless constructor; sLocaleTableName, the only field declared in this class, gets its
    ''' value from its initializer.
    ''' </summary>
    Sub New()
      MyBase.New()
    End Sub

#End Region ' Standard

  End Class

End Namespace
