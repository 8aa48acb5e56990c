' After the base panel has rendered successfully, this panel adds a table of the current machine's
' available procedures. The first procedure's localized text becomes the header row. Each later
' procedure becomes a body row that pairs its first item with the localized text of its second.
' The table is skipped when there are no procedures.
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Base.Tables
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums

Namespace UI.Panels
''' <inheritdoc /> 
<NAVPage("/home/mac/*.*:MacAnnex", "MacAnnex")>
Public Class panDivMacAnnex
    Inherits panDivMac

    Protected Overrides Function proAppendTable() As Boolean
        If MyBase.proAppendTable Then
            Dim arrProc = Me.Current.ProcedureDisponibili
            If arrProc IsNot Nothing AndAlso arrProc.Length > 0 Then
                ' iMax is the last index. A single procedure gives iMax = 0, so only the header
                ' row is written and the body stays empty.
                Dim iMax = arrProc.Length - 1
                Using tRepeater As New tagTable(Me.XContent, "table table-hover")
                    Using tagRow As New tagTElement(enTElement.tHead, tRepeater)
                        ' The header row is passed an empty label, so only the localized text of
                        ' the first procedure is shown.
                        Me.proAppendTableRow(tagRow, String.Empty, Jallavik.Framework.App.BaseApp.GetString(arrProc(0).Item2))
                    End Using

                    Using tagRow As New tagTElement(enTElement.tBody, tRepeater)
                        If iMax > 0 Then
                            For I = 1 To iMax
                                Me.proAppendTableRow(tagRow, arrProc(I).Item1, Jallavik.Framework.App.BaseApp.GetString(arrProc(I).Item2))
                            Next
                        End If
                    End Using
                End Using
            End If


            ' True is returned whenever the base step succeeded, even if no procedures existed and
            ' no table was written.
            Return True
        End If
        Return False
    End Function

    Public Sub New(ByVal rowCurrentNEW As Datasets.cemfuDataSet.MacchinaRow, ByRef cEngineNEW As clNavajoFakeWebServer, ByRef cParentTagNEW As Interfaces.INavajoTag)
        ' The panel title comes from a localized string, with "Procedura di certificazione" as its
        ' default.
        MyBase.New(rowCurrentNEW, cEngineNEW, cParentTagNEW, App.GetStringByRow("locLabProcedura", "LocalReportFormula", "Procedura di certificazione"), String.Empty)

    End Sub

End Class
End Namespace
