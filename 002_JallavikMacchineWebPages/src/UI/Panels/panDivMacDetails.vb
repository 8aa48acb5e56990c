' After the base panel succeeds, this panel builds the current machine's data sheet. The header
' holds its CI, or "(null)". The body holds labelled rows for name, product, model, serial,
' revision, build year, directive, maker, intended use and description. Labels come from
' proGetStringByRow, which this class overrides to trim them and end them with a colon. The
' directive is resolved through the Norma table, and the maker falls back to a company name from
' the loaded report header rows.
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Base.Tables
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums

Namespace UI.Panels
''' <inheritdoc /> 
<NAVPage("/home/mac/*.*:MacDetails", "MacDetails")>
Public Class panDivMacDetails
    Inherits panDivMac

    Protected Overrides Function proAppendTable() As Boolean
        If MyBase.proAppendTable Then
            ' This is Nothing when the machine has no directive GUID or when no Norma row has that
            ' GUID. In either case the Direttiva row is later written without a value.
            Dim rowSchemaDIR = If(Me.Current.IsGUIDDirettivaNull, Nothing, Me.DataSource.Norma.FindByGUID(Me.Current.GUIDDirettiva))

            Using tRepeater As New tagTable(Me.XContent, "table table-hover")
                Using tagRow As New tagTElement(enTElement.tHead, tRepeater)
                    ' The header shows "(null)" for a missing CI, while the body's Nome row uses
                    ' an empty string for the same case.
                    Me.proAppendTableRow(tagRow, String.Empty, If(Me.Current.IsCINull, "(null)", Me.Current.CI))
                End Using

                Using tagRow As New tagTElement(enTElement.tBody, tRepeater)
                    Me.proAppendTableRow(tagRow, Me.proGetStringByRow("{0}MacchinaCI", "Nome"), If(Me.Current.IsCINull, String.Empty, Me.Current.CI))
                    Me.proAppendTableRow(tagRow, Me.proGetStringByRow("{0}MacchinaTipoProdotto", "Prodotto"), If(Me.Current.IsTipoProdottoNull, String.Empty, Me.Current.TipoProdotto))
                    Me.proAppendTableRow(tagRow, Me.proGetStringByRow("{0}MacchinaTipo", "Modello"), If(Me.Current.IsTipoNull, String.Empty, Me.Current.Tipo))
                    Me.proAppendTableRow(tagRow, Me.proGetStringByRow("{0}MacchinaMatricola", "Matricola"), If(Me.Current.IsMatricolaNull, String.Empty, Me.Current.Matricola))
                    If Not Me.Current.IsRevisioneNull Then
                        ' Revision "B" with a date gives "B - " followed by the date in the
                        ' application's date format. Without a date it gives just "B".
                        Dim sRev = If(Me.Current.IsdtRevisioneNull, Me.Current.Revisione, Me.Current.Revisione & " - " & Jallavik.Framework.App.BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(Me.Current.dtRevisione))
                        Me.proAppendTableRow(tagRow, Me.proGetStringByRow("{0}MacchinaRevisione", "Revisione"), sRev)
                    Else
                        ' With no revision at all, the label is written through the overload that
                        ' takes no value.
                        Me.proAppendTableRow(tagRow, Me.proGetStringByRow("{0}MacchinaRevisione", "Revisione"))
                    End If
                    Me.proAppendTableRow(tagRow, Me.proGetStringByRow("{0}MacchinaAnnoCostruzione", "Anno di costruzione"), If(Me.Current.IsAnnoNull, String.Empty, Me.Current.Anno.ToString))

                    If rowSchemaDIR IsNot Nothing Then
                        Dim sCI = If(rowSchemaDIR.IsCINull, String.Empty, rowSchemaDIR.CI)
                        ' A directive with no localization is shown as "IT". For example, CI "ABC"
                        ' with localization "en" is rendered as "ABC (EN)".
                        Dim sLOC = If(rowSchemaDIR.IsLocalizzazioneNull, "IT", rowSchemaDIR.Localizzazione.ToUpperInvariant)
                        Dim sDir = String.Format("{0} ({1})", sCI, sLOC)
                        Me.proAppendTableRow(tagRow, Me.proGetStringByRow("{0}MacchinaGUIDDirettiva", "Direttiva"), sDir)
                    Else
                        Me.proAppendTableRow(tagRow, Me.proGetStringByRow("{0}MacchinaGUIDDirettiva", "Direttiva"))
                    End If

                    ' The maker: the brand typed for the machine (a line's machines), else the company of its project, as
                    ' the machine's documents name it (their header, which the page loads with the machine).
                    Dim rowHeader = Me.DataSource.ReportHeaderViewer.FirstOrDefault(Function(r) Not r.IsAziendaRagioneSocialeNull)
                    ' A brand that is empty or only whitespace counts as missing, so the header
                    ' company is used instead. If no header row has a company name, the cell is
                    ' left empty.
                    Me.proAppendTableRow(tagRow, Me.proGetStringByRow("{0}MacchinaMarchio", "Fabbricante"), If(Not Me.Current.IsMarchioNull AndAlso Me.Current.Marchio.Trim <> String.Empty, Me.Current.Marchio, If(rowHeader Is Nothing, String.Empty, rowHeader.AziendaRagioneSociale)))
                    Me.proAppendTableRow(tagRow, Me.proGetStringByRow("{0}MacchinaUso", "Uso previsto"), If(Me.Current.IsUsoNull, String.Empty, Me.Current.Uso))
                    Me.proAppendTableRow(tagRow, Me.proGetStringByRow("{0}MacchinaDS", "Descrizione"), If(Me.Current.IsDSNull, String.Empty, Me.Current.DS))
                End Using

            End Using
            ' Reaching this point means the base step succeeded and the whole table was appended.
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Every label in this class passes through here. For example, a base result of "Nome " becomes
    ''' "Nome:".
    ''' </summary>
    Protected Overrides Function proGetStringByRow(ByVal sPartialCI As String, ByVal sDefaultValue As String) As String
        Return (MyBase.proGetStringByRow(sPartialCI, sDefaultValue)).Trim + ":"
    End Function


    Public Sub New(ByVal rowCurrentNEW As Datasets.cemfuDataSet.MacchinaRow, ByRef cEngineNEW As clNavajoFakeWebServer, ByRef cParentTagNEW As Interfaces.INavajoTag)
        ' The panel title comes from a localized string, with "Dati tecnici e metodi" as its
        ' default.
        MyBase.New(rowCurrentNEW, cEngineNEW, cParentTagNEW, App.GetStringByRow("labEtichettaMacchina", "ReportZZZ", "Dati tecnici e metodi"), String.Empty)

    End Sub

End Class
End Namespace
