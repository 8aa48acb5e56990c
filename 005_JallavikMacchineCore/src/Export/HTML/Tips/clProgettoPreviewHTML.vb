' Builds HTML preview tips for Progetto rows by overriding the base preview's header, subheader
' and details hooks, and adds a short-tip builder. The header is CI, the subheader is the trimmed
' DS, and the details list the dtInizio, dtFine and dtScadenza dates formatted by the application
' theme. The short tip writes an H2 with the state icon and CI, then an H4 with DS when it is not
' blank.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Macchine.Datasets
Namespace Export.HTML.Tips

Public Class clProgettoPreviewHTML(Of TDataRow As cemfuDataSet.ProgettoRow)
    Inherits absPreviewHTML(Of TDataRow)

#Region "Costruzione di un Preview HTML, sovrascrivo metodi per definire il contenuto"

    Protected Overrides Function proGetTipHeaderText(rowSource As TDataRow) As String
        Return rowSource.CI
    End Function
    Protected Overrides Function proGetTipHeaderSubText(rowSource As TDataRow) As String
        Return If(rowSource.IsDSNull(), String.Empty, rowSource.DS.Trim())
    End Function
    Protected Overrides Function proGetTipDetails(rowSource As TDataRow) As Generic.Dictionary(Of String, String)
        ' The dictionary is always created and comes back empty when no date is set. Each date is
        ' added only when it is not null and not the default DateTime, and it is formatted through
        ' ThemeMan.ApplyApplicationDateFormat.
        Dim rValue As New Generic.Dictionary(Of String, String)

        If Not rowSource.IsdtInizioNull AndAlso rowSource.dtInizio <> Nothing Then
            rValue.Add(BaseApp.GetString("Data di inizio"), BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowSource.dtInizio))
        End If
        If Not rowSource.IsdtFineNull AndAlso rowSource.dtFine <> Nothing Then
            rValue.Add(BaseApp.GetString("Data di fine"), BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowSource.dtFine))
        End If
        If Not rowSource.IsdtScadenzaNull AndAlso rowSource.dtScadenza <> Nothing Then
            rValue.Add(BaseApp.GetString("Data di scadenza"), BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(rowSource.dtScadenza))
        End If
        Return rValue
    End Function
#End Region


#Region "Suddivisione tip: testo generico breve e tip avanzato + immagine"

    ''' <summary>
    ''' DS is trimmed only for the emptiness check and is written exactly as stored. The icon comes
    ''' from proGetIconPathIndex, and the upper-cased Stato goes with it to the image tag.
    ''' </summary>
    Protected Overridable Sub proAppendShortTip(rowSource As TDataRow, ByRef container As INavajoTag)
        Dim sKeyIcon = $"icon:32:Pr{rowSource.Stato.ToUpperInvariant()}"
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


#End Region

End Class

End Namespace
