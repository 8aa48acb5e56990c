' Hosts a set of developer tools on Form1: a browser for the icon library, a loop that builds
' icons from image layers, an export of English technical-file rows to XML, JSON and HTML
' previews, and the input panel of a version record. The icon browser fills lisIcone from the
' shared icon manager, and each size menu swaps the image list and view before refilling. The icon
' builder, the folder buttons and the version panel reuse the form's diaOpen, diaSave and
' diaFolder dialogs, so each step sets its own title, filter or start folder first. On the version
' tab, selecting TabPage14 forces the Add option, whose preset sets check boxes and text. Those
' changes fire the CheckedChanged and TextChanged handlers here, which enable the paired inputs
' and adjust the CRC choices. dsTest and tip are form-level objects created on first use and kept
' between clicks.
#Region " Option "
Option Explicit On
Option Strict On
Option Infer Off
#End Region

#Region " Imports "
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Maps
Imports Jallavik.Macchine.ESMS
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Nduja.UI.Forms
Imports Jallavik.Framework.UI.Icons
Imports System.ComponentModel
Imports Jallavik.Macchine.Core._Experimental
Imports Process = System.Diagnostics.Process
#End Region

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Form "

    ''' <summary>
    ''' Small holder of two strings; both fields start as empty strings and the constructor
    ''' overwrites them with s1 and s2.
    ''' </summary>
    Private Class clForm1Prova
        Public DATO1 As String = ""
        Public DATO2 As String = ""
        Public Sub New(ByVal s1 As String, ByVal s2 As String)
            DATO1 = s1
            DATO2 = s2
        End Sub
    End Class

    ''' <summary>
    ''' ObjectListView cell renderer that draws a radio button, checked when the row is selected and
    ''' in the hot style when the mouse position falls inside the cell rectangle.
    ''' </summary>
    Public Class RadioButtonCellRenderer
        Inherits BrightIdeasSoftware.BaseRenderer
        Public Overrides Sub Render(g As System.Drawing.Graphics, r As System.Drawing.Rectangle)
            Me.DrawBackground(g, r)
            Dim state As System.Windows.Forms.VisualStyles.RadioButtonState, onTarget As Boolean = False
            Dim p As Point = Control.MousePosition
            onTarget = r.Contains(p)
            If Me.IsItemSelected Then
                If onTarget Then state = System.Windows.Forms.VisualStyles.RadioButtonState.CheckedHot Else state = System.Windows.Forms.VisualStyles.RadioButtonState.CheckedNormal
            Else
                If onTarget Then state = System.Windows.Forms.VisualStyles.RadioButtonState.UncheckedHot Else state = System.Windows.Forms.VisualStyles.RadioButtonState.UncheckedNormal
            End If
            ' The button is drawn at the rectangle's top-left corner rather than centred in the
            ' cell.
            System.Windows.Forms.RadioButtonRenderer.DrawRadioButton(g, r.Location, state)
        End Sub
    End Class

#End Region

    ''' <summary>
    ''' Loads the FascicoloTecnico rows whose machine GUID is null, keeps only those localised as
    ''' "EN", and writes the data set with its schema to a fixed XML file.
    ''' </summary>
    Private Sub Button28_Click(sender As System.Object, e As System.EventArgs) Handles Button28.Click
        ' dsTest is created once and reused, so a later click fills the same table again rather
        ' than a fresh one.
        If dsTest Is Nothing Then dsTest = New Datasets.cemfuDataSet
        Using da As New Datasets.cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
            da.FillByMacchinaGUIDNull(dsTest.FascicoloTecnico)
        End Using
        For Each dr As Datasets.cemfuDataSet.FascicoloTecnicoRow In dsTest.FascicoloTecnico.Rows
            ' The null test must come first, because reading Localizzazione on a null column of a
            ' typed row throws instead of returning a value.
            If dr.IsLocalizzazioneNull() Then
                dr.Delete()
            ElseIf dr.Localizzazione <> "EN" Then
                dr.Delete()
            End If
        Next
        ' Commits the deletions, so the rows marked deleted in the loop are removed and only EN
        ' rows remain in the table and in dsTest.
        dsTest.AcceptChanges()
        ' WriteSchema embeds the table schema in the file, so it can be read back with its column
        ' types.
        dsTest.WriteXml("C:\FascicoloTecnico.en.xml", Data.XmlWriteMode.WriteSchema)
        MsgBox("Esportazione completata")
    End Sub

    Private Sub ProcessExit(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub Button29_Click(sender As System.Object, e As System.EventArgs) Handles Button29.Click
        ' Hands the raw text box content to the shared JSON parser instance; the parsed object is
        ' kept only in the local lst.
        Dim lst As Object = Framework.Data.JSON.JSON.Instance.Parse(Me.txtJSONText.Text)
    End Sub

    Private Sub buMsgBoxExtraInfoHtml_Click(sender As System.Object, e As System.EventArgs) Handles buMsgBoxExtraInfoHtml.Click
        Dim c As Framework.UI.App.frmMsgBoxExtraInfoHtml = New Framework.UI.App.frmMsgBoxExtraInfoHtml
        ' Uses the same preview stylesheet as buShowTooltip, so the dialog and the tooltip render
        ' the same text alike.
        c.BaseStylesheet = Export.HTML.Tips.absPreviewHTML(Of DataRow).DefaultStyleSheet
        c.Info = txtJSONText.Text
        c.ShowDialog()
    End Sub

    ''' <summary>
    ''' Adds one item per key of the 16x16 library, with the text "index - key" and image index i;
    ''' for example the third key "save" becomes "2 - save" showing image 2. Keys and indices always
    ''' come from the 16x16 library, even when the caller has set a larger LargeImageList for the
    ''' view.
    ''' </summary>
    Private Sub priGeneraIcone()
        lisIcone.SmallImageList = framework.UI.Icons.absIconManager.Current.Library(enIconSize.Size16x16)
        Dim i As Integer = 0
        For Each k As String In lisIcone.SmallImageList.Images.Keys
            lisIcone.Items.Add(CStr(i) & " - " & k, i)
            i += 1
        Next
    End Sub

    Private Sub X16ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles X16ToolStripMenuItem.Click
        ' The list is cleared first because priGeneraIcone only adds items.
        lisIcone.Items.Clear()
        lisIcone.SmallImageList = framework.UI.Icons.absIconManager.Current.Library(enIconSize.Size16x16)
        lisIcone.View = View.SmallIcon
        priGeneraIcone()
    End Sub

    Private Sub X24ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles X24ToolStripMenuItem.Click
        lisIcone.Items.Clear()
        lisIcone.LargeImageList = framework.UI.Icons.absIconManager.Current.Library(enIconSize.Size24x24)
        lisIcone.View = View.LargeIcon
        priGeneraIcone()
    End Sub

    Private Sub X32ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles X32ToolStripMenuItem.Click
        lisIcone.Items.Clear()
        lisIcone.LargeImageList = framework.UI.Icons.absIconManager.Current.Library(enIconSize.Size32x32)
        lisIcone.View = View.LargeIcon
        priGeneraIcone()
    End Sub

    Private Sub X48ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles X48ToolStripMenuItem.Click
        lisIcone.Items.Clear()
        lisIcone.LargeImageList = framework.UI.Icons.absIconManager.Current.Library(enIconSize.Size48x48)
        lisIcone.View = View.LargeIcon
        priGeneraIcone()
    End Sub

    Private Sub X64ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles X64ToolStripMenuItem.Click
        lisIcone.Items.Clear()
        lisIcone.LargeImageList = framework.UI.Icons.absIconManager.Current.Library(enIconSize.Size64x64)
        ' Tile view needs an explicit tile size; 256 pixels of width leaves room for the text
        ' beside a 64-pixel icon.
        lisIcone.TileSize = New Size(256, 64)
        lisIcone.View = View.Tile
        priGeneraIcone()
    End Sub

    ''' <summary>
    ''' Repeats a pick, compose and save cycle until the user declines. A base image is required,
    ''' while the mask and state images are optional. fname, fmask and fstate survive between
    ''' passes, so each dialog opens pre-filled with the previous choice.
    ''' </summary>
    Private Sub buIconeGenera_Click(sender As System.Object, e As System.EventArgs) Handles buIconeGenera.Click

        Dim fname As String = String.Empty
        Dim fmask As String = fname
        Dim fstate As String = fname
        Dim ripeti As Boolean = False

        diaOpen.Filter = "Formato PNG (*.PNG)|*.PNG|Tutti i file (*.*)|*.*"
        ' Both dialogs share the PNG filter, so the save dialog offers the same file types as the
        ' open dialog.
        diaSave.Filter = diaOpen.Filter

        Do
            diaOpen.InitialDirectory = "P:\ICONS\Axialis packs"
            diaOpen.FileName = fname
            diaOpen.Title = "(1) - Seleziona l'immagine base"
            If diaOpen.ShowDialog = DialogResult.OK Then
                fname = diaOpen.FileName
                Dim imgB As Image = Image.FromFile(fname)
                Dim imgM As Image = Nothing
                Dim imgS As Image = Nothing

                diaOpen.InitialDirectory = "P:\ICONS\Axialis packs\PureFlat2013Toolbar-Basic-1.0.001\png_overlays_32bpp_alpha"
                diaOpen.Title = "(2) - Seleziona la maschera (opzionale)"
                ' The state-image dialog below keeps this overlay folder, because it does not
                ' reset InitialDirectory.
                diaOpen.FileName = fmask
                If diaOpen.ShowDialog = DialogResult.OK Then
                    fmask = diaOpen.FileName
                    imgM = Image.FromFile(fmask)
                End If

                diaOpen.Title = "(3) - Seleziona l'immagine per lo stato (opzionale)"
                diaOpen.FileName = fstate
                If diaOpen.ShowDialog = DialogResult.OK Then
                    fstate = diaOpen.FileName
                    imgS = Image.FromFile(fstate)
                End If

                ' Any optional layer the user cancelled is passed as Nothing.
                Dim imgF As Image = framework.UI.Icons.absIconManager.Current.DrawCompleteResource(imgB, imgM, imgS)

                diaSave.InitialDirectory = "P:\NET\Jallavik Macchine\Jallavik Macchine\Jallavik.Macchine.Icons\Resources\ICO\CEM"
                ' Suggests a name from the result's width; for example a 32-pixel-wide image gives
                ' "s32".
                diaSave.FileName = "s" & imgF.Width
                diaSave.Title = "(4) - Seleziona dove salvare l'immagine finale"
                If diaSave.ShowDialog = DialogResult.OK Then
                    imgF.Save(diaSave.FileName, Imaging.ImageFormat.Png)
                End If

            End If
            ' Asked after every pass, including one where the base image dialog was cancelled.
            ripeti = MessageBox.Show("Vuoi continuare?", "Conferma", MessageBoxButtons.YesNo) = DialogResult.Yes
        Loop While ripeti


    End Sub

    Private Sub buVerDemo_Click(sender As System.Object, e As System.EventArgs) Handles buVerDemo.Click

    End Sub

    ''' <summary>
    ''' Each check box enables its paired input; unchecking it disables the field but leaves its
    ''' text in place.
    ''' </summary>
    Private Sub cheVerFILENAME_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cheVerFILENAME.CheckedChanged
        txtVerFILENAME.Enabled = cheVerFILENAME.Checked
    End Sub
    Private Sub cheVerID_SOFTWARE_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cheVerID_SOFTWARE.CheckedChanged
        txtVerID_SOFTWARE.Enabled = cheVerID_SOFTWARE.Checked
    End Sub

    Private Sub cheVerVERSIONE_PUBBLICA_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cheVerVERSIONE_PUBBLICA.CheckedChanged
        txtVerVERSIONE_PUBBLICA.Enabled = cheVerVERSIONE_PUBBLICA.Checked
    End Sub

    Private Sub cheVerTIPO_CONFIGURAZIONE_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cheVerTIPO_CONFIGURAZIONE.CheckedChanged
        txtVerTIPO_CONFIGURAZIONE.Enabled = cheVerTIPO_CONFIGURAZIONE.Checked
    End Sub

    ''' <summary>
    ''' The release-date check governs the text box and both date buttons together.
    ''' </summary>
    Private Sub cheVerDATA_RILASCIO_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cheVerDATA_RILASCIO.CheckedChanged
        txtVerDATA_RILASCIO.Enabled = cheVerDATA_RILASCIO.Checked
        buVerDATA_RILASCIO.Enabled = cheVerDATA_RILASCIO.Checked
        buVerConvertDate.Enabled = cheVerDATA_RILASCIO.Checked
    End Sub

    Private Sub cheVerCHANGELOGit_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cheVerCHANGELOGit.CheckedChanged
        txtVerCHANGELOGit.Enabled = cheVerCHANGELOGit.Checked
    End Sub

    Private Sub cheVerCHANGELOGen_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cheVerCHANGELOGen.CheckedChanged
        txtVerCHANGELOGen.Enabled = cheVerCHANGELOGen.Checked
    End Sub

    ''' <summary>
    ''' The caption is reset to "Any" on every change, so a folder path shown on the button is
    ''' discarded whether the box is checked or unchecked.
    ''' </summary>
    Private Sub cheVerCRCAny_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cheVerCRCAny.CheckedChanged
        buVerCRCAny.Enabled = cheVerCRCAny.Checked
        buVerCRCAny.Text = "Any"
    End Sub

    Private Sub cheVerCRCx64_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cheVerCRCx64.CheckedChanged
        buVerCRCx64.Enabled = cheVerCRCx64.Checked
        buVerCRCx64.Text = "x64"
    End Sub

    Private Sub cheVerCRCx86_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cheVerCRCx86.CheckedChanged
        buVerCRCx86.Enabled = cheVerCRCx86.Checked
        buVerCRCx86.Text = "x86"
    End Sub

    ''' <summary>
    ''' Add preset: checks every field except x86 and VERSIONE and fills default values. Each
    ''' Checked change fires the matching handler, which enables the paired input. The handler does
    ''' not test opiVerAdd.Checked, so it also runs when this option is being unchecked.
    ''' </summary>
    Private Sub opiVerAdd_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opiVerAdd.CheckedChanged
        cheVerCHANGELOGen.Checked = True
        cheVerCHANGELOGen.Enabled = True
        cheVerCHANGELOGit.Checked = True
        cheVerCHANGELOGit.Enabled = True

        ' The folder dialog used by the CRC buttons starts in the application directory.
        diaFolder.SelectedPath = My.Application.Info.DirectoryPath

        cheVerCRCAny.Checked = True
        cheVerCRCAny.Enabled = True
        cheVerCRCx64.Checked = True
        cheVerCRCx64.Enabled = True
        cheVerCRCx86.Checked = False
        cheVerCRCx86.Enabled = True
        cheVerDATA_RILASCIO.Checked = True
        cheVerDATA_RILASCIO.Enabled = True
        cheVerFILENAME.Checked = True
        cheVerFILENAME.Enabled = True
        cheVerID_SOFTWARE.Checked = True
        cheVerID_SOFTWARE.Enabled = True
        ' "1" is the default software ID and "ALL" the default configuration type in this preset.
        txtVerID_SOFTWARE.Text = "1"

        cheVerTIPO_CONFIGURAZIONE.Checked = True
        cheVerTIPO_CONFIGURAZIONE.Enabled = True

        txtVerTIPO_CONFIGURAZIONE.Text = "ALL"

        cheVerVERSIONE.Checked = False
        cheVerVERSIONE.Enabled = True
        ' Setting this text fires txtVerVersion_TextChanged, which overrides the Any and x64
        ' checks made above. A version without a trailing "P", including the empty default, leaves
        ' both unchecked.
        txtVerVersion.Text = BaseApp.Current.TasteSpicy.GetLicenseValue(Of String)(enNdujaValueType.stringa_versione, String.Empty)

        cheVerVERSIONE_PUBBLICA.Checked = True
        cheVerVERSIONE_PUBBLICA.Enabled = True
    End Sub

    ''' <summary>
    ''' Edit preset: every field is unchecked but left enabled, so the user picks which values to
    ''' change.
    ''' </summary>
    Private Sub opiVerEdi_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opiVerEdi.CheckedChanged
        cheVerCHANGELOGen.Checked = False
        cheVerCHANGELOGen.Enabled = True
        cheVerCHANGELOGit.Checked = False
        cheVerCHANGELOGit.Enabled = True
        cheVerCRCAny.Checked = False
        cheVerCRCAny.Enabled = True
        cheVerCRCx64.Checked = False
        cheVerCRCx64.Enabled = True
        cheVerCRCx86.Checked = False
        cheVerCRCx86.Enabled = True
        cheVerDATA_RILASCIO.Checked = False
        cheVerDATA_RILASCIO.Enabled = True
        cheVerFILENAME.Checked = False
        cheVerFILENAME.Enabled = True
        cheVerID_SOFTWARE.Checked = False
        cheVerID_SOFTWARE.Enabled = True
        cheVerTIPO_CONFIGURAZIONE.Checked = False
        cheVerTIPO_CONFIGURAZIONE.Enabled = True
        cheVerVERSIONE.Checked = False
        cheVerVERSIONE.Enabled = True
        cheVerVERSIONE_PUBBLICA.Checked = False
        cheVerVERSIONE_PUBBLICA.Enabled = True
    End Sub

    ''' <summary>
    ''' Delete preset: every field is unchecked and disabled, since no values are entered.
    ''' </summary>
    Private Sub opiVerDel_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opiVerDel.CheckedChanged
        cheVerCHANGELOGen.Checked = False
        cheVerCHANGELOGen.Enabled = False
        cheVerCHANGELOGit.Checked = False
        cheVerCHANGELOGit.Enabled = False
        cheVerCRCAny.Checked = False
        cheVerCRCAny.Enabled = False
        cheVerCRCx64.Checked = False
        cheVerCRCx64.Enabled = False
        cheVerCRCx86.Checked = False
        cheVerCRCx86.Enabled = False
        cheVerDATA_RILASCIO.Checked = False
        cheVerDATA_RILASCIO.Enabled = False
        cheVerFILENAME.Checked = False
        cheVerFILENAME.Enabled = False
        cheVerID_SOFTWARE.Checked = False
        cheVerID_SOFTWARE.Enabled = False
        cheVerTIPO_CONFIGURAZIONE.Checked = False
        cheVerTIPO_CONFIGURAZIONE.Enabled = False
        cheVerVERSIONE.Checked = False
        cheVerVERSIONE.Enabled = False
        cheVerVERSIONE_PUBBLICA.Checked = False
        cheVerVERSIONE_PUBBLICA.Enabled = False
    End Sub

    Private Sub TabControl1_Selecting(sender As System.Object, e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1.Selecting
        ' Setting Checked to True raises CheckedChanged only when the value changes, so the Add
        ' defaults are reapplied only if another option was selected before.
        If e.TabPage Is TabPage14 Then
            opiVerAdd.Checked = True
        End If
    End Sub


    Private Sub buVerOK_Click(sender As System.Object, e As System.EventArgs) Handles buVerOK.Click

    End Sub

    ''' <summary>
    ''' The caption shows either the chosen folder or, on cancel, the label "Any" taken back from
    ''' Description. Any earlier path is lost on cancel.
    ''' </summary>
    Private Sub buVerCRCAny_Click(sender As System.Object, e As System.EventArgs) Handles buVerCRCAny.Click
        diaFolder.Description = "Any"
        If diaFolder.ShowDialog = DialogResult.OK Then
            buVerCRCAny.Text = diaFolder.SelectedPath
        Else
            buVerCRCAny.Text = diaFolder.Description
        End If
    End Sub

    Private Sub buVerCRCx64_Click(sender As System.Object, e As System.EventArgs) Handles buVerCRCx64.Click
        diaFolder.Description = "x64"
        If diaFolder.ShowDialog = DialogResult.OK Then
            buVerCRCx64.Text = diaFolder.SelectedPath
        Else
            buVerCRCx64.Text = diaFolder.Description
        End If
    End Sub

    Private Sub buVerCRCx86_Click(sender As System.Object, e As System.EventArgs) Handles buVerCRCx86.Click
        diaFolder.Description = "x86"
        If diaFolder.ShowDialog = DialogResult.OK Then
            buVerCRCx86.Text = diaFolder.SelectedPath
        Else
            buVerCRCx86.Text = diaFolder.Description
        End If
    End Sub

    Private Sub buVerDATA_RILASCIO_Click(sender As System.Object, e As System.EventArgs) Handles buVerDATA_RILASCIO.Click
        ' Reads the release date from the license, with Date.MinValue as the fallback. The button
        ' shows the date as text, and the text box receives the UTC Unix timestamp of it.
        Dim v As Date = BaseApp.Current.TasteSpicy.GetLicenseValue(Of Date)(enNdujaValueType.data_rilascio, Date.MinValue)
        buVerDATA_RILASCIO.Text = v.ToString
        txtVerDATA_RILASCIO.Text = CStr(Framework.Core.Time.TimeUtils.FromDateTimeToUTCUnixTimeStamp(v))
    End Sub

    ''' <summary>
    ''' Two-step helper: an empty box is filled with the current local date-time text, and a filled
    ''' box is parsed with CDate, which uses the current culture. The parsed value is replaced by
    ''' its UTC Unix timestamp, so two clicks from empty yield the timestamp of now.
    ''' </summary>
    Private Sub buVerConvertDate_Click(sender As System.Object, e As System.EventArgs) Handles buVerConvertDate.Click
        If String.IsNullOrEmpty(txtVerDATA_RILASCIO.Text) Then
            txtVerDATA_RILASCIO.Text = Now.ToString
        Else
            txtVerDATA_RILASCIO.Text = CStr(Framework.Core.Time.TimeUtils.FromDateTimeToUTCUnixTimeStamp(CDate(txtVerDATA_RILASCIO.Text)))
        End If
    End Sub

    ''' <summary>
    ''' A version ending in "P" checks Any and x64, while any other or empty version clears both.
    ''' For example "2.1P" checks both and "2.1" clears them. The test is case-sensitive, and x86 is
    ''' never touched here.
    ''' </summary>
    Private Sub txtVerVersion_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtVerVersion.TextChanged
        Dim v As String = txtVerVersion.Text
        If Not String.IsNullOrEmpty(v) Then
            If v.EndsWith("P") Then
                cheVerCRCAny.Checked = True
                cheVerCRCx64.Checked = True
            Else
                cheVerCRCAny.Checked = False
                cheVerCRCx64.Checked = False
            End If
        Else
            cheVerCRCAny.Checked = False
            cheVerCRCx64.Checked = False
        End If
    End Sub

    Private Sub buTestP12a_Click(sender As System.Object, e As System.EventArgs) Handles buTestP12a.Click
        ' Each control's Enabled flag is flipped on its own, so they move together only while they
        ' started in the same state.
        txtTestP12a.Enabled = Not (txtTestP12a.Enabled)
        txtTestP12b.Enabled = Not (txtTestP12b.Enabled)
        txtTestP12c.Enabled = Not (txtTestP12c.Enabled)
        comTestP12a.Enabled = Not (comTestP12a.Enabled)
        comTestP12b.Enabled = Not (comTestP12b.Enabled)
        comTestP12c.Enabled = Not (comTestP12c.Enabled)
        dtTestP12a.Enabled = Not (dtTestP12a.Enabled)
    End Sub


    Private Sub buPercentuage_Click(sender As System.Object, e As System.EventArgs) Handles buPercentuage.Click

        ' Items from CreateItems("TEST") are appended on every click, so repeated clicks add
        ' further copies.
        barPercentuage.Items.AddRange(Framework.UI.Menu.clContextMenuManager.CreateItems("TEST"))

    End Sub

    Private Sub buNdjLoad_Click(sender As System.Object, e As System.EventArgs) Handles buNdjLoad.Click

    End Sub

    Private Sub buNdjSave_Click(sender As System.Object, e As System.EventArgs) Handles buNdjSave.Click

    End Sub

#Region " Delegate prova "

    ''' <summary>
    ''' Delegate signatures only: one maps a DataRowView to a Guid, and the other receives a row
    ''' view and a new GUID value.
    ''' </summary>
    Public Delegate Function delTEST1(x As System.Data.DataRowView) As Guid
    Public Delegate Sub delTEST2(x As DataRowView, newGuid As Object)

#End Region

    Private Sub buShowTooltip_Click(sender As System.Object, e As System.EventArgs) Handles buShowTooltip.Click
        ' Shows the HTML of txtJSONText in the form's HTML tooltip (tip), with the preview stylesheet that
        ' buMsgBoxExtraInfoHtml uses for the same text.
        If tip Is Nothing Then tip = New Jallavik.Framework.UI.HtmlRenderer.WinForms.HtmlToolTip
        tip.BaseStylesheet = Export.HTML.Tips.absPreviewHTML(Of DataRow).DefaultStyleSheet
        ' The location is relative to the button, so (0, Height) places the tooltip just below its
        ' left edge.
        tip.Show(txtJSONText.Text, buShowTooltip, New Point(0, buShowTooltip.Height))
    End Sub

End Class
