' Hosts an ExtendedRichTextBox inside panMain and surrounds it with a format toolbar, a context
' menu, file, print, picture, model and spell-check commands, and DataGridView editing-control
' support. Toolbar buttons, combos, keyboard shortcuts and menu items all lead into a small set of
' public commands (FontStyleSwitch, FontName, FontSize, Justify, Bullet and others). These
' commands act on the editor's current selection and report whether the Rtf string changed.
' LockFormat is the shared switch: True detaches the toolbar and editor handlers, so programmatic
' changes to text or toolbar state do not loop back into formatting calls, and False reattaches
' them. Selection changes refresh the toolbar through priUPDToolbar; text changes surface as
' TextChanged and RTFTextChanged and, inside a grid, as a dirty current cell and a taller row. The
' constructor must create the editor before LockFormat is first toggled, and SetMenu must run
' before the right-click popup can show the strip menu.
#Region " Imports "

Imports Jallavik.Framework.Core.UI
Imports Jallavik.Framework.UI.Controls.RTFToolbar

Imports Itenso.Rtf.Interpreter

#End Region

Namespace Jallavik.Framework.UI.RTF
''' <summary>
''' Controllo editor di etesti RTF
''' </summary>
Partial Public Class rtfEditor
    Implements IDataGridViewEditingControl

#Region " Costanti "

    ''' <summary>
    ''' Pixel-area limit (width times height) used by proResizePicture. A 600 x 500 picture gives
    ''' 300000, which is above the limit, so it is shrunk; 500 x 400 gives 200000 and passes
    ''' unchanged.
    ''' </summary>
    Public Const MAX_PICTURE_AREA As Integer = 250000 '500*500

#End Region

#Region " Variabili "

    ''' <summary>
    ''' Holds the installed font families. Its Families array is the data source of the font-name
    ''' combo, so the combo items are FontFamily objects, and FontName, FontSize and FontStyleSwitch
    ''' cast SelectedItem back to that type.
    ''' </summary>
    Private colInstalledFonts As System.Drawing.Text.InstalledFontCollection = Nothing

    ''' <summary>
    ''' The inner editor that every command acts on, exposed through MyRTF. It stays Nothing in
    ''' design mode, which is why most members test MyRTF before using it.
    ''' </summary>
    Private rtfText As ExtendedRichTextBox = Nothing
    ''' <summary>
    ''' Spell checker supplied from outside through SetChecker; SpellCheck does nothing while it is
    ''' Nothing.
    ''' </summary>
    Private cChecker As NetSpell.SpellChecker.Spelling = Nothing

    ''' <summary>
    ''' Filled by SetMenu with mnuContesto's item collection, so items added through it land
    ''' directly in the strip menu.
    ''' </summary>
    Private mnuRiferimenti As System.Windows.Forms.ToolStripItemCollection = Nothing

    ''' <summary>
    ''' These shadow the control's focus events. They are raised from the inner editor's focus
    ''' events, wired in proInit, with the inner editor as sender rather than this control.
    ''' </summary>
    Public Shadows Event GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Shadows Event LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region " Proprieta' "

    ''' <summary>
    ''' Empty legacy context menu assigned to the inner editor in proInit. Its Popup event only
    ''' serves as the trigger that shows the mnuContesto strip at the cursor.
    ''' </summary>
    Private WithEvents mnuContestoOLD As System.Windows.Forms.ContextMenu = Nothing

    ''' <summary>
    ''' Backing field of LockFormat. It starts False, so the constructor's first True/False pair
    ''' performs the first attachment of the handlers.
    ''' </summary>
    Private boLockFormat As Boolean = False

    ''' <summary>
    ''' Backing field of RtfEmpty: the document loaded whenever an empty value is set or the editor
    ''' starts empty.
    ''' </summary>
    Private sRtfEmpty As String = String.Empty

    ''' <summary>
    ''' Read by the constructor to decide whether proInit places the editor in the panel.
    ''' </summary>
    Private boIncludiRTF As Boolean = True

    ''' <summary>
    ''' Created lazily by the CommandDelegate setter. It maps a command name to the handler chain
    ''' run before that insert.
    ''' </summary>
    Private dicCommandDelegate As Dictionary(Of String, EventHandler(Of EventArgs))

    ''' <summary>
    ''' Guards SetMenu so the context menu items are built only once; a second build would add every
    ''' item again.
    ''' </summary>
    Private boInitMenu As Boolean = False


#End Region

#Region " Evento OnTextChanged "

    ''' <summary>
    ''' State for the IDataGridViewEditingControl implementation. The grid reference also decides,
    ''' in OnTextChanged, whether edits mark the cell dirty and resize the row.
    ''' </summary>
    Protected grdEditingControlDataGridView As DataGridView = Nothing
    Protected iEditingControlRowIndex As Integer = 0
    Protected boEditingControlValueChanged As Boolean = False
    Protected boRepositionEditingControlOnValueChange As Boolean = True


    ''' <summary>
    ''' Runs for direct Text changes and, through rtfText_TextChanged, for edits in the inner
    ''' editor. Inside a grid it flags the value as changed so the grid commits it, and grows the
    ''' current row when SuggestedSize exceeds its height: a row 40 high with SuggestedSize 60
    ''' becomes 82. Rows are never shrunk here. The base call raises this control's own TextChanged.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        If Not Me.EditingControlDataGridView Is Nothing Then

            'Set EditingControlValueChanged = true so that the current cell value will be saved in the EditingControlValue property
            Me.EditingControlValueChanged = True

            'Notify the DataGridView that its underlying value has been changed (to be called when an editing control'value is changed)
            Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)


            Dim iMyHeight As Integer = Me.EditingControlDataGridView.CurrentRow.Height
            Dim iMySuggestedSize As Integer = Me.SuggestedSize

            If iMySuggestedSize > iMyHeight Then
                Me.EditingControlDataGridView.CurrentRow.Height = iMySuggestedSize + 22
            End If

        End If

        MyBase.OnTextChanged(e)
    End Sub

#Region " Nuovo Evento "

    ''' <summary>
    ''' Handlers are kept in the component's Events list under the key "RTFTextChanged". The first
    ''' subscriber goes in through Events.AddHandler, and later ones are combined into the stored
    ''' delegate, so subscribers run in subscription order.
    ''' </summary>
    Public Custom Event RTFTextChanged As EventHandler
        AddHandler(ByVal value As EventHandler)
            Dim hndOld As EventHandler = DirectCast(Me.Events("RTFTextChanged"), EventHandler)
            If hndOld Is Nothing Then
                Me.Events.AddHandler("RTFTextChanged", value)
                Return
            End If
            Me.Events("RTFTextChanged") = DirectCast([Delegate].Combine(hndOld, value), EventHandler)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            ' Removing the last handler leaves Nothing stored for the key, which OnRTFTextChanged
            ' treats as having no subscribers.
            Dim hndOld As EventHandler = DirectCast(Me.Events("RTFTextChanged"), EventHandler)
            If hndOld Is Nothing Then
                Me.Events.RemoveHandler("RTFTextChanged", value)
                Return
            End If
            Me.Events("RTFTextChanged") = DirectCast([Delegate].Remove(hndOld, value), EventHandler)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As System.EventArgs)
            ' The sender is passed through unchanged; OnRTFTextChanged supplies the inner editor,
            ' not this control.
            Dim hndEvent As EventHandler = DirectCast(Me.Events("RTFTextChanged"), EventHandler)
            If hndEvent IsNot Nothing Then
                hndEvent.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event


    ''' <summary>
    ''' Raised after every edit in the inner editor (through rtfText_TextChanged) and by
    ''' ShowExternalEditor after an external change. It is not raised by programmatic Rtf or
    ''' RtfOrText loads, because rtfText_TextChanged is detached while LockFormat is True. Handlers
    ''' receive MyRTF as sender.
    ''' </summary>
    Protected Overridable Sub OnRTFTextChanged(ByVal e As System.EventArgs)
        If Me.Events("RTFTextChanged") IsNot Nothing Then
            RaiseEvent RTFTextChanged(MyRTF, e)
        End If
    End Sub

#End Region

#End Region

#Region " Proprieta' Protette "

    ''' <summary>
    ''' Uses the same Events-list pattern as RTFTextChanged, keyed "eFontNameFocus". It is raised
    ''' with this control as sender when the font-name combo gains focus.
    ''' </summary>
    Public Custom Event eFontNameFocus As EventHandler
        AddHandler(ByVal value As EventHandler)
            Dim hndOld As EventHandler = DirectCast(Me.Events("eFontNameFocus"), EventHandler)
            If hndOld Is Nothing Then
                Me.Events.AddHandler("eFontNameFocus", value)
                Return
            End If
            Me.Events("eFontNameFocus") = DirectCast([Delegate].Combine(hndOld, value), EventHandler)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            Dim hndOld As EventHandler = DirectCast(Me.Events("eFontNameFocus"), EventHandler)
            If hndOld Is Nothing Then
                Me.Events.RemoveHandler("eFontNameFocus", value)
                Return
            End If
            Me.Events("eFontNameFocus") = DirectCast([Delegate].Remove(hndOld, value), EventHandler)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim hndEvent As EventHandler = DirectCast(Me.Events("eFontNameFocus"), EventHandler)
            If hndEvent IsNot Nothing Then
                hndEvent.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Raises only when at least one handler is stored under the key.
    ''' </summary>
    Protected Overridable Sub OnFontNameFocus(ByVal e As System.EventArgs)
        If Me.Events("eFontNameFocus") IsNot Nothing Then
            RaiseEvent eFontNameFocus(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of eFontNameFocus for the font-size combo, keyed "eFontSizeFocus" and raised
    ''' from comFontSize_GotFocus.
    ''' </summary>
    Public Custom Event eFontSizeFocus As EventHandler
        AddHandler(ByVal value As EventHandler)
            Dim hndOld As EventHandler = DirectCast(Me.Events("eFontSizeFocus"), EventHandler)
            If hndOld Is Nothing Then
                Me.Events.AddHandler("eFontSizeFocus", value)
                Return
            End If
            Me.Events("eFontSizeFocus") = DirectCast([Delegate].Combine(hndOld, value), EventHandler)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            Dim hndOld As EventHandler = DirectCast(Me.Events("eFontSizeFocus"), EventHandler)
            If hndOld Is Nothing Then
                Me.Events.RemoveHandler("eFontSizeFocus", value)
                Return
            End If
            Me.Events("eFontSizeFocus") = DirectCast([Delegate].Remove(hndOld, value), EventHandler)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim hndEvent As EventHandler = DirectCast(Me.Events("eFontSizeFocus"), EventHandler)
            If hndEvent IsNot Nothing Then
                hndEvent.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Protected Overridable Sub OnFontSizeFocus(ByVal e As System.EventArgs)
        If Me.Events("eFontSizeFocus") IsNot Nothing Then
            RaiseEvent eFontSizeFocus(Me, e)
        End If
    End Sub

#End Region

#Region " Proprieta' Controllo "

    ''' <summary>
    ''' Passing an empty string makes the other constructor fall back to its built-in empty
    ''' document.
    ''' </summary>
    Public Sub New()
        Me.New(String.Empty)
    End Sub

    ''' <summary>
    ''' Steps run in the order the handlers need. The inner editor is created before LockFormat is
    ''' first set, because the LockFormat setter detaches and attaches handlers on MyRTF. Everything
    ''' after InitializeComponent is skipped in design mode, which leaves MyRTF Nothing. IncludiRTF
    ''' is Overridable and is read here, so a derived class whose override returns False keeps the
    ''' editor out of the panel.
    ''' </summary>
    Public Sub New(ByVal sRtfEmptyNEW As String)

        'Chiamata necessaria per la finestra di progettazione.
        InitializeComponent()

        'Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        If Not App.BaseApp.DesignMode Then

            'Carica le dimensioni standard dei caratteri
            Dim arrFontSizes As Object() = New Object() {8, 9, 10, 11, 12, 14, 16, 18, 20, 22, 24, 26, 28, 36, 48, 72}

            'Carica i caratteri installati
            colInstalledFonts = New System.Drawing.Text.InstalledFontCollection()


            'Crea il nuovo editor
            rtfText = New ExtendedRichTextBox()

            mnuContestoOLD = New System.Windows.Forms.ContextMenu()

            'Se non riceve il Testo RTF di default lo inizializza con una riga vuota
            If String.IsNullOrEmpty(sRtfEmptyNEW) Then
                ' Built-in empty document with one empty paragraph, used when the caller gives no
                ' template. Its \fs16 sets the starting size to 8 points, because RTF font sizes
                ' are written in half-points.
                sRtfEmpty = "{\rtf1\ansi\ansicpg1252\deff0\deflang1040{\fonttbl{\f0\fnil\fcharset0 Tahoma;}}" & _
                    Environment.NewLine & _
                    "{\*\generator Jallavik.Framework.UI.RTF.rtfEditor;}\viewkind4\uc1\pard\qj\f0\fs16\par" & _
                    Environment.NewLine & _
                    "}"
            Else
                sRtfEmpty = sRtfEmptyNEW
            End If


            'Il menu numeri 123 non è visibile
            Me.mnuNumeriXXX.Visible = False

            'Imposto la finestra di selezione immagini...
            Me.diaOpen.Title = App.BaseApp.GetString("Scegli l'immagine da inserire nel testo")
            ' Dialog filters come from the application by key. The save dialog reuses the open-RTF
            ' filter, so both list the same file types; FileInsert and FileSave then choose
            ' between RTF and plain text by extension.
            Me.diaOpen.Filter = App.BaseApp.Current.GetDialogFilter("PIC")

            'Imposto la finestra fi selezione file RTF
            Me.diaOpenRTF.Title = App.BaseApp.GetString("Scegli il file da inserire in fondo al testo")
            Me.diaOpenRTF.Filter = App.BaseApp.Current.GetDialogFilter("WRI")

            'Imposto la finestra fi salvataggio file RTF
            Me.diaSaveRTF.Title = App.BaseApp.GetString("Scegli dove salvare il testo")
            Me.diaSaveRTF.Filter = Me.diaOpenRTF.Filter

            ' LockFormat is True while the combos are filled, so binding and filling them cannot
            ' reach FontName or FontSize. The False that follows is also the first point at which
            ' the toolbar and editor handlers get attached.
            Me.LockFormat = True

            'Carica i Font
            Me.comFontName.ComboBox.DataSource = Me.colInstalledFonts.Families
            Me.comFontName.ComboBox.DisplayMember = "Name"

            'Carica le dimensioni standard
            Me.comFontSize.ComboBox.Items.AddRange(arrFontSizes)

            Me.LockFormat = False

            ' proInit places and configures the editor. priUPDToolbar then syncs the buttons and
            ' combos with the initial selection.
            If Me.IncludiRTF Then proInit()

            'Aggiorna il toolbar
            priUPDToolbar()
        End If


    End Sub

#Region " MyRTF "

    ''' <summary>
    ''' Editor
    ''' </summary>
    Protected Overridable ReadOnly Property MyRTF() As ExtendedRichTextBox
        Get
            Return rtfText
        End Get
    End Property

#End Region

#Region " MyOLDContextMenu "

    ''' <summary>
    ''' Menu contestuale
    ''' </summary>
    Protected Friend Overridable ReadOnly Property MyOLDContextMenu() As ContextMenu
        Get
            Return Me.mnuContestoOLD
        End Get
    End Property

#End Region

#Region " MyContextMenu "

    ''' <summary>
    ''' Menu contestuale
    ''' </summary>
    Protected Friend Overridable ReadOnly Property MyContextMenu() As ContextMenuStrip
        Get
            Return Me.mnuContesto
        End Get
    End Property

#End Region

#Region " LockFormat "

    ''' <summary>
    ''' Locks or unlocks the Format Toolbar
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property LockFormat() As Boolean
        Get
            Return boLockFormat
        End Get
        Protected Set(ByVal Value As Boolean)



            ' Acts only on a real change, so repeated True calls do not remove twice and repeated
            ' False calls do not attach duplicate handlers. The flag is not counted: whichever
            ' call sets False first reattaches everything, even if an outer caller set True
            ' earlier.
            If (boLockFormat <> Value) Then
                If (Value = True) Then

                    ' Detaching the editor's SelectionChanged and TextChanged stops priUPDToolbar
                    ' and the change events while text is loaded. Detaching the combo handlers
                    ' stops toolbar refreshes from reapplying fonts. Handlers wired with Handles,
                    ' such as buFontDialog and buFontColor, stay attached.
                    RemoveHandler MyRTF.SelectionChanged, AddressOf rtfText_SelectionChanged
                    RemoveHandler MyRTF.TextChanged, AddressOf rtfText_TextChanged
                    RemoveHandler MyRTF.KeyDown, AddressOf rtfText_KeyDown

                    RemoveHandler Me.buBold.Click, AddressOf buBold_Click
                    RemoveHandler Me.buItalic.Click, AddressOf buItalic_Click
                    RemoveHandler Me.buUnderline.Click, AddressOf buUnderline_Click
                    RemoveHandler Me.comFontName.SelectedIndexChanged, AddressOf comFontName_SelectedIndexChanged
                    RemoveHandler Me.comFontSize.TextChanged, AddressOf comFontSize_TextChanged
                    RemoveHandler Me.buLeft.Click, AddressOf buLeft_Click
                    RemoveHandler Me.buCentre.Click, AddressOf buCentre_Click
                    RemoveHandler Me.buRight.Click, AddressOf buRight_Click
                    RemoveHandler Me.buJustify.Click, AddressOf buJustify_Click

                Else

                    AddHandler Me.buBold.Click, AddressOf buBold_Click
                    AddHandler Me.buItalic.Click, AddressOf buItalic_Click
                    AddHandler Me.buUnderline.Click, AddressOf buUnderline_Click
                    AddHandler Me.comFontName.SelectedIndexChanged, AddressOf comFontName_SelectedIndexChanged
                    AddHandler Me.comFontSize.TextChanged, AddressOf comFontSize_TextChanged
                    AddHandler Me.buLeft.Click, AddressOf buLeft_Click
                    AddHandler Me.buCentre.Click, AddressOf buCentre_Click
                    AddHandler Me.buRight.Click, AddressOf buRight_Click
                    AddHandler Me.buJustify.Click, AddressOf buJustify_Click

                    AddHandler MyRTF.SelectionChanged, AddressOf rtfText_SelectionChanged
                    AddHandler MyRTF.TextChanged, AddressOf rtfText_TextChanged
                    AddHandler MyRTF.KeyDown, AddressOf rtfText_KeyDown

                End If

                boLockFormat = Value

            End If

        End Set
    End Property

#End Region

#Region " Rtf "

    ''' <summary>
    ''' Testo in formato RTF
    ''' </summary>
    Public Property Rtf() As String
        Get
            ' Falls back to RtfEmpty in design mode, when no editor exists.
            If (Not MyRTF Is Nothing) Then
                Return MyRTF.Rtf
            Else
                Return Me.RtfEmpty
            End If
        End Get
        Set(ByVal Value As String)
            ' Loads the value with handlers detached, so setting Rtf neither refreshes the toolbar
            ' mid-load nor raises TextChanged or RTFTextChanged. Empty or Nothing loads RtfEmpty.
            ' A string the editor rejects as RTF throws, and the catch leaves the editor empty
            ' rather than keeping the old content. The caret is placed with Select(1, 0), and the
            ' toolbar is refreshed once after unlocking.
            If (Not MyRTF Is Nothing) Then
                Try
                    LockFormat = True

                    If Not String.IsNullOrEmpty(Value) Then
                        MyRTF.Rtf = Value
                    Else
                        MyRTF.Rtf = Me.RtfEmpty
                    End If

                    MyRTF.Select(1, 0)
                Catch ex As Exception
                    MyRTF.Text = String.Empty
                Finally
                    LockFormat = False
                End Try
                priUPDToolbar()
            End If
        End Set
    End Property

#End Region

#Region " RTFEmpty "

    ''' <summary>
    ''' Contenuto per un RTF vuoto
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property RtfEmpty() As String
        Get
            Return Me.sRtfEmpty
        End Get
        Set(ByVal Value As String)
            ' Changes only what later empty loads use; the current content is not reloaded.
            Me.sRtfEmpty = Value
        End Set
    End Property

#End Region

#Region " Text "

    ''' <summary>
    ''' Testo in semplice
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            ' Plain text of the inner editor, without formatting; empty in design mode.
            ' SuggestedSize counts lines from it.
            If (Not MyRTF Is Nothing) Then
                Return MyRTF.Text
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal Value As String)
            ' Non-empty text replaces the content as plain text; empty input loads RtfEmpty, so
            ' the default font survives. Unlike the Rtf setter, this is not wrapped in LockFormat,
            ' so the editor's TextChanged reaches OnTextChanged and RTFTextChanged.
            If (Not MyRTF Is Nothing) Then
                If Not String.IsNullOrEmpty(Value) Then
                    MyRTF.Text = Value
                Else
                    MyRTF.Rtf = RtfEmpty
                End If
            End If
        End Set
    End Property

#End Region

#Region " RtfOrText "

    ''' <summary>
    ''' Get o set del testo formattato o senza formattazione a seconda dello stato
    ''' della proprietà RTF del form
    ''' </summary>
    <System.ComponentModel.Localizable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
    Public Overridable Property RtfOrText() As String
        Get
            If (Not MyRTF Is Nothing) Then
                Return MyRTF.Rtf
            Else
                Return RtfEmpty
            End If
        End Get
        Set(ByVal Value As String)
            ' Accepts either RTF or plain text. Leading CR, LF, tab and space are trimmed, and the
            ' rest loads as RTF only when it starts with "{\rtf" (ordinal, so case matters): "
            ' {\rtf1 ..." loads as RTF, "Hello" does not. boValore stays False for plain text and
            ' for RTF the editor rejects. In both cases the Finally block loads the untrimmed
            ' value as plain text and rewrites \fs17 to \fs16, that is 8.5 to 8 points. Empty
            ' input loads RtfEmpty.
            Dim boValore As Boolean = False
            If (Not MyRTF Is Nothing) Then
                Try
                    LockFormat = True
                    If Not String.IsNullOrEmpty(Value) Then
                        Dim sTrimmedText As String = Value.TrimStart(Convert.ToChar(13), Convert.ToChar(10), Convert.ToChar(9), Convert.ToChar(32))
                        If sTrimmedText.TrimStart(Convert.ToChar(13), Convert.ToChar(10), Convert.ToChar(9), Convert.ToChar(32)).StartsWith("{\rtf", System.StringComparison.Ordinal) Then
                            MyRTF.Rtf = sTrimmedText
                            boValore = True
                        End If
                    Else
                        MyRTF.Rtf = Me.RtfEmpty

                        boValore = True
                    End If


                    MyRTF.Select(1, 0)
                Catch ex As Exception
                    boValore = False
                Finally
                    If Not boValore Then
                        'Correzione Sostituzione vecchio font
                        MyRTF.Text = Value
                        MyRTF.Rtf = Replace(MyRTF.Rtf, "\fs17", "\fs16")
                    End If
                    LockFormat = False
                End Try
                priUPDToolbar()
            End If
        End Set
    End Property

#End Region

#Region " EnableToolbar "

    ''' <summary>
    ''' Abilita o disabilita il Toolbar
    ''' </summary>
    Public Property EnableToolbar() As Boolean
        Get
            Return Me.barFormat.Enabled
        End Get
        Set(ByVal Value As Boolean)
            Me.barFormat.Enabled = Value
        End Set
    End Property

#End Region

#Region " VisibleToolbar "

    ''' <summary>
    '''  Rende visibile o meno il Toolbar
    ''' </summary>
    Public Property VisibleToolbar() As Boolean
        Get
            ' Also driven by ReadOnlyText, which hides the toolbar whenever the text is read-only.
            Return Me.barFormat.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.barFormat.Visible = Value
        End Set
    End Property

#End Region

#Region " VisibleInsertPictures "

    ''' <summary>
    ''' Abilita o disabilita l'inserimento di immagini
    ''' </summary>
    Public Property VisibleInsertPictures() As Boolean
        Get
            ' Covers only the toolbar picture button. The context-menu picture item follows this
            ' value too, through mnuContestoOLD_Popup.
            Return Me.buAddPicture.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.buAddPicture.Visible = Value
        End Set
    End Property

#End Region

#Region " VisibleInsertModels "

    ''' <summary>
    ''' Abilita o disabilita l'inserimento di modelli
    ''' </summary>
    Public Property VisibleInsertModels() As Boolean
        Get
            ' Only the button's visibility changes; InsertModel itself still works when called.
            Return Me.buTextModels.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.buTextModels.Visible = Value
        End Set
    End Property

#End Region

#Region " VisibleExternalEditor "

    ''' <summary>
    ''' Nasconde o mostra l'editor esterno
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property VisibleExternalEditor() As Boolean
        Get
            ' Also gates ShowExternalEditor, and with it the Ctrl+Alt+F shortcut. It decides
            ' whether SetMenu adds the external-editor menu item, but that is checked only when
            ' SetMenu first runs.
            Return Me.buToolExternalEditor.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.buToolExternalEditor.Visible = Value
        End Set
    End Property

#End Region

#Region " ReadOnlyText "

    ''' <summary>
    ''' Permette o nega la modifica del testo
    ''' </summary>
    Public Property ReadOnlyText() As Boolean
        Get
            ' Reports True when no editor exists, so a design-mode control looks read-only.
            If (Not MyRTF Is Nothing) Then
                Return MyRTF.ReadOnly
            Else
                Return True
            End If
        End Get
        Set(ByVal boRead As Boolean)
            ' Read-only also hides the toolbar. While it is set, rtfText_KeyDown ignores every
            ' shortcut, and mnuContestoOLD_Popup hides or disables the editing items.
            If (Not MyRTF Is Nothing) Then
                MyRTF.ReadOnly = boRead
                Me.VisibleToolbar = Not boRead
            End If
        End Set
    End Property

#End Region

#Region " IncludiRTF "

    ''' <summary>
    ''' Overridable and read by the constructor, where it decides whether proInit runs.
    ''' </summary>
    Public Overridable Property IncludiRTF() As Boolean
        Get
            Return boIncludiRTF
        End Get
        Set(ByVal value As Boolean)
            boIncludiRTF = value
        End Set
    End Property

#End Region

#Region " CommandDelegate "

    ''' <summary>
    ''' Permette l'aggiunta di delegate durante l'inserimento di 
    ''' immagini o modelli. E' possible elaborare gli elementi da inserire
    ''' ed annullare l'inserimento se necessario.
    ''' 
    ''' Commandi possibili
    ''' InsertPictureInSelection 
    ''' InsertModelInSelection 
    ''' 
    ''' Per ogni commando il parametro EventArgs è di tipo e specializzato per nascondere la proprietà Value.
    ''' CancelEventArgs(Of Image)
    ''' CancelEventArgs(Of String)
    ''' </summary>
    Default Public Property CommandDelegate(ByVal sCommand As String) As EventHandler(Of EventArgs)
        Get
            ' Returns the stored handler chain for the command name, or Nothing when the
            ' dictionary is missing, empty or lacks the key. Names are matched with the
            ' dictionary's default case-sensitive comparison.
            Dim delThisCommand As EventHandler(Of EventArgs) = Nothing
            If Me.dicCommandDelegate IsNot Nothing AndAlso Me.dicCommandDelegate.Count > 0 Then
                If Not Me.dicCommandDelegate.TryGetValue(sCommand, delThisCommand) Then
                    delThisCommand = Nothing
                End If
            End If
            Return delThisCommand
        End Get
        Set(ByVal value As EventHandler(Of EventArgs))
            ' Assigning a handler adds it. Assigning again to a name already present combines the
            ' new handler in front of the existing chain, so later registrations run first.
            ' Assigning Nothing removes the whole chain for that name, and Nothing on an absent
            ' name does nothing. Example: rtf("InsertPictureInSelection") = h1 and then = h2 runs
            ' h2, then h1.
            If Me.dicCommandDelegate Is Nothing Then
                If value IsNot Nothing Then
                    Me.dicCommandDelegate = New Dictionary(Of String, EventHandler(Of EventArgs)) From {{sCommand, value}}
                End If
            Else
                If Me.dicCommandDelegate.ContainsKey(sCommand) Then
                    If value Is Nothing Then
                        Me.dicCommandDelegate.Remove(sCommand)
                    Else
                        Me.dicCommandDelegate(sCommand) = DirectCast([Delegate].Combine(DirectCast(value, [Delegate]), DirectCast(dicCommandDelegate(sCommand), [Delegate])), EventHandler(Of EventArgs))
                    End If
                Else
                    If value IsNot Nothing Then
                        Me.dicCommandDelegate.Add(sCommand, value)
                    End If
                End If
            End If

        End Set
    End Property

#End Region

#Region " BorderStyle "

    Public Property BorderStyle() As Windows.Forms.BorderStyle
        Get
            ' proInit sets None at start; this property changes it afterwards on the inner editor.
            Return Me.MyRTF.BorderStyle
        End Get
        Set(ByVal value As BorderStyle)
            Me.MyRTF.BorderStyle = value
        End Set
    End Property

#End Region

#Region " GetLineFromCharIndex "

    ''' <summary>
    ''' Returns 0 when no editor exists; SuggestedSize uses this to count lines.
    ''' </summary>
    Public Function GetLineFromCharIndex(ByVal index As Integer) As Integer
        If (Not MyRTF Is Nothing) Then
            Return MyRTF.GetLineFromCharIndex(index)
        Else
            Return 0
        End If
    End Function

#End Region

#Region " FontDialog "

    ''' <summary>
    ''' Cambia il font e dimensione del testo selezionato
    ''' </summary>
    Public Function FontDialog() As Boolean
        ' Like the other formatting commands, this snapshots Rtf before the change and compares it
        ' in Finally, so the result is True only when the document text actually changed;
        ' exceptions are swallowed. The dialog's Apply button applies the font early through
        ' diaFont_Apply. Cancel restores the font captured before the dialog, unless the selection
        ' had mixed fonts and SelectionFont was Nothing.
        Dim boChange As Boolean = False
        Dim sRtfAttuale As String = Me.Rtf
        Try
            Dim fntAttuale As System.Drawing.Font = Me.MyRTF.SelectionFont
            Me.diaFont.Font = fntAttuale
            Me.diaFont.ShowApply = True

            If (Me.diaFont.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                Me.MyRTF.SelectionFont = Me.diaFont.Font
            Else
                If (Not fntAttuale Is Nothing) Then Me.MyRTF.SelectionFont = fntAttuale
            End If

        Catch ex As Exception
        Finally
            boChange = (sRtfAttuale <> Me.Rtf)
        End Try
        Return boChange
    End Function

#End Region

#Region " FontColorDialog "

    ''' <summary>
    ''' Cambia il colore del testo selezionato
    ''' </summary>
    Public Function FontColorDialog() As Boolean
        ' The dialog starts on the selection's color and only OK applies a new one; the return
        ' value follows the Rtf comparison.
        Dim boChange As Boolean = False
        Dim sRtfAttuale As String = Me.Rtf
        Try
            Me.diaColor.AllowFullOpen = True
            Me.diaColor.Color = Me.MyRTF.SelectionColor
            If (Me.diaColor.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                Me.MyRTF.SelectionColor = Me.diaColor.Color
            End If
        Catch ex As Exception
        Finally
            boChange = (sRtfAttuale <> Me.Rtf)
        End Try
        Return boChange
    End Function

#End Region

#Region " FontSyleSwitch "

    ''' <summary>
    ''' Switcha il font style fra regular e la scelta corrente
    ''' NON NECESSARIO IL PASSAGGIO DEL PARAMETRO - VEDI SELEZIONE
    ''' </summary>
    Public Function FontStyleSwitch(ByVal iSwitchFontStyle As System.Drawing.FontStyle) As Boolean
        ' Toggles one style flag on the selection. With a single font, the flag is removed if
        ' present (Xor) and added otherwise: Bold|Italic switched with Italic becomes Bold, and
        ' Bold switched with Underline becomes Bold|Underline. Families lacking the style are left
        ' alone. With mixed fonts SelectionFont is Nothing, so the family and size come from the
        ' combos, and the requested style is applied alone rather than toggled.
        Dim boChange As Boolean = False
        Dim sRtfAttuale As String = Me.Rtf
        Try
            Dim fntAttuale As System.Drawing.Font = Me.MyRTF.SelectionFont
            If (Not fntAttuale Is Nothing) Then
                If (fntAttuale.FontFamily.IsStyleAvailable(iSwitchFontStyle)) Then
                    Dim iNewStyle As System.Drawing.FontStyle = fntAttuale.Style

                    If (iNewStyle.HasFlag(iSwitchFontStyle)) Then
                        iNewStyle = iNewStyle Xor iSwitchFontStyle
                    Else
                        iNewStyle = iNewStyle Or iSwitchFontStyle
                    End If

                    Me.MyRTF.SelectionFont = New System.Drawing.Font(fntAttuale.FontFamily, fntAttuale.Size, iNewStyle)
                End If
            Else
                'utilizza le impostazioni di selezione
                Dim fntFamily As System.Drawing.FontFamily = DirectCast(Me.comFontName.ComboBox.SelectedItem, System.Drawing.FontFamily)
                ' A non-numeric size text becomes 0, which proFormatFont then replaces with 10.
                Dim fltSize As Single = If(IsNumeric(Me.comFontSize.Text), CSng(Me.comFontSize.Text), 0)
                Me.proFormatFont(fntFamily, fltSize, iSwitchFontStyle)
            End If
        Catch ex As Exception
        Finally
            boChange = (sRtfAttuale <> Me.Rtf)
        End Try
        Return boChange
    End Function

#End Region

#Region " FontName "

    ''' <summary>
    ''' Cambia il font del testo selezionato
    ''' </summary>
    Public Function FontName() As Boolean
        ' Applies the combo's family to the selection. With a single font the size and style are
        ' kept; otherwise the size comes from the size combo and the style is Regular. Called from
        ' the combo's SelectedIndexChanged, which LockFormat detaches while priUPDToolbar sets the
        ' combo.
        Dim boChange As Boolean = False
        Dim sRtfAttuale As String = Me.Rtf
        Try
            Dim fntAttuale As System.Drawing.Font = Me.MyRTF.SelectionFont
            Dim fntFamily As System.Drawing.FontFamily = DirectCast(Me.comFontName.ComboBox.SelectedItem, System.Drawing.FontFamily)
            If (Not fntAttuale Is Nothing) Then
                Me.proFormatFont(fntFamily, fntAttuale.Size, fntAttuale.Style)
            Else
                Dim fltSize As Single = If(IsNumeric(Me.comFontSize.Text), CSng(Me.comFontSize.Text), 0)
                Me.proFormatFont(fntFamily, fltSize, System.Drawing.FontStyle.Regular)
            End If
        Catch ex As Exception
        Finally
            boChange = (sRtfAttuale <> Me.Rtf)
        End Try
        Return boChange
    End Function

#End Region

#Region " FontSize "

    ''' <summary>
    ''' Cambia la dimensione del testo selezionato
    ''' </summary>
    Public Function FontSize() As Boolean
        ' Applies the size combo's text: "12" gives 12, while "abc" or an empty text gives 0 and
        ' therefore 10 in proFormatFont. It is called on every TextChanged of the combo, so typing
        ' "14" first applies size 1 and then 14.
        Dim boChange As Boolean = False
        Dim sRtfAttuale As String = Me.Rtf
        Try
            Dim fntAttuale As System.Drawing.Font = Me.MyRTF.SelectionFont
            Dim fltSize As Single = If(IsNumeric(Me.comFontSize.Text), CSng(Me.comFontSize.Text), 0)
            If (Not fntAttuale Is Nothing) Then
                Me.proFormatFont(fntAttuale.FontFamily, fltSize, fntAttuale.Style)
            Else

                Dim fntFamily As System.Drawing.FontFamily = DirectCast(Me.comFontName.ComboBox.SelectedItem, System.Drawing.FontFamily)
                Me.proFormatFont(fntFamily, fltSize, System.Drawing.FontStyle.Regular)
            End If
        Catch ex As Exception
        Finally
            boChange = (sRtfAttuale <> Me.Rtf)
        End Try
        Return boChange
    End Function

#End Region

#Region " Justify "

    ''' <summary>
    ''' Allinea il testo selezionato
    ''' </summary>
    Public Function Justify(ByVal iAllineamento As TextAlign) As Boolean
        ' Sets the alignment of the paragraphs in the selection. Like the font commands, it
        ' reports a change by comparing Rtf before and after.
        Dim boChange As Boolean = False
        Dim sRtfAttuale As String = Me.Rtf
        Try
            Me.MyRTF.SelectionAlignment = iAllineamento
        Catch ex As Exception
        Finally
            boChange = (sRtfAttuale <> Me.Rtf)
        End Try
        Return boChange
    End Function

#End Region

#Region " InsertPicture "

    ''' <summary>Resizes (or otherwise prepares) a picture taken from a file before it goes into the text.</summary>
    Public Delegate Function ResizePictureDelegate(ByVal imaSource As System.Drawing.Image, ByVal sNomeFile As String) As System.Drawing.Image

    ''' <summary>Gives the text model to insert; boRTF tells whether it is RTF.</summary>
    Public Delegate Function InsertTextModelDelegate(ByRef boRTF As Boolean) As String

    ''' <summary>When set, a picture read from a file passes through it before it is inserted.</summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property InsertPictureProvider As ResizePictureDelegate

    ''' <summary>When set, InsertModel takes the model it gives (a command delegate's model, when given, comes first).</summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property InsertTextModelProvider As InsertTextModelDelegate

    ''' <summary>
    ''' Without an InsertPictureInSelection handler, this goes straight to the file dialog. With
    ''' one, the handler receives a CancelEventArgs(Of Image) that starts cancelled and holds no
    ''' image. The handler must both clear Cancel and supply Value; otherwise nothing is inserted
    ''' and no dialog opens.
    ''' </summary>
    Public Overridable Sub InsertPicture()
        Dim delThisCommand As EventHandler(Of EventArgs) = Me.CommandDelegate("InsertPictureInSelection")
        If delThisCommand Is Nothing Then
            Me.InsertPicture(String.Empty)
        Else
            Dim argCommand As New CancelEventArgs(Of System.Drawing.Image)(Nothing)
            argCommand.Cancel = True
            delThisCommand(Me, argCommand)
            If Not argCommand.Cancel AndAlso argCommand.Value IsNot Nothing Then
                Me.InsertPicture(argCommand.Value)
            End If
        End If

    End Sub

    ''' <summary>
    ''' An empty name opens diaOpen, and a cancelled dialog leaves the name empty and ends the call.
    ''' The file is loaded with Image.FromFile, whose exceptions reach the caller.
    ''' InsertPictureProvider may then replace the image, or return Nothing to skip the insertion.
    ''' </summary>
    Public Overridable Sub InsertPicture(ByVal sNomeFile As String)
        If String.IsNullOrEmpty(sNomeFile) Then
            If (Me.diaOpen.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                sNomeFile = Me.diaOpen.FileName
            End If
        End If

        If Not String.IsNullOrEmpty(sNomeFile) Then
            'Controllo immagine trasparente o no e fondo selezione
            Dim img As System.Drawing.Image = System.Drawing.Image.FromFile(sNomeFile)
            If Me.InsertPictureProvider IsNot Nothing Then img = Me.InsertPictureProvider(img, sNomeFile)

            If (Not img Is Nothing) Then
                Me.InsertPicture(img)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Inserisce l'immagine rappresenteta dal nome indicato nella posizione indicata
    ''' </summary>
    Public Overridable Sub InsertPicture(ByVal imaSource As System.Drawing.Image)
        ' Surrounds the image with a space and a line break on each side, so it sits on its own
        ' line at the caret; Nothing inserts nothing.
        If Not (imaSource Is Nothing) Then
            Me.MyRTF.InsertTextAsRtf(" " & Environment.NewLine)
            Me.MyRTF.InsertImage(imaSource)
            Me.MyRTF.InsertTextAsRtf(" " & Environment.NewLine)
        End If
    End Sub

#End Region

#Region " InsertModel "

    ''' <summary>
    ''' Inserisce il modello indicato
    ''' </summary>
    Public Sub InsertModel()
        ' Picks the text to insert in two stages. First, InsertTextModelProvider, when set,
        ' supplies a model and may set boAlsoRTF to False for plain text. Then an
        ' InsertModelInSelection handler, given a cancelled, empty CancelEventArgs(Of String), can
        ' replace the model by clearing Cancel and giving a non-empty value. The handler cannot
        ' change boAlsoRTF, so without a provider its text is always treated as RTF.
        Dim sModel As String = String.Empty
        Dim boAlsoRTF As Boolean = True
        If Me.InsertTextModelProvider IsNot Nothing Then sModel = Me.InsertTextModelProvider(boAlsoRTF)

        Dim delThisCommand As EventHandler(Of EventArgs) = Me.CommandDelegate("InsertModelInSelection")
        If delThisCommand IsNot Nothing Then
            Dim argCommand As New CancelEventArgs(Of String)(String.Empty)
            argCommand.Cancel = True
            delThisCommand(Me, argCommand)
            If Not argCommand.Cancel AndAlso Not String.IsNullOrEmpty(argCommand.Value) Then
                sModel = argCommand.Value
            End If
        End If

        ' An empty editor is replaced wholesale, so the model brings its own document formatting.
        ' Otherwise the model goes in at the selection: RTF through InsertRtf, plain text through
        ' InsertTextAsRtf.
        If Not String.IsNullOrEmpty(sModel) Then
            If (boAlsoRTF) Then
                If String.IsNullOrEmpty(MyRTF.Text) Then
                    MyRTF.Rtf = sModel
                Else
                    MyRTF.InsertRtf(sModel)
                End If
            Else
                If String.IsNullOrEmpty(MyRTF.Text) Then
                    MyRTF.Text = sModel
                Else
                    MyRTF.InsertTextAsRtf(sModel)
                End If
            End If
        End If
    End Sub

#End Region

#Region " Bullet "

    ''' <summary>
    ''' Sets the numbering type and style on the selection. The numbering menu items use it, all
    ''' with the Period style.
    ''' </summary>
    Public Function Bullet(ByVal bulTipo As ExtendedRichTextBox.AdvRichTextBulletType, ByVal bulStile As ExtendedRichTextBox.AdvRichTextBulletStyle) As Boolean
        Dim boChange As Boolean = False
        Dim sRtfAttuale As String = Me.Rtf
        Try
            Me.MyRTF.BulletType = bulTipo
            Me.MyRTF.BulletStyle = bulStile
        Catch ex As Exception
        Finally
            boChange = (sRtfAttuale <> Me.Rtf)
        End Try
        Return boChange
    End Function

    ''' <summary>
    ''' Turns bullets on or off for the selection. The toolbar button, Ctrl+Shift+L and the context
    ''' menu toggle by passing the negation of the current SelectionBullet.
    ''' </summary>
    Public Function Bullet(ByVal boAttivo As Boolean) As Boolean
        Dim boChange As Boolean = False
        Dim sRtfAttuale As String = Me.Rtf
        Try
            Me.MyRTF.SelectionBullet = boAttivo
        Catch ex As Exception
        Finally
            boChange = (sRtfAttuale <> Me.Rtf)
        End Try
        Return boChange
    End Function

#End Region

#Region " IndentLeftIncrease "

    ''' <summary>
    ''' Aumenta il margine sinistro
    ''' </summary>
    Public Function IndentLeftIncrease() As Boolean

        ' Indents the selection. When selected lines start with a numbering such as "1) " within
        ' their first 6 characters, the widest such prefix, measured with the selection font,
        ' drives SelectionFirstLineAndBlockIndent. Otherwise the SelectionIndent of the whole
        ' selection grows by 20.
        Dim boChange As Boolean = False
        Dim sRtfAttuale As String = Me.Rtf
        Try

            Dim sStartNumbering As String = ") "

            'li applica alla prima riga piena

            'cerca il contenuto delle prime 6 posizioni
            Dim sStartOFFSET As String = MyRTF.SelectedText

            Dim iFirstLineIndent As Integer = 0

            ' Selections of 6 characters or fewer skip the scan and get the plain indent of 20.
            If sStartOFFSET.Length > 6 Then

                Using objSR As New System.IO.StringReader(sStartOFFSET)

                    Dim sString As String = Nothing
                    Do
                        sString = objSR.ReadLine

                        ' Only lines longer than 6 characters are examined, and only their first 6
                        ' characters. "1) Apple" gives "1) App", where ") " is at position 1, so
                        ' "1) " is measured. ") abc def" is skipped because the match must be at a
                        ' position above 0, and "Item 1) x" is skipped because ") " lies past the
                        ' first 6 characters.
                        If sString IsNot Nothing AndAlso sString.Length > 6 Then
                            'riporta
                            Dim sStartLine As String = sString.Substring(0, 6)

                            Dim iFirstNumberPos As Integer = sStartLine.IndexOf(sStartNumbering)

                            If iFirstNumberPos > 0 Then
                                Dim sNumbering As String = sStartLine.Substring(0, iFirstNumberPos + sStartNumbering.Length)

                                ' Mixed fonts make SelectionFont Nothing, so the editor's base
                                ' font is used for measuring. Measuring uses a screen Graphics, so
                                ' the width is in screen pixels, and the largest width over all
                                ' lines is kept.
                                Dim sRtfFont As System.Drawing.Font = If(MyRTF.SelectionFont Is Nothing, MyRTF.Font, MyRTF.SelectionFont)
                                Using g As Drawing.Graphics = Drawing.Graphics.FromHwnd(IntPtr.Zero)
                                    Dim myFontSizeF As Drawing.SizeF = g.MeasureString(sNumbering, sRtfFont)
                                    If (myFontSizeF.Width > iFirstLineIndent) Then
                                        iFirstLineIndent = CInt(myFontSizeF.Width)
                                    End If
                                End Using


                                If iFirstLineIndent < 0 Then iFirstLineIndent = 0
                            End If
                        End If
                    Loop While sString IsNot Nothing

                End Using

            End If

            ' On the first application (both items 0), the first item stays 0 and the second
            ' becomes the measured width. Later applications add 20 to the first item and set the
            ' second to the width again. With no numbering found, every selected paragraph moves
            ' 20 to the right instead.
            If iFirstLineIndent > 0 Then
                Dim myOld As Tuple(Of Integer, Integer) = MyRTF.SelectionFirstLineAndBlockIndent
                If myOld.Item1 = 0 AndAlso myOld.Item2 = 0 Then
                    'la prima volta 
                    MyRTF.SelectionFirstLineAndBlockIndent = New Tuple(Of Integer, Integer)(myOld.Item1, iFirstLineIndent)
                Else
                    'da toccare solo il primo
                    MyRTF.SelectionFirstLineAndBlockIndent = New Tuple(Of Integer, Integer)(myOld.Item1 + 20, iFirstLineIndent)
                End If

            Else
                'da toccare tutto
                MyRTF.SelectionIndent = MyRTF.SelectionIndent + 20
            End If

        Catch ex As Exception
        Finally
            boChange = (sRtfAttuale <> Me.Rtf)
        End Try
        Return boChange
    End Function

#End Region

#Region " PrintPreview "

    ''' <summary>
    ''' Anteprima di stampa
    ''' </summary>
    Public Sub PrintPreview()
        ' Preview pages come from prnDoc's BeginPrint and PrintPage handlers, which print the
        ' inner editor page by page.
        If (Not MyRTF Is Nothing) Then
            Me.diaPrintPreview.Document = Me.prnDoc
            Me.diaPrintPreview.ShowDialog()
        End If
    End Sub

#End Region

#Region " FileInsert "

    ''' <summary>
    ''' Permette la selezione di un file da accodare nel testo
    ''' </summary>
    Public Sub FileInsert()
        ' Appends the chosen file to the end of the text, not at the caret. The file is read
        ' whole, with its encoding detected from any byte-order mark. .RTF and .DOC (compared
        ' after upper-casing, so "a.rtf" matches) go through AppendRtf; anything else goes through
        ' AppendText. Failures are written to the application's global logger instead of being
        ' shown.
        Try
            If (Not MyRTF Is Nothing) AndAlso (Me.diaOpenRTF.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                Dim sNomeFile As String = Me.diaOpenRTF.FileName
                Dim sTipo As String = System.IO.Path.GetExtension(sNomeFile).ToUpperInvariant
                Dim sContenuto As String = String.Empty
                Using srFile As System.IO.StreamReader = New System.IO.StreamReader(sNomeFile, True)
                    sContenuto = srFile.ReadToEnd
                    srFile.Close()
                End Using

                If (sTipo = ".RTF") Or (sTipo = ".DOC") Then
                    'accoda il testo
                    MyRTF.AppendRtf(sContenuto)
                Else
                    MyRTF.AppendText(sContenuto)
                End If
            End If
        Catch ex As Exception
            App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

#End Region

#Region " FileSave "

    ''' <summary>
    ''' Permette di salvare il testo in un file
    ''' </summary>
    Public Sub FileSave()
        Try

            ' Extensions are compared upper-cased. ".rtf" saves the formatted content through
            ' RichTextBox.SaveFile; any other extension writes the plain Text, overwriting an
            ' existing file. Errors go to the global logger.
            If (Not MyRTF Is Nothing) AndAlso (Me.diaSaveRTF.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                Dim sNomeFile As String = Me.diaSaveRTF.FileName
                Dim sTipo As String = System.IO.Path.GetExtension(sNomeFile).ToUpperInvariant

                If (sTipo = ".RTF") Then
                    'salva come asia 
                    MyRTF.SaveFile(sNomeFile)
                Else
                    'salva senza frmattazione 
                    Using swFile As System.IO.StreamWriter = New System.IO.StreamWriter(sNomeFile, False)
                        swFile.Write(MyRTF.Text)
                        swFile.Close()
                    End Using
                End If
            End If
        Catch ex As Exception
            App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

#End Region

#Region " ShowExternalEditor "

    ''' <summary>
    ''' Apre la finestra di editor esterno
    ''' </summary>
    Public Function ShowExternalEditor() As Boolean
        ' Works only when VisibleExternalEditor is True. The frmEditor dialog edits a copy; when
        ' its Rtf differs, the copy is loaded through the Rtf setter. That setter's LockFormat
        ' suppresses the editor's change events, so OnTextChanged and OnRTFTextChanged are raised
        ' here by hand to dirty a grid cell and notify subscribers. Returns True when the content
        ' changed.
        Dim boChange As Boolean = False
        If (Not MyRTF Is Nothing) AndAlso (Me.VisibleExternalEditor) Then
            Dim sRtfAttuale As String = Me.Rtf
            Try

                Dim frmBrowser As New frmEditor
                frmBrowser.Rtf = sRtfAttuale
                ' AccessibleName, when set, becomes the dialog caption.
                If Not String.IsNullOrEmpty(Me.AccessibleName) Then frmBrowser.Text = Me.AccessibleName

                frmBrowser.ShowDialog()

                'Mi ricordo di sto a fà....
                If frmBrowser.Rtf <> sRtfAttuale Then
                    Me.Rtf = frmBrowser.Rtf

                    Me.OnTextChanged(System.EventArgs.Empty)
                    Me.OnRTFTextChanged(System.EventArgs.Empty)

                End If

            Catch ex As Exception
            Finally
                boChange = (sRtfAttuale <> Me.Rtf)
            End Try
        End If
        Return boChange
    End Function

#End Region

#Region " SpellCheck "

    ''' <summary>
    ''' Effettua il controllo ortografico
    ''' </summary>
    Public Sub SpellCheck()
        ' Handlers are attached only for the duration of the SpellCheck call, so they depend on
        ' the checker raising its events during that call. Detaching afterwards keeps a later
        ' check from running them twice. The checker works on the editor's plain Text, so its
        ' TextIndex values are character positions in the editor.
        If Not Me.cChecker Is Nothing Then
            AddHandler Me.cChecker.DoubledWord, AddressOf Checker_DoubledWord
            AddHandler Me.cChecker.MisspelledWord, AddressOf Checker_MisspelledWord

            Me.cChecker.SpellCheck(MyRTF.Text)

            RemoveHandler Me.cChecker.DoubledWord, AddressOf Checker_DoubledWord
            RemoveHandler Me.cChecker.MisspelledWord, AddressOf Checker_MisspelledWord

        End If
    End Sub

    ''' <summary>
    ''' Must be called before SpellCheck has any effect. The field keeps the same checker object the
    ''' caller passed.
    ''' </summary>
    Public Sub SetChecker(ByRef chk As NetSpell.SpellChecker.Spelling)
        Me.cChecker = chk
    End Sub

#End Region

#Region " SetMenu "

    ''' <summary>Builds the context menu (the menu item is not used).</summary>
    Public Sub SetMenu()
        Me.SetMenu(Nothing)
    End Sub

    ''' <summary>
    ''' Builds the strip context menu once. Items that mnuContestoOLD_Popup looks up by key get a
    ''' Name here (mnuEditUndo, mnuFormatFont, sep002, mnuTools and others); renaming one makes that
    ''' lookup return Nothing. Formatting entries reuse the toolbar buttons' texts, images and click
    ''' handlers, so they behave like the buttons.
    ''' </summary>
    Public Sub SetMenu(ByRef mnu As ToolStripMenuItem)
        'La prima volta che passo di qua
        If Not Me.boInitMenu Then

            Me.mnuRiferimenti = Me.mnuContesto.Items

            'mnuEdit
            Dim mnuEditUndo As ToolStripMenuItem = DirectCast(Me.mnuRiferimenti.Add(App.BaseApp.GetString("Edit:Annulla"), Global.My.Resources.Resources.tbrUndos16, AddressOf Me.mnuEditUndo_Click), ToolStripMenuItem)
            mnuEditUndo.Name = "mnuEditUndo"
            mnuEditUndo.ShortcutKeys = Keys.Control Or Keys.Z

            Dim mnuEditRedo As ToolStripMenuItem = DirectCast(Me.mnuRiferimenti.Add(App.BaseApp.GetString("Edit:Ripristina"), Global.My.Resources.Resources.tbrRedos16, AddressOf Me.mnuEditRedo_Click), ToolStripMenuItem)
            mnuEditRedo.Name = "mnuEditRedo"
            mnuEditRedo.ShortcutKeys = Keys.Control Or Keys.Y

            Me.mnuRiferimenti.Add(New System.Windows.Forms.ToolStripSeparator())

            Dim mnuEditCut As ToolStripMenuItem = DirectCast(Me.mnuRiferimenti.Add(App.BaseApp.GetString("Edit:Taglia"), Global.My.Resources.Resources.tbrCuts16, AddressOf Me.mnuEditCut_Click), ToolStripMenuItem)
            mnuEditCut.Name = "mnuEditCut"
            mnuEditCut.ShortcutKeys = Keys.Control Or Keys.X

            Dim mnuEditCopy As ToolStripMenuItem = DirectCast(Me.mnuRiferimenti.Add(App.BaseApp.GetString("Edit:Copia"), Global.My.Resources.Resources.tbrCopys16, AddressOf Me.mnuEditCopy_Click), ToolStripMenuItem)
            mnuEditCopy.Name = "mnuEditCopy"
            mnuEditCopy.ShortcutKeys = Keys.Control Or Keys.C

            Dim mnuEditPaste As ToolStripMenuItem = DirectCast(Me.mnuRiferimenti.Add(App.BaseApp.GetString("Edit:Incolla"), Global.My.Resources.Resources.tbrPastes16, AddressOf Me.mnuEditPaste_Click), ToolStripMenuItem)
            mnuEditPaste.Name = "mnuEditPaste"
            mnuEditPaste.ShortcutKeys = Keys.Control Or Keys.V

            Dim mnuEditPasteAsText As ToolStripMenuItem = DirectCast(Me.mnuRiferimenti.Add(App.BaseApp.GetString("Edit:Incolla come testo"), Global.My.Resources.Resources.tbrPastes16, AddressOf Me.mnuEditPasteAsText_Click), ToolStripMenuItem)
            mnuEditPasteAsText.Name = "mnuEditPasteAsText"
            ' Ctrl+Alt+V matches the paste-as-text case in rtfText_KeyDown.
            mnuEditPasteAsText.ShortcutKeys = Keys.Control Or Keys.V Or Keys.Alt

            Me.mnuRiferimenti.Add(New System.Windows.Forms.ToolStripSeparator())

            Me.mnuRiferimenti.Add(App.BaseApp.GetString("Edit:Elimina"), Global.My.Resources.Resources.tbrDels16, AddressOf Me.mnuEditDelete_Click).Name = "mnuEditDelete"
            Dim mnuEditSelectAll As ToolStripMenuItem = DirectCast(Me.mnuRiferimenti.Add(App.BaseApp.GetString("Edit:Seleziona tutto"), Nothing, AddressOf Me.mnuEditSelectAll_Click), ToolStripMenuItem)
            mnuEditSelectAll.Name = "mnuEditSelectAll"
            mnuEditSelectAll.ShortcutKeys = Keys.Control Or Keys.A

            Me.mnuRiferimenti.Add(New System.Windows.Forms.ToolStripSeparator() With {.Name = "sep001"})

            'mnuFormat
            Dim mnuFormatFont As ToolStripMenuItem = DirectCast(Me.mnuRiferimenti.Add(App.BaseApp.GetString("Carattere")), ToolStripMenuItem)
            mnuFormatFont.Name = "mnuFormatFont"

            With mnuFormatFont.DropDownItems

                ' These items call the same handlers as the Bold, Italic and Underline buttons.
                ' They are not detached by LockFormat, so the handlers' own LockFormat check is
                ' what stops them while the format is locked.
                Dim mnuBold As ToolStripMenuItem = DirectCast(.Add(Me.buBold.Text, Me.buBold.Image, AddressOf Me.buBold_Click), ToolStripMenuItem)
                mnuBold.ShortcutKeys = Keys.Control Or Keys.B

                Dim mnuItalic As ToolStripMenuItem = DirectCast(.Add(Me.buItalic.Text, Me.buItalic.Image, AddressOf Me.buItalic_Click), ToolStripMenuItem)
                mnuItalic.ShortcutKeys = Keys.Control Or Keys.I

                Dim mnuUnderline As ToolStripMenuItem = DirectCast(.Add(Me.buUnderline.Text, Me.buUnderline.Image, AddressOf Me.buUnderline_Click), ToolStripMenuItem)
                mnuUnderline.ShortcutKeys = Keys.Control Or Keys.U

                .Add(New System.Windows.Forms.ToolStripSeparator)

                Dim mnuFontProperties As ToolStripMenuItem = DirectCast(.Add(Me.buFontDialog.Text & "...", Me.buFontDialog.Image, AddressOf Me.buFontDialog_Click), ToolStripMenuItem)
                mnuFontProperties.ShortcutKeys = Keys.Control Or Keys.D

                .Add(Me.buFontColor.Text & "...", Me.buFontColor.Image, AddressOf Me.buFontColor_Click)
            End With

            Dim mnuFormatParagraph As ToolStripMenuItem = DirectCast(Me.mnuRiferimenti.Add(App.BaseApp.GetString("Paragrafo")), ToolStripMenuItem)
            mnuFormatParagraph.Name = "mnuFormatParagraph"

            With mnuFormatParagraph.DropDownItems

                Dim mnuAlignLeft As ToolStripMenuItem = DirectCast(.Add(Me.buLeft.Text, Me.buLeft.Image, AddressOf Me.buLeft_Click), ToolStripMenuItem)
                mnuAlignLeft.ShortcutKeys = Keys.Control Or Keys.L

                Dim mnuAlignCentre As ToolStripMenuItem = DirectCast(.Add(Me.buCentre.Text, Me.buCentre.Image, AddressOf Me.buCentre_Click), ToolStripMenuItem)
                mnuAlignCentre.ShortcutKeys = Keys.Control Or Keys.E

                Dim mnuAlignRight As ToolStripMenuItem = DirectCast(.Add(Me.buRight.Text, Me.buRight.Image, AddressOf Me.buRight_Click), ToolStripMenuItem)
                mnuAlignRight.ShortcutKeys = Keys.Control Or Keys.R

                Dim mnuAlignJustify As ToolStripMenuItem = DirectCast(.Add(Me.buJustify.Text, Me.buJustify.Image, AddressOf Me.buJustify_Click), ToolStripMenuItem)
                mnuAlignJustify.ShortcutKeys = Keys.Control Or Keys.J

                .Add(New System.Windows.Forms.ToolStripSeparator())

                .Add(Me.mnuNumeriNo.Text, Nothing, AddressOf Me.mnuNumeriNo_Click)

                Dim mnuIDBullet As ToolStripMenuItem = DirectCast(.Add(Me.buBullet.Text, Me.buBullet.Image, AddressOf Me.buBullet_Click), ToolStripMenuItem)
                mnuIDBullet.ShortcutKeys = Keys.Control Or Keys.Shift Or Keys.L

                ' The numbering item has no click handler of its own; its sub-items pick the
                ' numbering style.
                Dim mnuNumeri As ToolStripMenuItem = DirectCast(.Add(Me.buNumbers.Text, Me.buNumbers.Image), ToolStripMenuItem)

                With mnuNumeri.DropDownItems

                    .Add(Me.mnuNumeri123.Text, Nothing, AddressOf Me.mnuNumeri123_Click)
                    .Add(Me.mnuNumeriABCLower.Text, Nothing, AddressOf Me.mnuNumeriABCLower_Click)
                    .Add(Me.mnuNumeriRomaUpper.Text, Nothing, AddressOf Me.mnuNumeriRomaUpper_Click)
                    .Add(New System.Windows.Forms.ToolStripSeparator())
                    .Add(Me.mnuNumeriABCUpper.Text, Nothing, AddressOf Me.mnuNumeriABCUpper_Click)
                    .Add(Me.mnuNumeriRomaLower.Text, Nothing, AddressOf Me.mnuNumeriRomaLower_Click)


                End With

                ' The constructor hides mnuNumeriXXX, so this item is added only if something
                ' shows it before SetMenu first runs.
                If Me.mnuNumeriXXX.Visible Then
                    .Add(Me.mnuNumeriXXX.Text, Nothing, AddressOf Me.mnuNumeriXXX_Click)
                End If


            End With

            Me.mnuRiferimenti.Add(New System.Windows.Forms.ToolStripSeparator() With {.Name = "sep002"})
            Me.mnuRiferimenti.Add(Me.buAddPicture.Text & "...", Me.buAddPicture.Image, AddressOf Me.buAddPicture_Click).Name = "mnuAddPicture"

            Dim mnuSpelling As ToolStripMenuItem = DirectCast(Me.mnuRiferimenti.Add(App.BaseApp.GetString("Ortografia"), Me.buSpellChecker.Image), ToolStripMenuItem)
            mnuSpelling.Name = "mnuSpelling"

            With mnuSpelling.DropDownItems
                .Add(App.BaseApp.GetString("Controllo ortografico..."))
                .Add(Me.buSpellChecker.Text & "...", Nothing, AddressOf Me.buSpellChecker_Click)
                .Add(New System.Windows.Forms.ToolStripSeparator())
                .Add(App.BaseApp.GetString("Suggerimenti"))
            End With

            ' Decided once, at the first build: showing the external editor later does not add
            ' this item.
            If (Me.VisibleExternalEditor) Then
                Dim mnuToolExternalEditor As ToolStripMenuItem = DirectCast(Me.mnuRiferimenti.Add(Me.buToolExternalEditor.Text & "...", Me.buToolExternalEditor.Image, AddressOf Me.buToolExternalEditor_Click), ToolStripMenuItem)
                mnuToolExternalEditor.Name = "mnuToolExternalEditor"
                mnuToolExternalEditor.ShortcutKeys = Keys.Control Or Keys.Alt Or Keys.F
            End If

            Dim mnuTools As ToolStripMenuItem = DirectCast(Me.mnuRiferimenti.Add(Me.buTools.Text, Me.buTools.Image), ToolStripMenuItem)
            mnuTools.Name = "mnuTools"

            With mnuTools.DropDownItems
                .Add(Me.mnuToolsInsert.Text, Me.mnuToolsInsert.Image, AddressOf Me.mnuToolsInsert_Click).Name = "mnuToolsInsertText"
                .Add(Me.mnuToolsSave.Text, Me.mnuToolsSave.Image, AddressOf Me.mnuToolsSave_Click).Name = "mnuToolsSaveAs"
                .Add(Me.mnuToolsPrintPreview.Text, Me.mnuToolsPrintPreview.Image, AddressOf Me.mnuToolsPrintPreview_Click).Name = "mnuToolsPrintPreview"
                .Add(Me.mnuToolsFixCR.Text, Me.mnuToolsFixCR.Image, AddressOf Me.mnuToolsFixCR_Click).Name = "mnuToolsFixCR"
            End With

            ' The strip becomes this control's ContextMenuStrip. The inner editor keeps the legacy
            ' menu, whose Popup shows this strip.
            Me.ContextMenuStrip = mnuContesto


            Me.boInitMenu = True

        End If

    End Sub

#End Region

#End Region

#Region " Metodi di protezione "

#Region " proInit "

    ''' <summary>
    ''' Inizializza l'editor RTF all'interno del pannello
    ''' </summary>
    Protected Overridable Function proInit() As Boolean
        ' Places the editor in panMain at the front of the z-order and docks it to fill. It gets
        ' an 8-point Tahoma base font, no border and both scrollbars, and HideSelection False
        ' keeps its selection highlighted after focus moves. Runs with LockFormat True, so none of
        ' these settings reach the toolbar handlers. Any exception makes it return False, possibly
        ' with the editor only partly configured. The \fs17 rewrite turns 8.5-point runs into
        ' 8-point ones, and an editor left empty gets RtfEmpty.
        Dim boValore As Boolean = True
        Try
            LockFormat = True

            ''Inserisce l'editor all'interno del pannello
            Me.panMain.Controls.Add(MyRTF)
            Me.panMain.Controls.SetChildIndex(MyRTF, 0)

            Me.MyRTF.Font = New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.MyRTF.SelectionFont = Me.MyRTF.Font
            Me.MyRTF.Dock = DockStyle.Fill
            Me.MyRTF.Rtf = Replace(Me.MyRTF.Rtf, "\fs17", "\fs16")
            Me.MyRTF.BorderStyle = BorderStyle.None
            Me.MyRTF.HideSelection = False
            ''Init menu default
            Me.MyRTF.ShortcutsEnabled = True
            ''aggiorna il menu
            Me.MyRTF.ContextMenu = Me.mnuContestoOLD
            Me.MyRTF.ScrollBars = RichTextBoxScrollBars.Both


            If String.IsNullOrEmpty(Me.MyRTF.Text) Then
                Me.MyRTF.Rtf = Me.RtfEmpty
            End If

            'Assegna gli Eventi
            AddHandler MyRTF.GotFocus, AddressOf rtfText_GotFocus
            ' Forwarded as this control's shadowing GotFocus and LostFocus events.
            AddHandler MyRTF.LostFocus, AddressOf rtfText_LostFocus

        Catch ex As Exception
            boValore = False
        Finally
            LockFormat = False
        End Try


        Return boValore
    End Function

#End Region

#Region " proResizePicture "

    ''' <summary>
    ''' Controlla la dimensione della foto e nel caso linka all'editor di foto
    ''' </summary>
    ''' <param name="imaSource">Immagine</param>
    ''' <param name="sNomeFile">nome del file dell'immagine</param>
    ''' <returns>Immagine ridimensionata o Nothing</returns>
    Protected Overridable Function proResizePicture(ByVal imaSource As System.Drawing.Image, ByVal sNomeFile As String) As System.Drawing.Image
        ' Pictures whose width times height exceeds MAX_PICTURE_AREA are resized by
        ' clBLOBMan.ResizeFixedArea and shown in frmImagePreview. OK returns the resized picture;
        ' any other result returns Nothing, so the insertion is dropped. Pictures at or below the
        ' limit pass through unchanged: 500 x 500 is exactly 250000 and is not resized. The
        ' signature matches ResizePictureDelegate.
        If (imaSource.Width * imaSource.Height > MAX_PICTURE_AREA) Then
            'verifica la dimensione e richiama l'editor di foto con questa immagine
            Dim blobMan As New Core.clBLOBMan

            Dim imaSourceOUT As System.Drawing.Image = blobMan.ResizeFixedArea(imaSource, MAX_PICTURE_AREA, System.Drawing.Color.White)

            Dim frmPreview As New frmImagePreview
            frmPreview.Title = App.BaseApp.GetString("L'immagine selezionata è troppo grande ed è stata ridimensionata.") & " " & Environment.NewLine & frmPreview.Title
            frmPreview.Preview = imaSourceOUT

            If (frmPreview.ShowDialog = Windows.Forms.DialogResult.OK) Then
                Return imaSourceOUT
            Else
                Return Nothing
            End If
        Else
            Return imaSource
        End If
    End Function

#End Region

#Region " proFormatFont "

    ''' <summary>
    ''' Imposta il Font sulla selezione
    ''' </summary>
    ''' <param name="fntNewFamily">Famiglia di Font</param>
    ''' <param name="snSize">Dimensione carattere</param>
    Protected Sub proFormatFont(ByRef fntNewFamily As System.Drawing.FontFamily, ByVal snSize As Single, ByRef iPreferredStyle As System.Drawing.FontStyle)

        ' Sizes of 0 or less become 10. The preferred style is used when the family has it;
        ' otherwise the first of Regular, Bold and Italic that the family offers is used. A family
        ' with none of these leaves the selection unchanged. A Nothing family throws, and the
        ' calling commands' Try blocks absorb it.
        snSize = If(snSize <= 0, 10, snSize)

        If (fntNewFamily.IsStyleAvailable(iPreferredStyle)) Then
            MyRTF.SelectionFont = New System.Drawing.Font(fntNewFamily, snSize, iPreferredStyle)
        ElseIf (fntNewFamily.IsStyleAvailable(System.Drawing.FontStyle.Regular)) Then
            MyRTF.SelectionFont = New System.Drawing.Font(fntNewFamily, snSize, System.Drawing.FontStyle.Regular)
        ElseIf (fntNewFamily.IsStyleAvailable(System.Drawing.FontStyle.Bold)) Then
            MyRTF.SelectionFont = New System.Drawing.Font(fntNewFamily, snSize, System.Drawing.FontStyle.Bold)
        ElseIf (fntNewFamily.IsStyleAvailable(System.Drawing.FontStyle.Italic)) Then
            MyRTF.SelectionFont = New System.Drawing.Font(fntNewFamily, snSize, System.Drawing.FontStyle.Italic)
        End If

    End Sub

#End Region

#End Region

#Region " Metodi di libreria "

#Region " Metodi Private "

#Region " priUPDToolbar "

    ''' <summary>
    ''' Aggiorna i controlli di formattazione
    ''' </summary>
    Private Function priUPDToolbar() As Boolean
        ' Mirrors the selection into the toolbar while LockFormat is True, so setting the combo
        ' index or the size text cannot call FontName or FontSize and rewrite the selection.
        ' Exactly one alignment button is checked, or none for an alignment outside the four
        ' cases. For a single-font selection the font combo finds its FontFamily by IndexOf, and
        ' no match gives -1, which clears the combo's selection. Returns False if anything throws.
        Dim boValore As Boolean = True
        Try
            LockFormat = True

            Select Case MyRTF.SelectionAlignment
                Case TextAlign.Center
                    Me.buLeft.Checked = False
                    Me.buCentre.Checked = True
                    Me.buRight.Checked = False
                    Me.buJustify.Checked = False
                Case TextAlign.Left
                    Me.buLeft.Checked = True
                    Me.buCentre.Checked = False
                    Me.buRight.Checked = False
                    Me.buJustify.Checked = False
                Case TextAlign.Right
                    Me.buLeft.Checked = False
                    Me.buCentre.Checked = False
                    Me.buRight.Checked = True
                    Me.buJustify.Checked = False
                Case TextAlign.Justify
                    Me.buLeft.Checked = False
                    Me.buCentre.Checked = False
                    Me.buRight.Checked = False
                    Me.buJustify.Checked = True
                Case Else
                    Me.buLeft.Checked = False
                    Me.buCentre.Checked = False
                    Me.buRight.Checked = False
                    Me.buJustify.Checked = False
            End Select

            Dim fntAttuale As System.Drawing.Font = MyRTF.SelectionFont
            If (Not fntAttuale Is Nothing) Then
                Me.comFontName.ComboBox.SelectedIndex = Me.comFontName.ComboBox.Items.IndexOf(fntAttuale.FontFamily)
                ' The size text uses the current culture, so 8.25 may show as "8.25" or "8,25";
                ' FontSize reads it back with IsNumeric and CSng, which follow the same culture.
                Me.comFontSize.Text = fntAttuale.Size.ToString()
                Me.buBold.Checked = fntAttuale.Bold
                Me.buItalic.Checked = fntAttuale.Italic
                Me.buUnderline.Checked = fntAttuale.Underline
                ' Style buttons are disabled for families that lack the style, matching
                ' FontStyleSwitch, which skips such families. Mixed fonts, below, clear both
                ' combos and re-enable all three buttons.
                Me.buBold.Enabled = fntAttuale.FontFamily.IsStyleAvailable(FontStyle.Bold)
                Me.buItalic.Enabled = fntAttuale.FontFamily.IsStyleAvailable(FontStyle.Italic)
                Me.buUnderline.Enabled = fntAttuale.FontFamily.IsStyleAvailable(FontStyle.Underline)

            Else
                Me.comFontName.ComboBox.SelectedItem = Nothing
                Me.comFontSize.Text = String.Empty
                Me.buBold.Checked = False
                Me.buItalic.Checked = False
                Me.buUnderline.Checked = False
                Me.buBold.Enabled = True
                Me.buItalic.Enabled = True
                Me.buUnderline.Enabled = True
            End If


        Catch ex As Exception
            boValore = False
        Finally
            LockFormat = False
        End Try
        Return boValore
    End Function

#End Region

#End Region

#Region " Eventi "

    ''' <summary>
    ''' Applica le modifiche al font
    ''' </summary>
    Private Sub diaFont_Apply(ByVal sender As Object, ByVal e As System.EventArgs) Handles diaFont.Apply
        ' Applies the dialog font while the dialog is still open; FontDialog restores the earlier
        ' font if the dialog is then cancelled.
        MyRTF.SelectionFont = Me.diaFont.Font
    End Sub

#Region " Print Document "

    ''' <summary>
    ''' Chiave documento stampato
    ''' </summary>
    Private iCheckPrint As Integer = 0

    ''' <summary>
    ''' Inizio anteprima
    ''' </summary>
    Private Sub prnDoc_BeginPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles prnDoc.BeginPrint
        'Start at the beginning of the text.
        Me.iCheckPrint = 0
    End Sub

    ''' <summary>
    ''' Stampa di pagina del documetnto
    ''' </summary>
    Private Sub prnDoc_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles prnDoc.PrintPage
        ' Print the content of the RichTextBox. Store the last character 
        ' printed in iCheckPrint.
        If (Not MyRTF Is Nothing) Then
            ' The position stored in iCheckPrint is where the next page starts. For 5000
            ' characters with the first page ending at 1800, the second page starts at 1800, and
            ' pages continue until the stored position reaches 5000. BeginPrint resets the
            ' position, so each preview or print run starts at 0.
            Me.iCheckPrint = MyRTF.Print(Me.iCheckPrint, MyRTF.TextLength, e)

            ' Check for more pages
            If Me.iCheckPrint < MyRTF.TextLength Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If
        End If
    End Sub

#End Region

#Region " GotLostFocus "

    Private Sub rtfText_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent GotFocus(sender, e)
    End Sub

    Private Sub rtfText_LostFocus(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent LostFocus(sender, e)
    End Sub

#End Region

    ''' <summary>
    ''' Selezione nella RTB cambiata: aggiorna le proprietà
    ''' </summary>
    Protected Sub rtfText_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Keeps the toolbar state in step with the caret; detached while LockFormat is True.
        Me.priUPDToolbar()
    End Sub

    ''' <summary>
    ''' Testo cambiato: aggiorna 
    ''' </summary>
    Protected Sub rtfText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Routes edits into this control's OnTextChanged, which handles grid dirtying and row
        ' growth, and into RTFTextChanged. Detached during programmatic Rtf and RtfOrText loads.
        OnTextChanged(e)
        OnRTFTextChanged(e)
    End Sub

    ''' <summary>
    ''' Intercetta la pressione di combinazioni di tasti
    ''' </summary>
    Protected Sub rtfText_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If Me.ReadOnlyText OrElse Not e.Control Then Return

        If e.Alt Then
            Select Case e.KeyCode
                Case Keys.F
                    Me.ShowExternalEditor()
                Case Keys.V
                    'incolla come testo
                    If My.Computer.Clipboard.ContainsText Then
                        Me.MyRTF.PasteAsText()
                    End If
                    e.Handled = True
                    e.SuppressKeyPress = True
            End Select
        ElseIf e.Shift Then
            Select Case e.KeyCode
                Case Keys.F
                    Me.FontDialog()
                Case Keys.L
                    Me.Bullet(Not Me.MyRTF.SelectionBullet)
            End Select
        Else
            Select Case e.KeyCode
                Case Keys.B
                    Me.FontStyleSwitch(FontStyle.Bold)
                Case Keys.I
                    Me.FontStyleSwitch(FontStyle.Italic)
                    e.Handled = True
                    e.SuppressKeyPress = True
                Case Keys.U
                    Me.FontStyleSwitch(FontStyle.Underline)
                Case Keys.L
                    Me.Justify(TextAlign.Left)
                Case Keys.E
                    Me.Justify(TextAlign.Center)
                Case Keys.R
                    Me.Justify(TextAlign.Right)
                Case Keys.J
                    Me.Justify(TextAlign.Justify)
                Case Keys.D
                    Me.FontDialog()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' referenziazione al precedente per disimpegno da WRITE
    ''' </summary>
    Private Sub mnuEditUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Me.MyRTF.CanUndo) Then
            Me.MyRTF.Undo()
        End If
    End Sub

    ''' <summary>
    ''' referenziazione al precedente per disimpegno da WRITE
    ''' </summary>
    Private Sub mnuEditRedo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Me.MyRTF.CanRedo) Then
            Me.MyRTF.Redo()
        End If
    End Sub

    Private Sub mnuEditCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Cut, Copy and Delete act only on a non-empty selection; Delete clears it by assigning an
        ' empty SelectedText.
        If (Not String.IsNullOrEmpty(Me.MyRTF.SelectedText)) Then
            Me.MyRTF.Cut()
        End If
    End Sub

    Private Sub mnuEditCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If (Not String.IsNullOrEmpty(Me.MyRTF.SelectedText)) Then
            Me.MyRTF.Copy()
        End If
    End Sub

    Private Sub mnuEditPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Paste accepts text or an image on the clipboard; paste as text accepts only text.
        If My.Computer.Clipboard.ContainsText Or My.Computer.Clipboard.ContainsImage Then
            Me.MyRTF.Paste()
        End If
    End Sub

    Private Sub mnuEditPasteAsText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If My.Computer.Clipboard.ContainsText Then
            Me.MyRTF.PasteAsText()
        End If
    End Sub

    Private Sub mnuEditDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If (Not String.IsNullOrEmpty(Me.MyRTF.SelectedText)) Then
            Me.MyRTF.SelectedText = String.Empty
        End If
    End Sub

    Private Sub mnuEditSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If (Me.MyRTF.CanSelect) Then
            Me.MyRTF.SelectAll()
        End If
    End Sub

#Region " Format Buttons "

    Private Sub buFontDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buFontDialog.Click
        Me.FontDialog()
    End Sub

    Private Sub buFontColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buFontColor.Click
        Me.FontColorDialog()
    End Sub

    Private Sub buBold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The context-menu copy of this command calls this handler directly and is not detached by
        ' LockFormat, so this check is what stops it while the format is locked.
        If Me.LockFormat Then Return
        Me.FontStyleSwitch(FontStyle.Bold)
    End Sub

    Private Sub buItalic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.LockFormat Then Return
        Me.FontStyleSwitch(FontStyle.Italic)
    End Sub

    Private Sub buUnderline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.LockFormat Then Return
        Me.FontStyleSwitch(FontStyle.Underline)
    End Sub

    Private Sub comFontName_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles comFontName.GotFocus
        Me.OnFontNameFocus(e)
    End Sub

    ''' <summary>
    ''' Has no LockFormat check of its own; it relies on being detached while priUPDToolbar sets the
    ''' combo. comFontSize_TextChanged below works the same way.
    ''' </summary>
    Private Sub comFontName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.FontName()
    End Sub

    Private Sub comFontSize_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles comFontSize.GotFocus
        Me.OnFontSizeFocus(e)
    End Sub

    Private Sub comFontSize_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.FontSize()
    End Sub

    Private Sub buLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.LockFormat Then Return
        Me.Justify(TextAlign.Left)
    End Sub

    Private Sub buCentre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.LockFormat Then Return
        Me.Justify(TextAlign.Center)
    End Sub

    Private Sub buRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.LockFormat Then Return
        Me.Justify(TextAlign.Right)
    End Sub

    Private Sub buJustify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.LockFormat Then Return
        Me.Justify(TextAlign.Justify)
    End Sub

    Private Sub buAddPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buAddPicture.Click
        Me.InsertPicture()
    End Sub

    Private Sub buTextModels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buTextModels.Click
        Me.InsertModel()
    End Sub


    Private Sub buBullet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buBullet.Click
        Me.Bullet(Not Me.MyRTF.SelectionBullet)
    End Sub

    ''' <summary>
    ''' Handles both the numbering split button's own click and the 1, 2, 3 item, so a click on the
    ''' button face applies numbers with the Period style.
    ''' </summary>
    Private Sub mnuNumeri123_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buNumbers.ButtonClick, mnuNumeri123.Click
        Me.Bullet(ExtendedRichTextBox.AdvRichTextBulletType.Number, ExtendedRichTextBox.AdvRichTextBulletStyle.Period)
    End Sub

    Private Sub mnuNumeriABCLower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNumeriABCLower.Click
        Me.Bullet(ExtendedRichTextBox.AdvRichTextBulletType.LowerCaseLetter, ExtendedRichTextBox.AdvRichTextBulletStyle.Period)
    End Sub

    Private Sub mnuNumeriRomaUpper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNumeriRomaUpper.Click
        Me.Bullet(ExtendedRichTextBox.AdvRichTextBulletType.UpperCaseRoman, ExtendedRichTextBox.AdvRichTextBulletStyle.Period)
    End Sub

    Private Sub mnuNumeriABCUpper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNumeriABCUpper.Click
        Me.Bullet(ExtendedRichTextBox.AdvRichTextBulletType.UpperCaseLetter, ExtendedRichTextBox.AdvRichTextBulletStyle.Period)
    End Sub

    Private Sub mnuNumeriRomaLower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNumeriRomaLower.Click
        Me.Bullet(ExtendedRichTextBox.AdvRichTextBulletType.LowerCaseRoman, ExtendedRichTextBox.AdvRichTextBulletStyle.Period)
    End Sub

    Private Sub mnuNumeriXXX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNumeriXXX.Click
    End Sub

    ''' <summary>
    ''' Switches bullets and numbering off for the selection.
    ''' </summary>
    Private Sub mnuNumeriNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNumeriNo.Click
        Me.Bullet(False)
    End Sub

    Private Sub mnuIndentLeftIncrease_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuIndentLeftIncrease.Click
        Me.IndentLeftIncrease()
    End Sub

    Private Sub mnuIndentLeftDecrease_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuIndentLeftDecrease.Click
    End Sub

#End Region

#Region " Tools Buttons "

    Private Sub buSpellChecker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buSpellChecker.Click
        Me.SpellCheck()
    End Sub

    Private Sub buToolExternalEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buToolExternalEditor.Click
        Me.ShowExternalEditor()
    End Sub

#Region " Alternativo Tools "

    ''' <summary>
    ''' Opens the tools drop-down below and to the left of the button on a plain click.
    ''' </summary>
    Private Sub buTools_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buTools.Click
        buTools.DropDownDirection = ToolStripDropDownDirection.BelowLeft
        buTools.DropDown.Show()
    End Sub

    Private Sub mnuToolsInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsInsert.Click
        Me.FileInsert()
    End Sub

    Private Sub mnuToolsPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsPrintPreview.Click
        Me.PrintPreview()
    End Sub

    Private Sub mnuToolsSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsSave.Click
        Me.FileSave()
    End Sub

    ''' <summary>
    ''' Keeps only the plain characters: the text is read, RtfEmpty is loaded and the text is set
    ''' back, so all earlier formatting is lost. Handlers are not locked, so the editor's change
    ''' events fire for both steps.
    ''' </summary>
    Private Sub mnuClearFormat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuClearFormat.Click
        If Me.MyRTF IsNot Nothing Then
            Dim sTmp As String = Me.MyRTF.Text
            Me.MyRTF.Rtf = Me.RtfEmpty
            Me.MyRTF.Text = sTmp
        End If
    End Sub



    ''' <summary>
    ''' Applies the same \fs17 to \fs16 rewrite (8.5 to 8 points in RTF half-point units) that
    ''' proInit and RtfOrText use.
    ''' </summary>
    Private Sub mnuToolsFixCR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuToolsFixCR.Click

        If Me.MyRTF IsNot Nothing Then
            'Correzione Sostituzione vecchio font
            Me.MyRTF.Rtf = Replace(Me.MyRTF.Rtf, "\fs17", "\fs16")
        End If

    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Prepara il menu 
    ''' </summary>
    Private Sub mnuContestoOLD_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContestoOLD.Popup
        ' Runs only after SetMenu has filled mnuContesto. In read-only mode the formatting,
        ' picture, spelling and file-insert entries are hidden, and the edit commands are disabled
        ' except Copy with a selection and Select All. Otherwise each edit item is enabled from
        ' the editor and clipboard state. The strip is then shown at the mouse position. Each key
        ' used here must match a Name given in SetMenu.
        If (Not Me.mnuContesto Is Nothing) AndAlso (Me.mnuContesto.Items.Count > 0) Then
            Dim mnuTools As ToolStripMenuItem = DirectCast(Me.mnuContesto.Items("mnuTools"), ToolStripMenuItem)


            Me.mnuContesto.Items("mnuFormatFont").Visible = Not Me.ReadOnlyText
            Me.mnuContesto.Items("mnuFormatParagraph").Visible = Not Me.ReadOnlyText
            Me.mnuContesto.Items("sep002").Visible = Not Me.ReadOnlyText

            Me.mnuContesto.Items("mnuAddPicture").Visible = Not Me.ReadOnlyText AndAlso Me.VisibleInsertPictures
            Me.mnuContesto.Items("mnuSpelling").Visible = Not Me.ReadOnlyText

            mnuTools.DropDownItems("mnuToolsInsertText").Visible = Not Me.ReadOnlyText
            mnuTools.DropDownItems("mnuToolsFixCR").Visible = Not Me.ReadOnlyText

            If (Me.ReadOnlyText) Then
                Me.mnuContesto.Items("mnuEditUndo").Enabled = False
                Me.mnuContesto.Items("mnuEditRedo").Enabled = False
                Me.mnuContesto.Items("mnuEditCut").Enabled = False
                Me.mnuContesto.Items("mnuEditCopy").Enabled = Not String.IsNullOrEmpty(Me.MyRTF.SelectedText)
                Me.mnuContesto.Items("mnuEditPaste").Enabled = False
                Me.mnuContesto.Items("mnuEditPasteAsText").Enabled = False
                Me.mnuContesto.Items("mnuEditDelete").Enabled = False
                Me.mnuContesto.Items("mnuEditSelectAll").Enabled = Me.MyRTF.CanSelect
            Else
                Me.mnuContesto.Items("mnuEditUndo").Enabled = Me.MyRTF.CanUndo
                Me.mnuContesto.Items("mnuEditRedo").Enabled = Me.MyRTF.CanRedo
                Me.mnuContesto.Items("mnuEditCut").Enabled = Not String.IsNullOrEmpty(Me.MyRTF.SelectedText)
                Me.mnuContesto.Items("mnuEditCopy").Enabled = Not String.IsNullOrEmpty(Me.MyRTF.SelectedText)
                Me.mnuContesto.Items("mnuEditPaste").Enabled = My.Computer.Clipboard.ContainsText Or My.Computer.Clipboard.ContainsImage
                Me.mnuContesto.Items("mnuEditPasteAsText").Enabled = My.Computer.Clipboard.ContainsText
                Me.mnuContesto.Items("mnuEditDelete").Enabled = Not String.IsNullOrEmpty(Me.MyRTF.SelectedText)
                Me.mnuContesto.Items("mnuEditSelectAll").Enabled = Me.MyRTF.CanSelect
            End If

            Me.mnuContesto.Show(Cursor.Position.X, Cursor.Position.Y)
        End If
    End Sub

#End Region

#Region " Procedure CheckSpell "

    ''' <summary>
    ''' Non va più controllata
    ''' </summary>
    ''' <param name="sender">Chiamante</param>
    ''' <param name="e">argomenti</param>
    Private Sub Checker_DoubledWord(ByVal sender As Object, ByVal e As NetSpell.SpellChecker.SpellingEventArgs)

        'salva il font principale
        Dim fntAttuale As Font = Me.MyRTF.SelectionFont

        'Memorizza la parola sottolineata
        Me.MyRTF.Select(e.TextIndex, e.Word.Length)

        ' The font captured before the word was selected supplies family and size, so the word
        ' takes the previous selection's font with Underline added and a green wave. When that
        ' font is Nothing (mixed selection), the word is neither marked nor ignored, and no
        ' continuation call is made.
        If Not fntAttuale Is Nothing Then
            Dim styNew As System.Drawing.FontStyle = fntAttuale.Style Or FontStyle.Underline
            ''Applica lo stile font cercato
            Me.MyRTF.SelectionFont = New Font(fntAttuale.FontFamily, fntAttuale.Size, styNew)

            Me.MyRTF.SelectionUnderlineColor = UnderlineColor.Green
            Me.MyRTF.SelectionUnderlineStyle = UnderlineStyle.Wave

            'le vanno aggiunte a quelle da ignorare
            Me.cChecker.IgnoreWord()


            ' Continues the check from the word after the flagged one. This nested call raises
            ' further events while the outer SpellCheck call is still running, which is why
            ' SpellCheck keeps the handlers attached until it returns.
            Me.cChecker.SpellCheck(e.WordIndex + 1)
        End If

    End Sub

    ''' <summary>
    ''' gestisce il controllo delle parole errate
    ''' </summary>
    ''' <param name="sender">Chiamante</param>
    ''' <param name="e">argomenti</param>
    Private Sub Checker_MisspelledWord(ByVal sender As Object, ByVal e As NetSpell.SpellChecker.SpellingEventArgs)

        'salva il font principale
        Dim fntAttuale As Font = Me.MyRTF.SelectionFont

        'Memorizza la parola sottolineata
        Me.MyRTF.Select(e.TextIndex, e.Word.Length)

        ' Marks the word the same way as a doubled word, but with a red wave. IgnoreWord then has
        ' the checker ignore the current word before the check continues from the next one.
        If Not fntAttuale Is Nothing Then
            Dim styNew As System.Drawing.FontStyle = fntAttuale.Style Or FontStyle.Underline
            ''Applica lo stile font cercato
            Me.MyRTF.SelectionFont = New Font(fntAttuale.FontFamily, fntAttuale.Size, styNew)

            Me.MyRTF.SelectionUnderlineColor = UnderlineColor.Red
            Me.MyRTF.SelectionUnderlineStyle = UnderlineStyle.Wave

            'le vanno aggiunte a quelle da ignorare
            Me.cChecker.IgnoreWord()


            Me.cChecker.SpellCheck(e.WordIndex + 1)
        End If

    End Sub

#End Region

#End Region

#Region " IDataGridViewEditingControl "

    Public Sub ApplyCellStyleToEditingControl(dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
    End Sub

    Public Property EditingControlDataGridView As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return Me.grdEditingControlDataGridView
        End Get
        Set(value As DataGridView)
            Me.grdEditingControlDataGridView = value
        End Set
    End Property

    ''' <summary>
    ''' The grid reads and writes the cell value as the Rtf string. Values that are not strings are
    ''' ignored, so a Nothing or DBNull cell leaves the previous content in place.
    ''' </summary>
    Public Property EditingControlFormattedValue As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return Me.Rtf
        End Get
        Set(value As Object)
            If TypeOf value Is String Then
                Me.Rtf = value.ToString()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reports -1 while no grid is attached, whatever index was stored.
    ''' </summary>
    Public Property EditingControlRowIndex As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            If EditingControlDataGridView Is Nothing Then
                Return -1
            Else
                Return Me.iEditingControlRowIndex
            End If
        End Get
        Set(value As Integer)
            Me.iEditingControlRowIndex = value
        End Set
    End Property

    Public Property EditingControlValueChanged As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return Me.boEditingControlValueChanged
        End Get
        Set(value As Boolean)
            Me.boEditingControlValueChanged = value
        End Set
    End Property

    ''' <summary>
    ''' Escape goes to the editor only when the grid does not want it. Every other key, including
    ''' arrows, Enter and Tab, stays with the editor, so the grid does not act on those keys while a
    ''' cell is being edited.
    ''' </summary>
    Public Function EditingControlWantsInputKey(ByVal keyData As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Let the DataGridView handle the keys listed.
        Select Case (keyData And System.Windows.Forms.Keys.KeyCode)
            Case Keys.Escape
                Return Not dataGridViewWantsInputKey
            Case Else
                Return True
        End Select
    End Function

    Public ReadOnly Property EditingPanelCursor As System.Windows.Forms.Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return Me.Cursor
        End Get
    End Property

    ''' <summary>
    ''' Returns the Rtf string regardless of the error context.
    ''' </summary>
    Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Me.Rtf
    End Function

    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
    End Sub

    Public Property RepositionEditingControlOnValueChange As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return Me.boRepositionEditingControlOnValueChange
        End Get
        Set(value As Boolean)
            Me.boRepositionEditingControlOnValueChange = value
        End Set
    End Property

    ''' <summary>
    ''' Estimates the height needed to show every line plus the toolbar. The line count is the line
    ''' of the last character plus one, each line is as tall as a measured space in this control's
    ''' Font, and 2 is added on top of the toolbar height. The result is never below 22 plus the
    ''' toolbar height. With a 25-high toolbar, 13-high lines and 3 lines: 39 + 25 + 2 = 66. Empty
    ''' text gives 13 + 25 + 2 = 40, which is raised to 47.
    ''' </summary>
    Public Function SuggestedSize() As Integer

        Dim intSuggestedWidth As Integer = 22 + Me.barFormat.Height

        Dim intSuggestedHeight As Integer = intSuggestedWidth

        Dim fntMyFont As System.Drawing.Font = Me.Font
        Dim strMyText As String = Me.Text

        Dim intCharIndex As Integer = strMyText.Length
        Dim intMyLine As Integer = GetLineFromCharIndex(intCharIndex) + 1

        Dim intMyTextHeight As Integer = barFormat.Height

        intSuggestedHeight = (Windows.Forms.TextRenderer.MeasureText(" ", fntMyFont).Height) * intMyLine + intMyTextHeight + 2

        If intSuggestedHeight < intSuggestedWidth Then intSuggestedHeight = intSuggestedWidth

        Return intSuggestedHeight
    End Function

#End Region

End Class
End Namespace
