Namespace Jallavik.Framework.UI

    Partial Class ucDBTreeView

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            '' Inizio codice generato da Windows Form Designer

            ''
            '' Questo metodo e' richiesto da Windows Form Designer
            '' E non deve essere modificato utilizzando l'editor
            ''
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
            '' Fine codice generato da Windows Form Designer
        End Sub

        Private components As System.ComponentModel.Container = Nothing

        '' Questo metodo e' richiesto da Windows Form Designer
        '' E non deve essere modificato utilizzando l'editor
        ''
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            components = New System.ComponentModel.Container
        End Sub

    End Class

End Namespace
