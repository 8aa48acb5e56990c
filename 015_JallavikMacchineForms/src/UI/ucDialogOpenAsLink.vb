' A file-dialog extension panel whose checkbox chooses between linking and embedding the selected
' file; the Link property and the checkbox mirror each other, and each change of Link relabels the
' dialog's OK button with a localized string and forces the new caption on.
Imports Jallavik.Framework.App

Namespace UI
Public Class ucDialogOpenAsLink
    Inherits Jallavik.Framework.UI.DialogExtenders.FileDialogControlBase

    Private boLink As Boolean = False

#Region "Constructors"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

#End Region

#Region "ControlEventHandlers"

    Private Sub cheLink_CheckedChanged(sender As Object, e As EventArgs) Handles cheLink.CheckedChanged

        ' Routes user clicks through the Link setter so the caption updates too.
        Link = cheLink.Checked
    End Sub

#End Region

#Region "CustomProperties"

    Public Property Link() As Boolean
        Get
            Return boLink
        End Get
        Set(value As Boolean)
            boLink = value
            If boLink Then
                ' The guard ends the setter-handler round trip after one pass.
                If Not cheLink.Checked Then cheLink.Checked = True
                FileDlgOkCaption = BaseApp.GetString("Collega")
            Else
                If cheLink.Checked Then cheLink.Checked = False
                FileDlgOkCaption = BaseApp.GetString("Incorpora")
            End If
            ' Applies the new caption immediately.
            FileDlgOkCaptionForce()
        End Set
    End Property

#End Region

End Class
End Namespace
