' Edits an ISO risk-estimation value held in a clISOStimaParser and shows the result as a table
' image and a required-action label. The cascading drop-down menu under buCalcolo is built on
' first opening from the "ValutazioneRischiISO" table of the locale dataset. Each menu choice
' writes one score to the parser, clears the scores that come after it, raises ValueChanged and
' redraws through Aggiorna. Check boxes and text boxes for people, PL and SIL write coded strings
' to the parser. The control's Tag serves as a reentrancy lock: handlers exit while it is not
' empty, so Source and SetNull can set controls without writing those values back. ShowHelp,
' ShowEditor and ValueChanged are stored in the component's Events list so a host can react.
Imports System.Windows.Forms
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Macchine.Core.UI

Namespace UI
Public Class ucISOStimaRischio

#Region " Private "

    ' Parser classe di calcolo
    Private tabVal As DataTable = Nothing
    ''' <summary>
    ''' 16x16 icons keyed by CI code; it is created only outside design mode, so it stays Nothing in
    ''' the designer.
    ''' </summary>
    Private il16 As ImageList = Nothing
    ''' <summary>
    ''' The single model behind the control: every handler writes here, and GetParser hands out this
    ''' same instance.
    ''' </summary>
    Private cSRParser As clISOStimaParser = New clISOStimaParser()
    ''' <summary>
    ''' Selects the "9" rather than "1" prefix for PL/SIL codes and the label texts.
    ''' </summary>
    Private boRischioFinale As Boolean = False
    
    ' Helper per le azioni
    Private Function priBuildMenu() As Boolean
        Dim bRtn As Boolean = False

        Try
            ' When the table is absent the menu stays empty, so the next DropDownOpening tries
            ' again.
            If BaseApp.Current.LocaleDataSet.Tables.Contains("ValutazioneRischiISO") Then
                tabVal = BaseApp.Current.LocaleDataSet.Tables("ValutazioneRischiISO")
                ' The filter is cleared before sorting and then set to Area 'x', which selects the
                ' top-level rows in ascending ID order.
                tabVal.DefaultView.RowFilter = Nothing ' close filter
                tabVal.DefaultView.Sort = " ID ASC "
                tabVal.DefaultView.RowFilter = " Area = 'x' "

                ' ToTable produces a separate table, so the loop is not affected when the
                ' recursive calls below change tabVal's view filter.
                Dim tabTemp As DataTable = tabVal.DefaultView.ToTable
                For Each row As DataRow In tabTemp.Rows
                    Dim tempItem As ToolStripItem = priBuildMenuItem(row)
                    If Not tempItem Is Nothing Then buCalcolo.DropDownItems.Add(tempItem)
                Next row
            End If
        Catch ex As Exception
            ' A failure is only logged; items added before it stay in the menu, and the count
            ' check in DropDownOpening then prevents a rebuild.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bRtn
    End Function
    ''' <summary>
    ''' Entry point for a top-level row: the name prefix and the running sum start empty and zero,
    ''' and the row's own Value becomes iSe, which is passed unchanged to all its descendants.
    ''' </summary>
    Private Function priBuildMenuItem(ByRef row As DataRow) As ToolStripItem
        Dim sCIPrefix As String = String.Empty
        Dim iCalcolo As Integer = 0
        Dim iSe As Integer = 0
        ' A null Value leaves iSe at 0.
        If Not row.IsNull("Value") Then iSe = CType(row("Value"), Integer)
        Return priBuildMenuItem(row, sCIPrefix, iCalcolo, iSe)
    End Function
    ''' <summary>
    ''' Builds one item and, recursively, its children. sCIPrefix holds the CI codes of the
    ''' ancestors so item names stay distinct, and iCalcolo is the parent's running sum. The sum is
    ''' advanced in the local iCalcolo2, so each sibling starts from the parent's sum, not from
    ''' another sibling's.
    ''' </summary>
    Private Function priBuildMenuItem(ByRef row As DataRow, ByRef sCIPrefix As String, ByRef iCalcolo As Integer, ByRef iSe As Integer) As ToolStripItem
        Dim tempItem As ToolStripItem = Nothing

        Try
            Dim bSeparator As Boolean = False
            Dim sCI As String = String.Empty
            Dim sName As String = String.Empty
            Dim iValue As Integer = 0
            Dim iCalcolo2 As Integer = iCalcolo

            If Not row.IsNull("Separator") Then bSeparator = CType(row("Separator"), Boolean)
            If Not row.IsNull("CI") Then sCI = row("CI").ToString()
            If Not row.IsNull("Value") Then iValue = CType(row("Value"), Integer)

            ' An empty CI makes Substring throw; the Catch logs it and Nothing is returned, so the
            ' caller skips that row. Rows whose CI starts with G are not added to the sum.
            If sCI.Substring(0, 1).ToUpper <> "G" Then
                ' A Value of 6 counts as 5: a parent sum of 4 becomes 9 rather than 10.
                If iValue = 6 Then
                    iCalcolo2 += 5
                Else
                    iCalcolo2 += iValue
                End If
            End If

            If bSeparator Then
                tempItem = New ToolStripSeparator()
                ' Separators get the "sep" prefix and menu items get "mnu", followed by the
                ' ancestor prefix and this row's CI.
                sName = String.Format("sep{0}{1}", sCIPrefix, sCI)
                tempItem.Name = sName
                tempItem.Tag = iValue


            Else ' Qui posso Avere uno Header o un Elemento della Copertura
                tempItem = New ToolStripMenuItem()
                sName = String.Format("mnu{0}{1}", sCIPrefix, sCI)
                tempItem.Name = sName
                ' The handlers below read this integer back as the score to store in the parser.
                tempItem.Tag = iValue
                Dim menuItem As ToolStripMenuItem = CType(tempItem, ToolStripMenuItem)

                Dim bHeader As Boolean = False
                Dim sTitle As String = String.Empty
                If Not row.IsNull("Header") Then bHeader = CType(row("Header"), Boolean)

                ' Header rows are disabled and drawn bold white on black, so they act as
                ' unclickable section titles.
                If bHeader Then
                    menuItem.BackColor = Color.Black
                    menuItem.Enabled = False
                    menuItem.Font = New Font("Tahoma", 8.25!, Drawing.FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    menuItem.ForeColor = Color.White
                End If

                If Not row.IsNull("Title") Then sTitle = row("Title").ToString()
                menuItem.Text = sTitle ' aggiorna la descrizione

                ' Adesso cerco l'immagine
                If Not row.IsNull("ResourceName") Then
                    Dim sResource As String = row("ResourceName").ToString()
                    sResource = sCI
                    Dim iKey As Integer = 0
                    ' IndexOfKey returns -1 when no icon has this CI key, and the item is then
                    ' left without an image.
                    iKey = il16.Images.IndexOfKey(sResource)
                    If iKey >= 0 Then menuItem.Image = il16.Images(iKey)
                End If

                ' Only rows with a non-zero value commit anything. The first letter of CI selects
                ' the parser field. Because the handlers hang on DropDownOpened, a choice is
                ' committed as soon as the item's submenu opens while the user moves down the
                ' cascade.
                If iValue <> 0 Then
                    Select Case sCI.Substring(0, 1).ToUpper
                        Case "G"
                            AddHandler menuItem.DropDownOpened, AddressOf priMenuEventSe
                        Case "F"
                            AddHandler menuItem.DropDownOpened, AddressOf priMenuEventFr
                        Case "P"
                            AddHandler menuItem.DropDownOpened, AddressOf priMenuEventPr
                        Case "E"
                            AddHandler menuItem.DropDownOpened, AddressOf priMenuEventAv
                        Case "R"
                            ' R items also commit on MouseEnter, so they act even when they have
                            ' no submenu to open.
                            AddHandler menuItem.MouseEnter, AddressOf priMenuEventCI

                            AddHandler menuItem.DropDownOpened, AddressOf priMenuEventCI
                    End Select
                End If

                ' Restituisce gli ITEM del menu Figli
                Dim sFilterArea As String = String.Empty
                ' FilterArea names the Area code of this item's child rows; an empty value makes
                ' the item a leaf.
                If Not row.IsNull("FilterArea") Then sFilterArea = CType(row("FilterArea"), String)

                If sFilterArea.Trim <> String.Empty Then
                    ' Clears the filter left over from sibling or nested builds before applying
                    ' this item's own filter.
                    tabVal.DefaultView.RowFilter = Nothing ' close filter
                    Dim sFilter As String = " Area = '" & sFilterArea & "' "
                    If sFilterArea = "R" Then ' La tabella è diversa di punto
                        ' The R level also pulls in the rows of an area coded from the parser's
                        ' action result. For example, if ActionRequired(iCalcolo2, iSe) converts
                        ' to 3, the filter becomes Area = 'R' OR Area = 'R03'.
                        sFilter &= " OR Area = 'R" & CInt(cSRParser.ActionRequired(iCalcolo2, iSe)).ToString("00") & "' "
                    End If
                    tabVal.DefaultView.RowFilter = sFilter
                    ' The rows are copied before recursing because each child call resets
                    ' tabVal.DefaultView.RowFilter.
                    Dim tabTemp As DataTable = tabVal.DefaultView.ToTable

                    For Each childRow As DataRow In tabTemp.Rows
                        ' Children inherit the extended prefix (prefix "A" plus CI "B" gives
                        ' "AB"), this item's running sum and the same iSe.
                        Dim tempChild As ToolStripItem = priBuildMenuItem(childRow, sCIPrefix & sCI, iCalcolo2, iSe)
                        If Not tempChild Is Nothing Then menuItem.DropDownItems.Add(tempChild)
                    Next childRow
                End If

            End If
            
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return tempItem
    End Function
    Private Sub buCalcolo_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles buCalcolo.DropDownOpening
        ' The menu is built once. A count above zero blocks rebuilding, so data changes made after
        ' the first opening are not picked up.
        If buCalcolo.DropDownItems.Count() = 0 Then
            priBuildMenu()
        End If
    End Sub
    Private Sub priTST(ByVal sender As Object, ByVal e As System.EventArgs)
        BaseApp.Current.GlobalLogger.AppendLine("ucISOStimaRischio", enGlobalLoggerSeverity.None, sender.ToString)
    End Sub
    ''' <summary>
    ''' Severity is the first step, so a new choice clears frequency, probability, avoidance and CL,
    ''' and the path restarts. Only this handler checks that Tag is numeric.
    ''' </summary>
    Private Sub priMenuEventSe(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not TypeOf sender Is ToolStripMenuItem Then Exit Sub
        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If menuItem.Tag Is Nothing Then Exit Sub
        If IsNumeric(menuItem.Tag) Then
            cSRParser.SeValue = CType(menuItem.Tag, Integer)
            cSRParser.FrValue = 0
            cSRParser.PrValue = 0
            cSRParser.AvValue = 0
            cSRParser.CLValue = 0
            OnValueChanged()
            Aggiorna()
        End If
    End Sub
    Private Sub priMenuEventFr(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not TypeOf sender Is ToolStripMenuItem Then Exit Sub
        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If menuItem.Tag Is Nothing Then Exit Sub
        ' Each later step clears only the steps after it, so an earlier choice is kept.
        cSRParser.FrValue = CType(menuItem.Tag, Integer)
        cSRParser.PrValue = 0
        cSRParser.AvValue = 0
        cSRParser.CLValue = 0
        OnValueChanged()
        Aggiorna()

    End Sub
    Private Sub priMenuEventPr(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not TypeOf sender Is ToolStripMenuItem Then Exit Sub
        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If menuItem.Tag Is Nothing Then Exit Sub
        cSRParser.PrValue = CType(menuItem.Tag, Integer)
        cSRParser.AvValue = 0
        cSRParser.CLValue = 0
        OnValueChanged()
        Aggiorna()
    End Sub
    Private Sub priMenuEventAv(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not TypeOf sender Is ToolStripMenuItem Then Exit Sub
        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If menuItem.Tag Is Nothing Then Exit Sub
        cSRParser.AvValue = CType(menuItem.Tag, Integer)
        cSRParser.CLValue = 0
        ' Avoidance is the last score, so the risk is calculated here before listeners are
        ' notified.
        cSRParser.CalculateRisk()
        OnValueChanged()
        Aggiorna()
    End Sub
    Private Sub priMenuEventCI(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not TypeOf sender Is ToolStripMenuItem Then Exit Sub
        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If menuItem.Tag Is Nothing Then Exit Sub
        ' Changes no score and only recalculates from the values already set; a non-null Tag is
        ' the only requirement.
        cSRParser.CalculateRisk()
        OnValueChanged()
        Aggiorna()
    End Sub

    ''' <summary>
    ''' While the lock is set, unchecking cheP99 below re-enters cheP99_CheckedChanged and exits at
    ''' once, so the two boxes behave as mutually exclusive. Source and SetNull set the lock so
    ''' these handlers do not write back.
    ''' </summary>
    Private Sub cheP01_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cheP01.CheckedChanged
        If Tag <> String.Empty Then Exit Sub
        Tag = "!"

        If cheP99.Checked Then
            cheP99.Checked = False
        End If

        ' People is P01 or P99 depending on which box is checked, and P00 when neither is checked.
        If cheP01.Checked Then
            cSRParser.People = "P01"
        Else
            cSRParser.People = "P00"
        End If

        OnValueChanged()
        Tag = String.Empty ' tolgo il lock
    End Sub

    Private Sub cheP99_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cheP99.CheckedChanged
        If Tag <> String.Empty Then Exit Sub
        Tag = "!"
        
        If cheP01.Checked Then
            cheP01.Checked = False
        End If

        If cheP99.Checked Then
            cSRParser.People = "P99"
        Else
            cSRParser.People = "P00"
        End If

        OnValueChanged()
        Tag = String.Empty ' tolgo il lock

    End Sub

    Private Sub buNull_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buNull.Click
        SetNull()
    End Sub

    Private Sub chePrestazione_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chePrestazione.CheckedChanged

        ' Changes visibility only; PL and SIL values already in the parser stay as they are.
        Dim bEnabled As Boolean = chePrestazione.Checked

        buHelpPrestazione.Visible = bEnabled
        chePL.Visible = bEnabled
        cheSIL.Visible = bEnabled
        txtPL.Visible = bEnabled
        txtSIL.Visible = bEnabled
        buPLDefault.Visible = bEnabled
        buSILDefault.Visible = bEnabled

    End Sub

    Private Sub chePL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chePL.CheckedChanged

        Dim bReadOnly As Boolean = Not chePL.Checked
        txtPL.ReadOnly = bReadOnly

        ' A user uncheck clears the text, and txtPL_TextChanged then stores "00". While Tag is
        ' locked the text is left as the caller set it.
        If Not chePL.Checked And Tag = String.Empty Then
            txtPL.Text = String.Empty
        End If

    End Sub

    Private Sub cheSIL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cheSIL.CheckedChanged

        Dim bReadOnly As Boolean = Not cheSIL.Checked
        txtSIL.ReadOnly = bReadOnly

        ' Same rule as PL: a user uncheck clears the text, which resets SILValue to "00" through
        ' txtSIL_TextChanged.
        If Not cheSIL.Checked And Tag = String.Empty Then
            txtSIL.Text = String.Empty
        End If

    End Sub

    Private Sub buHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buHelp.Click
        ' The topic name goes to the host through ShowHelp; this control opens nothing itself.
        OnShowHelp("cem4_Base_Documenti_FT_AS_VR_Editor_C7_ISO.htm")
    End Sub

    Private Sub buHelpPrestazione_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buHelpPrestazione.Click
        OnShowHelp("cem4_Base_Documenti_FT_AS_VR_Editor_C7_PLSIL.htm")
    End Sub

    Private Sub buNote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buNote.Click
        OnShowEditor()
    End Sub

    Private Sub buPLDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buPLDefault.Click
        ' Setting the text fires txtPL_TextChanged, which adds the prefix, checks chePL and writes
        ' the code to the parser.
        txtPL.Text = cSRParser.PLDefault
    End Sub

    Private Sub buSILDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buSILDefault.Click
        txtSIL.Text = cSRParser.SILDefault
    End Sub

    Private Sub txtPL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPL.TextChanged
        If Tag <> String.Empty Then Exit Sub

        Tag = "!"

        ' The stored code is the prefix plus the text. With RischioFinale False, "3" becomes "13";
        ' empty text becomes "00" and unchecks chePL. Source reads back only the second character,
        ' so only single-character entries come back unchanged.
        Dim sValue As String = txtPL.Text()
        If sValue = String.Empty Then
            sValue = "00"
            chePL.Checked = False
        Else
            If Not RischioFinale Then
                sValue = "1" & sValue   ' Rischio si aggiunge 1
            Else
                sValue = "9" & sValue   ' Rischio  finale aggiunge 9
            End If
            
            chePL.Checked = True
        End If
        cSRParser.PLValue = sValue

        OnValueChanged()
        Tag = String.Empty ' tolgo il lock

    End Sub

    Private Sub txtSIL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSIL.TextChanged

        If Tag <> String.Empty Then Exit Sub
        Tag = "!"

        ' Same encoding as PL: "1" or "9" plus the text, and "00" when empty.
        Dim sValue As String = txtSIL.Text()
        If sValue = String.Empty Then
            sValue = "00"
            cheSIL.Checked = False
        Else
            If Not RischioFinale Then
                sValue = "1" & sValue   ' Rischio si aggiunge 1
            Else
                sValue = "9" & sValue   ' Rischio  finale aggiunge 9
            End If
            cheSIL.Checked = True
            
        End If
        cSRParser.SILValue = sValue

        OnValueChanged()
        Tag = String.Empty ' tolgo il lock

    End Sub

    ' Events
    Protected Overridable Sub OnValueChanged()
        ' Raises only when a handler is stored under this key in the Events list.
        If Not Me.Events("ValueChanged") Is Nothing Then
            RaiseEvent ValueChanged(Me, System.EventArgs.Empty)
        End If
    End Sub
    ''' <summary>
    ''' Handlers are kept in the component's EventHandlerList under a string key; Combine and Remove
    ''' keep one multicast delegate per key.
    ''' </summary>
    Public Custom Event ValueChanged As EventHandler(Of EventArgs)
        AddHandler(ByVal value As EventHandler(Of EventArgs))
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
                ' Remove returns Nothing when the last handler is removed, so the key then reads
                ' as empty again.
                Me.Events("ValueChanged") = CType([Delegate].Remove(handler, value), EventHandler(Of EventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler(Of EventArgs) = CType(Me.Events("ValueChanged"), EventHandler(Of EventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Protected Overridable Sub OnShowHelp(ByVal sHelpTopic As String)
        If Not Me.Events("ShowHelp") Is Nothing Then
            ' The help topic name travels in the generic argument.
            Dim e As New EventArgs(Of String)(sHelpTopic)
            RaiseEvent ShowHelp(Me, e)
        End If
    End Sub
    Public Custom Event ShowHelp As EventHandler(Of EventArgs(Of String))
        AddHandler(ByVal value As EventHandler(Of EventArgs(Of String)))
            Dim handler As EventHandler(Of EventArgs(Of String)) = CType(Me.Events("ShowHelp"), EventHandler(Of EventArgs(Of String)))
            If handler Is Nothing Then
                Me.Events.AddHandler("ShowHelp", value)
            Else
                Me.Events("ShowHelp") = CType([Delegate].Combine(handler, value), EventHandler(Of EventArgs(Of String)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of String)))
            Dim handler As EventHandler(Of EventArgs(Of String)) = CType(Me.Events("ShowHelp"), EventHandler(Of EventArgs(Of String)))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("ShowHelp", value)
            Else
                Me.Events("ShowHelp") = CType([Delegate].Remove(handler, value), EventHandler(Of EventArgs(Of String)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of String))
            Dim handler As EventHandler(Of EventArgs(Of String)) = CType(Me.Events("ShowHelp"), EventHandler(Of EventArgs(Of String)))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Protected Overridable Sub OnShowEditor()
        ' Asks the host to open a notes editor; the control holds no note text of its own.
        If Not Me.Events("ShowEditor") Is Nothing Then
            RaiseEvent ShowEditor(Me, System.EventArgs.Empty)
        End If
    End Sub
    Public Custom Event ShowEditor As EventHandler(Of EventArgs)
        AddHandler(ByVal value As EventHandler(Of EventArgs))
            Dim handler As EventHandler(Of EventArgs) = CType(Me.Events("ShowEditor"), EventHandler(Of EventArgs))
            If handler Is Nothing Then
                Me.Events.AddHandler("ShowEditor", value)
            Else
                Me.Events("ShowEditor") = CType([Delegate].Combine(handler, value), EventHandler(Of EventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs))
            Dim handler As EventHandler(Of EventArgs) = CType(Me.Events("ShowEditor"), EventHandler(Of EventArgs))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("ShowEditor", value)
            Else
                Me.Events("ShowEditor") = CType([Delegate].Remove(handler, value), EventHandler(Of EventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler(Of EventArgs) = CType(Me.Events("ShowEditor"), EventHandler(Of EventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region " Public "

    ' Properties
    Public ReadOnly Property IsNull() As Boolean
        Get
            ' Reports the parser's state only; the controls are not consulted.
            Return cSRParser.IsNull
        End Get
    End Property

    Public Property Source() As String
        Get
            Return cSRParser.Source()
        End Get
        Set(ByVal value As String)
            ' parse!

            cSRParser.Source() = value
            ' Locks the handlers so the control updates below neither write back to the parser nor
            ' raise ValueChanged; this setter raises no event itself.
            Tag = "!"

            Dim bEnablePrestazione As Boolean = False

            ' Each box is set explicitly so a value loaded before is cleared when the new People
            ' differs.
            If cSRParser.People = "P01" Then
                cheP01.Checked = True
            Else
                cheP01.Checked = False
            End If
            If cSRParser.People = "P99" Then
                cheP99.Checked = True
            Else
                cheP99.Checked = False
            End If


            txtPL.Text = String.Empty
            chePL.Checked = False
            ' A stored code is two characters: the "1" or "9" prefix followed by the entry. For
            ' example, "13" shows "3", and "00" means nothing is set.
            If cSRParser.PLValue.Length = 2 AndAlso cSRParser.PLValue <> "00" Then
                txtPL.Text = cSRParser.PLValue.Substring(1, 1)
                chePL.Checked = True
                bEnablePrestazione = True
            End If


            txtSIL.Text = String.Empty
            cheSIL.Checked = False
            If cSRParser.SILValue.Length = 2 AndAlso cSRParser.SILValue <> "00" Then
                txtSIL.Text = cSRParser.SILValue.Substring(1, 1)
                cheSIL.Checked = True
                bEnablePrestazione = True
            End If

            ' The performance section is shown when either PL or SIL holds a value.
            chePrestazione.Checked = bEnablePrestazione

            ' Redraws from the freshly parsed values while the lock is still held.
            Aggiorna()

            Tag = String.Empty ' lock OFF

        End Set
    End Property

    ''' <summary>
    ''' Identifica la rilevazione del Rischio Finale o l'iniziale 
    ''' </summary>
    Public Property RischioFinale() As Boolean
        Get
            Return boRischioFinale
        End Get
        Set(ByVal value As Boolean)
            ' Labels change only when the flag actually changes; the constructor supplies the
            ' initial texts.
            If value <> boRischioFinale Then
                boRischioFinale = value
                If Not RischioFinale Then
                    chePrestazione.Text = BaseApp.GetString("Prestazione richiesta della funzione di sicurezza per eliminare/ridurre il rischio")
                    chePL.Text = BaseApp.GetString("PL (Performance Level) richiesto") & ":"
                    cheSIL.Text = BaseApp.GetString("SIL (Safety Integrity Level) richiesto") & ":"
                Else
                    chePrestazione.Text = BaseApp.GetString("Prestazione calcolata della funzione di sicurezza dopo la riduzione del rischio")
                    chePL.Text = BaseApp.GetString("PL (Performance Level)") & ":"
                    cheSIL.Text = BaseApp.GetString("SIL (Safety Integrity Level)") & ":"
                End If
            End If
        End Set
    End Property

    ' Methods
    Public Function GetParser() As clISOStimaParser
        Return cSRParser
    End Function
    Public Function GetValoreDS() As String
        ' This is the string form to store, as opposed to the ActionRequiredDS text shown in the
        ' label.
        Return cSRParser.ToString
    End Function
    Public Sub SetNull()
        ' The parser is cleared first; the controls are then reset under the lock, and
        ' ValueChanged is raised only after the lock is released.
        cSRParser.SetNull()
        Tag = "!"

        cheP01.Checked = False
        cheP99.Checked = False
        txtPL.Text = String.Empty
        chePL.Checked = False
        txtSIL.Text = String.Empty
        cheSIL.Checked = False

        chePrestazione.Checked = False

        Aggiorna()
        Tag = String.Empty ' tolgo il lock

        OnValueChanged()
    End Sub
    Public Sub Aggiorna()
        Dim sTemp As String = String.Empty

        ' The picture and label are taken entirely from the parser, so call this after any change
        ' made to the parser from outside.
        picSelection.BackgroundImage = cSRParser.DrawTable

        ' Aggiorno la DS
        sTemp = cSRParser.ActionRequiredDS
        labRischioDS.Text = "       " & sTemp
        labRischioDS.Image = cSRParser.ActionRequiredImage(enIconSize.Size16x16)
    End Sub

#End Region

#Region " Costruttore "

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Not BaseApp.DesignMode Then
            ' At design time il16 stays Nothing and the menu code that looks up icons is never
            ' reached.
            il16 = absIconManager.Current.CreateImageList("ValutazioneRischiISO", enIconState.IconOnly, enIconSize.Size16x16, True)
            ' The menu opens upward and to the right of the button.
            buCalcolo.DropDownDirection = ToolStripDropDownDirection.AboveRight

            ' boRischioFinale starts False, so the first branch applies here; setting
            ' RischioFinale later rewrites these labels.
            If Not RischioFinale Then

                chePrestazione.Text = BaseApp.GetString("Prestazione richiesta della funzione di sicurezza per eliminare/ridurre il rischio")
                chePL.Text = BaseApp.GetString("PL (Performance Level) richiesto") & ":"
                cheSIL.Text = BaseApp.GetString("SIL (Safety Integrity Level) richiesto") & ":"

            Else

                chePrestazione.Text = BaseApp.GetString("Prestazione calcolata della funzione di sicurezza dopo la riduzione del rischio")
                chePL.Text = BaseApp.GetString("PL (Performance Level)") & ":"
                cheSIL.Text = BaseApp.GetString("SIL (Safety Integrity Level)") & ":"

            End If
        End If

        ' The lock convention requires Tag to start as an empty string; any other value would make
        ' every guarded handler exit.
        Tag = String.Empty
    End Sub

#End Region

End Class
End Namespace
