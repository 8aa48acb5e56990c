''' <summary>
''' Fills docFTMCDato in CemfuDataSet on form load and writes edited rows back through the same
''' adapter on save.
''' </summary>
Public Class frmTest

    Private Sub DocFTMCDatoBindingNavigatorSaveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DocFTMCDatoBindingNavigatorSaveItem.Click
        Me.Validate()
        ' Commits the current row's pending edit so Update sees it.
        Me.DocFTMCDatoBindingSource.EndEdit()
        Me.DocFTMCDatoTableAdapter.Update(Me.CemfuDataSet.docFTMCDato)

    End Sub

    Private Sub frmTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.DocFTMCDatoTableAdapter.Fill(Me.CemfuDataSet.docFTMCDato)

    End Sub
End Class
