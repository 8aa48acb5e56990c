Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.ADR.Core
Imports Environment = System.Environment

Namespace App

Partial Public Class mdiMain
    Inherits Form
    Implements Framework.Core.Log.IGlobalLoggerExtendedListener

#Region "Constructors / Destructors"

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Not BaseApp.DesignMode Then
            '  Corregge font...
            BaseApp.FixDefaultFont(Controls)

            ' Mostro o meno la barra degli strumenti e lo status bar, se lo richiede l'utente...
            barMain.Visible = My.Settings.MostraBarMain
            barStatus.Visible = My.Settings.MostraBarStatus
            ' The navibar layout comes from the theme renderer only when a theme manager is
            ' enabled and the active renderer is an EasyRender; otherwise the designer layout
            ' stays.
            If BaseApp.Current.ThemeMan IsNot Nothing AndAlso BaseApp.Current.ThemeMan.Enabled AndAlso TypeOf ToolStripManager.Renderer Is EasyRender Then
                Navibar.LayoutStyle = CType(ToolStripManager.Renderer, EasyRender).NaviBarLayout
            End If

            ' Marlett is a symbol font, so the text of the search options button is drawn as a
            ' glyph; the width is fixed at 42 to fit that one glyph.
            mnuSearchOptions.Font = New Drawing.Font("Marlett", 11.25!, FontStyle.Regular)
            mnuSearchOptions.Width = 42
            ' Set to the menu bar font so that only the options button uses the symbol font.
            mnuSearchAll.Font = barMenu.Font

            InitializeIndicate()
        End If
    End Sub

#End Region

#Region "Forms Designer"

#Region "Variabili form"

#End Region

#Region "Menu"

#Region "Search All"

    Private Sub mnuSearchAll_CheckedChanged(sender As Object, e As System.EventArgs) Handles mnuSearchAll.CheckedChanged
        Dim boCurState As Boolean

        ' Abilita o disabilita le altre opzioni di ricerca...
        boCurState = mnuSearchAll.CheckState = CheckState.Checked
        ' Only items whose names start with "mnuSearchIn" follow the "search all" state; other
        ' items in the drop-down stay as they are.
        For Each it As ToolStripItem In mnuSearchOptions.DropDownItems
            If it.Name.StartsWith("mnuSearchIn") Then
                it.Enabled = Not boCurState
            End If
        Next
    End Sub

#End Region

#End Region

#End Region

#Region "Field vari e Ausiliari"

#Region "Field Vari"

#Region "My Home"

    Private boSyncHome As Boolean = True

#End Region

#Region "Form Child Widget"

#End Region

#End Region

#Region "Ausiliari"

#Region "Comando Home"

    Private Sub f_frmMyHome_eComandoHome(ByVal sNomeComando As String) Handles f_frmMyHome.eComandoHome
        Select Case sNomeComando
            ' The picture and the label of each home entry run the same command; unknown names do
            ' nothing.
            Case "picNewCALVIVAN", "labNewCALVIVAN" : NewRifiuto()
            Case "picNewONU", "labNewONU" : NewMateria()
            Case "picReportONU", "labReportONU" : NewReportMateria()
            Case "picNewESE", "labNewESE" : NewCalcolo()

            Case "picArchivioCALVIVAN", "labArchivioCALVIVAN" : ManageDocuments(Core.UI.enFilterMode.RIFIUTI, String.Empty, My.Settings.AziendaCorrenteGUID, String.Empty)
            Case "picArchivioONU", "labArchivioONU" : ManageDocuments(Core.UI.enFilterMode.MATERIE, String.Empty, My.Settings.AziendaCorrenteGUID, String.Empty)
            Case "picArchivioCLA", "labArchivioCLA" : ManageDocuments(Core.UI.enFilterMode.CLARIFICHE, String.Empty, My.Settings.AziendaCorrenteGUID, String.Empty)
            Case "picArchivioESE", "labArchivioESE" : ManageDocuments(Core.UI.enFilterMode.CALCOLI, String.Empty, My.Settings.AziendaCorrenteGUID, String.Empty)

            Case "picInfoNor", "labInfoNor" : Help.ShowHelp(Me, BaseApp.HelpFile, "adr6_Rapida_Finestre_Home.htm")
            Case "picInfoEti", "labInfoEti" : OpenETI()
            Case "picRubrica", "labRubrica" : OpenRubrica()
            Case "picInfoRSS", "labInfoRSS" : OpenRSS(String.Empty)
            Case Else
                Exit Select
        End Select
    End Sub

#End Region

#Region "Eventi da Home"

    Private Sub f_frmMyHome_eCiSonoRecenti(ByRef boSync As Boolean) Handles f_frmMyHome.eCiSonoRecenti
        ' The caller's flag is set to True only on the first raise, because the field is cleared
        ' right after; later raises leave the caller's value unchanged.
        If boSyncHome Then boSync = True
        boSyncHome = False    'mi serve perchè mi evita ricorsi
    End Sub

#End Region

#Region "Eventi da Recenti"

    Private Sub f_frmMyHome_eApriRecente(ByVal sTipoDOC As String, ByVal gGUID As Guid) Handles f_frmMyHome.eApriRecente
        ' Any type other than "DOC" is opened as a calculation.
        If sTipoDOC = "DOC" Then
            OpenScheda(gGUID)
        Else
            OpenCalcolo(gGUID)
        End If
    End Sub

#End Region

#Region "Form Caption"

    Private Sub timTime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timTime.Tick
        labTime.Text = Now.ToString
    End Sub

#End Region

#Region "Demo Eventi"

    Private Sub labDemo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles labDemo.Click
        BaseApp.OpenURL(BaseApp.GetString("http://www.vendor.example/it"))
    End Sub

    Private Sub Navibar_ExpandedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Navibar.ExpandedChanged
        ' The anchors are cut back to Left and Top while the panel width changes, so the navibar
        ' is not resized along with the panel; the full anchoring is restored afterwards.
        Navibar.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        panArchivio.Width = Navibar.Width
        ' While the navibar is collapsed the splitter cannot be dragged, so the panel keeps the
        ' collapsed width.
        spiMain.Enabled = Not Navibar.Collapsed
        Navibar.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
    End Sub

#End Region

#Region "NaviBar Eventi"

    Private Sub NaviBar_NodeMouseClick(sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles Navibar.NodeMouseClick
        ' Cerca se il click è sulla selezione della navibar...
        If e.Node IsNot Nothing Then
            Dim sNodeName As String
            Dim enMode As Core.UI.enFilterMode
            sNodeName = e.Node.Name.Trim

            ' A numeric node name holds the filter mode value of the widget.
            If IsNumeric(sNodeName) Then
                'Mi serve per sapere quale è il filterMode del Widget
                enMode = CType(CByte(sNodeName), Core.UI.enFilterMode)
                ManageDocuments(enMode, txtSearch.Text)
            Else
                Dim gGUI As Guid

                ' A name 36 characters long with a dash at index 8 matches the default Guid text
                ' format, such as "xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx".
                If sNodeName.Length = Guid.Empty.ToString.Length AndAlso sNodeName.Chars(8) = "-"c Then
                    ' E' un GUID.
                    gGUI = New Guid(sNodeName)
                    ' A missing tag becomes "ZZZ", which matches no case, so nothing is opened.
                    Select Case If(e.Node.Tag Is Nothing, "ZZZ", e.Node.Tag.ToString.Trim.ToUpperInvariant)
                        ' The first two letters of the tag pick the document kind; the "X" and "$"
                        ' variants open the same way.
                        Case "ONU", "ONX", "ON$"
                            ' Una scheda materia.
                            OpenScheda(gGUI)
                        Case "CALVIVAN", "CEX", "CE$"
                            ' Una scheda del codice CALVIVAN (rifiuto).
                            OpenScheda(gGUI)
                        Case "ESE", "ESX", "ES$"
                            ' Un calcolo.
                            OpenCalcolo(gGUI)
                        Case "CLA", "CLX", "CL$"
                            ' Una ricerca.
                            OpenRicerca(gGUI)
                    End Select
                Else
                    ' Altrimenti non è un GUID, deve essere un comando eseguibile.
                    Select Case sNodeName
                        Case "tbrGoBack" : mnuViewGoBack_Click(sender, e)
                        Case "tbrGoForward" : mnuViewGoForward_Click(sender, e)

                        Case "tbrWinClose" : mnuWinClose_Click(sender, e)
                        Case "tbrWinCloseAll" : mnuWinCloseAll_Click(sender, e)
                        Case "tbrWinVer" : mnuWinVer_Click(sender, e)
                        Case "tbrWinOri" : mnuWinOri_Click(sender, e)
                        Case "tbrWinCascade" : mnuWinCascade_Click(sender, e)

                        Case "ShowForm"
                            ' Ha premuto un tasto "Mostra Finestra"...
                            If e.Node.Tag IsNot Nothing AndAlso TypeOf e.Node.Tag Is Form Then
                                CType(e.Node.Tag, Form).Focus()
                            End If

                        ' Names that match nothing above open in the browser when they start with
                        ' "http"; any other name goes to the online help topic.
                        Case Else
                            ' Verifica se si tratti di una pagina web da aprire...
                            If sNodeName.StartsWith("http") Then
                                BaseApp.OpenURL(sNodeName)
                            Else
                                ' Mostra il relativo comando dal sito di help in linea.
                                mnuHelpTopic_Click(sender, e)
                            End If
                    End Select
                End If
            End If
        End If
    End Sub

#End Region

#Region "Child Form Closed"

    Private Sub frmChild_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles f_frmChildMioArchivio.FormClosed, f_frmMyHome.FormClosed, f_frmETI.FormClosed, f_frmRSS.FormClosed, f_frmAZI.FormClosed
        sender = Nothing
    End Sub

#End Region

#Region "Log Listener"

    Private Sub LogCleared(sender As Object, e As Framework.EventArgs(Of String)) Implements IGlobalLoggerExtendedListener.LogCleared
        ' Log events can arrive from other threads, so the call is run again on the UI thread
        ' before the controls are touched.
        If clThreadSafeCalls.InvokeRequired Then
            clThreadSafeCalls.Invoke(LogClearedDelegate, New Object() {sender, e})
        Else
            Try
                labInfo.Text = String.Empty
                Navibar.HelpRTFText = String.Empty
                labInfo.Image = Nothing
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub LogEventTriggered(sender As Object, e As ExtendedLogEventArgs) Implements IGlobalLoggerExtendedListener.LogEventTriggered
        If clThreadSafeCalls.InvokeRequired Then
            clThreadSafeCalls.Invoke(LogEventTriggeredDelegate, New Object() {sender, e})
        Else
            Try
                ' Text for "Indicate.RTF" goes to the navibar help pane and leaves the status
                ' label and its icon unchanged.
                If e.TargetArea = "Indicate.RTF" Then
                    Navibar.HelpRTFText = e.Text
                Else
                    ' A single ampersand on a ToolStrip label is taken as a mnemonic prefix;
                    ' doubling it shows it literally.
                    Dim sText As String = e.Text.Replace("&", "&&")
                    If sText.Contains(Environment.NewLine) Then
                        ' With a count of 1 the split returns the whole text as one entry, so the
                        ' Replace below is what removes the line breaks.
                        Dim sLines() As String = sText.Split(CType(Environment.NewLine, Char()), 1, StringSplitOptions.RemoveEmptyEntries)
                        If sLines IsNot Nothing AndAlso sLines.Length > 0 Then
                            labInfo.Text = sLines(0).Replace(Environment.NewLine, String.Empty)
                        Else
                            labInfo.Text = String.Empty
                        End If
                    Else
                        Dim sInfo As String = labInfo.Text
                        ' The text is inserted at IndexPosition, capped at the current length, or
                        ' appended when the position is negative; for example "Saved" with
                        ' position 2 and "X" gives "SaXved", and position 99 appends at the end.
                        If e.IndexPosition >= 0 Then
                            sInfo = sInfo.Insert(Math.Min(e.IndexPosition, sInfo.Length), sText)
                        Else
                            sInfo &= sText
                        End If
                        labInfo.Text = sInfo
                    End If
                    ' The icon follows the severity of the latest event.
                    labInfo.Image = clGlobalLogger.SeverityPictureSize16(e.Severity)
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

#End Region

#End Region

#End Region

End Class

End Namespace
