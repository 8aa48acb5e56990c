' Three machine report panels build Bootstrap-styled HTML tables from the current machine row:
' technical data, the risk-assessment tool, and the certification procedure. All three derive from
' panDivMac and share Current (the machine row), DataSource, cEngine and LANG_TABLE. Each
' overrides proAppendTable and first calls the base version. It appends its own table to XContent
' only when the base returns True, and passes that result on to the caller. Tags are nested
' through Using blocks, so each element closes in reverse order of opening. Each constructor hands
' the base a localized title read from the "ReportZZZ" table, with Italian fallback text.
Imports System.Text
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Base.Tables
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Core

Namespace UI.Panels

''' <summary>
''' The NAVPage attribute pairs this panel with the path pattern shared by the three panels and with
''' its own name, MacDetails.
''' </summary>
<NAVPage("/home/mac/*.*:MacDetails", "MacDetails")> _
Public Class panDivMacDetails
    Inherits panDivMac

#Region " METHODS & FUNCTIONS "

    ''' <summary>
    ''' Builds the technical data table: a header row with the machine name, then one body row per
    ''' field. Labels come from App.GetStringByRow(key, LANG_TABLE, fallback), and null columns
    ''' become empty values, so every row still appears.
    ''' </summary>
    Protected Overrides Function proAppendTable() As Boolean
        If MyBase.proAppendTable Then
            ' ************************************************************************************************************************
            ' 2012.03.13: spostata e prima era chiamata proAppendTableDatiTecnici
            ' ************************************************************************************************************************
            Dim rowDirettiva As cemfuDataSet.NormaRow = If(Me.Current.IsGUIDDirettivaNull, Nothing, Me.DataSource.Norma.FindByGUID(Me.Current.GUIDDirettiva))
            Using tbl As New tagTable(XContent, "table table-hover")
                Using tr As New tagTElement(enTElement.TR, tbl)
                    ' The header row has an empty label, and it shows the literal "(null)" when CI
                    ' is missing, whereas the Nome row below shows an empty string.
                    proAppendTableRow(tr, String.Empty, If(Me.Current.IsCINull, "(null)", Me.Current.CI))
                End Using
                Using mac As New tagTElement(enTElement.TBODY, tbl)
                    ' Nome
                    proAppendTableRow(mac, App.GetStringByRow("labMacchinaCIDettagli", LANG_TABLE, "Nome:"), If(Me.Current.IsCINull, String.Empty, Me.Current.CI))
                    ' Tipo Prodotto
                    proAppendTableRow(mac, App.GetStringByRow("labMacchinaTipoProdottoDettagli", LANG_TABLE, "Prodotto:"), If(Me.Current.IsTipoProdottoNull, String.Empty, Me.Current.TipoProdotto))
                    ' Modello
                    proAppendTableRow(mac, App.GetStringByRow("labMacchinaTipoDettagli", LANG_TABLE, "Modello:"), If(Me.Current.IsTipoNull, String.Empty, Me.Current.Tipo))
                    ' Matricola
                    proAppendTableRow(mac, App.GetStringByRow("labMacchinaMatricolaDettagli", LANG_TABLE, "Matricola:"), If(Me.Current.IsMatricolaNull, String.Empty, Me.Current.Matricola))
                    ' Revisione
                    If Not Me.Current.IsRevisioneNull Then
                        ' The revision date is appended only when present, using the current
                        ' culture's short date format. For example, Revisione "B" with a date
                        ' gives "B - " followed by that date; with no date it gives just "B".
                        Dim tmp As String = If(Me.Current.IsdtRevisioneNull, Me.Current.Revisione, Me.Current.Revisione & " - " & Me.Current.dtRevisione.ToShortDateString)
                        proAppendTableRow(mac, App.GetStringByRow("labMacchinaRevisioneDettagli", LANG_TABLE, "Revisione:"), tmp)
                    Else
                        ' When Revisione is null, the label-only overload is used instead of
                        ' passing an empty value.
                        proAppendTableRow(mac, App.GetStringByRow("labMacchinaRevisioneDettagli", LANG_TABLE, "Revisione:"))
                    End If
                    ' Anno di costruzione
                    proAppendTableRow(mac, App.GetStringByRow("labMacchinaAnnoDettagli", LANG_TABLE, "Anno di costruzione:"), If(Me.Current.IsAnnoNull, String.Empty, Me.Current.Anno.ToString))
                    ' Direttiva
                    If rowDirettiva IsNot Nothing Then
                        Dim tmpCI As String = If(rowDirettiva.IsCINull, String.Empty, rowDirettiva.CI)
                        ' A missing Localizzazione defaults to "IT", and the value is upper-cased
                        ' invariantly. For example, CI "ABC" with Localizzazione "en" becomes "ABC
                        ' (EN)" on the next line, and with a null Localizzazione it becomes "ABC
                        ' (IT)".
                        Dim tmpLoc As String = If(rowDirettiva.IsLocalizzazioneNull, "IT", rowDirettiva.Localizzazione.ToUpperInvariant)
                        Dim tmpDir As String = String.Format("{0} ({1})", tmpCI, tmpLoc)
                        proAppendTableRow(mac, App.GetStringByRow("labMacchinaDirettivaDettagli", LANG_TABLE, "Direttiva:"), tmpDir)
                    Else
                        ' Covers both a null GUIDDirettiva and a GUID that matched no Norma row.
                        proAppendTableRow(mac, App.GetStringByRow("labMacchinaDirettivaDettagli", LANG_TABLE, "Direttiva:"))
                    End If
                    ' Marchio
                    proAppendTableRow(mac, App.GetStringByRow("labMacchinaMarchioDettagli", LANG_TABLE, "Fabbricante:"), If(Me.Current.IsMarchioNull, String.Empty, Me.Current.Marchio))
                    ' Uso
                    proAppendTableRow(mac, App.GetStringByRow("labMacchinaUsoDettagli", LANG_TABLE, "Uso previsto:"), If(Me.Current.IsUsoNull, String.Empty, Me.Current.Uso))
                    ' Descrizione
                    proAppendTableRow(mac, App.GetStringByRow("labMacchinaDSDettagli", LANG_TABLE, "Descrizione:"), If(Me.Current.IsDSNull, String.Empty, Me.Current.DS))
                End Using
            End Using
            ' True is returned only after the whole table has been written; when the base refuses,
            ' nothing is appended and False is returned.
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region " COSTRUTTORI "

    ''' <summary>
    ''' The last base argument is left as String.Empty; the title falls back to "Dati tecnici e
    ''' metodi" when the key is missing.
    ''' </summary>
    Public Sub New(ByVal rowCurrentNEW As cemfuDataSet.MacchinaRow, ByRef cEngineNEW As clNavajoFakeWebServer, ByRef cParentTagNEW As INavajoTag)
        MyBase.New(rowCurrentNEW, cEngineNEW, cParentTagNEW, App.GetStringByRow("labEtichettaMacchina", "ReportZZZ", "Dati tecnici e metodi"), String.Empty)
    End Sub

#End Region

End Class

''' <summary>
''' Same path pattern as the other panels, registered under the name MacTool.
''' </summary>
<NAVPage("/home/mac/*.*:MacTool", "MacTool")> _
Public Class panDivMacTool
    Inherits panDivMac

#Region " METHODS & FUNCTIONS "

    ''' <summary>
    ''' Builds the risk-assessment table. The body depends on the technical-file schema linked
    ''' through GUID_SchemaVR: there are fixed rows when none is found, a classic-method row for
    ''' type "SC1", and a field list for any other type. A hybrid-method row always closes the
    ''' table.
    ''' </summary>
    Protected Overrides Function proAppendTable() As Boolean
        If MyBase.proAppendTable Then
            ' As with the directive lookup, a null GUID and an unmatched GUID both end up as
            ' Nothing and take the same branch.
            Dim rowSchemaFT As cemfuDataSet.FascicoloTecnicoRow = If(Me.Current.IsGUID_SchemaVRNull, Nothing, Me.DataSource.FascicoloTecnico.FindByGUID(Me.Current.GUID_SchemaVR))
            Using tbl As New tagTable(XContent, "table table-hover")
                Using tr As New tagTElement(enTElement.TR, tbl)
                    proAppendTableRow(tr, String.Empty, App.GetStringByRow("labValutazioneRischi", LANG_TABLE, "Valutazione dei rischi"))
                End Using
                Using mac As New tagTElement(enTElement.TBODY, tbl)
                    If rowSchemaFT Is Nothing Then
                        ' The description texts are fetched without a fallback, so whatever
                        ' GetStringByRow returns for a missing key is shown.
                        proAppendTableRow(mac, App.GetStringByRow("labVRRESSNormeCI", LANG_TABLE, "VR RESS/Norme"), App.GetStringByRow("labVRRESSNormeDS", LANG_TABLE))
                        proAppendTableRow(mac, App.GetStringByRow("labENISOCI", LANG_TABLE, "EN ISO 12100"), App.GetStringByRow("labENISODS", LANG_TABLE))
                    Else
                        ' Controllo la tipologia
                        Dim tmpTitolo As String = If(rowSchemaFT.IsTitoloNull, String.Empty, rowSchemaFT.Titolo)
                        ' Only "SC1" is singled out. Any other Tipo, including an empty one, falls
                        ' into Case Else and gets the field list.
                        Select Case rowSchemaFT.Tipo
                            Case "SC1"
                                ' For SC1 the title row comes first and the EN ISO 12100 row
                                ' follows, which is the reverse of the order in Case Else.
                                proAppendTableRow(mac, tmpTitolo, App.GetStringByRow("labMetodoClassicoDS", LANG_TABLE))
                                ' Faccio aggiungere una riga
                                proAppendTableRow(mac, App.GetStringByRow("labENISOCI", LANG_TABLE, "EN ISO 12100"), App.GetStringByRow("labENISODS", LANG_TABLE))
                            Case Else
                                ' Il resto lo metto qui
                                proAppendTableRow(mac, App.GetStringByRow("labENISOCI", LANG_TABLE, "EN ISO 12100"), App.GetStringByRow("labENISODS", LANG_TABLE))
                                ' The row is assembled from tagTr, tagTh and tagTd directly, so
                                ' the cell can hold the ordered list that proAppendToolFieldList
                                ' writes.
                                Using tr As New tagTr(mac)
                                    Using thRSS As New tagTh(tr)
                                        ' When the title is null or empty, the header cell is left
                                        ' empty rather than filled with an empty text node.
                                        If Not String.IsNullOrEmpty(tmpTitolo) Then thRSS.Tags.Append(tmpTitolo, enStringContent.TEXT)
                                    End Using
                                    Using tdRSS As New tagTd(tr)
                                        proAppendToolFieldList(tdRSS, rowSchemaFT)
                                    End Using
                                End Using
                        End Select
                    End If
                    ' Metodo Ibrido
                    Dim tmpDS As String = proGetMetodoIbridoDSClean()
                    Using tr As New tagTr(mac)
                        Using th As New tagTh(tr)
                            th.Tags.Append(App.GetStringByRow("labMetodoIbridoCI", LANG_TABLE, "ISO/TR 14121-2"), enStringContent.TEXT)
                        End Using
                        Using td As New tagTd(tr)
                            If Not String.IsNullOrEmpty(tmpDS) Then
                                ' The text is appended as HTML, not TEXT, because
                                ' proGetMetodoIbridoDSClean inserts <br> tags that must not be
                                ' escaped.
                                td.Tags.Append(tmpDS, enStringContent.HTML)
                                ' The "ibridotable" resource is written out through the engine as
                                ' a .png, and the returned source is used for the image. An empty
                                ' source skips both the line break and the image.
                                Dim tmpTblSrc As String = cEngine.Resources.WriteImage(BaseApp.GetResource("ibridotable"), ".png")
                                If Not String.IsNullOrEmpty(tmpTblSrc) Then
                                    td.Tags.AppendLine()
                                    ' The image reuses the hybrid-method label as its text and
                                    ' stretches to the cell's full width through the inline style;
                                    ' the two empty strings are passed unchanged to tagImg.
                                    Using tblIbrido As New tagImg(tmpTblSrc, _
                                                                  App.GetStringByRow("labMetodoIbridoCI", LANG_TABLE, "ISO/TR 14121-2"), _
                                                                  td, _
                                                                  String.Empty, _
                                                                  String.Empty, _
                                                                  "width: 100%; display: block;")
                                    End Using
                                End If
                            End If
                        End Using
                    End Using
                End Using
            End Using
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Writes an ordered list into cTag with the titles of the assessment fields belonging to
    ''' rowSchemaFT. Fields are kept only when Titolo and Ordine are set, the parent chain reaches a
    ''' technical file with the same GUID, and the sheet is of type "SC2" with Applicabile = 1. They
    ''' are sorted by Ordine.
    ''' </summary>
    Protected Overridable Sub proAppendToolFieldList(ByRef cTag As INavajoTag, ByVal rowSchemaFT As cemfuDataSet.FascicoloTecnicoRow)
        Try
            ' A Nothing row writes nothing, not even an empty list.
            If rowSchemaFT IsNot Nothing Then
                Dim qryFields = (From campo As cemfuDataSet.docFTVRSchedaARCampoRow In Me.DataSource.docFTVRSchedaARCampo _
                                Where Not campo.IsTitoloNull And _
                                      Not campo.IsOrdineNull And _
                                      campo.docFTVRSchedaARRow.docFTVRSchedaRow.docFTVRRow.FascicoloTecnicoRow.GUID = rowSchemaFT.GUID And _
                                      campo.docFTVRSchedaARRow.docFTVRSchedaRow.Tipo = "SC2" And _
                                      campo.docFTVRSchedaARRow.docFTVRSchedaRow.Applicabile = 1 _
                                Select campo _
                                Order By campo.Ordine)
                ' The query is deferred, so it actually runs inside the For Each within this Try.
                ' Any exception is logged and swallowed, which can leave the ol with only the
                ' items written so far.
                Using lst As New tagOl(cTag)
                    For Each field In qryFields
                        Using li As New tagLi(lst)
                            li.Tags.Append(field.Titolo, enStringContent.TEXT)
                        End Using
                    Next
                End Using
            End If
        Catch ex As Exception
            ' The error is only logged; the caller's table continues with the cell left as it is.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the hybrid-method description as an HTML fragment from two localized parts, and
    ''' returns an empty string if either part is missing or anything throws. Part 1 is cleaned with
    ''' absTag.CleanText and followed by two &lt;br&gt; lines, and part 2's newlines become
    ''' &lt;br&gt;. For example, "A" and "B" + NewLine + "C" give "A&lt;br&gt;" NewLine "&lt;br&gt;"
    ''' NewLine "B&lt;br&gt;C" NewLine, assuming CleanText leaves them unchanged.
    ''' </summary>
    Protected Overridable Function proGetMetodoIbridoDSClean() As String
        Dim rtnStr As StringBuilder = Nothing
        Try
            Dim cmp1 As String = App.GetStringByRow("labMetodoIbridoDS1", LANG_TABLE)
            Dim cmp2 As String = App.GetStringByRow("labMetodoIbridoDS2", LANG_TABLE)
            ' Both parts are required; if only one is available, nothing is emitted.
            If Not String.IsNullOrEmpty(cmp1) AndAlso Not String.IsNullOrEmpty(cmp2) Then
                rtnStr = New StringBuilder(absTag.CleanText(cmp1))
                rtnStr.AppendLine("<br>")
                rtnStr.AppendLine("<br>")
                ' The cleaning runs before the replacement, so the <br> tags added here are not
                ' touched by CleanText.
                cmp2 = absTag.CleanText(cmp2).Replace(Environment.NewLine, "<br>")
                rtnStr.AppendLine(cmp2)
            End If
        Catch ex As Exception
            ' Any partial builder is discarded, so the caller sees only all or nothing.
            rtnStr = Nothing
        End Try
        If Not rtnStr Is Nothing Then
            Return rtnStr.ToString
        Else
            Return String.Empty
        End If
    End Function

#End Region

#Region " COSTRUTTORI "

    Public Sub New(ByVal rowCurrentNEW As cemfuDataSet.MacchinaRow, ByRef cEngineNEW As clNavajoFakeWebServer, ByRef cParentTagNEW As INavajoTag)
        MyBase.New(rowCurrentNEW, cEngineNEW, cParentTagNEW, App.GetStringByRow("labProcessoMarcaturaCE", "ReportZZZ", "Processo di Marcatura CE"), String.Empty)
    End Sub

#End Region

End Class

''' <summary>
''' Same path pattern as the other panels, registered under the name MacAnnex.
''' </summary>
<NAVPage("/home/mac/*.*:MacAnnex", "MacAnnex")> _
Public Class panDivMacAnnex
    Inherits panDivMac

#Region " METHODS & FUNCTIONS "

    ''' <summary>
    ''' Lists the certification procedures that apply to the machine. The result depends on three
    ''' inputs: whether it falls under Annex IV, whether harmonized standards are used, and whether
    ''' its directive is the legacy one or another.
    ''' </summary>
    Protected Overrides Function proAppendTable() As Boolean
        ' TRUE_VALUE is compared against Boolean flags in the ElseIf branches. After an "If Not x"
        ' test, "ElseIf x = TRUE_VALUE" is the exact complement, so one of the two branches always
        ' runs.
        Dim TRUE_VALUE As Boolean = True
        If MyBase.proAppendTable Then
            ' ************************************************************************************************************************
            ' 2012.03.13: spostata e prima era chiamata proAppendTableAllegati
            ' ************************************************************************************************************************
            Dim tmpAllIV As Boolean = If(Me.Current.IsflAllegatoIVNull, False, Me.Current.flAllegatoIV)
            Dim tmpNorme As Boolean = If(Me.Current.IsflNormeANull, False, Me.Current.flNormeA)
            ' A missing directive becomes Guid.Empty, which the branch below handles the same way
            ' as the legacy directive.
            Dim tmpGUIDDirettiva As Guid = If(Me.Current.IsGUIDDirettivaNull, Guid.Empty, Me.Current.GUIDDirettiva)
            Using tbl As New tagTable(XContent, "table table-hover")
                ' Rientra in Allegato IV
                Using tr As New tagTElement(enTElement.TR, tbl)
                    ' The header row states whether or not the machine falls under Annex IV, using
                    ' BaseApp.GetString with the Italian sentence as key.
                    proAppendTableRow(tr, String.Empty, If(tmpAllIV, _
                                                           BaseApp.GetString("La macchina rientra in Allegato IV"), _
                                                           BaseApp.GetString("La macchina non rientra in Allegato IV")))
                End Using
                Using all As New tagTElement(enTElement.TBODY, tbl)
                    ' Legacy branch: either no directive, or the GUID registered globally under
                    ' "98/37/CE". Or evaluates both sides, so GlobalGUID is looked up even when
                    ' the GUID is empty.
                    If tmpGUIDDirettiva = Guid.Empty Or tmpGUIDDirettiva = BaseApp.Current.GlobalGUID("98/37/CE") Then
                        ' In this branch, without Annex IV the standards flag does not change the
                        ' outcome: both paths emit the same single "Autocertificazione" row.
                        If Not tmpAllIV Then
                            If Not tmpNorme Then
                                ' ************************************************************************************************************************
                                ' Non rientra in Allegato IV e non usa Norme Armonizzate
                                ' ************************************************************************************************************************
                                proAppendTableRow(all, "1.", BaseApp.GetString("Autocertificazione"))
                            ElseIf tmpNorme = TRUE_VALUE Then
                                ' ************************************************************************************************************************
                                ' Non rientra in Allegato IV e usa Norme Armonizzate
                                ' ************************************************************************************************************************
                                proAppendTableRow(all, "1.", BaseApp.GetString("Autocertificazione"))
                            End If
                        ElseIf tmpAllIV = TRUE_VALUE Then
                            ' With Annex IV there is one row either way: without standards it is
                            ' the Annex VI examination, and with standards it is the notified
                            ' body.
                            If Not tmpNorme Then
                                ' ************************************************************************************************************************
                                ' Rientra in allegato IV e non usa Norme Armonizzate
                                ' ************************************************************************************************************************
                                proAppendTableRow(all, "1.", BaseApp.GetString("Esame per la certificazione Allegato VI"))
                            ElseIf tmpNorme = TRUE_VALUE Then
                                ' ************************************************************************************************************************
                                ' Rientra in Allegato IV e usa Norme Armonizzate
                                ' ************************************************************************************************************************
                                proAppendTableRow(all, "1.", BaseApp.GetString("Organismo notificato"))
                            End If
                        End If
                    Else
                        ' Any other directive: a machine outside Annex IV always gets the single
                        ' Annex VIII internal-check row, whether or not standards are used.
                        If Not tmpAllIV Then
                            If Not tmpNorme Then
                                ' ************************************************************************************************************************
                                ' Non rientra in Allegato IV e non usa Norme Armonizzate
                                ' ************************************************************************************************************************
                                ' "Controllo interno della fabbricazione della macchina di cui all'All. VIII."
                                ' ************************************************************************************************************************
                                proAppendTableRow(all, "1.", BaseApp.GetString("Controllo interno della fabbricazione della macchina di cui all'All. VIII."))
                            ElseIf tmpNorme = TRUE_VALUE Then
                                ' ************************************************************************************************************************
                                ' Non rientra in Allegato IV e usa Norme Armonizzate
                                ' ************************************************************************************************************************
                                ' "Controllo interno della fabbricazione della macchina di cui all'All. VIII."
                                ' ************************************************************************************************************************
                                proAppendTableRow(all, "1.", BaseApp.GetString("Controllo interno della fabbricazione della macchina di cui all'All. VIII."))
                            End If
                        ElseIf tmpAllIV = TRUE_VALUE Then
                            ' Annex IV without standards yields two numbered rows, IX then X.
                            ' Annex IV with standards yields three, VIII, IX and X, so the
                            ' numbering "1." to "3." depends on the branch taken.
                            If Not tmpNorme Then
                                ' ************************************************************************************************************************
                                ' Rientra in allegato IV e non usa Norme Armonizzate
                                ' ************************************************************************************************************************
                                ' "Esame per la certificazione CE del tipo di cui all'All. IX."
                                ' "Garanzia qualità totale di cui all'All. X."
                                ' ************************************************************************************************************************
                                proAppendTableRow(all, "1.", BaseApp.GetString("Esame per la certificazione CE del tipo di cui all'All. IX."))
                                ' The numbers are literal strings passed as labels, so adding or
                                ' removing a row means renumbering by hand.
                                proAppendTableRow(all, "2.", BaseApp.GetString("Garanzia qualità totale di cui all'All. X."))
                            ElseIf tmpNorme = TRUE_VALUE Then
                                ' ************************************************************************************************************************
                                ' Rientra in Allegato IV e usa Norme Armonizzate
                                ' ************************************************************************************************************************
                                ' "Controllo interno della fabbricazione della macchina di cui all'All. VIII."
                                ' "Esame per la certificazione CE del tipo di cui all'All. IX."
                                ' "Garanzia qualità totale di cui all'All. X."
                                ' ************************************************************************************************************************
                                proAppendTableRow(all, "1.", BaseApp.GetString("Controllo interno della fabbricazione della macchina di cui all'All. VIII."))
                                proAppendTableRow(all, "2.", BaseApp.GetString("Esame per la certificazione CE del tipo di cui all'All. IX."))
                                ' For example, a machine with a non-legacy directive, flAllegatoIV
                                ' True and flNormeA True ends here with rows "1." VIII, "2." IX
                                ' and "3." X.
                                proAppendTableRow(all, "3.", BaseApp.GetString("Garanzia qualità totale di cui all'All. X."))
                            End If
                        End If
                    End If
                End Using
            End Using
            ' True is returned even when the directive and flag combination produced only the
            ' header row.
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region " COSTRUTTORI "

    ''' <summary>
    ''' The title falls back to "Procedura di certificazione" when the "labProcedura" key is missing
    ''' from "ReportZZZ".
    ''' </summary>
    Public Sub New(ByVal rowCurrentNEW As cemfuDataSet.MacchinaRow, ByRef cEngineNEW As clNavajoFakeWebServer, ByRef cParentTagNEW As INavajoTag)
        MyBase.New(rowCurrentNEW, cEngineNEW, cParentTagNEW, App.GetStringByRow("labProcedura", "ReportZZZ", "Procedura di certificazione"), String.Empty)
    End Sub

#End Region

End Class

End Namespace
