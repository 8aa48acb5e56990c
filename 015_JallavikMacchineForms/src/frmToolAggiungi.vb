' Collects how many items to add, whether they are chapters, where to put them and which numbering
' style to use, then passes these choices to listeners through the eOKClicked event. The OK button
' is enabled only while the quantity box and both drop-down lists hold valid input. Clicking OK
' turns the list indexes into an eOKClickedEventArgs and raises the event. The numbering style is
' kept in TipoNumerazione. The options menu items set it through Tags that the constructor assigns
' before any click can read them.
Imports Jallavik.Macchine.Core.UI

Public Class frmToolAggiungi
    Public Event eOKClicked(ByVal sender As Object, ByVal e As eOKClickedEventArgs)

    ''' <summary>
    ''' Stays Automatica until a numbering menu item is clicked. It is not reset when the event is
    ''' raised.
    ''' </summary>
    Public TipoNumerazione As enTipoNumerazione = enTipoNumerazione.Automatica

    Private Sub frmToolAggiungi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


    ''' <summary>
    ''' OK is enabled only when the quantity is a whole number that fits an Integer and both lists have a selection.
    ''' </summary>
    Private Function priAbilitaOK() As Boolean
        Dim inQta As Integer
        ' And does not short-circuit, so all three tests are evaluated every time. For example,
        ' "3" with both lists selected gives True, while "2.5" or an empty box gives False.
        ' TryParse also accepts "-1".
        Return (Integer.TryParse(Me.txtQta.Text, inQta) And Me.comTipo.SelectedIndex >= 0 And Me.comDove.SelectedIndex >= 0)
    End Function
    Private Sub txtQta_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQta.TextChanged
        Me.buOK.Enabled = priAbilitaOK()
    End Sub

    ''' <summary>
    ''' One handler serves both lists because the OK rule depends on both selections.
    ''' </summary>
    Private Sub comTipo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comTipo.SelectedIndexChanged, comDove.SelectedIndexChanged
        Me.buOK.Enabled = priAbilitaOK()
    End Sub

    Protected Overridable Sub OnOKClicked()
        ' Index 0 of the type list means chapter, and any other index means non-chapter.
        Dim enCapitolo As Boolean = (Me.comTipo.SelectedIndex = 0)
        ' Through buOK this is reached only while TryParse accepts the same text, because every
        ' text change re-evaluates OK.
        Dim inQta As Integer = CInt(Me.txtQta.Text)

        ' Indexes 0, 1 and 2 map to Prima, Dentro and Dopo, and every other index maps to InFondo.
        ' The item order in comDove must therefore follow this mapping.
        Select Case Me.comDove.SelectedIndex
            Case 0
                Dim e As New eOKClickedEventArgs(inQta, enCapitolo, eOKClickedEventArgs.enPosizione.Prima, Me.TipoNumerazione)
                RaiseEvent eOKClicked(Me, e)

            Case 1
                Dim e As New eOKClickedEventArgs(inQta, enCapitolo, eOKClickedEventArgs.enPosizione.Dentro, Me.TipoNumerazione)
                RaiseEvent eOKClicked(Me, e)

            Case 2
                Dim e As New eOKClickedEventArgs(inQta, enCapitolo, eOKClickedEventArgs.enPosizione.Dopo, Me.TipoNumerazione)
                RaiseEvent eOKClicked(Me, e)

            Case Else
                Dim e As New eOKClickedEventArgs(inQta, enCapitolo, eOKClickedEventArgs.enPosizione.InFondo, Me.TipoNumerazione)
                RaiseEvent eOKClicked(Me, e)
        End Select
    End Sub

    Private Sub buOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buOK.Click
        Me.OnOKClicked()
    End Sub


    Public Sub New()
        Me.InitializeComponent()
        ' Mono lays a tool strip text box out at its text box's preferred width, which is 0 while it is empty:
        ' the quantity box keeps the width of the window's layout
        Me.txtQta.TextBox.MinimumSize = New Drawing.Size(CType(New System.ComponentModel.ComponentResourceManager(GetType(frmToolAggiungi)).GetObject("txtQta.Size"), Drawing.Size).Width, 0)

        'imposto i tag dei menù del tipo di numerazione
        Me.mnuNumeri123.Tag = enTipoNumerazione.Automatica
        Me.mnuNumeriABCLower.Tag = enTipoNumerazione.AlfabetoMinuscolo
        Me.mnuNumeriABCUpper.Tag = enTipoNumerazione.AlfabetoMaiuscolo
        Me.mnuNumeriRomaLower.Tag = enTipoNumerazione.RomanoMinuscolo
        Me.mnuNumeriRomaUpper.Tag = enTipoNumerazione.RomanoMaiuscolo
    End Sub

    Private Sub mnuNumeri_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNumeriABCLower.Click, mnuNumeriABCUpper.Click, mnuNumeriRomaLower.Click, mnuNumeriRomaUpper.Click, mnuNumeri123.Click
        ' Every drop-down item is visited so that only the clicked item ends up checked, like a
        ' radio group. Items that are not menu items are skipped. Only the sender's Tag is cast,
        ' and it comes from the constructor.
        For Each m As ToolStripItem In Me.buOpzioni.DropDownItems
            If TypeOf m Is ToolStripMenuItem Then
                Dim mn As ToolStripMenuItem = CType(m, ToolStripMenuItem)
                If sender Is mn Then
                    mn.Checked = True
                    Me.TipoNumerazione = CType(mn.Tag, enTipoNumerazione)
                Else
                    mn.Checked = False
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Carries the user's choices to eOKClicked handlers. Values are fixed at construction and
    ''' exposed read-only.
    ''' </summary>
    Public Class eOKClickedEventArgs
        Inherits System.ComponentModel.CancelEventArgs

        Enum enPosizione
            Prima
            Dentro
            Dopo
            InFondo
        End Enum

        Private iQta As Integer
        Private boCapitolo As Boolean
        Private iPos As enPosizione
        Private iTipoNumerazione As enTipoNumerazione

        Public ReadOnly Property Qta() As Integer
            Get
                Return Me.iQta
            End Get
        End Property
        Public ReadOnly Property Capitolo() As Boolean
            Get
                Return Me.boCapitolo
            End Get
        End Property
        Public ReadOnly Property Posizione() As enPosizione
            Get
                Return Me.iPos
            End Get
        End Property
        Public ReadOnly Property TipoNumerazione() As enTipoNumerazione
            Get
                Return Me.iTipoNumerazione
            End Get
        End Property

        Public Sub New(ByVal Qta As Integer, ByVal Capitolo As Boolean, ByVal Posizione As enPosizione, ByVal TipoNumerazione As enTipoNumerazione)
            MyBase.New()
            Me.iQta = Qta  'Numero di movimenti da fare
            Me.boCapitolo = Capitolo    'capitolo
            Me.iPos = Posizione
            Me.iTipoNumerazione = TipoNumerazione
        End Sub
    End Class
End Class
