' Edits a list of condition strings in place, through a binding source that feeds both the list
' box and the text box. Setting Source keeps a copy of its entries and binds the list. From then
' on, every typed change is written straight into that same list. Cancel rebuilds the list from
' the copy, OK commits the pending edit, and SourceString joins the non-empty entries with "; ",
' which is why typing ";" is blocked.
#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer On

#End Region

#Region " Imports "

Imports Jallavik.Framework.App

#End Region
Public Class frmToolConds

#Region "Properties"

#Region "Public"

    Public Property Source As List(Of String)
        Get
            Return lisSource
        End Get
        Set(ByVal value As List(Of String))
            lisSource = value

            If lisSource IsNot Nothing AndAlso lisSource.Count > 0 Then
                ' The copy is made only for a non-empty list. For an empty or Nothing one, the
                ' backup is left as it was, so Cancel may leave the list empty.
                lisBackup = New String(lisSource.Count - 1) {}
                lisSource.CopyTo(lisBackup)
            End If

            bsList.DataSource = lisSource
            lisConds.DataSource = bsList
            txtCurrent.DataBindings.Add("Text", bsList, Nothing, True, DataSourceUpdateMode.OnPropertyChanged, String.Empty)
        End Set
    End Property

    Public ReadOnly Property SourceString As String
        Get
            Dim result As String = String.Empty

            If lisSource IsNot Nothing AndAlso lisSource.Count > 0 Then
                For Each cond As String In lisSource
                    'Empty entries are skipped
                    If cond <> String.Empty Then
                        ' For example, {"a", "", "b"} gives "a; b". An empty or Nothing list gives
                        ' an empty string.
                        If result = String.Empty Then result = cond Else result &= "; " & cond
                    End If
                Next
            End If

            Return result
        End Get
    End Property

#End Region

#Region "Private"

    Private lisBackup As String() = Nothing
    Private lisSource As List(Of String) = Nothing

#End Region

#End Region

#Region "Methods"

#Region "GUI"

#Region "Buttons"

    Private Sub buAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buAdd.Click
        bsList.Add(BaseApp.GetString("<senzanome>"))
        bsList.MoveLast()

        ' Focusing the text box runs its GotFocus handler, which selects the new entry's text so
        ' that typing replaces it.
        txtCurrent.Select()
    End Sub

    Private Sub buDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buDel.Click
        If bsList.Current IsNot Nothing Then
            BaseApp.Current.EventMan.Generate(13272, {bsList.Current.ToString()})
            ' The entry is removed only when the message raised with its text is answered Yes.
            If BaseApp.Current.EventMan.Display() = Jallavik.Framework.Core.Log.enMsgBoxResult.Yes Then
                bsList.RemoveCurrent()
            End If
        End If
    End Sub

    Private Sub buCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buCancel.Click
        ' Source returns the caller's own list object, so clearing and refilling it here restores
        ' the caller's data, not a copy.
        Source.Clear()

        If lisBackup IsNot Nothing Then
            Source.AddRange(lisBackup)
        End If

    End Sub

    Private Sub buOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buOK.Click
        ' Commits any edit still pending in the binding source.
        bsList.EndEdit()
    End Sub

#End Region

#End Region

#End Region

#Region "Event Handlers"

#Region "Form"

    Private Sub txtCurrent_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCurrent.GotFocus
        If txtCurrent.Text <> String.Empty Then txtCurrent.SelectAll()
    End Sub

    Private Sub txtCurrent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCurrent.KeyPress
        'Forbid ";" in the text so that input strings are compatible
        If e.KeyChar = ";" Then
            e.KeyChar = CChar(String.Empty)
            e.Handled = True
        End If
    End Sub

    Private Sub txtCurrent_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCurrent.TextChanged
        ' What is typed becomes the current entry of the list (Mono's binding does not write a list's own strings back).
        If bsList.Position >= 0 AndAlso bsList.Position < lisSource.Count AndAlso lisSource(bsList.Position) <> txtCurrent.Text Then
            lisSource(bsList.Position) = txtCurrent.Text
            bsList.ResetBindings(False)
        End If
    End Sub

    Private Sub bsList_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsList.PositionChanged
        ' With no current entry, nothing can be edited or deleted. (Mono moves the position while it sets a new list,
        ' before Current can be read: the position is checked against the list instead.)
        txtCurrent.ReadOnly = (bsList.Position < 0 OrElse bsList.Position >= bsList.Count)
        buDel.Enabled = Not txtCurrent.ReadOnly
    End Sub

#End Region

#End Region

End Class
