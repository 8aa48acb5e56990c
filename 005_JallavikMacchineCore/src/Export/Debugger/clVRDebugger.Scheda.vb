' The debugger of the VRs' schede, which clVRDebugger's constructor makes.
Imports System.Data
Imports Jallavik.Macchine.Datasets

Namespace Export.Debugger

    Partial Public Class clVRDebugger(Of TDataRow As cemfuDataSet.docFTVRRow)

        ''' <summary>
        ''' The internal debugger over the schede of the source VRs (their docFTVRScheda child rows);
        ''' Nothing when there is no source, so that the class acts as absDebugger.
        ''' </summary>
        Protected Overridable Function proInitSchedaDebugger() As clVRSchedaDebugger(Of cemfuDataSet.docFTVRSchedaRow)
            If Me.Source Is Nothing Then Return Nothing
            Dim rowsScheda As cemfuDataSet.docFTVRSchedaRow() =
                Me.Source.Where(Function(vr) vr IsNot Nothing AndAlso vr.RowState <> DataRowState.Deleted AndAlso vr.RowState <> DataRowState.Detached).
                          SelectMany(Function(vr) vr.GetdocFTVRSchedaRows()).ToArray()
            Return New clVRSchedaDebugger(Of cemfuDataSet.docFTVRSchedaRow)(rowsScheda)
        End Function

    End Class

End Namespace
