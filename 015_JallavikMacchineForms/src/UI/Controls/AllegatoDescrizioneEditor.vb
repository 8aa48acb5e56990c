' Two partial user controls for editing a description: one shows an image in a picture box next to
' a one-line caption box, the other hosts a rich-text editor under a title and icon. Each
' constructor runs InitializeComponent and then, outside design mode only, builds its editing
' element in code and sets localized captions through BaseApp.GetString. Both expose the text
' through Testo and raise UserChangedText only for changes made while the editing element has
' focus: GotFocus attaches a text-changed handler and LostFocus detaches it. EnableControls keeps
' a flag that makes the editor read-only and suppresses the event.
Imports System.drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.UI.Controls
Imports Jallavik.Framework.UI.Tabs
Imports Jallavik.Framework.UI.Controls.TreeList
Imports Jallavik.Framework.UI.Bars

Namespace UI.Controls

    Partial Public Class ucImmagineAllegataDescrizioneEditor

#Region " Costruttore "

        Public Sub New()
            InitializeComponent()

            ' In design mode the extra setup is skipped, so txtDS stays Nothing; Testo and
            ' EnableControls check for that.
            If BaseApp.DesignMode = False Then
                InitializeMoreComponent()
            End If
        End Sub

        Private Sub InitializeMoreComponent()
            ' Layout is suspended while items are built and resumed in Finally, so it resumes even
            ' when a step throws.
            Me.SuspendLayout()

            Try
                '
                ' Inizializzo i tabs
                '
                P0.Text = BaseApp.GetString("Anteprima")
                P0.ToolTipText = BaseApp.GetString("Mostra un'anteprima dell'immagine in piccole dimensioni")
                P1.Text = BaseApp.GetString("Formato A4")
                P1.ToolTipText = BaseApp.GetString("Mostra l'immagine grande da stampare sul report immagini")
                '
                ' Inizializzo le barre
                '
                Me.labDS = New ToolStripLabel
                labDS.Name = "labDS"
                labDS.Overflow = ToolStripItemOverflow.Never
                labDS.Size = New System.Drawing.Size(63, 22)
                labDS.Text = BaseApp.GetString("Didascalia") & ":"

                ' The caption box is created here rather than by the designer; MaxLength caps the
                ' caption at 1024 characters.
                Me.txtDS = New Jallavik.Framework.UI.Bars.ToolStripPercentuageTextBox
                Me.txtDS.MaxLength = 1024
                Me.txtDS.Name = "txtDS"
                Me.txtDS.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
                Me.txtDS.Percentuage = 1.0!
                Me.txtDS.Size = New System.Drawing.Size(100, 25)
                ' The focus handlers only attach and detach TextChanged, which is how typing is
                ' told apart from text assigned by code.
                AddHandler Me.txtDS.GotFocus, AddressOf txtDS_GotFocus
                AddHandler Me.txtDS.LostFocus, AddressOf txtDS_LostFocus

                ' The label is added before the box, so it appears to its left in barDS.
                barDS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {labDS, Me.txtDS})
                BaseApp.FixDefaultFont(Me.Controls)
            Catch Ex As Exception
                ' Exceptions are logged and swallowed, so a failure before txtDS is assigned
                ' leaves it Nothing, which the properties below tolerate.
                BaseApp.Current.GlobalLogger.Append(Ex)
            Finally
                Me.ResumeLayout(False)
                Me.PerformLayout()
            End Try
        End Sub
#End Region

#Region " Evento per notificare input di testo "

        Private labDS As System.Windows.Forms.ToolStripLabel
        Private txtDS As Jallavik.Framework.UI.Bars.ToolStripPercentuageTextBox

        Protected Overridable Sub OnUserChangedText()
            ' RaiseEvent also checks for Nothing, so this test only skips the call when nobody
            ' subscribed.
            If (Me.Events("UserChangedText") IsNot Nothing) Then RaiseEvent UserChangedText(Me, EventArgs.Empty)
        End Sub

#Region "Gestione evento"

        ''' <summary>
        ''' Indica che è stato inserito del testo da un utente.
        ''' </summary>
        Public Custom Event UserChangedText As EventHandler(Of EventArgs)
            AddHandler(ByVal value As EventHandler(Of EventArgs))
                ' Handlers live in the component's Events list under the key "UserChangedText";
                ' every accessor and OnUserChangedText must use that same key.
                Dim existing As EventHandler(Of EventArgs) = CType(Me.Events("UserChangedText"), EventHandler(Of EventArgs))
                If existing Is Nothing Then
                    Me.Events.AddHandler("UserChangedText", value)
                    Return
                End If
                ' Combine builds a multicast delegate; subscribing the same handler twice makes it
                ' run twice per change.
                Me.Events("UserChangedText") = CType([Delegate].Combine(existing, value), EventHandler(Of EventArgs))
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of EventArgs))
                Dim existing As EventHandler(Of EventArgs) = CType(Me.Events("UserChangedText"), EventHandler(Of EventArgs))
                If existing Is Nothing Then
                    ' With no stored handler there is nothing to remove, so this call changes
                    ' nothing.
                    Me.Events.RemoveHandler("UserChangedText", value)
                    Return
                End If
                ' Remove takes out the last matching occurrence; removing the only handler yields
                ' Nothing, which OnUserChangedText then treats as no subscribers.
                Me.Events("UserChangedText") = CType([Delegate].Remove(existing, value), EventHandler(Of EventArgs))
            End RemoveHandler

            RaiseEvent(ByVal sender As System.Object, ByVal e As EventArgs)
                ' Subscribers run synchronously, in subscription order, on the thread that changed
                ' the text.
                Dim handlers As EventHandler(Of EventArgs) = CType(Me.Events("UserChangedText"), EventHandler(Of EventArgs))
                If handlers IsNot Nothing Then
                    handlers.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#End Region

#Region " Business properties e methods "

        Private boEnableControls As Boolean = True
        ''' <summary>
        ''' Indica lo stato di abilita del control (di default true)
        ''' </summary>
        Public Property EnableControls() As Boolean
            Get
                Return boEnableControls
            End Get
            Set(ByVal value As Boolean)
                ' Assigning the current value does nothing, so the box is not touched needlessly.
                If boEnableControls = value Then Return
                boEnableControls = value

                ' txtDS exists only after InitializeMoreComponent has run, so the flag is stored and
                ' applied only when the box exists.
                If Me.txtDS IsNot Nothing Then Me.txtDS.ReadOnly = value = False
            End Set
        End Property

        Private imaAnteprima As Image
        ''' <summary>
        ''' Imposta il valore dell'immagine
        ''' </summary>
        Public Property Anteprima() As Image
            Get
                Return imaAnteprima
            End Get
            Set(ByVal Value As Image)
                imaAnteprima = Value

                ' The image is stored regardless but shown only when P0 is selected; otherwise
                ' T1_SelectedTabChanged shows it later.
                If T1.SelectedTab Is P0 Then picAllegato.Image = imaAnteprima
            End Set
        End Property

        Private imaOggetto As Image
        ''' <summary>
        ''' Imposta il valore dell'immagine
        ''' </summary>
        Public Property Oggetto() As Image
            Get
                Return imaOggetto
            End Get
            Set(ByVal Value As Image)
                imaOggetto = Value

                ' Same rule as Anteprima, for P1.
                If T1.SelectedTab Is P1 Then picAllegato.Image = imaOggetto
            End Set
        End Property

        ''' <summary>
        ''' Imposta il testo dell'editor
        ''' </summary>
        Public Property Testo() As String
            Get
                ' Returns an empty string in design mode or when setup failed before the box was
                ' created.
                If Me.txtDS Is Nothing Then Return String.Empty
                Return Me.txtDS.Text
            End Get
            Set(ByVal value As String)
                ' Text assigned here while the box is unfocused does not raise UserChangedText,
                ' because TextChanged is attached only during focus.
                If Me.txtDS IsNot Nothing Then Me.txtDS.Text = value
            End Set
        End Property

#End Region

#Region " Implementazione "

        ''' <summary>
        ''' Shows the stored image matching the selected tab; any other tab, or no tab, clears the
        ''' picture box. Switching to P1 with Oggetto set to Nothing also leaves it empty.
        ''' </summary>
        Private Sub T1_SelectedTabChanged(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.Tabs.SelectedTabChangedEventArgs) Handles T1.SelectedTabChanged
            If T1.SelectedTab Is P0 Then
                picAllegato.Image = Me.Anteprima
            ElseIf T1.SelectedTab Is P1 Then
                picAllegato.Image = Me.Oggetto
            Else
                picAllegato.Image = Nothing
            End If
        End Sub

        Private Sub txtDS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
            ' When editing is disabled no handler is attached, so focusing the box never leads to
            ' UserChangedText.
            If boEnableControls = False Then Exit Sub

            ' Removing before adding keeps at most one handler attached, even if GotFocus fires
            ' twice without a LostFocus in between.
            RemoveHandler Me.txtDS.TextChanged, AddressOf txtDS_TextChanged
            AddHandler Me.txtDS.TextChanged, AddressOf txtDS_TextChanged
        End Sub

        Private Sub txtDS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
            ' Removing a handler that is not attached is a no-op, so this needs no flag check.
            RemoveHandler Me.txtDS.TextChanged, AddressOf txtDS_TextChanged
        End Sub

        Private Sub txtDS_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            ' The flag is checked again because EnableControls can become False while the box has
            ' focus and the handler is still attached.
            If boEnableControls = False Then Exit Sub

            OnUserChangedText()
        End Sub

#End Region

    End Class

    Partial Public Class ucSchedaDescrizioneEditor

#Region " Costruttore "

        Public Sub New()
            InitializeComponent()

            ' Here the font fix runs before the editor is created, whereas the image control runs
            ' it after building its bar items.
            If BaseApp.DesignMode = False Then
                BaseApp.FixDefaultFont(Me.Controls)
                InitializeMoreComponent()
            End If
        End Sub

        Private Sub InitializeMoreComponent()
            Me.SuspendLayout()

            Try
                '
                ' Titolo: Scheda
                '
                labScheda.Text = BaseApp.GetString("Scheda")

                rtfInternalEditor = New Jallavik.Framework.UI.RTF.rtfEditor
                rtfInternalEditor.Name = "rtfEditor"
                ' The editor uses the application's shared spell checker.
                rtfInternalEditor.SetChecker(BaseApp.Current.MySpellChecker)
                ' The field initializer has already set the flag to True, so the editor starts
                ' editable.
                rtfInternalEditor.ReadOnlyText = EnableControls = False
                rtfInternalEditor.Rtf = String.Empty
                rtfInternalEditor.SetMenu(Nothing)

                AddHandler rtfInternalEditor.GotFocus, AddressOf rtfEditor_GotFocus
                AddHandler rtfInternalEditor.LostFocus, AddressOf rtfEditor_LostFocus
                ' The editor is placed in panEditor and docked to fill it, so it resizes with the
                ' panel.
                panEditor.Controls.Add(rtfInternalEditor)
                rtfInternalEditor.Dock = DockStyle.Fill

            Catch Ex As Exception
                ' Logged and swallowed like the image control; rtfInternalEditor may then stay
                ' Nothing.
                BaseApp.Current.GlobalLogger.Append(Ex)
            Finally
                Me.ResumeLayout(False)
                Me.PerformLayout()
            End Try
        End Sub
#End Region

#Region " Evento per notificare input di testo "

        Protected Overridable Sub OnUserChangedText()
            If (Me.Events("UserChangedText") IsNot Nothing) Then RaiseEvent UserChangedText(Me, EventArgs.Empty)
        End Sub

#Region "Gestione evento"

        ''' <summary>
        ''' Indica che è stato inserito del testo da un utente.
        ''' </summary>
        Public Custom Event UserChangedText As EventHandler(Of EventArgs)
            AddHandler(ByVal value As EventHandler(Of EventArgs))
                Dim existing As EventHandler(Of EventArgs) = CType(Me.Events("UserChangedText"), EventHandler(Of EventArgs))
                If existing Is Nothing Then
                    Me.Events.AddHandler("UserChangedText", value)
                    Return
                End If
                Me.Events("UserChangedText") = CType([Delegate].Combine(existing, value), EventHandler(Of EventArgs))
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of EventArgs))
                Dim existing As EventHandler(Of EventArgs) = CType(Me.Events("UserChangedText"), EventHandler(Of EventArgs))
                If existing Is Nothing Then
                    Me.Events.RemoveHandler("UserChangedText", value)
                    Return
                End If
                Me.Events("UserChangedText") = CType([Delegate].Remove(existing, value), EventHandler(Of EventArgs))
            End RemoveHandler

            RaiseEvent(ByVal sender As System.Object, ByVal e As EventArgs)
                Dim handlers As EventHandler(Of EventArgs) = CType(Me.Events("UserChangedText"), EventHandler(Of EventArgs))
                If handlers IsNot Nothing Then
                    handlers.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#End Region

#Region " Business properties e methods "

        <Browsable(False), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property InternalEditor() As Jallavik.Framework.UI.RTF.rtfEditor
            Get
                ' Returns Nothing in design mode or when creating the editor failed; callers such
                ' as Testo check for that.
                Return Me.rtfInternalEditor
            End Get
        End Property
        Private rtfInternalEditor As Jallavik.Framework.UI.RTF.rtfEditor
        ''' <summary>
        ''' Imposta l'icona dell'editor
        ''' </summary>
        Public Property Icona() As Image
            Get
                Return Me.picIcona.Image
            End Get
            Set(ByVal Value As Image)
                ' Stored directly on picIcona, with no copy kept in this class.
                Me.picIcona.Image = Value
            End Set
        End Property

        ''' <summary>
        ''' Imposta il titolo dell'editor
        ''' </summary>
        Public Property Scheda() As String
            Get
                Return labScheda.Text
            End Get
            Set(ByVal Value As String)
                labScheda.Text = Value
            End Set
        End Property

        Private boEnableControls As Boolean = True
        ''' <summary>
        ''' Indica lo stato di abilita del control (di default true)
        ''' </summary>
        Public Property EnableControls() As Boolean
            Get
                Return boEnableControls
            End Get
            Set(ByVal value As Boolean)
                If boEnableControls = value Then Return
                boEnableControls = value

                If rtfInternalEditor IsNot Nothing Then
                    ' Read-only follows the inverse of the flag: False makes the editor read-only.
                    rtfInternalEditor.ReadOnlyText = value = False
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reads and writes RTF markup rather than plain text; with no editor, the getter returns
        ''' an empty string and the setter does nothing.
        ''' </summary>
        Public Property Testo() As String
            Get
                If InternalEditor IsNot Nothing Then
                    Return InternalEditor.Rtf
                End If
                Return String.Empty
            End Get
            Set(ByVal value As String)
                If InternalEditor IsNot Nothing Then
                    InternalEditor.Rtf = value
                End If
            End Set
        End Property

#End Region

#Region " Implementazione "

        Private Sub rtfEditor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
            If EnableControls = False Then Exit Sub
            ' Remove then Add keeps exactly one RTFTextChanged handler attached during focus, so
            ' each change raises UserChangedText once.
            RemoveHandler InternalEditor.RTFTextChanged, AddressOf rtfEditor_RTFTextChanged
            AddHandler InternalEditor.RTFTextChanged, AddressOf rtfEditor_RTFTextChanged
        End Sub

        Private Sub rtfEditor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
            If EnableControls = False Then Exit Sub
            ' Detaching on focus loss keeps later changes, including Testo assignments, from being
            ' reported as user input.
            RemoveHandler InternalEditor.RTFTextChanged, AddressOf rtfEditor_RTFTextChanged
        End Sub

        Private Sub rtfEditor_RTFTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            ' Rechecked because the flag may turn False while the editor is focused and the
            ' handler is attached.
            If EnableControls = False Then Exit Sub
            OnUserChangedText()
        End Sub

#End Region

    End Class


End Namespace
