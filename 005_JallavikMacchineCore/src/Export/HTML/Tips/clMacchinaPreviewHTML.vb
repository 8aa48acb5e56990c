' Builds HTML preview tips for Macchina rows by overriding the base preview's header, subheader,
' details and image hooks. The header is CI and the subheader is the trimmed DS. The details are a
' dictionary of localized labels mapped to the filled machine columns. The image comes from the
' row's own blob GUID; if that is null, the code searches the row's FT-typed FascicoloTecnico rows
' and their external documents, and if nothing is found the base class chooses. A separate helper
' builds an icon key from Stato, flLinea and GUIDP_Macchina.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Macchine.Datasets
Namespace Export.HTML.Tips

Public Class clMacchinaPreviewHTML(Of TDataRow As cemfuDataSet.MacchinaRow)
    Inherits absPreviewHTML(Of TDataRow)

#Region "Costruzione di un Preview HTML, sovrascrivo metodi per definire il contenuto"

    Protected Overrides Function proGetTipHeaderText(rowSource As TDataRow) As String
        Return rowSource.CI
    End Function
#Region "  images   "

    ' info utente
    Public Overrides Function GetImagePath(ByRef rowSource As TDataRow, iMaxWidth As Integer) As String
        ' blob|imgpath
        '... GUIDF_fraBLOB da ER o da FT
        Dim rValue As String = String.Empty
        Dim fraGUID As Guid = Guid.Empty

        ' The row's own GUID wins. Only when it is null are this machine's FascicoloTecnico rows
        ' searched in the loaded dataset.
        If rowSource.IsGUIDF_fraBlobNull Then
            Dim dsMacchine = DirectCast(rowSource.Table.DataSet, cemfuDataSet)
            ' LIKE 'FT%' matches any Tipo that begins with FT, and the machine GUID is embedded as
            ' quoted text.
            Dim whereSelect = String.Format("GUIDP_Macchina = '{0}' AND Tipo LIKE 'FT%'", rowSource.GUID.ToString())
            Dim ftRows = DirectCast(dsMacchine.FascicoloTecnico.Select(whereSelect), cemfuDataSet.FascicoloTecnicoRow())
            If (ftRows IsNot Nothing) AndAlso (ftRows.Length > 0) Then
                For Each ftRow In ftRows
                    Dim docExternRows = ftRow.GetdocFTEsternoRows
                    If (docExternRows IsNot Nothing) AndAlso (docExternRows.Length > 0) Then
                        ' There is no early exit in this loop, so within one FascicoloTecnico row
                        ' the last external document with a blob GUID is the one kept.
                        For Each docRow In docExternRows
                            If Not docRow.IsGUIDF_fraBLOBNull Then
                                fraGUID = docRow.GUIDF_fraBLOB
                            End If
                        Next
                    End If
                    ' Checked after each FascicoloTecnico row. Because fraGUID is never reset, a
                    ' GUID found in an earlier row would also satisfy this test.
                    If (fraGUID <> Guid.Empty) Then
                        ' si posso fermare al primo
                        Exit For
                    End If
                Next
            End If
        Else
            fraGUID = rowSource.GUIDF_fraBlob
        End If

        If (fraGUID <> Guid.Empty) Then
            ' Uses the same "blob:width:GUID" form as the FascicoloTecnico preview; for example,
            ' width 120 gives "blob:120:" followed by the GUID.
            rValue = String.Format("blob:{0}:{1}", iMaxWidth, fraGUID.ToString())
        Else
            rValue = MyBase.GetImagePath(rowSource, iMaxWidth)
        End If

        Return rValue
    End Function
#End Region
    Protected Overrides Function proGetTipHeaderSubText(rowSource As TDataRow) As String
        Return If(rowSource.IsDSNull(), String.Empty, rowSource.DS.Trim())
    End Function
    Protected Overrides Function proGetTipDetails(rowSource As TDataRow) As Generic.Dictionary(Of String, String)
        ' The dictionary is always created, so an empty one is returned when no column is filled.
        Dim rValue As New Generic.Dictionary(Of String, String)

        ' Text columns are added only when they are non-null and non-blank after trimming, but the
        ' untrimmed value is stored.
        If Not rowSource.IsTipoNull() AndAlso Not String.IsNullOrEmpty(rowSource.Tipo.Trim()) Then
            rValue.Add(BaseApp.GetString("Modello"), rowSource.Tipo)
        End If
        If Not rowSource.IsMatricolaNull() AndAlso Not String.IsNullOrEmpty(rowSource.Matricola.Trim()) Then
            rValue.Add(BaseApp.GetString("Matricola"), rowSource.Matricola)
        End If
        If Not rowSource.IsRevisioneNull() AndAlso Not String.IsNullOrEmpty(rowSource.Revisione.Trim()) Then
            ' The date is appended only when it is set and not the default DateTime. For example,
            ' Revisione "B" with a date gives "B - " followed by the date in the application
            ' format.
            If Not rowSource.IsdtRevisioneNull AndAlso rowSource.dtRevisione <> Nothing Then
                rValue.Add(BaseApp.GetString("Revisione"), String.Format("{0} - {1}", rowSource.Revisione, BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowSource.dtRevisione)))
            Else
                rValue.Add(BaseApp.GetString("Revisione"), rowSource.Revisione)
            End If
        End If
        ' Anno has no blank check because it is converted with ToString.
        If Not rowSource.IsAnnoNull() Then
            rValue.Add(BaseApp.GetString("Anno di costruzione"), rowSource.Anno.ToString())
        End If
        If Not rowSource.IsTipoProdottoNull() AndAlso Not String.IsNullOrEmpty(rowSource.TipoProdotto.Trim()) Then
            rValue.Add(BaseApp.GetString("Prodotto"), rowSource.TipoProdotto)
        End If
        If Not rowSource.IsUsoNull() AndAlso Not String.IsNullOrEmpty(rowSource.Uso.Trim()) Then
            rValue.Add(BaseApp.GetString("Uso previsto"), rowSource.Uso)
        End If
        If Not rowSource.IsDenoCommercialeNull() AndAlso Not String.IsNullOrEmpty(rowSource.DenoCommerciale.Trim()) Then
            rValue.Add(BaseApp.GetString("Den. commerciale"), rowSource.DenoCommerciale)
        End If
        If Not rowSource.IsMarchioNull() AndAlso Not String.IsNullOrEmpty(rowSource.Marchio.Trim()) Then
            rValue.Add(BaseApp.GetString("Costruttore"), rowSource.Marchio)
        End If
        Return rValue
    End Function
#End Region


#Region "Suddivisione tip: testo generico breve e tip avanzato + immagine"

    ''' <summary>
    ''' Writes an H2 with the state icon and CI, then an H4 with DS when it is not blank. Unlike the
    ''' subheader hook, DS is written untrimmed here.
    ''' </summary>
    Protected Overridable Sub proAppendShortTip(rowSource As TDataRow, ByRef container As INavajoTag)
        'TAG H 
        'TITOLO = Commessa/ Tipo + imgIcon
        Using h As New tagH(2, container)
            Using img As New tagImg(proGetIconPathIndex(rowSource), rowSource.Stato.ToUpperInvariant(), h)
            End Using

            h.Tags.Append(rowSource.CI)
        End Using
        '------------------------------------------------------------------------------------------------------------------
        If Not rowSource.IsDSNull() AndAlso Not String.IsNullOrEmpty(rowSource.DS.Trim()) Then
            'TAG H3
            Using h4 As New tagH(4, container)
                '------------------------------------------------------------------------------------------------------------------

                'tag P - linee breaks
                h4.Tags.Append(rowSource.DS)
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Builds "icon:32:Ma", then a digit, then the upper-case Stato. The digit is 1 when flLinea is
    ''' true, otherwise 2 when GUIDP_Macchina is set, otherwise 0. Example: flLinea false,
    ''' GUIDP_Macchina set and Stato "a" give "icon:32:Ma2A".
    ''' </summary>
    Protected Overridable Function proGetIconPathKey(ByRef rowSource As TDataRow) As String
        Dim rValue As String = String.Empty
        Dim sFormatKey = "icon:32:Ma{0}{1}"
        Try
            Dim sStato As String = rowSource.Stato.ToUpperInvariant()
            ' A null flLinea counts as false, so the digit then depends only on GUIDP_Macchina.
            Dim bLinea As Boolean = Not rowSource.IsflLineaNull AndAlso rowSource.flLinea
            Dim sKeyLinea As String = "0"
            If bLinea Then
                sKeyLinea = "1"
            ElseIf Not rowSource.IsGUIDP_MacchinaNull Then
                sKeyLinea = "2"
            End If
            rValue = String.Format(sFormatKey, sKeyLinea, sStato)
        Catch ex As Exception
            ' Any exception while reading the row, for instance from a null Stato, yields the
            ' fixed key "icon:32:Ma0ZZZ" instead of propagating.
            rValue = String.Format(sFormatKey, "0", "ZZZ")
        End Try

        Return rValue
    End Function

#End Region

End Class

End Namespace
