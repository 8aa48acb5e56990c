' Supplies the row-specific parts of an HTML tooltip for AziendaRow rows, which the absPreviewHTML
' base assembles into a table in ToFormattedString. The header is RagioneSociale and the
' sub-caption is the address block. The details are labelled contact values, and the base asks for
' them only when TipVerbosity is above Normal. GetImagePath points to the row's blob when it has
' one. proAppendShortTip writes a compact variant straight into a Navajo tag container: an H2 with
' icon and name, then an H4 with the same address block the sub-caption builds as a string.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Base

Namespace Export.HTML.Tips
    Public Class clAziendaPreviewHTML(Of TDataRow As Datasets.cemfuDataSet.AziendaRow)
        Inherits absPreviewHTML(Of TDataRow)

#Region " Create & Destroy "

#End Region

#Region "Preview String"
        Protected Overrides Function proGetTipHeaderText(ByVal rowSource As TDataRow) As String
            Return rowSource.RagioneSociale
        End Function
        Public Overrides Function GetImagePath(ByRef rowSource As TDataRow, ByVal iMaxWidth As Integer) As String
            ' With no blob GUID the base overload is used, and in absPreviewHTML that returns an
            ' empty string.
            If rowSource.IsGUIDF_fraBlobNull Then
                Return MyBase.GetImagePath(rowSource, iMaxWidth)
            Else
                ' The width comes first, then the GUID. For example, iMaxWidth 200 gives
                ' "blob:200:" followed by the GUID text.
                Return String.Format("blob:{0}:{1}", iMaxWidth, rowSource.GUIDF_fraBlob.ToString)
            End If
        End Function

        Protected Overrides Function proGetTipHeaderSubText(ByVal rowSource As TDataRow) As String
            Dim sb As Text.StringBuilder = Nothing

            ' The Is...Null check must come before the property read, because a typed DataSet
            ' column throws when a null value is read. Trim makes a whitespace-only value count as
            ' missing. City, province, CAP and country appear only under a non-empty address, so a
            ' row with a city but a blank address yields an empty string.
            If Not rowSource.IsIndirizzoNull AndAlso Not String.IsNullOrEmpty(rowSource.Indirizzo.Trim) Then
                sb = New Text.StringBuilder(rowSource.Indirizzo)
                If Not rowSource.IsCittaNull AndAlso Not String.IsNullOrEmpty(rowSource.Citta.Trim) Then
                    sb.Append("<br>")
                    sb.Append(rowSource.Citta)

                    If Not rowSource.IsProvinciaNull AndAlso Not String.IsNullOrEmpty(rowSource.Provincia.Trim) Then
                        ' For example, address "Via X", city "Town", province "PR" and CAP "12345"
                        ' give "Via X<br>Town (PR) 12345". Any missing part is skipped without
                        ' leaving a gap.
                        sb.AppendFormat(" ({0})", rowSource.Provincia)
                    End If
                    If Not rowSource.IsCAPNull AndAlso Not String.IsNullOrEmpty(rowSource.CAP.Trim) Then
                        sb.AppendFormat(" {0}", rowSource.CAP)
                    End If
                    If Not rowSource.IsNazioneNull AndAlso Not String.IsNullOrEmpty(rowSource.Nazione.Trim) Then
                        sb.AppendFormat(" {0}", rowSource.Nazione)
                    End If
                End If
            End If

            ' sb stays Nothing only when there is no usable address.
            If sb Is Nothing Then Return String.Empty
            Return sb.ToString
        End Function

        Protected Overrides Function proGetTipDetails(ByVal rowSource As TDataRow) As Dictionary(Of String, String)
            ' coppia chiave valore
            Dim dicToolTip As New Dictionary(Of String, String)()
            ' Each entry is added only when its value is non-blank, so the dictionary can be
            ' empty. The base then writes no details row. Note that the Fax column is shown under
            ' the "Tel. 2" label.
            If Not rowSource.IsPIVANull AndAlso Not String.IsNullOrEmpty(rowSource.PIVA.Trim) Then dicToolTip.Add(BaseApp.GetString("Partita IVA"), rowSource.PIVA)
            ' Telephone 1
            If Not rowSource.IsTelNull AndAlso Not String.IsNullOrEmpty(rowSource.Tel.Trim) Then dicToolTip.Add(BaseApp.GetString("Tel. 1"), rowSource.Tel)
            ' Telephone 2
            If Not rowSource.IsFaxNull AndAlso Not String.IsNullOrEmpty(rowSource.Fax.Trim) Then dicToolTip.Add(BaseApp.GetString("Tel. 2"), rowSource.Fax)
            ' e-mail
            If Not rowSource.IsEmailNull AndAlso Not String.IsNullOrEmpty(rowSource.Email.Trim) Then dicToolTip.Add(BaseApp.GetString("E-mail"), rowSource.Email)
            Return dicToolTip
        End Function

        ''' ----------------------------------------------------------------------
        ''' <summary>Aggiunge l'anteprima agli elementi attualmente selezionati</summary>
        ''' <param name="rowSource">Riga in fase di generazione dell'anteprima</param>
        ''' <param name="container">Container in cui scrivere l'informazione</param>
        ''' <remarks></remarks>
        ''' ----------------------------------------------------------------------
        Protected Overridable Overloads Sub proAppendShortTip(ByVal rowSource As TDataRow, ByRef container As INavajoTag)
            Dim sIcon As String = String.Format("icon:32:Az{0}", rowSource.Stato.ToUpperInvariant)

            Using tH2 As New tagH(2, container)
                ' The image is created inside tH2 before the name is appended, so it comes before
                ' RagioneSociale in the heading. Its alternate text is the upper-cased Stato.
                Using New tagImg(proGetIconPathIndex(rowSource), rowSource.Stato.ToUpperInvariant, tH2)
                End Using
                tH2.Tags.Append(rowSource.RagioneSociale, enStringContent.Dirty)
            End Using

            If Not rowSource.IsIndirizzoNull AndAlso Not String.IsNullOrEmpty(rowSource.Indirizzo.Trim) Then
                Using tH4 As New tagH(4, container)
                    tH4.Tags.Append(rowSource.Indirizzo, enStringContent.Dirty)

                    If Not rowSource.IsCittaNull AndAlso Not String.IsNullOrEmpty(rowSource.Citta.Trim) Then

                        ' The line break between address and city matches the "<br>" used in
                        ' proGetTipHeaderSubText.
                        tH4.Tags.AppendLine()
                        tH4.Tags.Append(rowSource.Citta, enStringContent.Dirty)

                        If Not rowSource.IsProvinciaNull AndAlso Not String.IsNullOrEmpty(rowSource.Provincia.Trim) Then
                            tH4.Tags.Append(String.Format(" ({0})", rowSource.Provincia), enStringContent.Dirty)
                        End If
                        If Not rowSource.IsCAPNull AndAlso Not String.IsNullOrEmpty(rowSource.CAP.Trim) Then
                            tH4.Tags.Append(String.Format(" {0}", rowSource.CAP), enStringContent.Dirty)
                        End If
                        If Not rowSource.IsNazioneNull AndAlso Not String.IsNullOrEmpty(rowSource.Nazione.Trim) Then
                            tH4.Tags.Append(String.Format(" {0}", rowSource.Nazione), enStringContent.Dirty)
                        End If
                    End If
                End Using
            End If
        End Sub
#End Region
    End Class
End Namespace
