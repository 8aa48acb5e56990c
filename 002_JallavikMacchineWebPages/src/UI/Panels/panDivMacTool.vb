' After the base panel succeeds, this panel renders the machine's risk-assessment methods as a
' table. The body rows depend on the technical file linked through GUID_SchemaVR. With no linked
' file, generic RESS/norms and EN ISO 12100 rows are written. For type "SC1", the file title with
' the classic-method text is written, followed by the EN ISO row. For any other type, the EN ISO
' row is followed by the file title beside an ordered list built by proAppendToolFieldList. Every
' case ends with a hybrid-method row carrying explanatory text and an image of the method's table.
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Base.Tables
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Namespace UI.Panels
''' <inheritdoc /> 
<NAVPage("/home/mac/*.*:MacTool", "MacTool")>
Public Class panDivMacTool
    Inherits panDivMac

    Protected Overrides Function proAppendTable() As Boolean
        If MyBase.proAppendTable Then
            ' This is Nothing when the machine has no risk-assessment GUID or when no technical
            ' file has that GUID. Either case selects the generic rows below.
            Dim rowVR As cemfuDataSet.FascicoloTecnicoRow = If(Me.Current.IsGUID_SchemaVRNull, Nothing, Me.DataSource.FascicoloTecnico.FindByGUID(Me.Current.GUID_SchemaVR))

            Using tRepeater As New tagTable(Me.XContent, "table table-hover")
                Using tagRow As New tagTElement(enTElement.tHead, tRepeater)
                    Me.proAppendTableRow(tagRow, String.Empty, Me.proGetStringByRow("locLabValutazioneRischi", "Valutazione dei rischi"))
                End Using

                Using tagRow As New tagTElement(enTElement.tBody, tRepeater)
                    If rowVR Is Nothing Then
                        Me.proAppendTableRow(tagRow, Me.proGetStringByRow("locLabVRRESSNormeCI", "VR RESS/Norme"), Me.proGetStringByRow("{0}LabVRRESSNormeDS"))
                        Me.proAppendTableRow(tagRow, Me.proGetStringByRow("locLabENISOCI", "EN ISO 12100"), Me.proGetStringByRow("locLabENISODS", "Sicurezza del macchinario - Principi generali di progettazione - Valutazione del rischio e riduzione del rischio"))
                    Else
                        Dim sTitleTech = If(rowVR.IsTitoloNull, String.Empty, rowVR.Titolo)
                        ' Only the exact type code "SC1" selects the classic method. Every other
                        ' type, including an empty one, takes the list branch.
                        If rowVR.Tipo = "SC1" Then
                            Me.proAppendTableRow(tagRow, sTitleTech, Me.proGetStringByRow("{0}LabMetodoClassicoDS"))
                            Me.proAppendTableRow(tagRow, Me.proGetStringByRow("locLabENISOCI", "EN ISO 12100"), Me.proGetStringByRow("locLabENISODS", "Sicurezza del macchinario - Principi generali di progettazione - Valutazione del rischio e riduzione del rischio"))
                        Else
                            Me.proAppendTableRow(tagRow, Me.proGetStringByRow("locLabENISOCI", "EN ISO 12100"), Me.proGetStringByRow("locLabENISODS", "Sicurezza del macchinario - Principi generali di progettazione - Valutazione del rischio e riduzione del rischio"))
                            Using rTagTr As New tagTr(tagRow)
                                Using rTagTH As New tagTh(rTagTr)
                                    ' The header cell is created even when the title is empty, so
                                    ' the row always keeps both its cells.
                                    If Not String.IsNullOrEmpty(sTitleTech) Then rTagTH.Tags.Append(sTitleTech, enStringContent.Dirty)
                                End Using
                                Using rTagTD As New tagTd(rTagTr)
                                    Me.proAppendToolFieldList(rTagTD, rowVR)
                                End Using
                            End Using
                        End If

                    End If
                    ' The text is cleaned before newlines are turned into "<br>", so the inserted
                    ' tags are not affected by the cleaning. It is then appended as Clean content,
                    ' unlike the Dirty title text elsewhere.
                    Dim sOutput = absTag.CleanText(Me.proGetStringByRow("locLabMetodoIbridoDS", "Stima del rischio con il metodo ibrido: per ogni pericolo si combinano la gravità del danno e la probabilità che si verifichi (frequenza e durata dell'esposizione, probabilità dell'evento pericoloso, possibilità di evitare o limitare il danno)." & Environment.NewLine & "La tabella dà l'indice di rischio di ogni combinazione.")).Replace(Environment.NewLine, "<br>")

                    Using rTagTr As New tagTr(tagRow)
                        Using rTagTH As New tagTh(rTagTr)
                            rTagTH.Tags.Append(Me.proGetStringByRow("locLabMetodoIbridoCI", "ISO/TR 14121-2"), enStringContent.Dirty)
                        End Using
                        Using rTagTD As New tagTd(rTagTr)
                            If Not String.IsNullOrEmpty(sOutput) Then
                                rTagTD.Tags.Append(sOutput, enStringContent.Clean)
                                ' The embedded "ibridotable" image is written through the engine's
                                ' resources as a PNG. An empty URL means no image is added.
                                Dim sURL = Me.cEngine.Resources.WriteImage(CType(Jallavik.Framework.App.BaseApp.GetResource("ibridotable"), System.Drawing.Image), ".png")
                                If Not String.IsNullOrEmpty(sURL) Then
                                    rTagTD.Tags.AppendLine()
                                    ' The image spans the full cell width. Its alt text is the
                                    ' same hybrid-method label shown in the row header.
                                    Using imgResponsive As New tagImg(sURL, Me.proGetStringByRow("locLabMetodoIbridoCI", "ISO/TR 14121-2"), rTagTD, String.Empty, String.Empty, "width: 100%; display: block;")

                                    End Using
                                End If

                            End If
                        End Using
                    End Using

                End Using

            End Using
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' This method selects the fields that have both a title and an order. Each field's sheet must
    ''' belong to the given technical file, have type "SC2" and have Applicabile = 1. The fields are
    ''' sorted by Ordine and each title becomes one item of an ordered list. Nothing is rendered for
    ''' a Nothing row.
    ''' </summary>
    Protected Overridable Sub proAppendToolFieldList(ByRef cTag As INavajoTag, ByVal rowSchemaFT As cemfuDataSet.FascicoloTecnicoRow)
        Try
            If rowSchemaFT IsNot Nothing Then
                ' The query is deferred, so it only runs inside the For Each below. Any error it
                ' raises is therefore caught by this Try.
                Dim rowsCampi = From campo In Me.DataSource.docFTVRSchedaARCampo Where Not campo.IsTitoloNull And Not campo.IsOrdineNull And campo.docFTVRSchedaARRow.docFTVRSchedaRow.docFTVRRow.FascicoloTecnicoRow.GUID = rowSchemaFT.GUID And campo.docFTVRSchedaARRow.docFTVRSchedaRow.Tipo = "SC2" And campo.docFTVRSchedaARRow.docFTVRSchedaRow.Applicabile = 1 Select campo Order By campo.Ordine

                Using tRepeater As New tagOl(cTag)
                    For Each curRow In rowsCampi
                        Using rTagTd As New tagLi(tRepeater)
                            rTagTd.Tags.Append(curRow.Titolo, enStringContent.Dirty)
                        End Using
                    Next
                End Using
            End If
        Catch ex As Exception
            ' Errors are logged and swallowed. The panel still renders, possibly with a partial or
            ' empty list.
            Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

        End Try

    End Sub

    Public Sub New(ByVal rowCurrentNEW As Datasets.cemfuDataSet.MacchinaRow, ByRef cEngineNEW As clNavajoFakeWebServer, ByRef cParentTagNEW As Interfaces.INavajoTag)
        ' The panel title comes from a localized string, with "Processo di Marcatura CE" as its
        ' default.
        MyBase.New(rowCurrentNEW, cEngineNEW, cParentTagNEW, App.GetStringByRow("locLabProcessoMarcaturaCE", "LocalReportFormula", "Processo di Marcatura CE"), String.Empty)

    End Sub

End Class

End Namespace
