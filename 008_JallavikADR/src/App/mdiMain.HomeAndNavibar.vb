' Routes user actions from the home child form and the navigation tree to the main window's
' document, calculation, archive, help and window commands. Home buttons raise a command name, and
' each picture and label pair maps to the same action. Tree nodes are sorted by their name: a
' number opens a filtered archive, a GUID-shaped name opens the item named by the node's tag, and
' any other name runs a window or help command. The boSyncHome flag is shared with the home form's
' recent-items event.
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


#End Region

#Region "Forms Designer"

#Region "Variabili form"

#End Region

#Region "Menu"

#Region "Search All"


#End Region

#End Region

#End Region

#Region "Field vari e Ausiliari"

#Region "Field Vari"

#Region "My Home"

    ''' <summary>
    ''' Starts True and is cleared on the first recent-items request, so only that first request is
    ''' told to sync.
    ''' </summary>
    Private boSyncHome As Boolean = True

#End Region

#Region "Form Child Widget"

#End Region

#End Region

#Region "Ausiliari"

#Region "Comando Home"

    ''' <summary>
    ''' Each case lists a picture name and a label name, so clicking either control runs the same
    ''' action; unknown names do nothing.
    ''' </summary>
    Private Sub f_frmMyHome_eComandoHome(ByVal sNomeComando As String) Handles f_frmMyHome.eComandoHome
        Select Case sNomeComando
            Case "picNewCALVIVAN", "labNewCALVIVAN" : NewRifiuto()
            Case "picNewONU", "labNewONU" : NewMateria()
            Case "picReportONU", "labReportONU" : NewReportMateria()
            Case "picNewESE", "labNewESE" : NewCalcolo()

            ' Archives open with an empty search, filtered on the company GUID held in the
            ' application settings.
            Case "picArchivioCALVIVAN", "labArchivioCALVIVAN" : ManageDocuments(Core.UI.enFilterMode.TremcardsRifiuto, String.Empty, My.Settings.AziendaCorrenteGUID, String.Empty)
            Case "picArchivioONU", "labArchivioONU" : ManageDocuments(Core.UI.enFilterMode.TremcardsMateria, String.Empty, My.Settings.AziendaCorrenteGUID, String.Empty)
            Case "picArchivioCLA", "labArchivioCLA" : ManageDocuments(Core.UI.enFilterMode.Classificazioni, String.Empty, My.Settings.AziendaCorrenteGUID, String.Empty)
            Case "picArchivioESE", "labArchivioESE" : ManageDocuments(Core.UI.enFilterMode.CalcoliEsenzione, String.Empty, My.Settings.AziendaCorrenteGUID, String.Empty)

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

    ''' <summary>
    ''' boSync is ByRef and is set to True only on the first call; on later calls it keeps the value
    ''' the caller passed in.
    ''' </summary>
    Private Sub f_frmMyHome_eCiSonoRecenti(ByRef boSync As Boolean) Handles f_frmMyHome.eCiSonoRecenti
        If boSyncHome Then boSync = True
        boSyncHome = False    'mi serve perchè mi evita ricorsi
    End Sub

#End Region

#Region "Eventi da Recenti"

    ''' <summary>
    ''' The comparison is exact and case-sensitive; any type other than "DOC", including "doc", is
    ''' opened as a calculation.
    ''' </summary>
    Private Sub f_frmMyHome_eApriRecente(ByVal sTipoDOC As String, ByVal gGUID As Guid) Handles f_frmMyHome.eApriRecente
        If sTipoDOC = "DOC" Then
            OpenScheda(gGUID)
        Else
            OpenCalcolo(gGUID)
        End If
    End Sub

#End Region

#Region "Form Caption"


#End Region

#Region "Demo Eventi"


    ''' <summary>
    ''' Bottom and Right anchoring is dropped while panArchivio is resized, so the navibar is not
    ''' stretched with the panel, and is then restored; the splitter is enabled only while the
    ''' navibar is expanded.
    ''' </summary>
    Private Sub Navibar_ExpandedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Navibar.ExpandedChanged
        Navibar.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        panArchivio.Width = Navibar.Width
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

            ' A name such as "3" becomes filter mode 3 and is searched with the current search
            ' text; a numeric name outside 0–255 makes CByte throw.
            If IsNumeric(sNodeName) Then
                'Mi serve per sapere quale è il filterMode del Widget
                enMode = CType(CByte(sNodeName), Core.UI.enFilterMode)
                ManageDocuments(enMode, txtSearch.Text)
            Else
                Dim gGUI As Guid

                ' A GUID string is 36 characters with a dash at index 8; this check tests only
                ' those two things, so other invalid characters still reach the Guid constructor,
                ' which throws on them.
                If sNodeName.Length = Guid.Empty.ToString.Length AndAlso sNodeName.Chars(8) = "-"c Then
                    ' E' un GUID.
                    gGUI = New Guid(sNodeName)
                    ' A missing tag becomes "ZZZ", which matches no case, so nothing opens. The
                    ' tag is trimmed and upper-cased before it is compared, and a tag that matches
                    ' no case is ignored.
                    Select Case If(e.Node.Tag Is Nothing, "ZZZ", e.Node.Tag.ToString.Trim.ToUpperInvariant)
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

                        ' The node's tag must hold the form itself; any other tag value is
                        ' ignored.
                        Case "ShowForm"
                            ' Ha premuto un tasto "Mostra Finestra"...
                            If e.Node.Tag IsNot Nothing AndAlso TypeOf e.Node.Tag Is Form Then
                                CType(e.Node.Tag, Form).Focus()
                            End If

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

    Private Sub frmChild_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles f_frmMyHome.FormClosed
        sender = Nothing
    End Sub

#End Region

#Region "Log Listener"



#End Region

#End Region

#End Region

End Class

End Namespace
