' Edits the ISO risk-estimate string held in the Valore column of a selected field row, using
' clISOStimaParser as the working model between the widgets and that string. The assistant
' drop-down is built on first opening from the locale table ValutazioneRischiISO: rows with Area
' 'x' form the top level, and each row's FilterArea names the Area of its sub-items, which are
' built recursively. Menu, checkbox and text handlers write parser fields, then pass Parser.Source
' to OnChangingValue, which hands it to the reference window's ChangeValue command and reports
' whether it was accepted. Accepted changes mark the control stale, and the menu handlers redraw
' it at once. OnRefreshControl loads the parser from the row and sets the widgets with every
' change handler detached, reattaching them only when the row is editable; changing SelectedRow or
' ReferenceForm marks the control stale without redrawing it.
Imports Jallavik.Framework

Imports Jallavik.Framework.App

Imports Jallavik.Framework.UI.Icons

Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Datasets

Namespace UI.Controls

    Public Class ucCampoSTIEditingControl
        Implements IWinManagerToolWindowEditingControl
        Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow)

        ''' <summary>
        ''' Form that OnChangingValue searches for the ChangeValue command; replacing it clears
        ''' IsControlRefreshed.
        ''' </summary>
        Private frmReferenceForm As Form

        ''' <summary>
        ''' Backing store of SelectedRow; its Stato gates editing, and its Formato and Valore drive
        ''' OnRefreshControl and the PL/SIL prefixes.
        ''' </summary>
        Private rowSelectedARCampo As cemfuDataSet.docFTVRSchedaARCampoRow
        Private boControlRefreshed As Boolean
        ''' <summary>
        ''' Created on first use by Parser and kept for the control's lifetime, so levels chosen one
        ''' after another accumulate in the same instance until OnRefreshControl reloads it from the
        ''' row.
        ''' </summary>
        Private cParser As clISOStimaParser

        ''' <summary>
        ''' Set by proBuildMenu and shared with every recursive proBuildMenuItem call; each call
        ''' rewrites its DefaultView.RowFilter, so rows are always read from a ToTable snapshot.
        ''' </summary>
        Private tabVal As DataTable = Nothing
        ''' <summary>
        ''' Icon list created in InitializeMoreComponent, which the constructor skips in design
        ''' mode, and searched by proBuildMenuItem for each item's image.
        ''' </summary>
        Private il16 As ImageList = Nothing

        ''' <summary>
        ''' Editable only when a row is selected and its Stato is non-null and starts with "RW"; for
        ''' example Stato "RW1" passes, while "R" or a null Stato does not. OnEnableControl and
        ''' OnRefreshControl both gate on this.
        ''' </summary>
        Public ReadOnly Property IsEnabled As Boolean
            Get
                Return (SelectedRow IsNot Nothing) AndAlso Not SelectedRow.IsStatoNull AndAlso SelectedRow.Stato.StartsWith("RW")
            End Get
        End Property

        ''' <summary>
        ''' Creates the parser lazily; being Overridable, it lets a derived control supply another
        ''' parser, and every handler here reads and writes through this property.
        ''' </summary>
        Protected Overridable ReadOnly Property Parser As clISOStimaParser
            Get
                If cParser Is Nothing Then
                    cParser = New clISOStimaParser
                End If
                Return cParser
            End Get
        End Property

        ''' <summary>
        ''' Returns the top-level assistant items, or Nothing when the table is absent, yields no
        ''' item, or any exception occurs; on exception a partially built list is discarded and the
        ''' error is logged.
        ''' </summary>
        Protected Overridable Function proBuildMenu() As ToolStripItem()
            Dim items As List(Of ToolStripItem) = Nothing
            Try
                If BaseApp.Current.LocaleDataSet.Tables.Contains("ValutazioneRischiISO") Then
                    tabVal = BaseApp.Current.LocaleDataSet.Tables("ValutazioneRischiISO")

                    ' The filter is cleared before the sort is set so a filter left by an earlier
                    ' nested build does not apply; only rows with Area 'x' become top-level
                    ' entries.
                    tabVal.DefaultView.RowFilter = Nothing
                    tabVal.DefaultView.Sort = " ID ASC "
                    tabVal.DefaultView.RowFilter = " Area = 'x' "
                    ' ToTable copies the filtered rows, which matters because each
                    ' proBuildMenuItem call below rewrites tabVal's RowFilter while this loop is
                    ' still running.
                    For Each irow As DataRow In tabVal.DefaultView.ToTable.Rows
                        Dim item = proBuildMenuItem(irow)
                        If item IsNot Nothing Then
                            If items Is Nothing Then
                                items = New List(Of ToolStripItem) From {item}
                            Else
                                items.Add(item)
                            End If
                        End If
                    Next
                End If

            Catch ex As Exception
                items = Nothing
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            If items IsNot Nothing Then
                Return items.ToArray
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Direction assigned to each newly built menu item. It flips each time an item with
        ''' sub-items is expanded, so it depends on how many expanded items were built before, not
        ''' on depth alone, and as a field it keeps its last state after the build.
        ''' </summary>
        Private iPreviousDropDownDirection As ToolStripDropDownDirection = ToolStripDropDownDirection.Right
        ''' <summary>
        ''' Entry point for a top-level row: the prefix is empty and the running total is zero,
        ''' while the row's own Value becomes the Se value passed unchanged to every level of its
        ''' subtree.
        ''' </summary>
        Protected Overridable Function proBuildMenuItem(ByRef row As DataRow) As ToolStripItem
            Dim stringPrefix As String = String.Empty
            Dim iCalcolo As Integer = 0
            Dim iSe As Integer = 0
            If Not row.IsNull("Value") Then
                iSe = row("Value")
            End If
            Return proBuildMenuItem(row, stringPrefix, iCalcolo, iSe)
        End Function

        ''' <summary>
        ''' Builds one item and, through FilterArea, its whole subtree. sCIPrefix concatenates the
        ''' ancestors' CI codes so names stay distinct across branches. iCalcolo is the ancestors'
        ''' running total and is copied, not changed, so siblings all start from the same total. iSe
        ''' is the top-level Value used for the R lookup.
        ''' </summary>
        Private Function proBuildMenuItem(ByRef row As DataRow, ByRef sCIPrefix As String, ByRef iCalcolo As Integer, ByRef iSe As Integer) As ToolStripItem
            Dim item As ToolStripItem = Nothing
            Try
                Dim boSeparator As Boolean = False
                Dim sid As String = String.Empty
                Dim sname As String = String.Empty
                Dim iValue As Integer = 0

                Dim iTotaleCalcolo As Integer = iCalcolo

                If Not row.IsNull("Separator") Then
                    boSeparator = row("Separator")
                End If

                If Not row.IsNull("CI") Then
                    sid = row("CI").ToString
                End If
                If Not row.IsNull("Value") Then
                    iValue = row("Value")
                End If

                ' The running total skips rows whose CI starts with G and counts a Value of 6 as
                ' 5. Trace: a G row, then an F row with Value 4, then a P row with Value 6 gives
                ' totals 0, 4 and 9. An empty or null CI makes Substring throw, so that row is
                ' logged and yields no item.
                If sid.Substring(0, 1).ToUpper <> "G" Then
                    If iValue = 6 Then
                        iTotaleCalcolo += 5
                    Else
                        iTotaleCalcolo += iValue
                    End If
                End If

                ' Both branches store Value in Tag, which is what the menu handlers read later.
                If boSeparator Then
                    item = New ToolStripSeparator
                    sname = String.Format("sep{0}{1}", sCIPrefix, sid)
                    item.Name = sname
                    item.Tag = iValue
                Else
                    item = New ToolStripMenuItem
                    sname = String.Format("mnu{0}{1}", sCIPrefix, sid)
                    item.Name = sname
                    item.Tag = iValue
                    Dim itemMenu As ToolStripMenuItem = item
                    Dim boHeader As Boolean = False
                    Dim stitle As String = String.Empty
                    If Not row.IsNull("Header") Then
                        boHeader = row("Header")
                    End If
                    ' Header rows are shown disabled, in bold white on black, so they act as
                    ' captions rather than choices.
                    If boHeader Then
                        itemMenu.BackColor = Drawing.Color.Black
                        itemMenu.Enabled = False
                        itemMenu.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))
                        itemMenu.ForeColor = Drawing.Color.White
                    End If
                    If Not row.IsNull("Title") Then
                        stitle = row("Title").ToString
                    End If
                    itemMenu.Text = stitle
                    itemMenu.DropDownDirection = iPreviousDropDownDirection
                    ' ResourceName only decides whether to look for an icon; the key searched is
                    ' the CI, and a missing key leaves the item without an image.
                    If Not row.IsNull("ResourceName") Then
                        Dim sImage As String = row("ResourceName").ToString
                        Dim sImageKey As String = sid
                        Dim iIndex As Integer = il16.Images.IndexOfKey(sImageKey)
                        If iIndex >= 0 Then
                            itemMenu.Image = il16.Images(iIndex)
                        End If
                    End If
                    ' Integer-to-Boolean test: any non-zero Value attaches a handler chosen by the
                    ' CI's first letter, while Value 0 items and unlisted letters get none.
                    ' DropDownOpened handlers run when the item's sub-menu opens, not on click,
                    ' and R items also react on mouse entry.
                    If iValue Then
                        Select Case sid.Substring(0, 1).ToUpper
                            Case "G"
                                AddHandler itemMenu.DropDownOpened, AddressOf priMenuEventSe
                            Case "F"
                                AddHandler itemMenu.DropDownOpened, AddressOf priMenuEventFr
                            Case "P"
                                AddHandler itemMenu.DropDownOpened, AddressOf priMenuEventPr
                            Case "E"
                                AddHandler itemMenu.DropDownOpened, AddressOf priMenuEventAv
                            Case "R"
                                AddHandler itemMenu.MouseEnter, AddressOf priMenuEventCI
                                AddHandler itemMenu.DropDownOpened, AddressOf priMenuEventCI
                            Case Else

                        End Select
                    End If

                    ' A non-empty FilterArea turns this item into a sub-menu of the rows whose
                    ' Area equals it.
                    Dim sFilterArea As String = String.Empty
                    If Not row.IsNull("FilterArea") Then
                        sFilterArea = row("FilterArea")
                    End If
                    If sFilterArea.Trim <> String.Empty Then
                        tabVal.DefaultView.RowFilter = Nothing
                        Dim sFilter As String = " Area = '" & sFilterArea & "' "
                        ' For area R the filter is widened with 'R' plus the ActionRequired value
                        ' as two digits; for example, a result of 3 for this total and Se yields
                        ' Area = 'R' OR Area = 'R03'.
                        If sFilterArea = "R" Then
                            Dim ar As enISOActionRequired = Parser.ActionRequired(iTotaleCalcolo, iSe)
                            sFilter &= " OR Area = 'R" + CInt(ar).ToString("00") + "' "
                        End If
                        tabVal.DefaultView.RowFilter = sFilter
                        ' Snapshot taken before recursing, since the nested calls overwrite the
                        ' same RowFilter.
                        Dim tabSub As DataTable = tabVal.DefaultView.ToTable

                        ' Toggled after this item took its own direction above, so its sub-items
                        ' open the opposite way.
                        If iPreviousDropDownDirection = ToolStripDropDownDirection.Right Then
                            iPreviousDropDownDirection = ToolStripDropDownDirection.Left
                        Else
                            iPreviousDropDownDirection = ToolStripDropDownDirection.Right
                        End If

                        For Each subrow As DataRow In tabSub.Rows
                            ' Each child gets this row's CI appended to the prefix and a total
                            ' that already includes this row's Value.
                            Dim itemSub As ToolStripItem = proBuildMenuItem(subrow, sCIPrefix & sid, iTotaleCalcolo, iSe)
                            If itemSub IsNot Nothing Then
                                itemMenu.DropDownItems.Add(itemSub)
                            End If
                        Next
                    End If
                End If

            Catch ex As Exception
                item = Nothing
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return item
        End Function

        ''' <summary>
        ''' boCancel holds acceptance: True when the ChangeValue handler cleared Cancel. The target
        ''' is ReferenceForm when it is a reference window, otherwise the master content of a tool
        ''' window when that is one. No target, no ChangeValue delegate, or an exception all return
        ''' False.
        ''' </summary>
        Protected Overridable Function OnChangingValue(ByVal sNewValue As String) As Boolean
            Dim boCancel As Boolean = False
            Try
                Dim rfr As IWinManagerReferenceWindow = Nothing
                If ReferenceForm IsNot Nothing Then
                    If TypeOf ReferenceForm Is IWinManagerReferenceWindow Then
                        rfr = ReferenceForm
                    ElseIf TypeOf ReferenceForm Is IWinManagerToolWindow Then
                        Dim otoolwin As IWinManagerToolWindow = ReferenceForm
                        If (Not otoolwin.CurrentMasterContent Is Nothing) AndAlso (TypeOf otoolwin.CurrentMasterContent Is IWinManagerReferenceWindow) Then
                            rfr = otoolwin.CurrentMasterContent
                        End If
                    End If
                End If
                If rfr IsNot Nothing Then
                    Dim cmdDel As EventHandler(Of EventArgs) = rfr.CommandDelegate("ChangeValue")
                    If cmdDel IsNot Nothing Then
                        Dim e As New CancelEventArgs(Of String)(sNewValue)
                        ' Preset to cancelled, so a handler that does not explicitly clear Cancel
                        ' rejects the value; the row is passed as the sender.
                        e.Cancel = True
                        cmdDel.Invoke(SelectedRow, e)
                        boCancel = Not e.Cancel
                    End If
                End If

            Catch ex As Exception
                boCancel = False
                BaseApp.Current.GlobalLogger.Append(ex)

            Finally
                ' An accepted value leaves the widgets out of date until OnRefreshControl runs
                ' again.
                If boCancel Then
                    IsControlRefreshed = False
                End If

            End Try
            Return boCancel
        End Function

        ''' <summary>
        ''' The menu is built on first opening and reused afterwards; if building yields nothing,
        ''' the list stays empty and the build is retried on the next opening.
        ''' </summary>
        Private Sub buAssistant_DropDownOpening(sender As Object, e As EventArgs) Handles buAssistant.DropDownOpening
            If buAssistant.DropDownItems.Count = 0 Then
                Dim items As ToolStripItem() = proBuildMenu()
                If items IsNot Nothing AndAlso items.Length > 0 Then
                    buAssistant.DropDownItems.AddRange(items)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Clears the parser and sends an empty string rather than Parser.Source; on rejection it
        ''' calls EventMan.Display, the same fallback every handler here uses.
        ''' </summary>
        Private Sub buNull_Click(sender As Object, e As EventArgs) Handles buNull.Click
            Parser.SetNull()
            If OnChangingValue(String.Empty) Then
                OnRefreshControl()
            Else
                BaseApp.Current.EventMan.Display()
            End If
        End Sub

        ''' <summary>
        ''' Se is the first level, so choosing it zeroes Fr, Pr, Av and CL and no later choice
        ''' survives a new Se. Only this handler also requires a numeric Tag.
        ''' </summary>
        Private Sub priMenuEventSe(ByVal sender As Object, ByVal e As System.EventArgs)
            If TypeOf sender Is ToolStripMenuItem Then
                Dim menu As ToolStripMenuItem = sender
                If (menu.Tag IsNot Nothing) AndAlso (IsNumeric(menu.Tag)) Then
                    Parser.SeValue = menu.Tag
                    Parser.FrValue = 0
                    Parser.PrValue = 0
                    Parser.AvValue = 0
                    Parser.CLValue = 0
                    If OnChangingValue(Parser.Source) Then
                        OnRefreshControl()
                    Else
                        BaseApp.Current.EventMan.Display()
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Sets Fr and clears the levels after it (Pr, Av, CL), keeping Se.
        ''' </summary>
        Private Sub priMenuEventFr(ByVal sender As Object, ByVal e As System.EventArgs)
            If TypeOf sender Is ToolStripMenuItem Then
                Dim menu As ToolStripMenuItem = sender
                If (menu.Tag IsNot Nothing) Then
                    Parser.FrValue = menu.Tag
                    Parser.PrValue = 0
                    Parser.AvValue = 0
                    Parser.CLValue = 0
                    If OnChangingValue(Parser.Source) Then
                        OnRefreshControl()
                    Else
                        BaseApp.Current.EventMan.Display()
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Sets Pr and clears Av and CL, keeping Se and Fr.
        ''' </summary>
        Private Sub priMenuEventPr(ByVal sender As Object, ByVal e As System.EventArgs)
            If TypeOf sender Is ToolStripMenuItem Then
                Dim menu As ToolStripMenuItem = sender
                If (menu.Tag IsNot Nothing) Then
                    Parser.PrValue = menu.Tag
                    Parser.AvValue = 0
                    Parser.CLValue = 0
                    If OnChangingValue(Parser.Source) Then
                        OnRefreshControl()
                    Else
                        BaseApp.Current.EventMan.Display()
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Av is the last chosen level, so the risk is calculated here before sending, with CL
        ''' reset first.
        ''' </summary>
        Private Sub priMenuEventAv(ByVal sender As Object, ByVal e As System.EventArgs)
            If TypeOf sender Is ToolStripMenuItem Then
                Dim menu As ToolStripMenuItem = sender
                If (menu.Tag IsNot Nothing) Then
                    Parser.AvValue = menu.Tag
                    Parser.CLValue = 0
                    Parser.CalculateRisk()
                    If OnChangingValue(Parser.Source) Then
                        OnRefreshControl()
                    Else
                        BaseApp.Current.EventMan.Display()
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Applies no value from the item; it recalculates from the levels already stored and
        ''' resends, on both mouse entry and sub-menu opening.
        ''' </summary>
        Private Sub priMenuEventCI(ByVal sender As Object, ByVal e As System.EventArgs)
            If TypeOf sender Is ToolStripMenuItem AndAlso CType(sender, ToolStripMenuItem).Tag IsNot Nothing Then
                Parser.CalculateRisk()
                If OnChangingValue(Parser.Source) Then
                    OnRefreshControl()
                Else
                    BaseApp.Current.EventMan.Display()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Opens the ISO topic of the application help file.
        ''' </summary>
        Private Sub buHelp_Click(sender As Object, e As EventArgs) Handles buHelp.Click
            System.Windows.Forms.Help.ShowHelp(Me, BaseApp.HelpFile, "cem4_Base_Documenti_FT_AS_VR_Editor_C7_ISO.htm")
        End Sub

#Region "Prestazione della funzione di sicurezza"

        ''' <summary>
        ''' Keeps cheP01 and cheP99 mutually exclusive and maps them to People: P01 or P99 when that
        ''' box is checked, P00 when it is cleared. Handlers are detached while the other box is
        ''' unchecked, so that change is not sent separately. boCanceled starts True so any other
        ''' sender shows nothing, and an accepted change is not redrawn here.
        ''' </summary>
        Private Sub chePeople_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim boCanceled As Boolean = True
            RemoveHandler cheP01.CheckedChanged, AddressOf chePeople_CheckedChanged
            RemoveHandler cheP99.CheckedChanged, AddressOf chePeople_CheckedChanged

            If sender Is cheP01 Then
                If cheP99.Checked Then
                    cheP99.Checked = False
                End If
                Parser.People = If(cheP01.Checked, "P01", "P00")
                boCanceled = OnChangingValue(Parser.Source)

            ElseIf sender Is cheP99 Then
                If cheP01.Checked Then
                    cheP01.Checked = False
                End If
                Parser.People = If(cheP99.Checked, "P99", "P00")
                boCanceled = OnChangingValue(Parser.Source)
            End If

            If Not boCanceled Then
                BaseApp.Current.EventMan.Display()
            End If
            AddHandler cheP01.CheckedChanged, AddressOf chePeople_CheckedChanged
            AddHandler cheP99.CheckedChanged, AddressOf chePeople_CheckedChanged
        End Sub

        ''' <summary>
        ''' Unchecking the section also unchecks PL and SIL. With chePLSIL_CheckedChanged still
        ''' attached, that clears their text boxes, and the text handlers then send "00" for each.
        ''' Checking the section only shows the panel.
        ''' </summary>
        Private Sub chePrestazione_CheckedChanged(sender As Object, e As EventArgs)
            RemoveHandler chePrestazione.CheckedChanged, AddressOf chePrestazione_CheckedChanged
            Dim boChecked As Boolean = chePrestazione.Checked

            panPrestazione.Visible = boChecked
            If chePL.Checked And Not boChecked Then
                chePL.Checked = boChecked
            End If
            If cheSIL.Checked And Not boChecked Then
                cheSIL.Checked = boChecked
            End If

            AddHandler chePrestazione.CheckedChanged, AddressOf chePrestazione_CheckedChanged
        End Sub

        ''' <summary>
        ''' Shared by chePL and cheSIL, picking the matching text box and default button from the
        ''' sender. Unchecking makes the box read-only, disables its default button and clears the
        ''' text, which sends "00" through the text handler; checking sends nothing until text is
        ''' entered.
        ''' </summary>
        Private Sub chePLSIL_CheckedChanged(sender As Object, e As EventArgs)
            Dim txtPLSIL As TextBox
            Dim buDefault As Button
            Dim boReadOnly As Boolean
            RemoveHandler chePL.CheckedChanged, AddressOf chePLSIL_CheckedChanged
            RemoveHandler cheSIL.CheckedChanged, AddressOf chePLSIL_CheckedChanged

            txtPLSIL = If(sender Is chePL, txtPL, txtSIL)
            buDefault = If(sender Is chePL, buPLDefault, buSILDefault)

            boReadOnly = Not CType(sender, CheckBox).Checked

            txtPLSIL.ReadOnly = boReadOnly
            buDefault.Enabled = Not boReadOnly
            If boReadOnly AndAlso Not String.IsNullOrEmpty(txtPLSIL.Text) Then
                txtPLSIL.Text = String.Empty
            End If

            AddHandler chePL.CheckedChanged, AddressOf chePLSIL_CheckedChanged
            AddHandler cheSIL.CheckedChanged, AddressOf chePLSIL_CheckedChanged
        End Sub

        ''' <summary>
        ''' Stores the trimmed text with a one-character prefix: "9" when the row's upper-cased
        ''' Formato is IB9, otherwise "1". For example, text "x" gives "9x" under IB9 and "1x"
        ''' otherwise, while empty text gives "00" and unchecks chePL. chePL's handler is detached
        ''' so checking it here does not lock or clear the box. OnRefreshControl attaches this
        ''' handler only when IsEnabled, which requires a row.
        ''' </summary>
        Private Sub txtPL_TextChanged(sender As Object, e As EventArgs)
            Dim sPLValue As String
            RemoveHandler chePL.CheckedChanged, AddressOf chePLSIL_CheckedChanged
            RemoveHandler txtPL.TextChanged, AddressOf txtPL_TextChanged

            sPLValue = txtPL.Text.Trim
            If String.IsNullOrEmpty(sPLValue) Then
                sPLValue = "00"
                chePL.Checked = False
            Else
                sPLValue = If(If(SelectedRow.IsFormatoNull, String.Empty, SelectedRow.Formato.ToUpperInvariant) = "IB9", "9" & sPLValue, "1" & sPLValue)
                chePL.Checked = True
            End If
            Parser.PLValue = sPLValue
            If Not OnChangingValue(Parser.Source) Then
                BaseApp.Current.EventMan.Display()
            End If

            AddHandler chePL.CheckedChanged, AddressOf chePLSIL_CheckedChanged
            AddHandler txtPL.TextChanged, AddressOf txtPL_TextChanged
        End Sub

        ''' <summary>
        ''' Same scheme as txtPL_TextChanged, writing SILValue and driving cheSIL.
        ''' </summary>
        Private Sub txtSIL_TextChanged(sender As Object, e As EventArgs)
            Dim sSILValue As String
            RemoveHandler cheSIL.CheckedChanged, AddressOf chePLSIL_CheckedChanged
            RemoveHandler txtSIL.TextChanged, AddressOf txtSIL_TextChanged

            sSILValue = txtSIL.Text.Trim
            If String.IsNullOrEmpty(sSILValue) Then
                sSILValue = "00"
                cheSIL.Checked = False
            Else
                sSILValue = If(If(SelectedRow.IsFormatoNull, String.Empty, SelectedRow.Formato.ToUpperInvariant) = "IB9", "9" & sSILValue, "1" & sSILValue)
                cheSIL.Checked = True
            End If
            Parser.SILValue = sSILValue
            If Not OnChangingValue(Parser.Source) Then
                BaseApp.Current.EventMan.Display()
            End If

            AddHandler cheSIL.CheckedChanged, AddressOf chePLSIL_CheckedChanged
            AddHandler txtSIL.TextChanged, AddressOf txtSIL_TextChanged
        End Sub

        Private Sub buHelpPrestazione_Click(sender As Object, e As EventArgs) Handles buHelpPrestazione.Click
            System.Windows.Forms.Help.ShowHelp(Me, BaseApp.HelpFile, "cem4_Base_Documenti_FT_AS_VR_Editor_C7_PLSIL.htm")
        End Sub

        ''' <summary>
        ''' Setting the text runs txtPL_TextChanged when it is attached, so the default goes through
        ''' the same prefixing and sending as typed input.
        ''' </summary>
        Private Sub buPLDefault_Click(sender As Object, e As EventArgs) Handles buPLDefault.Click
            txtPL.Text = Parser.PLDefault
        End Sub

        ''' <summary>
        ''' Same as buPLDefault_Click, for SIL.
        ''' </summary>
        Private Sub buSILDefault_Click(sender As Object, e As EventArgs) Handles buSILDefault.Click
            txtSIL.Text = Parser.SILDefault
        End Sub

#End Region

        Public Sub New()

            ' Chiamata richiesta dalla finestra di progettazione.
            InitializeComponent()

            ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
            If Not BaseApp.DesignMode Then
                ' Skipped in design mode, which leaves il16 as Nothing there.
                InitializeMoreComponent()
            End If

        End Sub

        ''' <summary>
        ''' Loads the icon list, sets the assistant to open below-right and applies the
        ''' application's default font. Layout is suspended throughout and resumed in Finally even
        ''' when a step fails; a failure is logged and reported as False.
        ''' </summary>
        Private Function InitializeMoreComponent() As Boolean
            Dim boInitialized As Boolean = False

            Me.SuspendLayout()
            Try

                il16 = absIconManager.Current.CreateImageList("ValutazioneRischiISO", enIconState.IconOnly, enIconSize.Size16x16, True)

                buAssistant.DropDownDirection = ToolStripDropDownDirection.BelowRight

                BaseApp.FixDefaultFont(Me.Controls)

                boInitialized = True

            Catch ex As Exception
                boInitialized = False
                BaseApp.Current.GlobalLogger.Append(ex)

            Finally
                Me.ResumeLayout(False)
                Me.PerformLayout()
            End Try

            Return boInitialized
        End Function

#Region "IWinManagerReferenceSelection(Of docFVTRSchedaARCampoRow)"

        ''' <summary>
        ''' Compared by reference, so assigning the same row does nothing. A different row,
        ''' including Nothing, clears IsControlRefreshed and raises SelectedARCampoChanged but does
        ''' not redraw; that takes OnRefreshControl.
        ''' </summary>
        Public Property SelectedRow As cemfuDataSet.docFTVRSchedaARCampoRow Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow).SelectedRow
            Get
                Return rowSelectedARCampo
            End Get
            Set(value As cemfuDataSet.docFTVRSchedaARCampoRow)
                If Not (rowSelectedARCampo Is value) Then
                    rowSelectedARCampo = value
                    IsControlRefreshed = False
                    OnSelectedARCampoChanged(rowSelectedARCampo)
                End If
            End Set
        End Property
        Protected Friend Sub OnSelectedARCampoChanged(ByVal row As cemfuDataSet.docFTVRSchedaARCampoRow)
            ' The args are only created when a delegate is stored under the event key.
            If Not Me.Events("SelectedARCampoChanged") Is Nothing Then
                Dim e As New EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)(row)
                RaiseEvent SelectedARCampoChanged(Me, e)
            End If
        End Sub

        ''' <summary>
        ''' Handlers live in the component's Events list under the key SelectedARCampoChanged, which
        ''' is why OnSelectedARCampoChanged can test that key. Add and remove combine or strip
        ''' delegates in that slot, and raising invokes whatever delegate is stored there.
        ''' </summary>
        Public Custom Event SelectedARCampoChanged As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)) Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow).SelectedRowChanged
            AddHandler(ByVal value As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                Dim handler As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)) = CType(Events("SelectedARCampoChanged"), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                If handler Is Nothing Then
                    Events.AddHandler("SelectedARCampoChanged", value)
                Else
                    Events("SelectedARCampoChanged") = CType([Delegate].Combine(handler, value), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                End If
            End AddHandler

            RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                Dim handler As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)) = CType(Events("SelectedARCampoChanged"), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                If handler Is Nothing Then
                    Events.RemoveHandler("SelectedARCampoChanged", value)
                Else
                    Events("SelectedARCampoChanged") = CType([Delegate].Remove(handler, value), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                End If
            End RemoveHandler

            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow))
                Dim handler As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)) = CType(Events("SelectedARCampoChanged"), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                If Not handler Is Nothing Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Replacing the form clears IsControlRefreshed; OnChangingValue looks up the ChangeValue
        ''' command from it on each call.
        ''' </summary>
        Public Property ReferenceForm As Form Implements IWinManagerToolWindowEditingControl.ReferenceForm
            Get
                Return frmReferenceForm
            End Get
            Set(value As Form)
                If Not (frmReferenceForm Is value) Then
                    frmReferenceForm = value
                    IsControlRefreshed = False
                End If
            End Set
        End Property

        ''' <summary>
        ''' Cleared by row or form changes and by accepted values, and set by OnRefreshControl from
        ''' its success; only this class and derived ones can set it.
        ''' </summary>
        Public Property IsControlRefreshed As Boolean Implements IWinManagerToolWindowEditingControl.IsControlRefreshed
            Get
                Return boControlRefreshed
            End Get
            Protected Set(value As Boolean)
                boControlRefreshed = value
            End Set
        End Property

        ''' <summary>
        ''' A request to enable is narrowed by IsEnabled, a request to disable is applied as is, and
        ''' the effective state is returned. For example, True with a Stato not starting with RW
        ''' disables every widget and returns False.
        ''' </summary>
        Public Function OnEnableControl(boEnabled As Boolean) As Boolean Implements IWinManagerToolWindowEditingControl.OnEnableControl
            If boEnabled Then
                boEnabled = IsEnabled
            End If

            buAssistant.Enabled = boEnabled
            buNull.Enabled = boEnabled
            buHelp.Enabled = boEnabled

            cheP01.Enabled = boEnabled
            cheP99.Enabled = boEnabled

            chePrestazione.Enabled = boEnabled
            chePL.Enabled = boEnabled
            txtPL.Enabled = boEnabled
            cheSIL.Enabled = boEnabled
            txtSIL.Enabled = boEnabled
            buPLDefault.Enabled = boEnabled
            buSILDefault.Enabled = boEnabled

            Return boEnabled
        End Function

        ''' <summary>
        ''' All seven change handlers are detached first so the values set below are not sent back
        ''' through OnChangingValue. They are reattached only inside the IsEnabled branch, so a
        ''' read-only row or an exception leaves them detached. A read-only row still returns True
        ''' with the widgets unchanged, while an exception returns False.
        ''' </summary>
        Public Function OnRefreshControl() As Boolean Implements IWinManagerToolWindowEditingControl.OnRefreshControl
            Dim boRefreshed As Boolean = True
            Try
                RemoveHandler cheP01.CheckedChanged, AddressOf chePeople_CheckedChanged
                RemoveHandler cheP99.CheckedChanged, AddressOf chePeople_CheckedChanged
                RemoveHandler chePrestazione.CheckedChanged, AddressOf chePrestazione_CheckedChanged
                RemoveHandler chePL.CheckedChanged, AddressOf chePLSIL_CheckedChanged
                RemoveHandler cheSIL.CheckedChanged, AddressOf chePLSIL_CheckedChanged
                RemoveHandler txtPL.TextChanged, AddressOf txtPL_TextChanged
                RemoveHandler txtSIL.TextChanged, AddressOf txtSIL_TextChanged

                If (IsEnabled) Then
                    Dim sFormato As String = If(SelectedRow.IsFormatoNull, String.Empty, SelectedRow.Formato.ToUpperInvariant)
                    Dim sValore As String = If(SelectedRow.IsValoreNull, String.Empty, SelectedRow.Valore)
                    Dim boPLSIL As Boolean = False

                    ' Only the captions differ by format: IB9 labels the calculated performance,
                    ' any other format the required one.
                    If sFormato = "IB9" Then
                        chePrestazione.Text = BaseApp.GetString("Prestazione calcolata della funzione di sicurezza dopo la riduzione del rischio")
                        chePL.Text = BaseApp.GetString("PL (Performance Level)") & ":"
                        cheSIL.Text = BaseApp.GetString("SIL (Safety Integrity Level)") & ":"
                    Else
                        ' Formato 3.4.3
                        chePrestazione.Text = BaseApp.GetString("Prestazione richiesta della funzione di sicurezza per eliminare/ridurre il rischio")
                        chePL.Text = BaseApp.GetString("PL (Performance Level) richiesto") & ":"
                        cheSIL.Text = BaseApp.GetString("SIL (Safety Integrity Level) richiesto") & ":"
                    End If

                    ' Loads the row's value into the parser; the reads below take People, PL, SIL
                    ' and the drawing from it.
                    Parser.Source = sValore
                    If Parser.People = "P01" Then
                        cheP01.Checked = True
                    Else
                        cheP01.Checked = False
                    End If

                    If Parser.People = "P99" Then
                        cheP99.Checked = True
                    Else
                        cheP99.Checked = False
                    End If

                    picSelection.Image = Parser.DrawTable()

                    labRischioDS.Text = "       " & Parser.ActionRequiredDS
                    labRischioDS.Image = Parser.ActionRequiredImage(enIconSize.Size16x16)
                    txtPL.Text = String.Empty
                    chePL.Checked = False
                    ' Only a two-character value other than "00" is shown, and only its second
                    ' character, dropping the format prefix. For example, "9x" shows x with chePL
                    ' checked, while "00" or an empty value leaves the box empty and unchecked.
                    If (Parser.PLValue.Length = 2 AndAlso Parser.PLValue <> "00") Then
                        txtPL.Text = Parser.PLValue.Substring(1, 1)
                        chePL.Checked = True
                        boPLSIL = True
                    End If
                    buPLDefault.Enabled = chePL.Checked
                    txtSIL.Text = String.Empty
                    cheSIL.Checked = False
                    If (Parser.SILValue.Length = 2 AndAlso Parser.SILValue <> "00") Then
                        txtSIL.Text = Parser.SILValue.Substring(1, 1)
                        cheSIL.Checked = True
                        boPLSIL = True
                    End If
                    buSILDefault.Enabled = cheSIL.Checked
                    ' The section is checked and its panel shown when either PL or SIL holds a
                    ' value.
                    chePrestazione.Checked = boPLSIL
                    panPrestazione.Visible = boPLSIL

                    AddHandler cheP01.CheckedChanged, AddressOf chePeople_CheckedChanged
                    AddHandler cheP99.CheckedChanged, AddressOf chePeople_CheckedChanged
                    AddHandler chePrestazione.CheckedChanged, AddressOf chePrestazione_CheckedChanged
                    AddHandler chePL.CheckedChanged, AddressOf chePLSIL_CheckedChanged
                    AddHandler cheSIL.CheckedChanged, AddressOf chePLSIL_CheckedChanged
                    AddHandler txtPL.TextChanged, AddressOf txtPL_TextChanged
                    AddHandler txtSIL.TextChanged, AddressOf txtSIL_TextChanged
                End If

            Catch ex As Exception
                boRefreshed = False
                BaseApp.Current.GlobalLogger.Append(ex)

            Finally
                IsControlRefreshed = boRefreshed
            End Try
            Return boRefreshed
        End Function

#End Region

    End Class


End Namespace
