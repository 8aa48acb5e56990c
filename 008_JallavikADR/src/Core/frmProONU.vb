' The properties window of the ONU table's current row (frmManONU.Proprieta). It shows the row's fields in a
' property grid; OK keeps the edit, Cancel drops it.
Imports Jallavik.Framework.App

Namespace Core

    Public Class frmProONU
        Inherits Form

        Private ReadOnly pgDetails As New PropertyGrid With {.Dock = DockStyle.Fill, .ToolbarVisible = False, .PropertySort = PropertySort.Alphabetical}
        Private ReadOnly buOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Right}
        Private ReadOnly buCancel As New Button With {.Text = "Annulla", .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Right}

        Public Sub New()
            Dim panButtons As New Panel With {.Dock = DockStyle.Bottom, .Height = 30, .Padding = New Padding(4)}
            panButtons.Controls.Add(buOK)
            panButtons.Controls.Add(buCancel)
            Me.Controls.Add(pgDetails)
            Me.Controls.Add(panButtons)
            Me.AcceptButton = buOK
            Me.CancelButton = buCancel
            Me.StartPosition = FormStartPosition.CenterParent
            Me.Size = New Size(480, 560)
            Me.Text = BaseApp.GetString("Proprietà ONU")
        End Sub

        ''' <summary>
        ''' Edits the current row of the binding source; False (with an event to show) when there is no row.
        ''' </summary>
        Public Function EditDetails(ByVal bs As BindingSource, ByVal owner As IWin32Window) As Boolean
            If bs Is Nothing OrElse bs.Current Is Nothing Then
                BaseApp.Current.EventMan.Generate(BaseApp.GetString("Nessun elemento selezionato."), New ArgumentNullException("bs"))
                Return False
            End If

            pgDetails.SelectedObject = bs.Current
            If Me.ShowDialog(owner) = DialogResult.OK Then
                bs.EndEdit()
            Else
                bs.CancelEdit()
            End If
            pgDetails.SelectedObject = Nothing
            Return True
        End Function

    End Class

End Namespace
