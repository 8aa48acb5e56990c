' Renders a grid cell that lists, one per line, the CI codes of the requisiti linked to the cell's
' row. The row's GUID is matched to relRTFAllegato entries, each entry's GUIDP_RTFField is matched
' to docFTASSchedaVR and docFTASScheda rows, and each scheda leads to its RequisitoRow. If the row
' is not a DataRowView, has no links, or any lookup throws, the base renderer draws the cell
' instead.
Imports BrightIdeasSoftware

Namespace UI
    Public Class clRequisitiRenderer
        Inherits BaseRenderer
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The background is painted first in every case, so the fallback paths also draw over it.
        ''' </summary>
        Public Overrides Sub Render(ByVal g As System.Drawing.Graphics, ByVal r As System.Drawing.Rectangle)
            Me.DrawBackground(g, r)
            If TypeOf RowObject Is DataRowView Then
                Try
                    Dim cmDS As Datasets.cemfuDataSet = DirectCast(RowObject, DataRowView).Row.Table.DataSet
                    ' The row must carry a Guid column named GUID; a missing or non-Guid value
                    ' throws and falls back to the base drawing.
                    Dim rowGuid As Guid = DirectCast(RowObject, DataRowView).Row("GUID")
                    Dim rels As Datasets.cemfuDataSet.relRTFAllegatoRow() = cmDS.relRTFAllegato.Select(" GUID_fraBLOB = '" & rowGuid.ToString & "' ")

                    If rels.Length > 0 Then

                        Dim strCIs As New System.Text.StringBuilder(1024)

                        ' Tracks the requisito GUIDs already listed, so a requisito reached
                        ' through several schede or links appears only once.
                        Dim guids As New List(Of Guid)
                        For Each rel As Datasets.cemfuDataSet.relRTFAllegatoRow In rels
                            Dim sctV As Datasets.cemfuDataSet.docFTASSchedaVRRow() = cmDS.docFTASSchedaVR.Select(" GUID = '" & rel.GUIDP_RTFField.ToString & "' ")
                            Dim sct As Datasets.cemfuDataSet.docFTASSchedaRow() = cmDS.docFTASScheda.Select(" GUID = '" & rel.GUIDP_RTFField.ToString & "' ")
                            If sctV.Length > 0 Then
                                For Each scheda As Datasets.cemfuDataSet.docFTASSchedaVRRow In sctV
                                    If Not guids.Contains(scheda.docFTASSchedaRow.RequisitoRow.GUID) Then
                                        strCIs.AppendLine(scheda.docFTASSchedaRow.RequisitoRow.CI)
                                        guids.Add(scheda.docFTASSchedaRow.RequisitoRow.GUID)
                                    End If
                                Next
                            End If
                            If sct.Length > 0 Then
                                For Each scheda As Datasets.cemfuDataSet.docFTASSchedaRow In sct
                                    If Not guids.Contains(scheda.RequisitoRow.GUID) Then
                                        strCIs.AppendLine(scheda.RequisitoRow.CI)
                                        guids.Add(scheda.RequisitoRow.GUID)
                                    End If
                                Next
                            End If
                        Next

                        Dim mainFormat = New StringFormat()
                        mainFormat.Alignment = StringAlignment.Near
                        ' The lines are centred vertically as a block and are not trimmed, so text
                        ' beyond the cell height is clipped.
                        mainFormat.LineAlignment = StringAlignment.Center
                        mainFormat.Trimming = StringTrimming.None

                        Dim rectf = New RectangleF(r.X, r.Y, r.Width, r.Height)
                        g.DrawString(strCIs.ToString, ListItem.Font, TextBrush, rectf, mainFormat)

                        mainFormat.Dispose()

                    Else
                        MyBase.Render(g, r)
                    End If

                Catch ex As Exception
                    MyBase.Render(g, r)
                End Try

            Else
                MyBase.Render(g, r)
            End If
        End Sub
    End Class

End Namespace
