' A member of the notice panel that its constructor calls: the control that shows
' the notices, an HTML panel for the "Indicate.HTML" area (HelpHTMLText) and a rich text box for the others
' (HelpRTFText), filling the panel.
Namespace Core

    Partial Class frmPanelIndicate

        Private Sub InitializeMoreControls()
            If Me.TargetArea = "Indicate.HTML" Then
                Me.htmHelp = New Jallavik.Framework.UI.HtmlRenderer.WinForms.HtmlPanel With {.Dock = DockStyle.Fill}
                Me.Controls.Add(Me.htmHelp)
            Else
                Me.rtfHelp = New Jallavik.Framework.UI.RTF.ExtendedRichTextBox With {.Dock = DockStyle.Fill, .ReadOnly = True, .BorderStyle = BorderStyle.None}
                Me.Controls.Add(Me.rtfHelp)
            End If
        End Sub

    End Class

End Namespace
