' Builds HTML preview tips for FascicoloTecnico rows by overriding the header, subheader, details
' and image hooks of the generic preview base, and adds a short-tip builder. Rows whose Tipo
' starts with "SC" get a header of Titolo alone, and their details come from the applicable sheet
' and field rows already loaded in the same dataset, formatted by a field preview helper. Other
' rows prefix Titolo with CI. A Tipo of exactly "S60" replaces the description with a fixed
' localized note, in both the subheader and the short tip. The image comes from the first external
' document with a blob GUID, or else from the base class.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Namespace Export.HTML.Tips

Public Class clFascicoloTecnicoPreviewHTML(Of TDataRow As cemfuDataSet.FascicoloTecnicoRow)
    Inherits absPreviewHTML(Of TDataRow)

#Region "Costruzione di un Preview HTML, sovrascrivo metodi per definire il contenuto"

    ''' <summary>
    ''' SC-typed rows show Titolo only. Other rows show "CI - Titolo" when both are set, CI alone
    ''' when Titolo is empty, and Titolo (possibly empty) when CI is missing. Example: CI "A1" and
    ''' Titolo "Guard" give "A1 - Guard"; CI "A1" with a null Titolo gives "A1".
    ''' </summary>
    Protected Overrides Function proGetTipHeaderText(rowSource As TDataRow) As String
        Dim sTitolo As String = If(rowSource.IsTitoloNull(), String.Empty, rowSource.Titolo)
        Dim sTipo As String = If(rowSource.IsTipoNull(), String.Empty, rowSource.Tipo)
        Dim sTestata As String = sTitolo

        ' A null Tipo becomes an empty string, so it never starts with "SC" and takes the CI path.
        If Not sTipo.StartsWith("SC") Then
            Dim sCI = If(rowSource.IsCINull(), String.Empty, rowSource.CI)

            If Not String.IsNullOrEmpty(sCI) AndAlso Not String.IsNullOrEmpty(sTitolo) Then
                sTestata = String.Format("{0} - {1}", sCI, sTitolo)
            ElseIf Not String.IsNullOrEmpty(sCI) Then
                sTestata = sCI
            End If
        End If

        Return sTestata

    End Function


    ' info utente
    Public Overrides Function GetImagePath(ByRef rowSource As TDataRow, iMaxWidth As Integer) As String
        ' blob|imgpath
        Dim rValue As String = String.Empty
        ' Stays Guid.Empty unless an external document supplies a blob GUID, and the empty value
        ' is what sends the request to the base class.
        Dim fraGUID As Guid = Guid.Empty

        ' Child rows are scanned in the order they are returned. Those with a null GUID are
        ' skipped, and the loop stops at the first GUID found.
        Dim docExternRows = rowSource.GetdocFTEsternoRows
        If (docExternRows IsNot Nothing) AndAlso (docExternRows.Length > 0) Then
            For Each docRow In docExternRows
                If Not docRow.IsGUIDF_fraBLOBNull Then
                    fraGUID = docRow.GUIDF_fraBLOB
                    Exit For
                End If
            Next
        End If

        If (fraGUID <> Guid.Empty) Then
            ' Width comes before the GUID. For example, a width of 300 gives "blob:300:" followed
            ' by the GUID text.
            rValue = String.Format("blob:{0}:{1}", iMaxWidth, fraGUID.ToString())
        Else
            rValue = MyBase.GetImagePath(rowSource, iMaxWidth)
        End If

        Return rValue
    End Function

    Protected Overrides Function proGetTipHeaderSubText(rowSource As TDataRow) As String
        Dim sTipo As String = If(rowSource.IsTipoNull(), String.Empty, rowSource.Tipo)
        ' The comparison is exact, so only "S60" gets the note. Any other Tipo uses the trimmed
        ' DS, and a null DS gives an empty subheader.
        If sTipo = "S60" Then
            Return BaseApp.GetString("Nota: le nuove valutazioni check list si trovano ora all'interno della sezione 'Valutazioni dei rischi personalizzate'")
        Else
            Return If(rowSource.IsDSNull(), String.Empty, rowSource.DS.Trim())
        End If
    End Function

    Protected Overrides Function proGetTipDetails(rowSource As TDataRow) As System.Collections.Generic.Dictionary(Of String, String)
        ' Stays Nothing when the row is not an SC type, when no applicable sheet matches, or when
        ' no sheet yields text. The result can therefore be Nothing rather than an empty
        ' dictionary.
        Dim rValue As Generic.Dictionary(Of String, String) = Nothing

        Dim sTipo As String = If(rowSource.IsTipoNull(), String.Empty, rowSource.Tipo)
        If sTipo.StartsWith("SC") Then
            ' DS peraltro spesso non è popolato, preferisco le scelte applicabili
            Dim ds = DirectCast(rowSource.Table.DataSet, cemfuDataSet)
            ' Selects applicable sheets of the same Tipo that belong to this row through
            ' GUIDP_DOC. DataTable.Select filters only the rows already loaded in the dataset.
            Dim sWhereSchedaSelect = String.Format(" GUIDP_DOC = '{0}' AND Applicabile = 1 AND Tipo = '{1}' ", rowSource.GUID, sTipo)
            Dim rowSchede = DirectCast(ds.docFTVRScheda.Select(sWhereSchedaSelect), cemfuDataSet.docFTVRSchedaRow())
            If (rowSchede IsNot Nothing) AndAlso (rowSchede.Length > 0) Then
                Dim arTipCampoPreview As New clDocFTVRSchedaARCampoPreview(Of cemfuDataSet.docFTVRSchedaARCampoRow)()

                ' impongo che il tipo sia normal xchè il full è troppo
                TipVerbosity = enTipVerbosity.Normal
                ' The helper's verbosity is forced to Normal together with this preview's own,
                ' before any sheet is formatted.
                arTipCampoPreview.TipVerbosity = enTipVerbosity.Normal

                For Each scheda In rowSchede
                    ' Only fields with both Titolo and DS set are formatted, sorted by ascending
                    ' Ordine, producing one string per sheet.
                    Dim sWhereRowsSelect = String.Format(" GUIDP_AR = '{0}' AND Titolo IS NOT NULL AND DS IS NOT NULL ", scheda.GUID)
                    Dim rowARVRsFTV = DirectCast(ds.docFTVRSchedaARCampo.Select(sWhereRowsSelect, " Ordine ASC "), cemfuDataSet.docFTVRSchedaARCampoRow())
                    If rowARVRsFTV IsNot Nothing AndAlso rowARVRsFTV.Length > 0 Then
                        Dim sContent = arTipCampoPreview.ToFormattedString(rowARVRsFTV)
                        If Not String.IsNullOrEmpty(sContent) Then
                            ' Each sheet's formatted text is used as a key with an empty value.
                            ' Sheets that produce the same text share one key.
                            If rValue Is Nothing Then
                                rValue = New Generic.Dictionary(Of String, String)
                                rValue(sContent) = String.Empty
                            Else
                                rValue(sContent) = String.Empty
                            End If
                        End If
                    End If
                Next

            End If
        End If
        Return rValue
    End Function
#End Region


#Region "Suddivisione tip: testo generico breve e tip avanzato + immagine"

    ''' <summary>
    ''' Writes an H2 with the state icon and the CI/Titolo heading, then an H4 with either the S60
    ''' note or the trimmed DS when it is not empty. Unlike the header hook, this heading uses CI
    ''' even for SC types.
    ''' </summary>
    Protected Overridable Sub proAppendShortTip(rowSource As TDataRow, ByRef container As INavajoTag)

        '------------------------------------------------------------------------------------------------------------------
        Dim title As String = If(rowSource.IsTipoNull(), String.Empty, rowSource.Tipo)
        'TAG H 
        'TITOLO = Commessa/ Tipo + imgIcon
        Using h As New tagH(2, container)
            Dim sCI = If(rowSource.IsCINull(), String.Empty, rowSource.CI)
            Dim sTitolo = If(rowSource.IsTitoloNull(), String.Empty, rowSource.Titolo)

            Dim sContent As String = sTitolo
            If Not String.IsNullOrEmpty(sCI) AndAlso Not String.IsNullOrEmpty(sTitolo) Then
                sContent = String.Format("{0} - {1}", sCI, sTitolo)
            ElseIf Not String.IsNullOrEmpty(sCI) Then
                sContent = sCI
            End If

            Dim sKeyIcon = proGetIconPathIndex(rowSource)
            ' Stato is upper-cased with the invariant culture and passed to the image tag together
            ' with the icon key.
            Using img As New tagImg(sKeyIcon, rowSource.Stato.ToUpperInvariant(), h)
            End Using

            h.Tags.Append(sContent, 0)
        End Using
        ' title holds Tipo, not Titolo. Only an exact "S60" shows the localized note.
        If (title = "S60") Then
            Using h4 As New tagH(4, container)
                h4.Tags.Append(BaseApp.GetString("Nota: le nuove valutazioni check list si trovano ora all'interno della sezione 'Valutazioni dei rischi personalizzate'"), 0)
            End Using
        Else
            ' DS is trimmed before the emptiness check, and the trimmed text is what gets written.
            Dim sTextDS = If(rowSource.IsDSNull(), String.Empty, rowSource.DS.Trim())
            If (Not String.IsNullOrEmpty(sTextDS)) Then
                'TAG H3
                Using h4 As New tagH(4, container)
                    '------------------------------------------------------------------------------------------------------------------

                    'tag P - linee breaks
                    h4.Tags.Append(sTextDS, 0)
                End Using
            End If
        End If

    End Sub


#End Region

End Class

End Namespace
