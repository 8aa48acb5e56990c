Imports Jallavik.Framework
Imports Jallavik.Framework.App

Public Class frmResourceWait
    Implements IAppWinStyle

    ''' <summary>
    ''' Skipped in the designer; without a theme manager only the font correction runs.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        '20201006 Ok, personalizzato il form
        If Not BaseApp.DesignMode Then
            'handle application style
            If BaseApp.Current.ThemeMan IsNot Nothing Then
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If
            'correct font size
            BaseApp.FixDefaultFont(Me.Controls)
        End If
        '/20201006 Ok, personalizzato il form

    End Sub

    ''' <summary>
    ''' Only the title band panel is exposed as a title control; its label and icon are its
    ''' children.
    ''' </summary>
    Public ReadOnly Property TitleControls As System.Windows.Forms.Control() Implements Framework.App.IAppWinStyle.TitleControls
        Get
            Return New Control() {Me.panTitolo}
        End Get
    End Property

End Class
