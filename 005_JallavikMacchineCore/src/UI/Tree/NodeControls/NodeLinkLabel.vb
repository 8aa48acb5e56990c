' Shows a node value as read-only text and never creates an editor, so the edit hooks do nothing
' and report an empty size. FormatLabel joins the items of an enumerable value into one label.
Imports Aga.Controls.Tree
Imports Aga.Controls.Tree.NodeControls
Imports System.Text

Imports System.Windows.Forms

Namespace UI.Tree.NodeControls

Public Class NodeLinkLabel
    Inherits BaseTextControl

    Protected Overrides Sub DisposeEditor(editor As Control)
    End Sub

    Protected Overrides Sub DoApplyChanges(node As TreeNodeAdv, editor As Control)
    End Sub

    Protected Overrides Function CalculateEditorSize(context As EditorContext) As Size
        Return Size.Empty
    End Function

    Protected Overrides Function CreateEditor(node As TreeNodeAdv) As Control
        Return Nothing
    End Function

    ''' <summary>
    ''' Items are joined with "; " and Nothing items are skipped. For example, {1, Nothing, 2}
    ''' becomes "1; 2". A non-enumerable value, an empty sequence or one holding only Nothing gives
    ''' String.Empty.
    ''' </summary>
    Protected Overrides Function FormatLabel(obj As Object) As String
        Dim sLabel As String = String.Empty
        Try
            If Not obj Is Nothing AndAlso TypeOf (obj) Is IEnumerable Then
                Dim iEnum As IEnumerable = DirectCast(obj, IEnumerable)
                Dim sbLabel As StringBuilder = Nothing
                For Each oItem As Object In iEnum
                    If Not oItem Is Nothing Then
                        If sbLabel Is Nothing Then
                            sbLabel = New StringBuilder(oItem.ToString)
                        Else
                            sbLabel.Append("; ")
                            sbLabel.Append(oItem.ToString)
                        End If
                    End If
                Next
                If Not sbLabel Is Nothing Then
                    sLabel = sbLabel.ToString
                End If
            End If
        Catch ex As Exception
            ' If enumeration throws, the label falls back to the base formatting of the whole
            ' object.
            sLabel = MyBase.FormatLabel(obj)
        End Try
        Return sLabel
    End Function

End Class
End Namespace
