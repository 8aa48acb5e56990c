' A dialog that shows an image with a title and a label giving its size. Setting Preview shows the
' image and rewrites the size text in the same step, so the two stay in step. Theming is skipped
' in design mode and when there is no theme manager. panTitolo is the only control exposed for
' title styling.
Namespace Jallavik.Framework.UI
Public Class frmImagePreview
    Implements App.IAppWinStyle

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent()
        If Not App.BaseApp.DesignMode AndAlso App.BaseApp.Current.ThemeMan IsNot Nothing Then
            App.BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
        End If
    End Sub

    Public Overridable Property Title() As String
        Get
            Return Me.labJunk.Text
        End Get
        Set(ByVal value As String)
            Me.labJunk.Text = value
        End Set
    End Property

    Public Overridable Property Preview() As Image
        Get
            Return Me.picPreview.Image
        End Get
        Set(ByVal value As Image)
            Me.picPreview.Image = value
            ' The labels come from BaseApp.GetString. A 640x480 image gives two lines, the
            ' "Larghezza" text with 640 and the "Altezza" text with 480; setting Nothing clears
            ' the text.
            If value IsNot Nothing Then
                Me.labData.Text = String.Format(App.BaseApp.GetString("Larghezza") & ": {0}" & Environment.NewLine & App.BaseApp.GetString("Altezza") & ": {1}", value.Width, value.Height)
            Else
                Me.labData.Text = String.Empty
            End If
        End Set
    End Property

    ''' <summary>
    ''' Controlli su cui applicare lo stile di pagina.
    ''' </summary>
    ReadOnly Property TitleControls() As Control() Implements App.IAppWinStyle.TitleControls
        Get
            Return New Control() {Me.panTitolo}
        End Get
    End Property
End Class
End Namespace
