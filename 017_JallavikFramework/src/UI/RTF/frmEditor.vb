' Edits rich text in a form and returns it through the Rtf property. The caller sets Rtf before
' showing the form; on load it is copied into an rtfEditor built in the constructor outside design
' mode, and OK copies the editor's content back.
Namespace Jallavik.Framework.UI.RTF
Public Class frmEditor

    Private ediNote As rtfEditor
    Private mnuContesto As ToolStripMenuItem
    ''' <summary>
    ''' Starts empty, so reading Rtf never returns Nothing unless a caller assigns it.
    ''' </summary>
    Private sRtf As String = String.Empty

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Localizable(False), _
    System.ComponentModel.Browsable(False)> _
    Public Property Rtf() As String
        Get
            Return Me.sRtf
        End Get
        Set(ByVal value As String)
            Me.sRtf = value
        End Set
    End Property

    Private Sub frmEditor_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Rtf must be set before Load to appear in the editor.
        Me.ediNote.Rtf = Me.Rtf
    End Sub

    Private Sub buOK_Click(sender As Object, e As EventArgs) Handles buOK.Click

        ' Checks plain text, so formatting-only content becomes an empty string rather than RTF
        ' markup.
        If Not String.IsNullOrEmpty(Me.ediNote.Text) Then
            Me.Rtf = ediNote.Rtf
        Else
            Me.Rtf = String.Empty
        End If

    End Sub

    Private Sub buDelete_Click(sender As Object, e As EventArgs) Handles buDelete.Click
        ' Rtf itself keeps its value until OK is clicked.
        Me.ediNote.Rtf = String.Empty
    End Sub

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        Me.InitializeComponent()

        ' Se non è in esecuzione in modalità progettazione continua
        If Not Framework.App.BaseApp.DesignMode Then

            ' Impostazione del font
            Framework.App.BaseApp.FixDefaultFont(Me.Controls)

            ' Inizializza eventuali componenti aggiunti
            Me.InitializeMoreComponent()

        End If

    End Sub

    Private Sub InitializeMoreComponent()

        ' Sospende il layout
        Me.SuspendLayout()

        ' Creation or setup failures are logged and swallowed; layout resumes either way.
        Try

            Me.ediNote = New rtfEditor
            Me.panEditor.Controls.Add(Me.ediNote)

            Me.ediNote.Dock = DockStyle.Fill
            Me.ediNote.VisibleInsertModels = False
            Me.ediNote.VisibleExternalEditor = False
            Me.ediNote.SetChecker(App.BaseApp.Current.MySpellChecker)
            Me.ediNote.SetMenu(Me.mnuContesto)

        Catch ex As Exception

            App.BaseApp.Current.GlobalLogger.Append(ex)

        Finally

            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Try

    End Sub

End Class
End Namespace
