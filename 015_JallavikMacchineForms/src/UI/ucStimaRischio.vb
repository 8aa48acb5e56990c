' Provides a risk-estimate editor in which four factors G, F, P and E are multiplied into the risk
' value R, along with flags for people, goods and environment. The factors are typed into text
' boxes or picked from a cascading menu. A parser instance holds the model: the ValoreDB setter
' and SetNull push its values to the screen, and the TextChanged and CheckedChanged handlers write
' user edits back to it and raise ValueChanged. The control's Tag "!" is a suppression flag set
' around each programmatic screen update, so while it is set the handlers skip parser writes, key
' filtering and event raising. The menu is built once, on first opening, from the
' ValutazioneRischi table of the application's locale data set, recursing through rows linked by
' FilterArea.
Imports Jallavik.Framework
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.UI

Namespace UI
Public Class ucStimaRischio
#Region " Declarations & Constructors "

    ''' <summary>
    ''' Locale table that supplies the menu rows; menu building rewrites the RowFilter of its
    ''' DefaultView at every level, so the view keeps the last filter applied.
    ''' </summary>
    Private tabVal As DataTable = Nothing
    ''' <summary>
    ''' The control's model: the screen is filled from it, user edits are written back to it, and
    ''' ValoreDB, IsNull and GetValoreDS all read it.
    ''' </summary>
    Private cSRParser As clCALVIVANStimaParser = New clCALVIVANStimaParser
    ''' <summary>
    ''' 16x16 icons keyed by CI, used for menu item images; it stays Nothing in design mode.
    ''' </summary>
    Private il16 As ImageList = Nothing

    ''' <summary>
    ''' Outside design mode, the text box Tags are set to the parser keys (E, F, G, P, R) that
    ''' TextChanged and priSetToolTip pass to SingleValue and VoceTitolo.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' The flag is set before InitializeComponent, so events fired while the designer code sets
        ' up the boxes do not reach the parser or ValueChanged.
        Me.Tag = "!"

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' If not design mode ...
        If Not Framework.App.BaseApp.DesignMode Then

            ' Card image lists
            il16 = Framework.UI.Icons.absIconManager.Current.CreateImageList("ValutazioneRischi", Framework.UI.Icons.enIconState.IconOnly, Framework.UI.Icons.enIconSize.Size16x16, True)

            ' Card formati
            buCalcolo.DropDownDirection = ToolStripDropDownDirection.AboveRight

            ' Edit box E
            txtE.Tag = "E"
            ' Edit box F
            txtF.Tag = "F"
            ' Edit box G
            txtG.Tag = "G"
            ' Edit box P
            txtP.Tag = "P"
            ' Edit box R
            txtR.Tag = "R"

        End If

        ' Set this flag.
        Me.Tag = String.Empty

    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Get returns the parser's DB string, so it reflects every edit already written back. Set
    ''' parses the string and refreshes the boxes, the label and the check boxes under the
    ''' suppression flag, so loading a value neither raises ValueChanged nor writes back to the
    ''' parser.
    ''' </summary>
    Public Property ValoreDB() As String
        Get
            Return cSRParser.ValoreDB
        End Get
        Set(ByVal value As String)
            ' Set Db Value
            cSRParser.ValoreDB = value

            ' Without the flag, each box assignment below would fire TextChanged and recompute R
            ' from partly loaded factors, overwriting the R just parsed.
            Me.Tag = "!"

            ' Set value on screen
            txtG.Text = cSRParser.GValue
            txtF.Text = cSRParser.FValue
            txtP.Text = cSRParser.PValue
            txtE.Text = cSRParser.EValue
            txtR.Text = cSRParser.RValue

            ' Set risk value icon and description
            labRischioDS.Text = "       " & cSRParser.RDs
            labRischioDS.Image = cSRParser.RIcon

            ' Flag
            chePersone.Checked = cSRParser.flPersone
            cheBeni.Checked = cSRParser.flBeni
            cheAmbiente.Checked = cSRParser.flAmbiente

            ' The flag is cleared only after every control is filled, so later user edits are
            ' processed again.
            Me.Tag = String.Empty
        End Set
    End Property

    Public ReadOnly Property IsNull() As Boolean
        Get
            Return cSRParser.IsNULL
        End Get
    End Property

    ''' <summary>
    ''' Returns the parser instance itself; changes made through it do not reach the boxes until
    ''' ValoreDB is set or SetNull runs.
    ''' </summary>
    Public Function GetParser() As clCALVIVANStimaParser
        Return cSRParser
    End Function

    ''' <summary>
    ''' Text form of the model, as produced by the parser's ToString, as opposed to the DB string of
    ''' ValoreDB.
    ''' </summary>
    Public Function GetValoreDS() As String
        Return cSRParser.ToString
    End Function

#End Region

#Region " Events "

    ''' <summary>
    ''' Raises ValueChanged only when a handler is registered in the component's event list. It is
    ''' called after user edits, flag changes and the null button, never from ValoreDB or SetNull.
    ''' </summary>
    Protected Overridable Sub OnValueChanged()
        'Raises the ValueChanged event
        If Me.Events("ValueChanged") IsNot Nothing Then
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End If
    End Sub

    Public Custom Event ValueChanged As EventHandler(Of EventArgs)
        AddHandler(ByVal value As EventHandler(Of EventArgs))
            ' Handlers are stored in the control's Events list under the "ValueChanged" key; a new
            ' handler is combined with the existing delegate, or registered if there is none yet.
            Dim handler As EventHandler(Of EventArgs) = CType(Me.Events("ValueChanged"), EventHandler(Of EventArgs))
            If handler Is Nothing Then
                Me.Events.AddHandler("ValueChanged", value)
            Else
                Me.Events("ValueChanged") = CType([Delegate].Combine(handler, value), EventHandler(Of EventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs))
            Dim handler As EventHandler(Of EventArgs) = CType(Me.Events("ValueChanged"), EventHandler(Of EventArgs))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("ValueChanged", value)
            Else
                Me.Events("ValueChanged") = CType([Delegate].Remove(handler, value), EventHandler(Of EventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            ' The delegate is read at raise time, so handlers added or removed up to that moment
            ' are respected.
            Dim handler As EventHandler(Of EventArgs) = CType(Me.Events("ValueChanged"), EventHandler(Of EventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Wraps the topic in a Framework.EventArgs(Of String) and raises ShowHelp only when a handler
    ''' is registered.
    ''' </summary>
    Protected Overridable Sub OnShowHelp(ByVal sHelpTopic As String)
        If Me.Events("ShowHelp") IsNot Nothing Then
            Dim args As New Framework.EventArgs(Of String)(sHelpTopic)
            REM Raises the ShowHelp event
            RaiseEvent ShowHelp(Me, args)
        End If
    End Sub

    ''' <summary>
    ''' Show help panel event.
    ''' </summary>
    Public Custom Event ShowHelp As EventHandler(Of Framework.EventArgs(Of String))
        AddHandler(ByVal value As EventHandler(Of Framework.EventArgs(Of String)))
            ' Same storage pattern as ValueChanged, under the "ShowHelp" key.
            Dim handler As EventHandler(Of Framework.EventArgs(Of String)) = CType(Me.Events("ShowHelp"), EventHandler(Of Framework.EventArgs(Of String)))
            If handler Is Nothing Then
                Me.Events.AddHandler("ShowHelp", value)
            Else
                Me.Events("ShowHelp") = CType([Delegate].Combine(handler, value), EventHandler(Of Framework.EventArgs(Of String)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of Framework.EventArgs(Of String)))
            Dim handler As EventHandler(Of Framework.EventArgs(Of String)) = CType(Me.Events("ShowHelp"), EventHandler(Of Framework.EventArgs(Of String)))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("ShowHelp", value)
            Else
                Me.Events("ShowHelp") = CType([Delegate].Remove(handler, value), EventHandler(Of Framework.EventArgs(Of String)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As Framework.EventArgs(Of String))
            Dim handler As EventHandler(Of Framework.EventArgs(Of String)) = CType(Me.Events("ShowHelp"), EventHandler(Of Framework.EventArgs(Of String)))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Clears the model and refreshes the screen the way the ValoreDB setter does, but removes the
    ''' label image instead of taking the parser's icon. It raises no ValueChanged, so a caller that
    ''' needs notification raises it itself, as buNull_Click does.
    ''' </summary>
    Public Sub SetNull()
        cSRParser.SetNull()
        ' The flag is set after the parser is cleared and before the boxes change, so their
        ' TextChanged events only refresh tooltips.
        Me.Tag = "!"

        ' Set value on screen
        txtG.Text = cSRParser.GValue
        txtF.Text = cSRParser.FValue
        txtP.Text = cSRParser.PValue
        txtE.Text = cSRParser.EValue
        txtR.Text = cSRParser.RValue

        ' Set risk value icon and description
        labRischioDS.Text = "       " & cSRParser.RDs
        labRischioDS.Image = Nothing

        ' Flag
        chePersone.Checked = cSRParser.flPersone
        cheBeni.Checked = cSRParser.flBeni
        cheAmbiente.Checked = cSRParser.flAmbiente

        Me.Tag = String.Empty
    End Sub

#End Region

#Region " Private Members "

    ''' <summary>
    ''' Fills buCalcolo's drop-down with the top-level rows (Area 'x') sorted by ID, each expanded
    ''' recursively by priBuildMenuItem. If the table is absent nothing is added; an exception is
    ''' logged and leaves the items added so far.
    ''' </summary>
    Private Function priBuildMenu() As Boolean
        Dim bRet As Boolean = False
        Try
            If Framework.App.BaseApp.Current.LocaleDataSet.Tables.Contains("ValutazioneRischi") Then
                tabVal = Framework.App.BaseApp.Current.LocaleDataSet.Tables("ValutazioneRischi")
                ' Clears any filter left on the shared view before sorting and filtering for the
                ' top level.
                tabVal.DefaultView.RowFilter = Nothing
                tabVal.DefaultView.Sort = " ID ASC "
                tabVal.DefaultView.RowFilter = " Area = 'x' "
                ' The filtered rows are copied into a new table because the recursive calls below
                ' reassign the same view's RowFilter, which would otherwise change the rows being
                ' iterated.
                Dim viewVal As DataTable = tabVal.DefaultView.ToTable
                For Each voce As DataRow In viewVal.Rows
                    Dim mnu As ToolStripItem = priBuildMenuItem(voce)
                    If Not mnu Is Nothing Then
                        buCalcolo.DropDownItems.Add(mnu)
                    End If
                Next
            End If
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Starts a chain with an empty name prefix and a running product of 1.
    ''' </summary>
    Private Function priBuildMenuItem(ByRef row As DataRow) As ToolStripItem
        Dim sCIPrefix As String = String.Empty
        Dim iCalcolo As Integer = 1
        Return priBuildMenuItem(row, sCIPrefix, iCalcolo)
    End Function

    ''' <summary>
    ''' Builds one item from a row and, when the row names a FilterArea, its submenu from the rows
    ''' of that area. It passes down the concatenated CI as name prefix and the product of values so
    ''' far. A null column keeps its default: no separator, empty CI, value 0, no header, empty
    ''' title.
    ''' </summary>
    Private Function priBuildMenuItem(ByRef row As DataRow, ByRef sCIPrefix As String, ByRef iCalcolo As Integer) As ToolStripItem
        Dim itmNew As ToolStripItem = Nothing
        Try
            REM DAL: ID INTEGER
            REM DAL: NOME VARCHAR(50)
            REM DAL: TITOLO VARCHAR(50)
            REM DAL: VALORE INTEGER
            REM DAL: AREA CHAR(1)
            REM DAL: CI VARCHAR(50)
            REM DAL: HEADER INTEGER
            REM DAL: SEPARATOR INTEGER
            REM DAL: ICONRESOURCENAME VARCHAR(50)

            Dim bSeparator As Boolean = False
            Dim sCI As String = String.Empty
            Dim sNODOName As String = String.Empty
            Dim iValore As Integer = 0

            If Not row.IsNull("Separator") Then
                bSeparator = CBool(row("Separator"))
            End If

            ' Set Codice identificativo
            If Not row.IsNull("CI") Then
                sCI = row("CI").ToString
            End If

            ' Set Valore 
            If Not row.IsNull("Value") Then
                iValore = CInt(row("Value"))
            End If

            ' Ricalcolo prefix per ricorsione
            Dim PrefixRecycle As Integer = (iCalcolo * iValore)

            If bSeparator Then
                ' Separator
                itmNew = New ToolStripSeparator()
                ' Names accumulate the parent CIs, so an item with CI "F1" under a path prefix
                ' "G2" is named "mnuG2F1".
                sNODOName = String.Format("sep{0}{1}", sCIPrefix, sCI)
                itmNew.Name = sNODOName
                ' The row value travels in Tag, and the menu event handlers copy it into the
                ' matching text box.
                itmNew.Tag = iValore
            Else
                ' Voci di menù
                itmNew = New ToolStripMenuItem()
                sNODOName = String.Format("mnu{0}{1}", sCIPrefix, sCI)
                itmNew.Name = sNODOName
                itmNew.Tag = iValore
                Dim mnuNew As ToolStripMenuItem = itmNew
                Dim flHeader As Boolean = False
                Dim sTitle As String = String.Empty

                If Not row.IsNull("Header") Then
                    flHeader = CBool(row("Header"))
                End If

                ' Header rows are drawn white bold on black and disabled, so they cannot be
                ' clicked and act as section titles.
                If flHeader Then
                    mnuNew.BackColor = Color.Black
                    mnuNew.Enabled = False
                    mnuNew.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    mnuNew.ForeColor = Color.White
                End If

                REM imposto titolo del nodo
                If Not row.IsNull("Title") Then
                    sTitle = row("Title").ToString
                End If
                mnuNew.Text = sTitle

                Dim sActOnCLick As String
                ' Only rows with a ResourceName get an icon, looked up in il16 by the row's CI; a
                ' key not found leaves the item without an image.
                If Not row.IsNull("ResourceName") Then
                    sActOnCLick = row("ResourceName").ToString
                    ' Imposto l'icona
                    Dim iImmagine As Integer = il16.Images.IndexOfKey(sCI)
                    If iImmagine >= 0 Then
                        mnuNew.Image = il16.Images(iImmagine)
                    End If
                End If

                ' Items with value 0 get no handler. The first letter of CI picks the target box.
                ' G, F, P and E items act when their submenu opens, so moving down the cascade
                ' fills the factors in order; R items also act on mouse hover. An empty CI here
                ' makes Substring throw, and the item is returned without a submenu after the
                ' exception is logged.
                If iValore <> 0 Then
                    Select Case sCI.Substring(0, 1).ToUpper()
                        Case "G"
                            REM G
                            AddHandler mnuNew.DropDownOpened, New EventHandler(AddressOf priMenuEventG)
                        Case "F"
                            REM F
                            AddHandler mnuNew.DropDownOpened, New EventHandler(AddressOf priMenuEventF)
                        Case "P"
                            REM P
                            AddHandler mnuNew.DropDownOpened, New EventHandler(AddressOf priMenuEventP)
                        Case "E"
                            REM E
                            AddHandler mnuNew.DropDownOpened, New EventHandler(AddressOf priMenuEventE)
                        Case "R"
                            REM R
                            AddHandler mnuNew.MouseEnter, New EventHandler(AddressOf priMenuEventR)
                            AddHandler mnuNew.DropDownOpened, New EventHandler(AddressOf priMenuEventR)
                    End Select
                End If

                Dim sAreaFil As String = String.Empty
                If Not row.IsNull("FilterArea") Then
                    sAreaFil = CStr(row("FilterArea"))
                End If

                ' A FilterArea makes the item a submenu of the rows whose Area equals it. For 'R'
                ' the rows of Area 'R' are taken plus those of 'R' followed by the running product
                ' padded to two digits, so product 8 adds Area 'R08', while 128 adds 'R128'.
                If sAreaFil.Trim <> String.Empty Then
                    tabVal.DefaultView.RowFilter = Nothing
                    Dim sFilter As String = " Area = '" & sAreaFil & "' "
                    If sAreaFil = "R" Then
                        sFilter &= " OR Area = 'R" & PrefixRecycle.ToString("00") & "' "
                    End If
                    tabVal.DefaultView.RowFilter = sFilter
                    ' Snapshot again for the same reason as in priBuildMenu; the ID sort set there
                    ' is never reset, so children are also ordered by ID.
                    Dim viewVal As DataTable = tabVal.DefaultView.ToTable
                    For Each voce As DataRow In viewVal.Rows
                        ' The callee never assigns its prefix or product parameters, so this
                        ' level's values stay the same for every sibling row.
                        Dim mnu As ToolStripItem = priBuildMenuItem(voce, sCIPrefix & sCI, PrefixRecycle)
                        If Not mnu Is Nothing Then
                            mnuNew.DropDownItems.Add(mnu)
                        End If
                    Next
                End If

            End If
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return itmNew
    End Function

    ''' <summary>
    ''' Multiplies G, F, P and E; an empty or non-numeric box makes the product 0, which shows as an
    ''' empty R box. For example, G=2, F=1, P=4, E=2 gives 16.
    ''' </summary>
    Private Sub priCalcolaRischio()
        Dim iRischio As Integer = 1
        Dim sRischioDS As String = String.Empty

        If IsNumeric(txtG.Text) Then
            iRischio *= CInt(txtG.Text)
        Else
            iRischio *= 0
        End If

        If IsNumeric(txtF.Text) Then
            iRischio *= CInt(txtF.Text)
        Else
            iRischio *= 0
        End If

        If IsNumeric(txtP.Text) Then
            iRischio *= CInt(txtP.Text)
        Else
            iRischio *= 0
        End If

        If IsNumeric(txtE.Text) Then
            iRischio *= CInt(txtE.Text)
        Else
            iRischio *= 0
        End If

        ' The Integer is tested as a Boolean, so any nonzero product is written. Assigning txtR
        ' fires TextChanged, which stores R in the parser before RDs and RIcon are read below.
        If iRischio Then
            txtR.Text = iRischio
        Else
            txtR.Text = String.Empty
        End If

        ' Set risk value icon and description
        sRischioDS = cSRParser.RDs
        labRischioDS.Text = "       " & sRischioDS
        labRischioDS.Image = cSRParser.RIcon
    End Sub

    ''' <summary>
    ''' Uses the box Tag as the parser key for the title. An empty, non-numeric or "0" text shows an
    ''' error icon with the title and the localized "Valore non definito" text. Otherwise the error
    ''' is cleared and the parser's description for that box is used. The tooltip then shows the
    ''' title and the text, or is removed when the text is empty; boxes without a Tag are left
    ''' alone.
    ''' </summary>
    Private Sub priSetToolTip(ByRef txt As TextBox)
        Try
            If Not txt.Tag Is Nothing Then
                Dim sTitolo As String = cSRParser.VoceTitolo(txt.Tag.ToString)
                Dim sValue As String = String.Empty
                If txt.Text = "0" Or Not IsNumeric(txt.Text) Then
                    REM "Valore non definito"
                    Dim sTitolo1 As String = sTitolo
                    Dim sTitolo2 As String = Framework.App.BaseApp.GetString("Valore non definito").ToLower
                    sValue = sTitolo1 & ": " & sTitolo2 & "."
                    errProv.BlinkStyle = ErrorBlinkStyle.NeverBlink
                    errProv.SetIconAlignment(txt, ErrorIconAlignment.MiddleLeft)
                    errProv.SetError(txt, sValue)
                Else
                    ' Matching by control name picks the parser description that belongs to the
                    ' box.
                    Select Case txt.Name
                        Case txtE.Name
                            sValue = cSRParser.EDs
                        Case txtF.Name
                            sValue = cSRParser.FDs
                        Case txtG.Name
                            sValue = cSRParser.GDs
                        Case txtP.Name
                            sValue = cSRParser.PDs
                        Case txtR.Name
                            sValue = cSRParser.RDs
                    End Select
                    errProv.SetError(txt, String.Empty)
                End If

                If Not String.IsNullOrEmpty(sValue) Then
                    REM "Informazioni sul valore"
                    tipError.IsBalloon = False
                    tipError.ToolTipIcon = ToolTipIcon.Info
                    tipError.ToolTipTitle = Framework.App.BaseApp.GetString("Informazioni sul valore")
                    tipError.ShowAlways = True
                    tipError.SetToolTip(txt, sTitolo & ": " & Environment.NewLine & sValue)
                Else
                    ' Remove tooltip
                    tipError.SetToolTip(txt, String.Empty)
                End If
            End If
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The menu is built only on the first opening; later openings reuse the items, so table
    ''' changes made after that do not appear.
    ''' </summary>
    Private Sub buCalcolo_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles buCalcolo.DropDownOpening
        If buCalcolo.DropDownItems.Count = 0 Then

            priBuildMenu()

        End If
    End Sub

    Private Sub priTST(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Writes the sender's text to the global log at Info severity under the control's name.
        Framework.App.BaseApp.Current.GlobalLogger.AppendLine("ucStimaRischio", Log.enGlobalLoggerSeverity.Info, sender.ToString)
    End Sub

    ''' <summary>
    ''' Choosing a G value clears F, P and E, because the deeper levels of the cascade hang under
    ''' the G item chosen. Each assignment passes through TextChanged, so R is recomputed and, with
    ''' factors missing, emptied.
    ''' </summary>
    Private Sub priMenuEventG(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is ToolStripMenuItem Then
            Dim mnu As ToolStripMenuItem = sender
            If Not mnu.Tag Is Nothing Then
                txtG.Text = mnu.Tag.ToString
                txtF.Text = String.Empty
                txtP.Text = String.Empty
                txtE.Text = String.Empty
            End If
        End If
    End Sub

    ''' <summary>
    ''' F clears P and E, and P clears E, for the same cascade reason as G.
    ''' </summary>
    Private Sub priMenuEventF(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is ToolStripMenuItem Then
            Dim mnu As ToolStripMenuItem = sender
            If Not mnu.Tag Is Nothing Then
                txtF.Text = mnu.Tag.ToString
                txtP.Text = String.Empty
                txtE.Text = String.Empty
            End If
        End If
    End Sub

    Private Sub priMenuEventP(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is ToolStripMenuItem Then
            Dim mnu As ToolStripMenuItem = sender
            If Not mnu.Tag Is Nothing Then
                txtP.Text = mnu.Tag.ToString
                txtE.Text = String.Empty
            End If
        End If
    End Sub

    Private Sub priMenuEventE(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is ToolStripMenuItem Then
            Dim mnu As ToolStripMenuItem = sender
            If Not mnu.Tag Is Nothing Then
                txtE.Text = mnu.Tag.ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' R items set the risk box directly; TextChanged stores that value without recomputing it from
    ''' the factors.
    ''' </summary>
    Private Sub priMenuEventR(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is ToolStripMenuItem Then
            Dim mnu As ToolStripMenuItem = sender
            If Not mnu.Tag Is Nothing Then
                txtR.Text = mnu.Tag.ToString
            End If
        End If
    End Sub

    Private Sub txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        txtG.GotFocus, _
        txtF.GotFocus, _
        txtP.GotFocus, _
        txtE.GotFocus, _
        txtR.GotFocus

        If TypeOf sender Is TextBox Then
            Dim txt As TextBox = sender
            ' Selecting all on focus lets one keystroke replace the single-digit value.
            txt.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' F and E accept only 1, 2 and backspace (code 8); any other key becomes a null character and
    ''' is marked handled. Filtering is off while the suppression flag is set.
    ''' </summary>
    Private Sub txtFE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtF.KeyPress, _
        txtE.KeyPress

        If Not Me.Tag Is Nothing Then
            If Me.Tag <> "!" Then
                If TypeOf sender Is TextBox Then
                    Dim txt As TextBox = sender
                    If e.KeyChar <> "1" And _
                       e.KeyChar <> "2" And _
                       Asc(e.KeyChar) <> 8 Then
                        e.KeyChar = Chr(0)
                        e.Handled = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' G and P accept 1, 2, 4 and backspace, under the same flag rule as F and E.
    ''' </summary>
    Private Sub txtGP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtG.KeyPress, _
        txtP.KeyPress

        If Not Me.Tag Is Nothing Then
            If Me.Tag <> "!" Then
                If TypeOf sender Is TextBox Then
                    Dim txt As TextBox = sender
                    If e.KeyChar <> "1" And _
                       e.KeyChar <> "2" And _
                       e.KeyChar <> "4" And _
                       Asc(e.KeyChar) <> 8 Then
                        e.KeyChar = Chr(0)
                        e.Handled = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A "0" is cleared, which re-raises this handler with empty text before the outer call
    ''' continues, so a zero is processed twice. With the flag clear, the value (0 when not numeric)
    ''' is stored under the box's Tag, R is recomputed unless R itself changed, and ValueChanged is
    ''' raised. With the flag set, only the tooltip is refreshed.
    ''' </summary>
    Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        txtG.TextChanged, _
        txtF.TextChanged, _
        txtP.TextChanged, _
        txtE.TextChanged, _
        txtR.TextChanged
        If TypeOf sender Is TextBox Then
            Dim txt As TextBox = sender
            If txt.Text = "0" Then
                txt.Text = ""
                priSetToolTip(txt)
            End If
            If Not Me.Tag Is Nothing Then
                If Me.Tag <> "!" Then
                    If IsNumeric(txt.Text) Then
                        cSRParser.SingleValue(txt.Tag.ToString) = CInt(txt.Text)
                    Else
                        cSRParser.SingleValue(txt.Tag.ToString) = 0
                    End If
                    ' R is skipped because priCalcolaRischio writes txtR itself, and recomputing
                    ' would re-enter this handler again.
                    If txt.Name <> txtR.Name Then
                        priCalcolaRischio()
                    End If
                    priSetToolTip(txt)
                    OnValueChanged()
                Else
                    priSetToolTip(txt)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each check box writes its flag to the parser and notifies listeners only for user changes;
    ''' ValoreDB and SetNull set the boxes under the flag.
    ''' </summary>
    Private Sub cheAmbiente_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cheAmbiente.CheckedChanged
        If Me.Tag <> "!" Then
            cSRParser.flAmbiente = cheAmbiente.Checked
            OnValueChanged()
        End If
    End Sub

    Private Sub cheBeni_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cheBeni.CheckedChanged
        If Me.Tag <> "!" Then
            cSRParser.flBeni = cheBeni.Checked
            OnValueChanged()
        End If
    End Sub

    Private Sub chePersone_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chePersone.CheckedChanged
        If Me.Tag <> "!" Then
            cSRParser.flPersone = chePersone.Checked
            OnValueChanged()
        End If
    End Sub

    ''' <summary>
    ''' SetNull runs under the flag and raises nothing, so the change is announced here.
    ''' </summary>
    Private Sub buNull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buNull.Click
        SetNull()
        OnValueChanged()
    End Sub

    Private Sub buHelp_Click(sender As Object, e As EventArgs) Handles buHelp.Click
        ' Asks the host to show a fixed help topic; nothing happens when no ShowHelp handler is
        ' registered.
        Me.OnShowHelp("cem4_Base_Documenti_FT_AS_VR_Editor_C7_Classico.htm")
    End Sub
#End Region
End Class
End Namespace
