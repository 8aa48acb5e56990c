' Renders one declaration-of-conformity row as RTF text. ToFormattedString fetches the row's
' technical file and its report-header row from the same typed dataset. It then hands one
' StringBuilder to proAppendDC4 or proAppendDC3, depending on the technical file's Tipo. Each
' builder first gathers nullable column values into small string arrays, then appends titles,
' label/value pairs and line breaks in a fixed order. Both builders overwrite the sLocaleTableName
' field before appending, so LocaleTableName reports the label table of the form rendered most
' recently.
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Framework
Imports Jallavik.Framework.App

Namespace Export.RTF
''' <summary>
''' Renderer for rows of docFTDCRow or a subtype. The row must belong to a cemfuDataSet, because
''' ToFormattedString casts rowSource.Table.DataSet to that type.
''' </summary>
Public Class clDCPreviewRTF(Of TDataRow As docFTDCRow)
    Inherits absPreviewRTF(Of TDataRow)

    ''' <summary>
    ''' Mutable state shared by the whole instance. It starts as "ReportDC2", and each proAppendDC3
    ''' or proAppendDC4 call rewrites it, so its value depends on the last row rendered, not only on
    ''' the current one.
    ''' </summary>
    Private sLocaleTableName As String = "ReportDC2"
    ''' <summary>
    ''' Returns the current sLocaleTableName. proAppendDC3 passes this value to proTrans for the
    ''' directive labels, so it must be updated before those calls.
    ''' </summary>
    Public Overrides ReadOnly Property LocaleTableName As String
        Get
            Return sLocaleTableName
        End Get
    End Property

    ''' <summary>
    ''' One declaration of conformity as RTF: the form of Regulation (EU) 2023/1230 (a technical file of type DC4) through proAppendDC4, the directives' forms through proAppendDC3.
    ''' </summary>
    Public Overrides Function ToFormattedString(ByVal rowSource As TDataRow) As String
        ' Every builder appends into this single buffer. The 1024 is only an initial capacity; the
        ' StringBuilder grows as needed.
        Dim sb As New System.Text.StringBuilder(1024)
        ' Header and Footer are added only when this renderer has no Parent. When it is nested, it
        ' emits body text only, and the enclosing renderer supplies the wrapping.
        If Parent Is Nothing Then sb.Append(Header)
        Try
            ' The null check is inside the Try. When the renderer has no Parent, a null row
            ' therefore becomes text written by proAppendException instead of an exception thrown
            ' to the caller.
            If rowSource Is Nothing Then Throw New ArgumentNullException("rowSource")
            ' CType fails with an InvalidCastException if the row's table does not belong to a
            ' cemfuDataSet.
            Dim dsCEM As cemfuDataSet = CType(rowSource.Table.DataSet, cemfuDataSet)
            ' rowDoc can be Nothing when the row has no related technical file. That case always
            ' leads to proAppendDC3.
            Dim rowDoc As cemfuDataSet.FascicoloTecnicoRow = rowSource.FascicoloTecnicoRow
            ' rowHeader is Nothing when there is no technical file, or when ReportHeaderViewer has
            ' no row keyed by that file's GUID. Both builders then skip the manufacturer block and
            ' all header-sourced machine fields.
            Dim rowHeader As cemfuDataSet.ReportHeaderViewerRow = If(rowDoc Is Nothing, Nothing, dsCEM.ReportHeaderViewer.FindByDocGUID(rowDoc.GUID))
            ' Only the exact Tipo "DC4" selects the regulation form. A null Tipo, any other value,
            ' or a missing technical file falls through to proAppendDC3. On this path rowDoc is
            ' never Nothing, and proAppendDC4 relies on that.
            If rowDoc IsNot Nothing AndAlso Not rowDoc.IsTipoNull AndAlso rowDoc.Tipo = "DC4" Then
                Me.proAppendDC4(sb, rowSource, dsCEM, rowDoc, rowHeader)
            Else
                Me.proAppendDC3(sb, rowSource, dsCEM, rowDoc, rowHeader)
            End If
        Catch ex As Exception When Parent Is Nothing
            proAppendException(sb, ex)
        Finally
            ' The Finally block closes the document with Footer even after an exception has been
            ' written, so a top-level result always ends with the footer.
            If Parent Is Nothing Then sb.Append(Footer)
        End Try
        Return sb.ToString()
    End Function
    ''' <summary>
    ''' Builds the directive-based form. iNormativa selects the variant: 1 gives the older layout
    ''' without the authorised-person, product and trade-name fields; 2 and 3 share one layout and
    ''' differ only in where the directive list comes from.
    ''' </summary>
    Protected Overridable Sub proAppendDC3(ByRef sb As System.Text.StringBuilder, _
                                           ByVal rowSource As TDataRow, _
                                           ByVal dsCEM As cemfuDataSet, _
                                           ByVal rowDoc As FascicoloTecnicoRow, _
                                           ByVal rowHeader As ReportHeaderViewerRow)
        ' The defaults select form 1 and its ReportDC1 labels. If GUID_Norma is null, they stay
        ' in effect.
        Dim iNormativa As Integer = 1
        ' strLocaleTable names the locale table that holds the directive texts. It pairs with
        ' sLocaleTableName, which names the label table.
        Dim strLocaleTable As String = "ProprietaDC1"
        sLocaleTableName = "ReportDC1"
        ' aUte slots 0 to 5 hold name, address, city, province, postcode and country. Slot 6 holds
        ' the composed city line that is printed.
        Dim aUte(6) As String
        ' aMac slots hold description, model, serial, year, revision date, trade name, intended
        ' use and product type. Slot 7 is filled only when iNormativa is not 1.
        Dim aMac(7) As String
        ' iOrgGUID stays 0, which means no notified-body section, unless the header flags annex IV
        ' and the row has an OrgScelta value.
        Dim iOrgGUID As Integer = 0
        Dim listNorme As New List(Of String)
        Dim strAltreDirettive As String = String.Empty
        Dim aNorme(1) As String
        Dim aOrganismo(3) As String
        ' A null GUID_Norma keeps form 1. A GUID equal to the application's global GUID for
        ' "98/37/CE" also gives form 1. Any other GUID gives form 3 when Tipo is "DC3", and form 2
        ' otherwise.
        If Not rowSource.IsGUID_NormaNull Then
            If rowSource.GUID_Norma = BaseApp.Current.GlobalGUID("98/37/CE") Then
                iNormativa = 1
                strLocaleTable = "ProprietaDC1"
                sLocaleTableName = "ReportDC1"
            Else
                strLocaleTable = "ProprietaDC2"
                sLocaleTableName = "ReportDC2"
                ' Example: GUID_Norma set to some other directive and Tipo "DC3" gives iNormativa
                ' = 3, strLocaleTable "ProprietaDC2" and labels from "ReportDC2".
                If Not rowDoc.IsTipoNull AndAlso rowDoc.Tipo = "DC3" Then iNormativa = 3 Else iNormativa = 2
            End If
        End If

        'DC1 ha un formato differente
        If iNormativa <> 1 Then
            '-----------------------------------------------------------------------------
            'ESTRAZIONE DEL DATASET: SE E-MAIL SIA NOMINATIVO CHE DITTA RAPPRESENTATA
            '-----------------------------------------------------------------------------
            If Not rowSource.IsUteNomeNull Then aUte(0) = rowSource.UteNome Else aUte(0) = String.Empty
            ' Each null column becomes String.Empty rather than Nothing, so the concatenations
            ' below never see a null slot.
            If Not rowSource.IsUteIndirizzoNull Then aUte(1) = rowSource.UteIndirizzo Else aUte(1) = String.Empty
            If Not rowSource.IsUteCittaNull Then aUte(2) = rowSource.UteCitta Else aUte(2) = String.Empty
            If Not rowSource.IsUteProvinciaNull Then aUte(3) = rowSource.UteProvincia Else aUte(3) = String.Empty
            If Not rowSource.IsUteCAPNull Then aUte(4) = rowSource.UteCAP Else aUte(4) = String.Empty
            If Not rowSource.IsUteNazioneNull Then aUte(5) = rowSource.UteNazione Else aUte(5) = String.Empty
            ' Builds the city line from city, province in parentheses, postcode and country,
            ' skipping empty parts. Example: "Torino", "TO", "10100", "Italia" gives "Torino (TO)
            ' 10100 Italia".
            aUte(6) = aUte(2)
            If Not String.IsNullOrEmpty(aUte(3)) Then aUte(6) &= " (" & aUte(3) & ")"
            If Not String.IsNullOrEmpty(aUte(4)) Then aUte(6) &= " " & aUte(4)
            If Not String.IsNullOrEmpty(aUte(5)) Then aUte(6) &= " " & aUte(5)
            ' Trim drops the leading space left when the city is empty. Example: only the province
            ' "TO" gives " (TO)", which becomes "(TO)".
            aUte(6) = aUte(6).Trim
        End If

        ' Serial number, trade name and intended use come from rowSource, but they are read only
        ' inside this block. Without a header row they stay Nothing and print as blank values.
        If Not rowHeader Is Nothing Then
            If Not rowHeader.IsMacchinaCINull Then aMac(0) = rowHeader.MacchinaCI
            If iNormativa <> 1 Then
                ' Product type is read only for forms 2 and 3, the only forms that print it.
                If Not rowHeader.IsMacchinaTipoProdottoNull Then aMac(7) = rowHeader.MacchinaTipoProdotto
            End If
            If Not rowHeader.IsMacchinaTipoNull Then aMac(1) = rowHeader.MacchinaTipo
            If Not rowSource.IsMatricolaNull Then aMac(2) = rowSource.Matricola
            ' CStr turns the numeric year into text, so the emptiness tests further down can treat
            ' every aMac slot the same way.
            If Not rowHeader.IsMacchinaAnnoNull Then aMac(3) = CStr(rowHeader.MacchinaAnno)
            ' The revision date is formatted by the application theme, so its text follows the
            ' configured date format.
            If Not rowHeader.IsdtRevisioneNull Then aMac(4) = BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowHeader.dtRevisione)
            If Not rowSource.IsDenoCommercialeNull Then aMac(5) = rowSource.DenoCommerciale
            If Not rowSource.IsUsoNull Then aMac(6) = rowSource.Uso

            ' A null or False annex IV flag forces 0, whatever OrgScelta holds. When the flag is
            ' True but OrgScelta is null, iOrgGUID keeps its initial 0.
            If rowHeader.IsflAllegatoIVNull OrElse Not rowHeader.flAllegatoIV Then
                iOrgGUID = 0
            ElseIf Not rowSource.IsOrgSceltaNull Then
                iOrgGUID = rowSource.OrgScelta
            End If
        End If

        ' Form 3 reads its directives from the docFTDCDatoView rows in the dataset. Forms 1 and 2
        ' read fixed entries from the locale table.
        If iNormativa = 3 Then
            Dim dtDir As docFTDCDatoViewDataTable = dsCEM.docFTDCDatoView
            ' The filter keeps only the selected rows of type 'DIR' for the current
            ' Localizzazione. Ordering by Ordine fixes the sequence in which the directives are
            ' listed.
            Dim strFiltro As String = String.Format(" Locale = '{0}' AND Tipo = 'DIR' AND flSelezione = True ", Localizzazione)
            Dim adrDirettive() As docFTDCDatoViewRow = dtDir.Select(strFiltro, " Ordine ASC ")
            If Not adrDirettive Is Nothing AndAlso adrDirettive.Length > 0 Then
                For Each rDir As docFTDCDatoViewRow In adrDirettive
                    ' Rows with a null DS are skipped, so the list can end up shorter than the
                    ' selection.
                    If Not rDir.IsDSNull Then listNorme.Add(rDir.DS)
                Next
            End If
        Else
            Dim rowLocale As DataRow = Nothing
            ' Rows.Find needs a primary key on this locale table. Keys 10 to 50 correspond, in
            ' that order, to the base directive and the four optional flags.
            With BaseApp.Current.LocaleDataSet.Tables(strLocaleTable)
                rowLocale = .Rows.Find(10)
                ' Key 10 is added whenever the row exists, whatever the flags say. Its text is
                ' passed to proTrans as the fallback for labDirettiva00 in the current
                ' LocaleTableName.
                If Not rowLocale Is Nothing Then listNorme.Add(proTrans("labDirettiva00", rowLocale.Item("DS").ToString, LocaleTableName, True))
                ' A flag that is null counts as unchecked, and so does one that is False. Each
                ' checked flag adds its text after the base entry, keeping the key order of 20,
                ' 30, 40, 50.
                If Not rowSource.IsflNorma01Null AndAlso rowSource.flNorma01 Then
                    rowLocale = .Rows.Find(20)
                    If Not rowLocale Is Nothing Then listNorme.Add(proTrans("labDirettiva01", rowLocale.Item("DS").ToString, LocaleTableName, True))
                End If
                If Not rowSource.IsflNorma02Null AndAlso rowSource.flNorma02 Then
                    rowLocale = .Rows.Find(30)
                    If Not rowLocale Is Nothing Then listNorme.Add(proTrans("labDirettiva02", rowLocale.Item("DS").ToString, LocaleTableName, True))
                End If
                If Not rowSource.IsflNorma03Null AndAlso rowSource.flNorma03 Then
                    rowLocale = .Rows.Find(40)
                    If Not rowLocale Is Nothing Then listNorme.Add(proTrans("labDirettiva03", rowLocale.Item("DS").ToString, LocaleTableName, True))
                End If
                If Not rowSource.IsflNorma04Null AndAlso rowSource.flNorma04 Then
                    rowLocale = .Rows.Find(50)
                    If Not rowLocale Is Nothing Then listNorme.Add(proTrans("labDirettiva04", rowLocale.Item("DS").ToString, LocaleTableName, True))
                End If
            End With
        End If

        ' Environment.NewLine sequences become the RTF paragraph control word, so multi-line free
        ' text keeps its line breaks. Other newline forms are left unchanged.
        If Not rowSource.IsAltreDirettiveNull Then strAltreDirettive = rowSource.AltreDirettive.Replace(Environment.NewLine, "\par ")

        If Not rowSource.IsNormeTDSNull Then aNorme(0) = rowSource.NormeTDS
        If Not rowSource.IsNormeNDSNull Then aNorme(1) = rowSource.NormeNDS
        ' Notified-body fields are gathered only when a body section will be printed.
        If iOrgGUID <> 0 Then
            If Not rowSource.IsOrgNomeNull Then aOrganismo(0) = rowSource.OrgNome
            If Not rowSource.IsOrgNumeroNull Then aOrganismo(1) = rowSource.OrgNumero
            If Not rowSource.IsOrgIndirizzoNull Then aOrganismo(2) = rowSource.OrgIndirizzo
            If Not rowSource.IsOrgCENull Then aOrganismo(3) = rowSource.OrgCE
        End If

        ' Each label goes to proTrans as a key plus Italian default text. Form 1 and forms 2–3
        ' reuse the same keys with different defaults, because they read different label tables.
        proAppendTitle(sb, proTrans("labTitolo", "DICHIARAZIONE CE DI CONFORMITÀ"), enStiliTitolo.Corpo15GrassettoCentrato)
        If iNormativa = 1 Then
            proAppendTitle(sb, proTrans("labSottoTitolo", "All. IIa Dir. 98/37/CE"), enStiliTitolo.Corpo10GrassettoCentrato)
        Else
            proAppendTitle(sb, proTrans("labSottoTitolo", "All. IIa Dir. 2006/42/CE"), enStiliTitolo.Corpo10GrassettoCentrato)
        End If

        ' proAppendLine(sb, n) appears where a wider gap is needed: a count of 2 separates
        ' sections, the single form separates fields.
        proAppendLine(sb)
        proAppendTitle(sb, proTrans("labAzienda", "IL FABBRICANTE"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
        If Not rowHeader Is Nothing Then proAppendAzienda(sb, rowHeader)

        proAppendLine(sb, 2)
        proAppendTitle(sb, proTrans("labMacchina", "DICHIARA CHE LA MACCHINA"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)

        ' Each field is a bold label followed by its value only if the value is non-empty. The
        ' label is always printed, so the form layout stays fixed even when data is missing.
        proAppendText(sb, proTrans("labMacchinaCI", "Descrizione") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(aMac(0)) Then proAppendText(sb, aMac(0), enStiliCorpo.Corpo10NonGrassetto)
        proAppendLine(sb)
        If iNormativa <> 1 Then
            proAppendText(sb, proTrans("labMacchinaTipoProdotto", "Prodotto") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
            If Not String.IsNullOrEmpty(aMac(7)) Then proAppendText(sb, aMac(7), enStiliCorpo.Corpo10NonGrassetto)
            proAppendLine(sb)
        End If
        proAppendText(sb, proTrans("labMacchinaTipo", "Modello") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(aMac(1)) Then proAppendText(sb, aMac(1), enStiliCorpo.Corpo10NonGrassetto)
        proAppendLine(sb)

        proAppendText(sb, proTrans("labDocDCMatricola", "Serie/matricola") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(aMac(2)) Then proAppendText(sb, aMac(2), enStiliCorpo.Corpo10NonGrassetto)
        proAppendLine(sb)

        proAppendText(sb, proTrans("labMacchinaAnno", "Anno di costruzione") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(aMac(3)) Then proAppendText(sb, aMac(3), enStiliCorpo.Corpo10NonGrassetto)
        proAppendLine(sb)

        proAppendText(sb, proTrans("labMacchinaRevisione", "Revisione") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        ' No break follows the revision value here. For forms 2 and 3 the trade-name block adds
        ' one, and for form 1 the break before the intended use does.
        If Not String.IsNullOrEmpty(aMac(4)) Then proAppendText(sb, aMac(4), enStiliCorpo.Corpo10NonGrassetto)

        If iNormativa <> 1 Then
            ' DC1 non ha i campi che seguono
            proAppendLine(sb)

            proAppendText(sb, proTrans("labDocDCDeno", "Denominazione commerciale") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
            If Not String.IsNullOrEmpty(aMac(5)) Then proAppendText(sb, aMac(5), enStiliCorpo.Corpo10NonGrassetto)
        End If

        proAppendLine(sb)
        proAppendText(sb, proTrans("labDocDCUso", "Uso previsto") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(aMac(6)) Then proAppendText(sb, aMac(6), enStiliCorpo.Corpo10NonGrassetto)

        proAppendLine(sb, 2)
        proAppendTitle(sb, proTrans("labDirettive", "È CONFORME ALLE DIRETTIVE"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)

        ' Entries that are null or empty are skipped, so each remaining entry becomes one "- "
        ' bullet line.
        If listNorme.Count > 0 Then
            For Each strDir As String In listNorme
                If Not String.IsNullOrEmpty(strDir) Then
                    proAppendText(sb, "- ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
                    proAppendText(sb, strDir, enStiliCorpo.Corpo10NonGrassetto)
                    proAppendLine(sb)
                End If
            Next
        End If

        ' The whole "other directives" section, heading included, is omitted when there is no free
        ' text.
        If Not String.IsNullOrEmpty(strAltreDirettive) Then
            proAppendLine(sb)
            proAppendTitle(sb, proTrans("labAltreDirettive", "ALTRE DIRETTIVE"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
            proAppendText(sb, strAltreDirettive, enStiliCorpo.Corpo10NonGrassetto)
            proAppendLine(sb)
        End If

        proAppendLine(sb)
        If iNormativa = 1 Then
            ' Both form variants use the key labNormeTDS but different default wording. Which text
            ' appears also depends on the label table chosen earlier.
            proAppendText(sb, proTrans("labNormeTDS", "Ed è conforme alle norme tecniche armonizzate") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        Else
            proAppendText(sb, proTrans("labNormeTDS", "Riferimento norme armonizzate:") & " ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        End If
        If Not String.IsNullOrEmpty(aNorme(0)) Then proAppendText(sb, aNorme(0), enStiliCorpo.Corpo10NonGrassetto)

        proAppendLine(sb)
        If iNormativa = 1 Then
            proAppendText(sb, proTrans("labNormeNDS", "E alle norme e specificazioni tecniche nazionali") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        Else
            proAppendText(sb, proTrans("labNormeNDS", "Riferimento specifiche tecniche:") & " ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        End If
        If Not String.IsNullOrEmpty(aNorme(1)) Then proAppendText(sb, aNorme(1), enStiliCorpo.Corpo10NonGrassetto)


        ' The authorised-person block exists only in forms 2 and 3, which are the only forms that
        ' filled aUte. Its city field prints the composed slot 6, not the raw city.
        If iNormativa <> 1 Then
            proAppendLine(sb, 2)
            proAppendTitle(sb, proTrans("labUte", "E AUTORIZZA A COSTITUIRE IL FASCICOLO TECNICO"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)

            proAppendText(sb, proTrans("labUteNome", "Nominativo") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
            If Not String.IsNullOrEmpty(aUte(0)) Then proAppendText(sb, aUte(0), enStiliCorpo.Corpo10NonGrassetto)
            proAppendLine(sb)
            proAppendText(sb, proTrans("labUteIndirizzo", "Indirizzo") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
            If Not String.IsNullOrEmpty(aUte(1)) Then proAppendText(sb, aUte(1), enStiliCorpo.Corpo10NonGrassetto)
            proAppendLine(sb)
            proAppendText(sb, proTrans("labUteCitta", "Città") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
            If Not String.IsNullOrEmpty(aUte(6)) Then proAppendText(sb, aUte(6), enStiliCorpo.Corpo10NonGrassetto)
        End If

        ' The procedure heading depends on the form. Value 1 always gives the type-examination
        ' heading. Values 2 and 3 have headings only in form 1, and in forms 2–3 only value 2 gets
        ' its own heading. Other values print the body fields without a heading.
        If iOrgGUID <> 0 Then
            If iOrgGUID = 1 Then
                proAppendLine(sb, 2)
                proAppendTitle(sb, proTrans(String.Empty, "Esame CE del Tipo"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
            End If
            If iNormativa = 1 Then
                If iOrgGUID = 2 Then
                    proAppendLine(sb, 2)
                    proAppendTitle(sb, proTrans(String.Empty, "Trasmissione"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
                End If
                If iOrgGUID = 3 Then
                    proAppendLine(sb, 2)
                    proAppendTitle(sb, proTrans(String.Empty, "Verifica"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
                End If
            Else
                If iOrgGUID = 2 Then
                    proAppendLine(sb, 2)
                    proAppendTitle(sb, proTrans(String.Empty, "Sistema di Garanzia Qualità Totale"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
                End If
            End If

            proAppendText(sb, proTrans("labOrgNome", "Organismo notificato:") & " ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
            If Not String.IsNullOrEmpty(aOrganismo(0)) Then proAppendText(sb, aOrganismo(0), enStiliCorpo.Corpo10NonGrassetto)
            ' The body's number appears only outside form 1. The certificate number below appears
            ' only for iOrgGUID 1.
            If Not iNormativa = 1 Then
                proAppendLine(sb)
                proAppendText(sb, proTrans("labOrgNumero", "Numero") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
                If Not String.IsNullOrEmpty(aOrganismo(1)) Then proAppendText(sb, aOrganismo(1), enStiliCorpo.Corpo10NonGrassetto)
            End If
            proAppendLine(sb)
            proAppendText(sb, proTrans("labOrgIndirizzo", "Indirizzo") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
            If Not String.IsNullOrEmpty(aOrganismo(2)) Then proAppendText(sb, aOrganismo(2), enStiliCorpo.Corpo10NonGrassetto)

            If iOrgGUID = 1 Then
                proAppendLine(sb)
                proAppendText(sb, proTrans("labOrgCE", "Numero attestato") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
                If Not String.IsNullOrEmpty(aOrganismo(3)) Then proAppendText(sb, aOrganismo(3), enStiliCorpo.Corpo10NonGrassetto)
            End If
        End If

        proAppendLine(sb, 2)
        ' The closing line is place then date, separated by a space. When both are null, an empty
        ' text is still appended.
        Dim strTemp As String = String.Empty
        If Not rowSource.IsLuogoNull Then strTemp &= rowSource.Luogo & " "
        If Not rowSource.IsdtDocNull Then strTemp &= BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowSource.dtDoc)
        proAppendText(sb, strTemp, enStiliCorpo.Corpo10NonGrassetto)

    End Sub

    ''' <summary>
    ''' Builds the regulation form. It always uses the "ReportDC4" label table and always prints
    ''' every section except the authorised person, the lifting-machine block and the notified body.
    ''' Those three depend on flNorma01, the product-type prefix and iOrgGUID.
    ''' </summary>
    Protected Overridable Sub proAppendDC4(ByRef sb As System.Text.StringBuilder, _
                                           ByVal rowSource As TDataRow, _
                                           ByVal dsCEM As cemfuDataSet, _
                                           ByVal rowDoc As FascicoloTecnicoRow, _
                                           ByVal rowHeader As ReportHeaderViewerRow)
        ' Each flag counts as set only when it is non-null and True. flNorma01 controls the
        ' authorised-person section, flNorma02 the substantial-modification answer, and flNorma03
        ' the lifting-machine answer.
        Dim flNorma01 As Boolean = Not rowSource.IsflNorma01Null AndAlso rowSource.flNorma01
        Dim aUte(6) As String
        Dim flNorma02 As Boolean = Not rowSource.IsflNorma02Null AndAlso rowSource.flNorma02
        Dim flNorma03 As Boolean = Not rowSource.IsflNorma03Null AndAlso rowSource.flNorma03
        ' aMac slots 0 to 7 match proAppendDC3. Slot 8 holds the installation address and slot 9
        ' the traceability text.
        Dim aMac(9) As String
        Dim iOrgGUID As Integer = 0
        Dim strValGUID As String = String.Empty
        Dim flNorma04 As Boolean = Not rowSource.IsflNorma04Null AndAlso rowSource.flNorma04
        Dim aNorme(2) As String
        ' aOrganismo slots are name, number, certificate, Module C, Module G and Module H, at
        ' indexes 0, 1, 3, 4, 5 and 6. Slot 2 is not filled here.
        Dim aOrganismo(6) As String
        ' The answer on whether an image is attached comes only from whether the header row has a
        ' logo GUID.
        Dim flImmagine As Boolean = rowHeader IsNot Nothing AndAlso Not rowHeader.IsMacchinaLogoGUIDNull

        ' Set before any label is translated, so LocaleTableName reports "ReportDC4" throughout
        ' this form.
        sLocaleTableName = "ReportDC4"

        ' Authorised-person data is gathered only when flNorma01 is set, the same condition that
        ' prints that section. The city line is composed as in proAppendDC3.
        If flNorma01 Then
            If Not rowSource.IsUteNomeNull Then aUte(0) = rowSource.UteNome Else aUte(0) = String.Empty
            If Not rowSource.IsUteIndirizzoNull Then aUte(1) = rowSource.UteIndirizzo Else aUte(1) = String.Empty
            If Not rowSource.IsUteCittaNull Then aUte(2) = rowSource.UteCitta Else aUte(2) = String.Empty
            If Not rowSource.IsUteProvinciaNull Then aUte(3) = rowSource.UteProvincia Else aUte(3) = String.Empty
            If Not rowSource.IsUteCAPNull Then aUte(4) = rowSource.UteCAP Else aUte(4) = String.Empty
            If Not rowSource.IsUteNazioneNull Then aUte(5) = rowSource.UteNazione Else aUte(5) = String.Empty
            aUte(6) = aUte(2)
            If Not String.IsNullOrEmpty(aUte(3)) Then aUte(6) &= " (" & aUte(3) & ")"
            If Not String.IsNullOrEmpty(aUte(4)) Then aUte(6) &= " " & aUte(4)
            If Not String.IsNullOrEmpty(aUte(5)) Then aUte(6) &= " " & aUte(5)
            aUte(6) = aUte(6).Trim
        End If

        If Not rowHeader Is Nothing Then
            '-----------------------------------------------------------------------------
            'ESTRAZIONE DEL DATASET: SE E-MAIL SIA NOMINATIVO CHE DITTA RAPPRESENTATA
            '-----------------------------------------------------------------------------
            If Not rowHeader.IsMacchinaCINull Then aMac(0) = rowHeader.MacchinaCI
            If Not rowHeader.IsMacchinaTipoProdottoNull Then
                aMac(7) = rowHeader.MacchinaTipoProdotto
                ' The installation address comes from the OrgIndirizzo column, and only for
                ' product types starting with "M.S.". For "L.M." types the lifting block still
                ' prints, but with an empty address.
                If aMac(7).StartsWith("M.S.") AndAlso Not rowSource.IsOrgIndirizzoNull Then aMac(8) = rowSource.OrgIndirizzo
            End If
            If Not rowHeader.IsMacchinaTipoNull Then aMac(1) = rowHeader.MacchinaTipo
            If Not rowSource.IsMatricolaNull Then aMac(2) = rowSource.Matricola
            If Not rowHeader.IsMacchinaAnnoNull Then aMac(3) = CStr(rowHeader.MacchinaAnno)
            If Not rowHeader.IsdtRevisioneNull Then aMac(4) = BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowHeader.dtRevisione)
            If Not rowSource.IsDenoCommercialeNull Then aMac(5) = rowSource.DenoCommerciale
            If Not rowSource.IsUsoNull Then aMac(6) = rowSource.Uso

            ' Same rule as in proAppendDC3: annex IV must be flagged and OrgScelta present,
            ' otherwise iOrgGUID stays 0.
            If rowHeader.IsflAllegatoIVNull OrElse Not rowHeader.flAllegatoIV Then
                iOrgGUID = 0
            ElseIf Not rowSource.IsOrgSceltaNull Then
                iOrgGUID = rowSource.OrgScelta
            End If

            If Not rowSource.IsRintracciabilitaNull Then aMac(9) = rowSource.Rintracciabilita
        End If

        If Not rowSource.IsNormeTDSNull Then aNorme(0) = rowSource.NormeTDS
        If Not rowSource.IsNormeNDSNull Then aNorme(1) = rowSource.NormeNDS
        If Not rowSource.IsLegislazioneNull Then aNorme(2) = rowSource.Legislazione
        ' Looks up the procedure heading in the optional locale table "OrganismoDC4", keyed by
        ' iOrgGUID, 0 included. A missing table, a missing row or a null CI leaves strValGUID
        ' empty, and the heading is then skipped.
        If BaseApp.Current.LocaleDataSet.Tables.Contains("OrganismoDC4") Then
            Dim rowTemp As DataRow = BaseApp.Current.LocaleDataSet.Tables("OrganismoDC4").Rows.Find(iOrgGUID)
            If Not rowTemp Is Nothing AndAlso Not rowTemp.IsNull("CI") Then strValGUID = rowTemp("CI").ToString
        End If
        ' These fields are read whatever iOrgGUID is, but they are printed only when a notified
        ' body applies.
        If Not rowSource.IsOrgNomeNull Then aOrganismo(0) = rowSource.OrgNome
        If Not rowSource.IsOrgNumeroNull Then aOrganismo(1) = rowSource.OrgNumero
        If Not rowSource.IsOrgCENull Then aOrganismo(3) = rowSource.OrgCE
        If Not rowSource.IsOrgFTTRasmNull Then aOrganismo(4) = rowSource.OrgFTTRasm
        If Not rowSource.IsOrgFTVerificaNull Then aOrganismo(5) = rowSource.OrgFTVerifica
        If Not rowSource.IsModuloHNull Then aOrganismo(6) = rowSource.ModuloH

        ' rowDoc is always present on this path, so only its CI can be missing. When CI is null,
        ' the reference line is omitted.
        If Not rowDoc.IsCINull Then proAppendTitle(sb, proTrans("stringCI", "Rif. Dichiarazione:") & " " & rowDoc.CI, enStiliTitolo.Corpo10GrassettoCentrato)
        proAppendTitle(sb, proTrans("labTitolo", "DICHIARAZIONE DI CONFORMITÀ (UE) MACCHINE/PRODOTTI CORRELATI"), enStiliTitolo.Corpo15GrassettoCentrato)
        proAppendTitle(sb, proTrans("labSottoTitolo", "All. V p. A Regolamento (UE) 2023/1230"), enStiliTitolo.Corpo10GrassettoCentrato)

        proAppendLine(sb)
        proAppendTitle(sb, proTrans("labAzienda", "FABBRICANTE"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
        If Not rowHeader Is Nothing Then proAppendAzienda(sb, rowHeader)

        If flNorma01 Then
            proAppendLine(sb, 2)
            proAppendTitle(sb, proTrans("labUte", "MANDATARIO"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
            proAppendText(sb, proTrans("labUteNome", "Nominativo") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
            If Not String.IsNullOrEmpty(aUte(0)) Then proAppendText(sb, aUte(0), enStiliCorpo.Corpo10NonGrassetto)
            proAppendLine(sb)
            proAppendText(sb, proTrans("labUteIndirizzo", "Indirizzo") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
            If Not String.IsNullOrEmpty(aUte(1)) Then proAppendText(sb, aUte(1), enStiliCorpo.Corpo10NonGrassetto)
            proAppendLine(sb)
            proAppendText(sb, proTrans("labUteCitta", "Città") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
            If Not String.IsNullOrEmpty(aUte(6)) Then proAppendText(sb, aUte(6), enStiliCorpo.Corpo10NonGrassetto)
        End If

        proAppendLine(sb, 2)
        proAppendTitle(sb, proTrans("labMacchina", "MACCHINA/PRODOTTO CORRELATO"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)

        proAppendText(sb, proTrans("stringFlagMacchina", "Macchina o prodotto correlato che ha subito modifiche sostanziali:") & " ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        ' The modification answer is always printed. A null flag prints NO.
        If flNorma02 Then
            proAppendText(sb, proTrans("stringSI", "SI"), enStiliCorpo.Corpo10NonGrassetto)
        Else
            proAppendText(sb, proTrans("stringNO", "NO"), enStiliCorpo.Corpo10NonGrassetto)
        End If
        proAppendLine(sb)

        proAppendText(sb, proTrans("labMacchinaCI", "Nome macchina/prodotto correlato") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(aMac(0)) Then proAppendText(sb, aMac(0), enStiliCorpo.Corpo10NonGrassetto)
        proAppendLine(sb)
        proAppendText(sb, proTrans("labMacchinaTipoProdotto", "Macchina/prodotto correlato") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(aMac(7)) Then proAppendText(sb, aMac(7), enStiliCorpo.Corpo10NonGrassetto)
        proAppendLine(sb)
        proAppendText(sb, proTrans("labMacchinaTipo", "Tipo/modello") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(aMac(1)) Then proAppendText(sb, aMac(1), enStiliCorpo.Corpo10NonGrassetto)
        proAppendLine(sb)
        proAppendText(sb, proTrans("labDocDCMatricola", "Lotto/matricola/serie") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(aMac(2)) Then proAppendText(sb, aMac(2), enStiliCorpo.Corpo10NonGrassetto)
        proAppendLine(sb)
        proAppendText(sb, proTrans("labMacchinaAnno", "Anno di costruzione (N)") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(aMac(3)) Then proAppendText(sb, aMac(3), enStiliCorpo.Corpo10NonGrassetto)
        proAppendLine(sb)
        proAppendText(sb, proTrans("labMacchinaRevisione", "Revisione") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(aMac(4)) Then proAppendText(sb, aMac(4), enStiliCorpo.Corpo10NonGrassetto)

        proAppendLine(sb)
        proAppendText(sb, proTrans("labDocDCDeno", "Denominazione commerciale (N)") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(aMac(5)) Then proAppendText(sb, aMac(5), enStiliCorpo.Corpo10NonGrassetto)
        proAppendLine(sb)
        proAppendText(sb, proTrans("labDocDCUso", "Uso previsto (N)") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(aMac(6)) Then proAppendText(sb, aMac(6), enStiliCorpo.Corpo10NonGrassetto)

        ' The lifting-machine block appears only for product types starting with "M.S." or "L.M.".
        ' The non-empty check runs first, so StartsWith is never called on Nothing.
        If Not String.IsNullOrEmpty(aMac(7)) AndAlso (aMac(7).StartsWith("M.S.") Or aMac(7).StartsWith("L.M.")) Then
            proAppendLine(sb)
            proAppendText(sb, proTrans("labFlNorma03", "Macchine sollevamento (1)") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
            If flNorma03 Then
                proAppendText(sb, proTrans("stringSI", "SI"), enStiliCorpo.Corpo10NonGrassetto)
            Else
                proAppendText(sb, proTrans("stringNO", "NO"), enStiliCorpo.Corpo10NonGrassetto)
            End If
            proAppendLine(sb)
            proAppendText(sb, proTrans("labOrgIndirizzo", "Indirizzo di installazione") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
            If Not String.IsNullOrEmpty(aMac(8)) Then proAppendText(sb, aMac(8), enStiliCorpo.Corpo10NonGrassetto)
            proAppendLine(sb)
            ' The RTF control words "\i " and "\i0" turn italics on and off around the translated
            ' footnote.
            proAppendText(sb, "\i " & proTrans("labNotaMS", "(1) Per le macchine di sollevamento destinate ad essere installate in modo permanente in un edificio o in una struttura e che non possono essere assemblate nei locali del fabbricante ma che possono essere montate solo sul luogo di utilizzazione, l'indirizzo di tale luogo") & "\i0", enStiliCorpo.Corpo8NonGrassettoSinistra2TAB)
        End If

        proAppendLine(sb, 2)
        proAppendTitle(sb, proTrans("labDirettive", "Oggetto della Dichiarazione (2)"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)

        proAppendText(sb, proTrans("labRintracciabilita", "Identificazione macchina/rintracciabilità") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(aMac(9)) Then proAppendText(sb, aMac(9), enStiliCorpo.Corpo10NonGrassetto)
        proAppendLine(sb)
        proAppendText(sb, proTrans("labImmagineAllegata", "Immagine allegata (N)") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        ' The image answer is always printed, and it reads NO whenever there is no header row.
        If flImmagine Then
            proAppendText(sb, proTrans("stringSI", "SI"), enStiliCorpo.Corpo10NonGrassetto)
        Else
            proAppendText(sb, proTrans("stringNO", "NO"), enStiliCorpo.Corpo10NonGrassetto)
        End If

        proAppendLine(sb, 2)
        proAppendTitle(sb, proTrans("labAltreDirettive", "L'oggetto della Dichiarazione (2) è conforme alla normativa di armonizzazione dell'Unione seguente:"), enStiliTitolo.Corpo12GrassettoCentrato)
        proAppendLine(sb)
        proAppendText(sb, proTrans("labLegislazione", "Normativa di armonizzazione dell'Unione") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(aNorme(2)) Then proAppendText(sb, aNorme(2), enStiliCorpo.Corpo10NonGrassetto)

        proAppendLine(sb, 2)
        proAppendTitle(sb, proTrans("labNorme", "Norme armonizzate/specifiche tecniche applicate (3)"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
        proAppendText(sb, proTrans("labNormeTDS", "Norme armonizzate/specifiche tecniche applicate/specifiche comuni Commissione applicate") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(aNorme(0)) Then proAppendText(sb, aNorme(0), enStiliCorpo.Corpo10NonGrassetto)
        proAppendLine(sb)
        proAppendText(sb, proTrans("labNormeNDS", "Parti di norme armonizzate/specifiche comuni Commissione applicate") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        If Not String.IsNullOrEmpty(aNorme(1)) Then proAppendText(sb, aNorme(1), enStiliCorpo.Corpo10NonGrassetto)
        proAppendLine(sb)
        proAppendText(sb, "\i " & proTrans("labNormeNota", "(3) Deve essere indicata la data") & "\i0", enStiliCorpo.Corpo8NonGrassettoSinistra2TAB)

        proAppendLine(sb, 2)
        ' The translation key is built from the procedure number. For example, iOrgGUID 3 gives
        ' "stringProcedura3", with the OrganismoDC4 text as the fallback.
        If Not String.IsNullOrEmpty(strValGUID) Then proAppendTitle(sb, proTrans(String.Format("stringProcedura{0}", iOrgGUID), strValGUID), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
        ' With no notified body, the internal-production-control statement replaces the whole body
        ' section.
        If iOrgGUID = 0 Then proAppendText(sb, proTrans("labFlNorma04", "La macchina o il prodotto correlato sono soggetti alla procedura di valutazione della conformità basata sul controllo interno della produzione (Modulo A)"), enStiliCorpo.Corpo10NonGrassetto)

        If iOrgGUID <> 0 Then
            proAppendLine(sb, 2)
            proAppendTitle(sb, proTrans("labOrganismoNotificato", "Organismo notificato"), enStiliTitolo.Corpo12GrassettoSinistraConRientro)
            proAppendText(sb, proTrans("labOrgNome", "Nome") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
            If Not String.IsNullOrEmpty(aOrganismo(0)) Then proAppendText(sb, aOrganismo(0), enStiliCorpo.Corpo10NonGrassetto)
            proAppendLine(sb)
            proAppendText(sb, proTrans("labOrgNumero", "Numero") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
            If Not String.IsNullOrEmpty(aOrganismo(1)) Then proAppendText(sb, aOrganismo(1), enStiliCorpo.Corpo10NonGrassetto)

            ' Values 1 and 2 show the Module B certificate and Module C lines. Value 3 shows
            ' Module H, and value 4 shows Module G. Any other non-zero value shows only the body's
            ' name and number.
            Select Case iOrgGUID
                Case 1, 2
                    proAppendLine(sb)
                    proAppendText(sb, proTrans("labOrgCE", "Certificato UE del tipo (Modulo B)") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
                    If Not String.IsNullOrEmpty(aOrganismo(3)) Then proAppendText(sb, aOrganismo(3), enStiliCorpo.Corpo10NonGrassetto)
                    proAppendLine(sb)
                    proAppendText(sb, proTrans("labOrgFTTRasm", "Conformità al tipo basata sul controllo interno della produzione (Modulo C)") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
                    If Not String.IsNullOrEmpty(aOrganismo(4)) Then proAppendText(sb, aOrganismo(4), enStiliCorpo.Corpo10NonGrassetto)
                Case 3
                    proAppendLine(sb)
                    proAppendText(sb, proTrans("labModuloH", "Garanzia qualità totale (Modulo H)") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
                    If Not String.IsNullOrEmpty(aOrganismo(6)) Then proAppendText(sb, aOrganismo(6), enStiliCorpo.Corpo10NonGrassetto)
                Case 4
                    proAppendLine(sb)
                    proAppendText(sb, proTrans("labOrgFTVerifica", "Conformità basata sulla verifica di un unico prodotto (Modulo G)") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
                    If Not String.IsNullOrEmpty(aOrganismo(5)) Then proAppendText(sb, aOrganismo(5), enStiliCorpo.Corpo10NonGrassetto)
            End Select
        End If

        proAppendLine(sb)
        proAppendText(sb, proTrans("labDS", "Informazioni supplementari") & ": ", enStiliCorpo.Corpo10GrassettoSinistra2TAB)
        ' The supplementary-information label is always printed, and the technical file's DS
        ' follows it only when non-null.
        If Not rowDoc.IsDSNull Then proAppendText(sb, rowDoc.DS, enStiliCorpo.Corpo10NonGrassetto)
        proAppendLine(sb)
        proAppendText(sb, "\i " & proTrans("labCampiNota", "(N) Dati integrativi") & "\i0", enStiliCorpo.Corpo8NonGrassettoSinistra2TAB)

        proAppendLine(sb, 2)
        proAppendTitle(sb, proTrans("labDisclaimer", "La presente Dichiarazione di Conformità è rilasciata sotto l'esclusiva responsabilità del fabbricante."), enStiliTitolo.Corpo12GrassettoCentrato)
        proAppendLine(sb)
        Dim strTemp As String = String.Empty
        ' Place, date and signature are joined with trailing spaces. Any missing part is left out,
        ' and the whole line is printed in italics.
        If Not rowSource.IsLuogoNull Then strTemp = rowSource.Luogo & " "
        If Not rowSource.IsdtDocNull Then strTemp &= BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowSource.dtDoc) & " "
        If Not rowSource.IsFirmaNull Then strTemp &= rowSource.Firma
        proAppendText(sb, strTemp, enStiliCorpo.Corpo10CorsivoSinistra2TAB)
    End Sub
End Class

End Namespace
