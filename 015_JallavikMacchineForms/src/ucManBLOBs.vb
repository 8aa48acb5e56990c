''' <summary>
''' When the control loads, it appends six rows to the preview grid, one per Rows.Add call.
''' </summary>
Public Class ucManBLOBs
    Private Sub ucManBLOBs_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        With grdPreview
            .Rows.Add()
            .Rows.Add()
            .Rows.Add()
            .Rows.Add()
            .Rows.Add()
            .Rows.Add()
        End With

    End Sub
End Class
