' Partial form class that edits the selected hazard row (SelectedPericolo): its rich-text
' description, inline renaming of its tree node, and state changes from grid cells. Each editing
' handler does nothing, or cancels, while EnableControls is false. Edits are written straight into
' the typed dataset rows. Name changes also update the tree node and, for the selected hazard,
' barTitolo. The constructor arranges the controls and, outside design mode, sets up the extra
' components and commands.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Core.UI.Tree.Events
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Core.WinManager.Params
Imports Jallavik.Macchine.Forms.Commands.FTVR
Imports System.Linq
Imports Jallavik.Macchine.Forms.DataObjects.FTVR
Imports Jallavik.Macchine.Forms.TreeMan
Imports System.Guid
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Grids.SRM
Imports Jallavik.Macchine.Core.Export.RTF
Imports Jallavik.Framework.UI.RTF
Imports System.ComponentModel
Imports System.IO

Partial Public Class frmDocVRVR2
    Inherits frmDocVR
    Implements Jallavik.Framework.UI.Menu.ISupportsEditExtended
    Implements Jallavik.Macchine.Core.WinManager.Interfaces.IWinManagerReferenceWindow, Jallavik.Macchine.Core.WinManager.Interfaces.IWinManagerReferenceSelection(Of docFTVRSchedaARRow)

    ''' <summary>
    ''' Copies the editor's content into the selected hazard's DS column, writing only when the
    ''' value really differs so the row isn't touched needlessly.
    ''' </summary>
    Private Sub uEditorPericoloDS_UserChangedText(sender As Object, e As System.EventArgs)
        If SelectedPericolo Is Nothing OrElse Not EnableControls Then Exit Sub

        Dim strCurrent As String = If(SelectedPericolo.IsDSNull, String.Empty, SelectedPericolo.DS)
        Dim strNew As String = If(uEditorPericoloDS.Testo, String.Empty)
        ' Testo is RTF, so emptiness is judged on the editor's plain text.
        Dim strTesto As String = If(uEditorPericoloDS.InternalEditor Is Nothing, strNew, uEditorPericoloDS.InternalEditor.Text)
        ' No plain text but "\pict" in the RTF means the content is only an image, so it is kept.
        ' Otherwise the empty editor sets DS to null, unless it is already empty or null.
        If String.IsNullOrEmpty(strTesto) Then
            If strNew.Contains("\pict") Then
                If strCurrent <> strNew Then SelectedPericolo.DS = strNew
            Else
                If Not String.IsNullOrEmpty(strCurrent) Then SelectedPericolo.SetDSNull()
            End If
        Else
            If strCurrent <> strNew Then SelectedPericolo.DS = strNew
        End If
    End Sub

    ''' <summary>
    ''' Asks for credentials in a modal dialog. On OK the password is always returned, the user name
    ''' only when it may be edited, and Cancel is cleared. Any other dialog result sets Cancel. The
    ''' dialog is disposed in both cases.
    ''' </summary>
    Protected Overrides Sub FSProfile_CredentialsRequired(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.CredentialsRequiredEventArgs)

        Dim frmMyCredentialsform As New Jallavik.Framework.UI.frmGenericCredentials()
        frmMyCredentialsform.UserName = e.UserName
        frmMyCredentialsform.UserNameReadOnly = e.UserNameReadOnly
        frmMyCredentialsform.Password = String.Empty

        If frmMyCredentialsform.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

            If Not e.UserNameReadOnly Then

                e.UserName = frmMyCredentialsform.UserName

            End If

            e.Password = frmMyCredentialsform.Password

            e.Cancel = False

        Else

            e.Cancel = True

        End If
        frmMyCredentialsform.Dispose()

    End Sub

    Private boEnableControls As Boolean = True


    Private sLocalizzazioneDocumento As String = String.Empty
    Private sTipo As String = String.Empty

    Private gGUIDP_Macchina As Guid = Guid.Empty
    Private gGUIDP_Progetto As Guid = Guid.Empty
    Private gGUIDP_Azienda As Guid = Guid.Empty

    Private sSyncMode As String = String.Empty

    Private iPictureMaxSizeByte As Int32 = Int32.MinValue
    Private iPictureMaxCount As Int32 = Int32.MinValue

    Private iRepositionEditingControlOnValueChange As Int32 = Int32.MinValue

#Region "Contatori schede"
    ''' <summary>
    ''' Counts of cards per review outcome, all starting at zero.
    ''' </summary>
    Private iSchedeNonEsaminate As Int32 = 0
    Private iSchedeNonApplicabili As Int32 = 0
    Private iSchedeApplicabili As Int32 = 0
    Private iSchedeConformi As Int32 = 0
    Private iSchedeNonConformi As Int32 = 0
#End Region

#Region "Forms"

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()


        ' Index 0 puts panMain at the front of the z-order and barMenu furthest back. WinForms
        ' docks controls from the back forward, so this order decides how the bars and the main
        ' panel share the space.
        Controls.SetChildIndex(panMain, 0)
        Controls.SetChildIndex(Me.barMain, 1)
        Controls.SetChildIndex(Me.barMenu, 2)

        priInitializeTools()

        ' Font fixing, extra components and commands run only at runtime, after priInitializeTools
        ' has run in both modes.
        If Not BaseApp.DesignMode Then
            BaseApp.FixDefaultFont(Controls)
            InitializeMoreComponent()
            priInitializeCommands()
        End If
    End Sub

    ''' <summary>
    ''' Flips the last letter of the four known states between R and X, so "ROR" becomes "ROX" and
    ''' "RWX" becomes "RWR"; other values pass through unchanged. If priEditCampoStato rejects the
    ''' new state for the cell's GUID, the change is cancelled and the queued events are shown.
    ''' </summary>
    Private Sub grdAR_eChangingCellStateScope(sender As Object, e As CancelEventArgs(Of String))
        If Not EnableControls Then Exit Sub

        Dim cell As DataGridViewGeneralCell = DirectCast(sender, DataGridViewGeneralCell)

        Select Case e.Value
            Case "ROR"
                e.Value = "ROX"
            Case "ROX"
                e.Value = "ROR"
            Case "RWR"
                e.Value = "RWX"
            Case "RWX"
                e.Value = "RWR"
        End Select

        e.Cancel = Not priEditCampoStato(cell.GUID, e.Value)
        If e.Cancel Then BaseApp.Current.EventMan.Display()

    End Sub

#End Region

    ''' <summary>
    ''' Inline rename of a hazard node: the text is parsed into an optional code (CI) and a title,
    ''' and edits with no node are cancelled.
    ''' </summary>
    Private Sub colText_ValueChanging(sender As Aga.Controls.Tree.NodeControls.InteractiveControl, e As TreePathEditFieldCancelEventArgs)
        If e.Path.LastNode Is Nothing OrElse Not EnableControls Then
            e.Cancel = True
            Exit Sub
        End If

        Dim strNewValue As String = If(e.Value Is Nothing, String.Empty, e.Value.ToString.Trim)


        If String.IsNullOrEmpty(strNewValue) Then
            e.Cancel = True
            Exit Sub
        End If

        Dim tNode As NodeOrderedPericolo = DirectCast(e.Path.LastNode, NodeOrderedPericolo)
        Dim strCI As String = String.Empty
        Dim strTitolo As String = strNewValue

        ' Splits once at the first "-". "A1 - Motore" gives CI "A1" and title "Motore". "A1-"
        ' gives CI "A1" with an empty title, unless the text is over 20 characters, in which case
        ' it becomes the title. "-Motore" gives only a title. A lone "-" gives no tokens and is
        ' cancelled, as is a two-part code over 20 characters. Text without "-" keeps CI empty, so
        ' it clears an existing code.
        If strNewValue.Contains("-") Then
            Dim strToken As String() = strNewValue.Split("-", 2, StringSplitOptions.RemoveEmptyEntries)
            If strToken.Length = 0 Then
                e.Cancel = True
            ElseIf strToken.Length = 1 Then
                If strNewValue.EndsWith("-") Then
                    'Probabilmente codice punto
                    If strToken(0).Trim.Length > 20 Then
                        strTitolo = strToken(0).Trim
                    Else
                        strCI = strToken(0).Trim
                        strTitolo = String.Empty
                    End If
                Else
                    strCI = String.Empty
                    strTitolo = strToken(0).Trim
                End If
            Else
                strCI = strToken(0).Trim
                strTitolo = strToken(1).Trim
                e.Cancel = (strCI.Length > 20)
            End If
        End If

        If e.Cancel Then Exit Sub

        Dim rowActive As norPericoloRow = DirectCast(tNode.CurrentRow, norPericoloRow)

        'Codice
        If strCI <> tNode.CI Then
            If String.IsNullOrEmpty(strCI) Then
                rowActive.SetCINull()
            Else
                rowActive.CI = strCI
            End If
            rowActive.flCIPersonalizzato = True
            tNode.FlagCIPersonalizzato = True
            tNode.CI = strCI
            If rowActive Is SelectedPericolo Then barTitolo.Codice = strCI
        End If

        ' Title changes are mirrored on the row and the node, and in barTitolo only for the
        ' selected hazard. They set no customised flag.
        If strTitolo <> tNode.Titolo Then
            If String.IsNullOrEmpty(strTitolo) Then
                rowActive.SetTitoloNull()
            Else
                rowActive.Titolo = strTitolo
            End If
            tNode.Titolo = strTitolo
            If rowActive Is SelectedPericolo Then barTitolo.Titolo = strTitolo
        End If

    End Sub

End Class
