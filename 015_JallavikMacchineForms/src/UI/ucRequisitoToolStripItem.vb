' A tool strip item that hosts a TableLayoutPanel showing a requisito's code and title through two
' labels, exposed as Codice and Titolo.
Namespace UI
Partial Class ucRequisitoToolStripItem

    Public Sub New()
        MyBase.New(New System.Windows.Forms.TableLayoutPanel)

        ' panMain is assigned before InitializeComponent, so the designer code fills the hosted
        ' panel.
        panMain = Me.Control

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Reads and writes labCodice's text directly, with no separate stored value.
    ''' </summary>
    Public Property Codice() As String
        Get
            Return labCodice.Text
        End Get
        Set(ByVal value As String)
            labCodice.Text = value
        End Set
    End Property

    Public Property Titolo() As String
        Get
            Return labTitolo.Text
        End Get
        Set(ByVal value As String)
            labTitolo.Text = value
        End Set
    End Property

    Protected Overrides Sub OnSubscribeControlEvents(ByVal control As System.Windows.Forms.Control)
        MyBase.OnSubscribeControlEvents(control)

    End Sub

    Protected Overrides Sub OnUnsubscribeControlEvents(ByVal control As System.Windows.Forms.Control)
        MyBase.OnUnsubscribeControlEvents(control)

    End Sub


End Class
End Namespace
